Namespace ControlTextBoxEntero

  Public Class clase_TextBoxEntero
    Inherits System.Windows.Forms.TextBox

    Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
      ' Only digits and control keys such as Backspace get through, so a minus sign or decimal
      ' point cannot be typed.
      If Not Char.IsDigit(e.KeyChar) And Not Char.IsControl(e.KeyChar) Then e.Handled = True
      MyBase.OnKeyPress(e)
    End Sub
  End Class

End Namespace
