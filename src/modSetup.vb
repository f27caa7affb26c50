Imports IWshRuntimeLibrary


Module modSetup

    Public lecteurParDéfautWindows As String = Nothing
    ''' <summary>
    ''' Drive root for the install paths, filled in by Installe.
    ''' </summary>
    Public lecteurParDéfautVALLELOR As String = Nothing
    Public senderVALLELOR As String = Nothing
End Module
