' Stand-in for the program's hidden string table, which is not shipped. It decodes nothing:
' every id comes back as its own text, and a job that needs the hidden string stops there.
Module StringDecryptor

    Public Function GetString(ByVal id As Integer) As String
        Return id.ToString()
    End Function

End Module
