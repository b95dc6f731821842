' Stands in for the maker's licence library (the clase* licence classes), which can't be had.
' It checks nothing and always refuses: no licence, key or ss.dat is read, made or installed.

Public Class claseValidaUtiKeyDoc
  Public Sub ValidarUtiKeyDoc()
    MessageBox.Show("No se puede validar la licencia.", "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Error)
    mBolValUtiKeyDoc = True
  End Sub
End Class

Public Class claseLicenciamiento
  Public ClaveLicencia As String
  Public NombreFiscal As String
  Public Codigo As String
  Public Sistema As String
  Public bolAutorizaLicencia As Boolean

  Public Sub Leer_servidor()
  End Sub

  Public Sub Autoriza_Licencia()
    bolAutorizaLicencia = False
  End Sub
End Class

Public Class claseLicsServidor
  Public Sub Traer_LicsSvr()
  End Sub
End Class

Public Class claseInstalaLicencia
  Public Sub Instala_licencia()
  End Sub
End Class

Public Class claseMacAdr
  Public Sub Licencia_MacAdr()
  End Sub
End Class

Public Class claseMacAdrVista
  Public Sub Licencia_MacAdrVista()
  End Sub
End Class

Public Class claseLeerSSkey
End Class

Public Class claseLeerLicMacAdr
End Class
