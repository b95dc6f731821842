' Stands in for the maker's installer libraries (dllInstServSierra, dllActualizaSsDat,
' dllActualizaSsKey), which can't be had. They install nothing and write no file.

Namespace dllInstServSierra
  Public Class claInstServSierra
    Public Sub Instalar_ServicioSierra()
    End Sub
  End Class
End Namespace

Namespace dllActualizaSsDat
  Public Class claActSsDat
    Public Sub Instalar_SsDat()
    End Sub
  End Class
End Namespace

Namespace dllActualizaSsKey
  Public Class claActSsKey
  End Class
End Namespace
