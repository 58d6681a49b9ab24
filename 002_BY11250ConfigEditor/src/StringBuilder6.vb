' Wraps a System.Text.StringBuilder so that + and & append strings to one buffer, with implicit
' conversions to and from String.
Imports System.Text

Public Class StringBuilder6

    Private buffer As System.Text.StringBuilder

    Public Sub New()
        buffer = New System.Text.StringBuilder
    End Sub

    Public Overrides Function ToString() As String
        Return buffer.ToString
    End Function

    ''' <summary>
    ''' Appends to op1's own buffer and returns that same object, so "s = s + x" changes s in place.
    ''' </summary>
    Public Shared Operator +(ByVal op1 As StringBuilder6, ByVal op2 As String) As StringBuilder6
        op1.buffer.Append(op2)
        Return op1
    End Operator

    Public Shared Operator &(ByVal op1 As StringBuilder6, ByVal op2 As String) As StringBuilder6
        op1.buffer.Append(op2)
        Return op1
    End Operator

    Public Shared Widening Operator CType(ByVal op As StringBuilder6) As String
        Return op.ToString()
    End Operator

    Public Shared Widening Operator CType(ByVal str As String) As StringBuilder6
        Dim sb As New StringBuilder6()
        sb.buffer.Append(str)
        Return sb
    End Operator

End Class
