Partial Module _MAIN_Application

    'Memorizza i dati del file corrispondenti alla risosa
    '=================================================================
    Public Structure MemorySegment
        ''' <summary>
        ''' Filled only by SplitFileElements. All fields are raw text cut from the file name, with
        ''' the addresses and revision still in hex.
        ''' </summary>
        Public Area As String               'Area del parametro
        Public Key As String                'Chiave identificativa del parametro
        Public Title As String              'nome del parametro
        Public StartAddress As String       'Indirizzo di partenza, detto di start
        Public EndAddress As String         'indirizzo di fine, detto di end
        Public Revisione As String          'Indica la numerazione della revisione in cifre HEX
        Public FileNameFound As String      'Nome del file originale da cui sono stati ricavati i dati
    End Structure

End Module
