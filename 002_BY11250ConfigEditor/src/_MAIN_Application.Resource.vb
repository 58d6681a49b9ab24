Partial Module _MAIN_Application


    'Memorizza i dati di tipo Resource	(risorsa)
    '=================================================================
    Public Structure Resource

        ''' <summary>
        ''' Addresses, ID and segment count are decimal text from the map file, and ResEndAddress is
        ''' ResStartAddress plus RLEN minus one.
        ''' </summary>
        Public ResArea As String
        Public ResKey As String
        Public ResIDNum As String
        Public ResGroup As String
        Public ResPerm As String
        Public ResTitle As String
        Public ResStartAddress As String
        Public ResEndAddress As String
        Public ResDivSegments As String
        Public FileNameFound() As String
        Public ResOptional As Boolean
        ''' <summary>
        ''' tag equals the array index and is used to write back from For Each copies.
        ''' </summary>
        Public tag As Integer

    End Structure

    Public Structure ResourceGroup
        Public GroupName As String 'nome del gruppo
        Public Index() As UInteger 'indica la posizione delle risorse del gruppo nell'array delle risorse
    End Structure

End Module
