Partial Module _MAIN_Application


    'Memorizza le informazioni sulle funzioni analogiche in ingresso
    '=================================================================
    Public Structure AI_AppFunction

        Public Key As String 'KEY della funzione analogica in ingresso indicata.
        ''' <summary>
        ''' IDNum holds the raw FAII_ line until mapping replaces it with decimal text, and it must
        ''' be unique among analog input functions.
        ''' </summary>
        Public IDNum As String 'Numero ID della funzione
        Public Des As String 'Descrizione della funzione
        Public MsgNum As String 'Numero di messaggio da emettere
        Public Code As String 'Codice univoco di identificazione delle funzione pari al STARTADDRESS 
        Public Groups() As String 'elenco dei gruppi che devono essere abilitati nella definizione di questa funzione
        Public tag As Integer 'Chiave fissa (indice) della funzione
    End Structure

End Module
