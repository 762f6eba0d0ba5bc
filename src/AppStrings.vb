Module AppStrings

    ''' <summary>
    ''' The last entry of the pages-per-folder list: every page goes into one folder.
    ''' </summary>
    Public AllInOneFolderText As String = "All in one folder"

    ''' <summary>
    ''' The caption of the convert button after a saving run.
    ''' </summary>
    Public ConvertButtonText As String = "Convert"

    ''' <summary>
    ''' The first entry of the encoding list: the encoding is detected from the file.
    ''' </summary>
    Public AutomaticEncodingText As String = "Automatic"

    ''' <summary>
    ''' The caption of the link label under the preview.
    ''' </summary>
    Public WebLinkText As String = "Visit the eBook website"

    ''' <summary>
    ''' The text of the open document, read once and reused until it is cleared.
    ''' </summary>
    Public SavedDocumentText As String = String.Empty

End Module
