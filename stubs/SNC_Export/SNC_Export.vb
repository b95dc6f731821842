' Stands in for SNC_Export.exe, the POS program's export that Crear_AscB runs in the pos folder
' ("XXX XXX -S POSB_CSV"). The import reads pos-b directly, so this does nothing and exits 0.
Module SNC_Export
    Function Main() As Integer
        Return 0
    End Function
End Module
