Partial Module _MAIN_Application


    'Memorizza le informazioni sulle funzioni digitali in ingresso
    '=================================================================
    Public Structure DI_AppFunction

        Public Key As String 'KEY della funzione digitale in ingresso indicata.
        Public IDNum As String 'Numero ID della funzione
        Public Des As String 'Descrizione della funzione
        Public MsgNum As String 'Numero di messaggio da emettere
        Public Code As String 'Codice univoco di identificazione delle funzione pari al STARTADDRESS 
        ''' <summary>
        ''' Delay on, delay off and config each need a constant or a pointer. When both exist only
        ''' the constant is decoded, and the pointer keeps its raw line.
        ''' </summary>
        Public KDelayOn As String 'DelayOn costante
        Public KDelayOff As String 'DelayOff costante
        Public KConfig As String ' Configurazione costante
        Public DelayOn_Pointer As String 'DelayOn assegnato da tabella
        Public DelayOff_Pointer As String 'DelayOff assegnato da tabella
        Public Config_Pointer As String ' Configurazione assegnata da tabella
        Public Groups() As String 'elenco dei gruppi che devono essere abilitati nella definizione di questa funzione
        Public tag As Integer 'Chiave fissa (indice) della funzione
    End Structure

End Module
