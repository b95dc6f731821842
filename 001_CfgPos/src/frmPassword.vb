''' <summary>
''' Shows a modal password prompt and reports the outcome through variables outside the form instead
''' of a return value. Accept compares the typed text exactly with modPsw, sets modAcceso to the
''' result and modStatusClave to its opposite, then closes. Cancel clears both flags. Enter and Esc
''' trigger Accept and Cancel, while closing the window any other way leaves both flags unchanged.
''' Input is masked and capped at ten characters, the width of the password field.
''' </summary>
Public Class frmPassword
  Inherits System.Windows.Forms.Form

  Friend WithEvents txtPsw As New System.Windows.Forms.TextBox
  Friend WithEvents btnAceptar As New System.Windows.Forms.Button
  Friend WithEvents btnCancelar As New System.Windows.Forms.Button

  Public Sub New()
    MyBase.New()
    Me.Text = "Contraseña"
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.ClientSize = New System.Drawing.Size(230, 75)
    txtPsw.Location = New System.Drawing.Point(10, 10)
    txtPsw.Size = New System.Drawing.Size(210, 20)
    txtPsw.MaxLength = 10
    txtPsw.PasswordChar = "*"c
    btnAceptar.Text = "Aceptar"
    btnAceptar.Location = New System.Drawing.Point(40, 40)
    btnCancelar.Text = "Cancelar"
    btnCancelar.Location = New System.Drawing.Point(125, 40)
    Me.Controls.AddRange(New System.Windows.Forms.Control() {txtPsw, btnAceptar, btnCancelar})
    Me.AcceptButton = btnAceptar
    Me.CancelButton = btnCancelar
  End Sub

  Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
    modAcceso = (txtPsw.Text = modPsw)
    modStatusClave = Not modAcceso
    Me.Close()
  End Sub

  Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
    modAcceso = False
    modStatusClave = False
    Me.Close()
  End Sub

End Class
