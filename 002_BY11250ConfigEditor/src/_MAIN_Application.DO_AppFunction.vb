Partial Module _MAIN_Application


    'Memorizza le informazioni sulle funzioni digitali in uscita
    '=================================================================
    Public Structure DO_AppFunction

        Public Key As String 'KEY della funzione digitale in uscita indicata.
        Public IDNum As String 'Numero ID della funzione
        Public Des As String 'Descrizione della funzione
        Public MsgNum As String 'Numero di messaggio da emettere
        Public Code As String 'Codice univoco di identificazione delle funzione pari al STARTADDRESS 
        ''' <summary>
        ''' The groups come from the FDOG_ line: the numeric fields before the ";" pass through
        ''' CInt, so "007" becomes "7".
        ''' </summary>
        Public Groups() As String 'elenco dei gruppi che devono essere abilitati nella definizione di questa funzione
        Public tag As Integer 'Chiave fissa (indice) della funzione
    End Structure

End Module
