Module BookDataStore

    ''' <summary>
    ''' Shared across the program, and Nothing until it is assigned.
    ''' </summary>
    Public BookData As DataSet

    ''' <summary>
    ''' The settings file beside the program: table "font" holds the player templates, table
    ''' "char1" the player last chosen.
    ''' </summary>
    Private ReadOnly Property SettingsPath() As String
        Get
            Return System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "eBook.xml")
        End Get
    End Property

    Public Sub ReadSettings()
        BookData = New DataSet()
        BookData.ReadXml(SettingsPath)
    End Sub

    Public Sub WriteSettings()
        BookData.WriteXml(SettingsPath)
    End Sub

End Module
