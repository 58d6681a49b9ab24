''' <summary>
''' The test and exit codes a connected device needs before it answers as the package expects
''' (Load_DevData, Connetti_Device). A test code is sent as the first byte of a second version
''' request and an exit code as the first byte of the exit command; Nothing in testcode keeps the
''' feature off. None of the device data the packages give names such codes, so every device is
''' answered with the feature off.
''' </summary>
Module Compatibility

    Public Function CompatibilityCheck(ByVal Dati As DichiarazioniPubbliche.DEVICEAPPLICATION) As DichiarazioniPubbliche.CHKANDEXITCODES
        Return New DichiarazioniPubbliche.CHKANDEXITCODES
    End Function

End Module
