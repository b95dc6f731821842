' Stands in for notepad.exe, which Exhibe_Errores and Exhibe_PlusNoAsignados run to show an error
' list: writes the named file to standard output and exits.
Module Notepad
    Sub Main(ByVal args As String())
        Console.Write(System.IO.File.ReadAllText(String.Join(" ", args)))
    End Sub
End Module
