''' <summary>
''' Shared by both programs (002 links this file).
''' </summary>
Public Module mod_ASCII_table

    ''' <summary>
    ''' The character a byte stands for in a name or a hex dump: printable ASCII as itself, any
    ''' other byte as a dot.
    ''' </summary>
    Public Function ASCII_table(value As Byte) As String
        If value >= 32 And value <= 126 Then
            Return ChrW(value)
        End If
        Return "."
    End Function

End Module
