Namespace ControlTextBoxDecimal

  Public Class clase_TextBoxDecimal
    Inherits System.Windows.Forms.TextBox

    Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
      If e.KeyChar = "." Then
        ' A second point is rejected unless the selection being replaced holds the existing one,
        ' so typing over "1.5" works.
        If Me.Text.Contains(".") And Not Me.SelectedText.Contains(".") Then e.Handled = True
      ElseIf Not Char.IsDigit(e.KeyChar) And Not Char.IsControl(e.KeyChar) Then
        ' Letters and symbols are dropped, but control keys such as Backspace still pass.
        e.Handled = True
      End If
      MyBase.OnKeyPress(e)
    End Sub
  End Class

End Namespace
