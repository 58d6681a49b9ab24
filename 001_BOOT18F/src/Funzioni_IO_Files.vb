Imports System.Text

Module Funzioni_IO_Files

    '----------------------SaveToFile------------------------------
    'Funzione che salva la stringa nel percorso e nome file specificati
    '------------------------------------------------------------____
    Public Function SaveToFile(ByVal Stringa As String, ByVal Percorso As String, ByVal NomeFile As String) As Short
        Dim RET_VAl As Short

        RET_VAl = -1

        My.Computer.FileSystem.CreateDirectory(Percorso)
        My.Computer.FileSystem.WriteAllText(Percorso & "\" & NomeFile, Stringa, False, Encoding.ASCII)

        Return (RET_VAl)

    End Function


End Module
