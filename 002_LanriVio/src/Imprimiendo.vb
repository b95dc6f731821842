Public Class Imprimiendo
    Public Overloads Sub Show(ByVal Message As String)
        lblStatus.Text = Message
        Show()
        ' Pumps pending messages so the new text paints before returning.
        Application.DoEvents()
    End Sub
End Class
