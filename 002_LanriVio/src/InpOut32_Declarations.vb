Module InpOut32_Declarations
    ''' <summary>
    ''' Short is signed: port addresses above &amp;H7FFF pass as negative numbers.
    ''' </summary>
    Declare Function Inp Lib "inpout32.dll" _
    Alias "Inp32" (ByVal PortAddress As Short) _
    As Short

    Declare Sub Out Lib "inpout32.dll" _
      Alias "Out32" (ByVal PortAddress As Short, _
      ByVal Value As Short)
End Module
