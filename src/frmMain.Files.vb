' Collects a document's text for the form by running an external converter as a hidden child
' process and reading back what it leaves under the system temp path, then deleting those
' temporary files. Two extractors scan a listing file that the tool produces for embedded file
' names and join the contents of the files those names point to. The third reads one output file.
' All three take the source from the shared _sourcePath field, which the drop path and the
' open-chapters button set before calling OpenLoadedBook. The rest of the file accepts dropped
' files by extension, rewrites four header bytes in a file, picks a font style, saves JPEGs and
' starts preview generation when the form appears.
Imports System.IO
Imports System.Drawing.Imaging

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the converter that sits next to the executable and waits for it to finish. It then
    ''' scans only the first listing file it finds, resolving each name the listing references to a
    ''' file under the temp path and joining those files' text. If that gives nothing, it falls back
    ''' to the largest extracted file of another pattern. The working folder and the result file are
    ''' removed before returning on every path that gets that far.
    ''' </summary>
    Private Function ExtractTextFromArchive(ByVal inputFile As String) As String
        Dim intStart As Integer
        Dim intEnd As Integer
        Dim strHTM As String
        Dim arrInputText() As String = Nothing
        Dim strHTMFileName As String = String.Empty
        Dim largestSize As Integer
        Dim strLongestHTM As String = String.Empty

        ' A missing tool is reported before anything is created, so there is nothing to clean up
        ' on this early return.
        If Not File.Exists(AppDomain.CurrentDomain.BaseDirectory & StringDecryptor.GetString(-1194930744)) Then
            MsgBox(StringDecryptor.GetString(-1194930781))
            Return String.Empty
        End If

        ' The working folder is emptied by deleting and recreating it, so files left by an earlier
        ' run are never scanned.
        If Directory.Exists(Path.GetTempPath & StringDecryptor.GetString(-1194930786)) Then
            Directory.Delete(Path.GetTempPath & StringDecryptor.GetString(-1194930786), True)
        End If
        Directory.CreateDirectory(Path.GetTempPath & StringDecryptor.GetString(-1194930786))

        ' The old result file is removed so the check before the reread only sees output from this
        ' run.
        If File.Exists(Path.GetTempPath & StringDecryptor.GetString(-1194930802)) Then
            File.Delete(Path.GetTempPath & StringDecryptor.GetString(-1194930802))
        End If

        Dim p As New Process
        p.StartInfo.FileName = AppDomain.CurrentDomain.BaseDirectory & StringDecryptor.GetString(-1194930744)
        p.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
        p.StartInfo.Arguments = StringDecryptor.GetString(-1194930824) & _sourcePath & StringDecryptor.GetString(-1194930848) & Path.GetTempPath & StringDecryptor.GetString(-1194930834)
        p.Start()
        ' WaitForExit blocks the UI thread until the tool exits, so its output is complete before
        ' the scan below starts.
        p.WaitForExit()

        ' The Exit For at the end of the body means only the first matching listing file is
        ' processed.
        For Each f As String In My.Computer.FileSystem.GetFiles(Path.GetTempPath & StringDecryptor.GetString(-1194930786), FileIO.SearchOption.SearchTopLevelOnly, New String() {StringDecryptor.GetString(-1194930851)})
            arrInputText = File.ReadAllLines(f)
            For i As Integer = 0 To UBound(arrInputText)
                intStart = InStr(arrInputText(i).ToLower, StringDecryptor.GetString(-1194930871))
                If intStart > 0 Then
                    ' InStr positions are 1-based, and the marker is found in a lowered copy of
                    ' the same length, so positions carry over to the original line. For example,
                    ' a marker at 10 and a delimiter at 25 give the 8 characters 17 to 24. If
                    ' there is no delimiter, the negative length makes Mid raise an exception.
                    intEnd = InStr(intStart + 7, arrInputText(i), StringDecryptor.GetString(-1194930824))
                    strHTMFileName = Mid(arrInputText(i), intStart + 7, intEnd - intStart - 7)

                    ' Every line is rescanned for each name found, so work grows with the square
                    ' of the line count. A name listed on several lines is appended once for each
                    ' of them.
                    For j As Integer = 0 To UBound(arrInputText)
                        intStart = InStr(arrInputText(j).ToLower, StringDecryptor.GetString(-1194930885) & strHTMFileName.ToLower & StringDecryptor.GetString(-1194930824))
                        If intStart > 0 Then
                            ' The third marker is searched from the start of the line, so the
                            ' first one on that line is used, wherever the name matched.
                            intStart = InStr(arrInputText(j).ToLower, StringDecryptor.GetString(-1194930912))
                            If intStart > 0 Then
                                intEnd = InStr(intStart + 6, arrInputText(j), StringDecryptor.GetString(-1194930824))
                                If intEnd > 0 Then
                                    ' This uses the same arithmetic as above with an offset of 6:
                                    ' a marker at 5 and a delimiter at 20 give the 9 characters 11
                                    ' to 19.
                                    strHTM = Mid(arrInputText(j), intStart + 6, intEnd - intStart - 6)
                                    If File.Exists(Path.GetTempPath & StringDecryptor.GetString(-1194930925) & strHTM) Then
                                        strLongestHTM &= File.ReadAllText(Path.GetTempPath & StringDecryptor.GetString(-1194930925) & strHTM)
                                    End If
                                End If
                            End If
                        End If
                    Next
                End If
            Next
            ' The result file is written even when nothing was collected, so the reread below
            ' always runs once a listing file was found.
            File.WriteAllText(Path.GetTempPath & StringDecryptor.GetString(-1194930802), strLongestHTM)
            Exit For
        Next

        If File.Exists(Path.GetTempPath & StringDecryptor.GetString(-1194930802)) Then
            ' The reread through ReadTextFile replaces the joined string with the text as
            ' ReadTextFile returns it.
            strLongestHTM = ReadTextFile(Path.GetTempPath & StringDecryptor.GetString(-1194930802))
        End If

        'if no text was collected above, read the longest extracted file
        If strLongestHTM = String.Empty Then
            Dim strHTMFile As String = String.Empty
            For Each f As String In My.Computer.FileSystem.GetFiles(Path.GetTempPath & StringDecryptor.GetString(-1194930786), FileIO.SearchOption.SearchTopLevelOnly, New String() {StringDecryptor.GetString(-1194930942)})
                ' largestSize starts at 0, so an empty file is never chosen. On equal sizes the
                ' first file found is kept.
                If My.Computer.FileSystem.GetFileInfo(f).Length > largestSize Then
                    strHTMFile = f
                    ' CInt raises an OverflowException for a file larger than Integer.MaxValue
                    ' bytes.
                    largestSize = CInt(My.Computer.FileSystem.GetFileInfo(f).Length)
                End If
            Next

            ' If no matching file is larger than zero bytes, the result stays empty.
            If strHTMFile = String.Empty Then
                strLongestHTM = String.Empty
            Else
                strLongestHTM = ReadTextFile(strHTMFile)
            End If
        End If

        If Directory.Exists(Path.GetTempPath & StringDecryptor.GetString(-1194930786)) Then Directory.Delete(Path.GetTempPath & StringDecryptor.GetString(-1194930786), True)
        If File.Exists(Path.GetTempPath & StringDecryptor.GetString(-1194930802)) Then File.Delete(Path.GetTempPath & StringDecryptor.GetString(-1194930802))

        Return strLongestHTM
    End Function

    ''' <summary>
    ''' Works like the archive extractor, except that the tool path comes from an environment
    ''' variable and the output folder is passed before the source. Each listing line needs two
    ''' markers and adds at most one file, and there is no fallback when nothing is found.
    ''' </summary>
    Private Function ExtractTextFromEnvironmentTool(ByVal inputFile As String) As String
        Dim intStart As Integer
        Dim intEnd As Integer
        Dim strHTMFileName As String
        Dim arrInputText() As String
        ' strAllText starts as Nothing. The &= operator treats it as empty, and WriteAllText
        ' writes an empty file if nothing is appended.
        Dim strAllText As String

        If Not File.Exists(Environment.GetEnvironmentVariable(StringDecryptor.GetString(-1194930931)) & StringDecryptor.GetString(-1194931464)) Then
            MsgBox(StringDecryptor.GetString(-1194931478))
            Return String.Empty
        End If

        If Directory.Exists(Path.GetTempPath & StringDecryptor.GetString(-1194930786)) Then
            Directory.Delete(Path.GetTempPath & StringDecryptor.GetString(-1194930786), True)
        End If
        Directory.CreateDirectory(Path.GetTempPath & StringDecryptor.GetString(-1194930786))

        If File.Exists(Path.GetTempPath & StringDecryptor.GetString(-1194931491)) Then
            File.Delete(Path.GetTempPath & StringDecryptor.GetString(-1194931491))
        End If

        Dim p As New Process
        p.StartInfo.FileName = Environment.GetEnvironmentVariable(StringDecryptor.GetString(-1194930931)) & StringDecryptor.GetString(-1194931464)
        p.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
        p.StartInfo.Arguments = StringDecryptor.GetString(-1194931505) & Path.GetTempPath & StringDecryptor.GetString(-1194931523) & _sourcePath
        p.Start()
        p.WaitForExit()

        For Each f As String In My.Computer.FileSystem.GetFiles(Path.GetTempPath & StringDecryptor.GetString(-1194930786), FileIO.SearchOption.SearchTopLevelOnly, New String() {StringDecryptor.GetString(-1194931540)})
            arrInputText = File.ReadAllLines(f)
            For i As Integer = 0 To UBound(arrInputText)
                intStart = InStr(arrInputText(i).ToLower, StringDecryptor.GetString(-1194931560))
                If intStart > 0 Then
                    ' The second marker is searched from the first marker's position, so it must
                    ' appear at or after the first one.
                    intStart = InStr(intStart, arrInputText(i).ToLower, StringDecryptor.GetString(-1194931571))
                    If intStart > 0 Then
                        intEnd = InStr(intStart + 7, arrInputText(i), StringDecryptor.GetString(-1194931585))
                        ' The name starts 7 characters after the second marker, measured from
                        ' intStart, and ends at the closing delimiter that follows it.
                        If intEnd > 0 Then strHTMFileName = Mid(arrInputText(i), intStart + 7, intEnd - intStart - 7)
                    End If

                    ' strHTMFileName is not reset between lines. If a later line lacks the second
                    ' marker or its delimiter, the name from an earlier line is used again and its
                    ' file is appended again.
                    If File.Exists(Path.GetTempPath & StringDecryptor.GetString(-1194930925) & strHTMFileName) Then
                        strAllText &= File.ReadAllText(Path.GetTempPath & StringDecryptor.GetString(-1194930925) & strHTMFileName)
                    End If
                End If
            Next
            File.WriteAllText(Path.GetTempPath & StringDecryptor.GetString(-1194931491), strAllText)
            Exit For
        Next

        If File.Exists(Path.GetTempPath & StringDecryptor.GetString(-1194931491)) Then
            strAllText = ReadTextFile(Path.GetTempPath & StringDecryptor.GetString(-1194931491))
        End If

        If Directory.Exists(Path.GetTempPath & StringDecryptor.GetString(-1194930786)) Then Directory.Delete(Path.GetTempPath & StringDecryptor.GetString(-1194930786), True)
        If File.Exists(Path.GetTempPath & StringDecryptor.GetString(-1194931491)) Then File.Delete(Path.GetTempPath & StringDecryptor.GetString(-1194931491))

        Return strAllText
    End Function

    ''' <summary>
    ''' Runs the tool beside the executable on the source and returns the one output file's text,
    ''' deleting that file. It returns an empty string when the tool is missing or writes nothing.
    ''' </summary>
    Private Function ConvertWithExternalTool(ByVal inputFile As String) As String
        Dim p As New Process
        Dim strMetadataOutput As String

        If Not File.Exists(AppDomain.CurrentDomain.BaseDirectory & StringDecryptor.GetString(-1194931610)) Then
            MsgBox(StringDecryptor.GetString(-1194931622))
            Return String.Empty
        End If

        ' The stale output is removed first, so an output from an earlier run is never returned as
        ' this run's result.
        If File.Exists(Path.GetTempPath & StringDecryptor.GetString(-1194931658)) Then File.Delete(Path.GetTempPath & StringDecryptor.GetString(-1194931658))

        p.StartInfo.FileName = AppDomain.CurrentDomain.BaseDirectory & StringDecryptor.GetString(-1194931610)
        p.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
        p.StartInfo.Arguments = StringDecryptor.GetString(-1194930824) & _sourcePath & StringDecryptor.GetString(-1194930848) & Path.GetTempPath & StringDecryptor.GetString(-1194931680)
        p.Start()
        p.WaitForExit()

        If File.Exists(Path.GetTempPath & StringDecryptor.GetString(-1194931658)) Then
            strMetadataOutput = ReadTextFile(Path.GetTempPath & StringDecryptor.GetString(-1194931658))
            File.Delete(Path.GetTempPath & StringDecryptor.GetString(-1194931658))
        Else
            strMetadataOutput = String.Empty
        End If

        Return strMetadataOutput
    End Function

    ''' <summary>
    ''' Loads the whole file into memory, overwrites the bytes at zero-based offsets 22 to 25, and
    ''' then replaces the file with the edited bytes.
    ''' </summary>
    Private Sub PatchEmbeddedHeader(ByVal Filename As String)
        Dim newBytes() As Byte = New Byte() {}
        Dim binReader As System.IO.BinaryReader
        Dim binWrite As System.IO.BinaryWriter
        Dim fileLength As Integer

        ' Read the file into a byte array
        Dim stream As New FileStream(Filename, FileMode.Open)
        binReader = New System.IO.BinaryReader(stream)
        binReader.BaseStream.Seek(0, SeekOrigin.Begin)
        ' FileInfo.Length is a Long, and assigning it to an Integer overflows for files over
        ' Integer.MaxValue bytes.
        fileLength = New FileInfo(Filename).Length
        ' A file shorter than 26 bytes makes the edits below raise an index exception. The file is
        ' still untouched at that point, because the delete comes after the edits.
        ReDim newBytes(fileLength - 1)
        binReader.Read(newBytes, 0, newBytes.Length)
        binReader.Close()
        stream.Close()

        ' Change the bytes at position 22-25
        newBytes(22) = 36 ' $
        newBytes(23) = 255 ' ÿ
        newBytes(24) = 255 ' ÿ
        newBytes(25) = 255 ' ÿ

        ' Write the byte array to the same file
        File.Delete(Filename)
        ' CreateNew needs the file to be absent, which the Delete just before it ensures.
        Dim fs As New FileStream(Filename, FileMode.CreateNew)
        binWrite = New BinaryWriter(fs)
        binWrite.Write(newBytes)
        fs.Flush()
        binWrite.Close()
    End Sub

    Private Sub OnFileDragEnter(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter
        ' Only the presence of file-drop data is checked here; the extension is checked when the
        ' file is dropped.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then _
            e.Effect = DragDropEffects.All Else e.Effect = DragDropEffects.None
    End Sub

    Private Sub OnFileDrop(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop
        Try
            Dim FileList() As String
            ' Only the first of several dropped files is used. Any exception from loading is
            ' swallowed, so the drop just ends without a message.
            FileList = e.Data.GetData(DataFormats.FileDrop, True)
            LoadFileIfSupported(FileList(0))
            Me.Focus()
            Application.DoEvents()
        Catch ex As Exception
            ' Do nothing ...
        End Try
    End Sub

    Private Sub LoadFileIfSupported(ByVal Filename As String)
        Dim ext As String
        Dim blnCanConvert As Boolean
        Dim intFilenameStart As Integer

        ' InStrRev finds the last separator. A name without one exits silently, with no beep.
        intFilenameStart = InStrRev(Filename, StringDecryptor.GetString(-1194930752))
        If intFilenameStart = 0 Then Exit Sub

        ' The extension is the text after the separator, uppercased. For example, a separator at
        ' 10 in a 13-character name gives characters 11 to 13.
        ext = Mid(Filename, intFilenameStart + 1).ToUpper

        Select Case ext
            Case StringDecryptor.GetString(-1194931695)
                blnCanConvert = True
            Case StringDecryptor.GetString(-1194931681), StringDecryptor.GetString(-1194931707)
                blnCanConvert = True
            Case StringDecryptor.GetString(-1194931214)
                blnCanConvert = True
            Case StringDecryptor.GetString(-1194931208)
                blnCanConvert = True
            Case StringDecryptor.GetString(-1194931226)
                blnCanConvert = True
            ' This type is accepted only after _isWordInstalled has been set.
            Case StringDecryptor.GetString(-1194931220)
                If _isWordInstalled Then blnCanConvert = True
            Case Else
                blnCanConvert = False
        End Select

        If Not blnCanConvert Then
            Beep()
            Exit Sub
        End If

        _sourcePath = Filename
        ' Saved text from the previous document is cleared before conversion. Unlike the open
        ' dialog path, a drop does not set _chapterMode.
        AppStrings.SavedDocumentText = String.Empty
        ' _sourcePath is set only after the type is accepted, so a rejected drop leaves the
        ' current document in place.
        OpenLoadedBook()

    End Sub

    Private Sub OnOpenChaptersClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim fd As New OpenFileDialog
        fd.CheckFileExists = True
        fd.Filter = StringDecryptor.GetString(-1194931238)
        fd.ShowDialog()
        ' The result of ShowDialog is ignored. A cancel leaves FileName empty on this new dialog,
        ' and this check catches it.
        If fd.FileName = String.Empty Then Exit Sub
        _sourcePath = fd.FileName
        AppStrings.SavedDocumentText = String.Empty
        _chapterMode = True
        OpenLoadedBook()
    End Sub

    ''' <summary>
    ''' Returns the first available style in the order Regular, Bold, Italic, Underline, Strikeout.
    ''' An unknown font name makes the FontFamily constructor throw before any check runs.
    ''' </summary>
    Private Function ChooseFontStyle(ByVal fontName As String) As FontStyle
        Dim family As New FontFamily(fontName)
        If family.IsStyleAvailable(FontStyle.Regular) Then
            Return FontStyle.Regular
        ElseIf family.IsStyleAvailable(FontStyle.Bold) Then
            Return FontStyle.Bold
        ElseIf family.IsStyleAvailable(FontStyle.Italic) Then
            Return FontStyle.Italic
        ElseIf family.IsStyleAvailable(FontStyle.Underline) Then
            Return FontStyle.Underline
        ElseIf family.IsStyleAvailable(FontStyle.Strikeout) Then
            Return FontStyle.Strikeout
        Else
            Return FontStyle.Regular
        End If
    End Function

#Region " Form Events "

    ''' <summary>
    ''' This clears the saved text before generating, which the Shown handler below does not do.
    ''' </summary>
    Private Sub OnVisibleGenerate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Not Me.Visible Then Exit Sub
        ' Skips the call while a template is loading, so this event cannot start a second preview.
        If _loadingTemplate Then Exit Sub
        AppStrings.SavedDocumentText = String.Empty
        GenerateEbook(True)
    End Sub

#End Region

#Region " Functions "

    Public Shared Sub SaveJpeg(ByVal path As String, ByVal img As Image, ByVal quality As Long)
        ' A quality outside 0 to 100 is replaced, so 150 becomes 95. The value is a Long to match
        ' the EncoderParameter overload.
        If quality < 0 OrElse quality > 100 Then quality = 95
        ' Encoder parameter for image quality
        Dim qualityParam As New EncoderParameter(Encoder.Quality, quality)
        ' Jpeg image codec
        Dim jpegCodec As ImageCodecInfo = FindImageCodec(StringDecryptor.GetString(-1194931281))
        Dim encoderParams As New EncoderParameters(1)
        encoderParams.Param(0) = qualityParam
        img.Save(path, jpegCodec, encoderParams)
    End Sub

    ''' <summary>
    ''' Linear search over the installed encoders that returns the first exact MIME match, or
    ''' Nothing.
    ''' </summary>
    Private Shared Function FindImageCodec(ByVal mimeType As String) As ImageCodecInfo
        Dim j As Integer
        Dim encoders() As ImageCodecInfo
        encoders = ImageCodecInfo.GetImageEncoders()
        For j = 0 To encoders.Length - 1
            If encoders(j).MimeType = mimeType Then
                Return encoders(j)
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' This runs the same checks as the VisibleChanged handler but leaves the saved text as it is.
    ''' When the form first appears, both handlers pass those checks, so GenerateEbook is called
    ''' from each.
    ''' </summary>
    Private Sub OnShownGenerate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        If Not Me.Visible Then Exit Sub
        If _loadingTemplate Then Exit Sub
        GenerateEbook(True)
    End Sub

#End Region

End Class
