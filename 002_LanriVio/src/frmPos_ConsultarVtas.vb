''' <summary>
''' A Windows Forms window deriving from Form; this declaration adds no members.
''' </summary>
Public Class frmPos_ConsultarVtas
    Inherits System.Windows.Forms.Form
End Class
