Module BookDataStore

    ''' <summary>
    ''' Shared across the program, and Nothing until it is assigned.
    ''' </summary>
    Public BookData As DataSet

End Module
