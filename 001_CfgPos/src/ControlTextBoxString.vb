Namespace ControlTextBoxString

  ''' <summary>
  ''' Adds nothing to the standard TextBox, so any typed character is accepted.
  ''' </summary>
  Public Class clase_TextBoxString
    Inherits System.Windows.Forms.TextBox
  End Class

End Namespace
