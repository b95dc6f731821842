' Linked into both test projects: a modal window would hang a headless test, so a timer closes it.
Public Module Ventanas

  ' Runs accion, closing each window it opens; their titles.
  Function Dialogos(ByVal accion As Action) As String()
    Dim titulos As New List(Of String)
    Dim t As New Timer With {.Interval = 100}
    AddHandler t.Tick, Sub()
                         For Each d As Form In Application.OpenForms.Cast(Of Form).ToArray()
                           titulos.Add(d.Text)
                           d.Close()
                         Next
                       End Sub
    t.Start()
    accion()
    t.Stop()
    Return titulos.ToArray()
  End Function

End Module
