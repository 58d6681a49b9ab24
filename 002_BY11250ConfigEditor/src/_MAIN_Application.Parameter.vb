Partial Module _MAIN_Application

    'Memorizza i dati dei parametri	(parameters)
    '=================================================================
    Public Structure Parameter

        Public Area As String
        Public Key As String
        ''' <summary>
        ''' IDNum, Len, Min, Max, Default, StepReg and Signed hold the raw map line until mapping
        ''' replaces them with decimal text.
        ''' </summary>
        Public IDNum As String
        Public Group As String
        Public Perm As String
        Public Des As String
        Public StartAddress As String
        Public Len As String
        Public Min As String
        Public Max As String
        ''' <summary>
        ''' CurVal is "?" until read, and NewVal is written only when it is numeric.
        ''' </summary>
        Public CurVal As String
        Public NewVal As String
        Public [Default] As String
        Public StepReg As String
        Public Signed As String
        Public Type As String
        Public BitDesc() As String
        Public tag As Integer

    End Structure

    Public Structure ParameterGroup
        Public F_Valid_Group As Boolean
        Public GroupName As String 'nome del gruppo
        Public Index() As UInteger 'indica la posizione dei parametri del gruppo nell'array dei parametri
        ''' <summary>
        ''' This stays 0 when the group has no CKSM parameter.
        ''' </summary>
        Public ChksmIndex As UInteger 'indica la posizione del parametro di checksum nell'array dei parametri
    End Structure

End Module
