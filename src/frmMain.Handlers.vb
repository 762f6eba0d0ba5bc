' Handles the main form's events and supplies helper functions for them. On load it reads
' settings, checks a registry key and fills the option lists. After that, most control changes
' call GenerateEbook(True). The shared flags _loadingTemplate and _updatingRotation let one
' handler change controls without the other handlers generating again, and _sizeTyped decides
' whether the size boxes regenerate. Opening a document sets _sourcePath, enables the option
' groups and generates once; closing the form saves the current entry and writes settings. The
' helpers read text files in a chosen or detected encoding, rewrite a string through a fixed chain
' of replacements, and start processes or folders.
Imports System.Text.RegularExpressions
Imports href.Utils
Imports Microsoft.Win32
Imports System.IO
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Returns the whole file content as a string. If ComboBox7 holds a named encoding, the file is
    ''' read with that encoding, and any error (an unknown name, a missing file) reaches the caller.
    ''' If it holds the automatic entry, EncodingTools.OpenTextFile supplies the reader; any error
    ''' in that path shows a message box and returns an empty string.
    ''' </summary>
    Public Function ReadTextFile(ByVal filename As String) As String
        Dim readEncoding As System.Text.Encoding
        Dim reader As StreamReader
        Dim content As String
        Dim autoReader As StreamReader
        Dim autoContent As String

        ' The first entry of this list is AppStrings.AutomaticEncodingText, added in frmMain_Load.
        ' Any other entry is an encoding name from Encoding.GetEncodings and is used directly.
        ' AutomaticEncodingText must not change after load, or this comparison stops matching the
        ' list entry.
        If Not ComboBox7.SelectedItem = AppStrings.AutomaticEncodingText Then
            readEncoding = System.Text.Encoding.GetEncoding(ComboBox7.SelectedItem)
            reader = New StreamReader(filename, readEncoding)
            Try
                content = reader.ReadToEnd()
            Finally
                ' Finally closes the reader even when ReadToEnd throws, before the content is
                ' returned.
                reader.Close()
            End Try
            Return content
        End If

        Try
            autoReader = EncodingTools.OpenTextFile(filename)
            autoContent = autoReader.ReadToEnd()
            autoReader.Close()
            ' Setting autoReader to Nothing right after closing it keeps the Catch block from
            ' closing it a second time.
            autoReader = Nothing
            ReadTextFile = autoContent
        Catch ex As Exception
            ' autoReader is still Nothing when OpenTextFile itself throws, so this check avoids
            ' calling Close on no reader.
            If autoReader IsNot Nothing Then autoReader.Close()
            MsgBox(StringDecryptor.GetString(-1194928845), MsgBoxStyle.Critical, StringDecryptor.GetString(-1194929414))
            ReadTextFile = String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Returns True when a subkey named by a StringDecryptor.GetString value exists under
    ''' HKEY_CLASSES_ROOT, and False otherwise. When it exists, the function also reads a second
    ''' subkey's value stored under the empty name and, if there is one, stores it in _fileFormat as
    ''' a side effect; otherwise _fileFormat keeps its earlier value. frmMain_Load calls it once.
    ''' </summary>
    Public Function IsWordInstalled() As Boolean
        Dim classesRoot As RegistryKey = Registry.ClassesRoot
        Dim wordKey As RegistryKey = classesRoot.OpenSubKey(StringDecryptor.GetString(-1194929434))
        If wordKey Is Nothing Then
            IsWordInstalled = False
        Else
            IsWordInstalled = True
            ' The first key is only tested for presence, so it is closed before the second one is
            ' opened.
            wordKey.Close()
            Dim versionKey As RegistryKey = classesRoot.OpenSubKey(StringDecryptor.GetString(-1194929441))
            If versionKey IsNot Nothing AndAlso versionKey.GetValue(String.Empty) IsNot Nothing Then
                _fileFormat = CStr(versionKey.GetValue(String.Empty))
            End If
            ' Closed on its own line because the key can exist while its value is missing, which
            ' skips the assignment above.
            If versionKey IsNot Nothing Then versionKey.Close()
        End If
    End Function

    ''' <summary>
    ''' Applies a fixed sequence of literal and regular-expression replacements, each working on the
    ''' output of the one before, so moving a step changes what later patterns see. The literal
    ''' Replace calls, the first regex step and the last three regex steps are case sensitive; the
    ''' other regex steps ignore case. Any exception, including one from a null SourceHTML, returns
    ''' an empty string instead of partial output.
    ''' </summary>
    Public Function StripHTML(ByVal SourceHTML As String) As String
        Try
            Dim result As String = SourceHTML.Replace(StringDecryptor.GetString(-1194929479), StringDecryptor.GetString(-1194927944))
            result = result.Replace(StringDecryptor.GetString(-1194929503), StringDecryptor.GetString(-1194927944))
            result = result.Replace(StringDecryptor.GetString(-1194929495), StringDecryptor.GetString(-1194927944))
            result = Regex.Replace(result, StringDecryptor.GetString(-1194929519), StringDecryptor.GetString(-1194927944))
            result = Regex.Replace(result, StringDecryptor.GetString(-1194929506), StringDecryptor.GetString(-1194929546), RegexOptions.IgnoreCase)
            result = Regex.Replace(result, StringDecryptor.GetString(-1194929567), StringDecryptor.GetString(-1194929597), RegexOptions.IgnoreCase)
            result = Regex.Replace(result, StringDecryptor.GetString(-1194929587), String.Empty, RegexOptions.IgnoreCase)
            result = Regex.Replace(result, StringDecryptor.GetString(-1194929621), StringDecryptor.GetString(-1194929663), RegexOptions.IgnoreCase)
            result = Regex.Replace(result, StringDecryptor.GetString(-1194929166), StringDecryptor.GetString(-1194929198), RegexOptions.IgnoreCase)
            result = Regex.Replace(result, StringDecryptor.GetString(-1194929214), String.Empty, RegexOptions.IgnoreCase)
            result = Regex.Replace(result, StringDecryptor.GetString(-1194929220), StringDecryptor.GetString(-1194929253), RegexOptions.IgnoreCase)
            result = Regex.Replace(result, StringDecryptor.GetString(-1194929275), StringDecryptor.GetString(-1194929306), RegexOptions.IgnoreCase)
            result = Regex.Replace(result, StringDecryptor.GetString(-1194929321), String.Empty, RegexOptions.IgnoreCase)
            ' Text inserted by this step and the next two uses the same keys that the regex steps
            ' near the end search for, so it gets rewritten a second time there.
            result = Regex.Replace(result, StringDecryptor.GetString(-1194929357), StringDecryptor.GetString(-1194929495), RegexOptions.IgnoreCase)
            result = Regex.Replace(result, StringDecryptor.GetString(-1194929371), StringDecryptor.GetString(-1194929479), RegexOptions.IgnoreCase)
            result = Regex.Replace(result, StringDecryptor.GetString(-1194929382), StringDecryptor.GetString(-1194929479), RegexOptions.IgnoreCase)
            result = Regex.Replace(result, StringDecryptor.GetString(-1194929393), StringDecryptor.GetString(-1194929952), RegexOptions.IgnoreCase)
            result = Regex.Replace(result, StringDecryptor.GetString(-1194929937), StringDecryptor.GetString(-1194929952), RegexOptions.IgnoreCase)
            result = Regex.Replace(result, StringDecryptor.GetString(-1194929983), StringDecryptor.GetString(-1194929952), RegexOptions.IgnoreCase)
            result = Regex.Replace(result, StringDecryptor.GetString(-1194929996), String.Empty, RegexOptions.IgnoreCase)
            result = Regex.Replace(result, StringDecryptor.GetString(-1194927944), StringDecryptor.GetString(-1194927944), RegexOptions.IgnoreCase)
            result = Regex.Replace(result, StringDecryptor.GetString(-1194930010), StringDecryptor.GetString(-1194930003), RegexOptions.IgnoreCase)
            result = Regex.Replace(result, StringDecryptor.GetString(-1194930021), StringDecryptor.GetString(-1194930046), RegexOptions.IgnoreCase)
            result = Regex.Replace(result, StringDecryptor.GetString(-1194930038), StringDecryptor.GetString(-1194930063), RegexOptions.IgnoreCase)
            result = Regex.Replace(result, StringDecryptor.GetString(-1194930055), StringDecryptor.GetString(-1194930080), RegexOptions.IgnoreCase)
            result = Regex.Replace(result, StringDecryptor.GetString(-1194930067), StringDecryptor.GetString(-1194930092), RegexOptions.IgnoreCase)
            result = Regex.Replace(result, StringDecryptor.GetString(-1194930046), StringDecryptor.GetString(-1194930046), RegexOptions.IgnoreCase)
            result = Regex.Replace(result, StringDecryptor.GetString(-1194930063), StringDecryptor.GetString(-1194930063), RegexOptions.IgnoreCase)
            result = Regex.Replace(result, StringDecryptor.GetString(-1194930084), StringDecryptor.GetString(-1194930108), RegexOptions.IgnoreCase)
            result = Regex.Replace(result, StringDecryptor.GetString(-1194930126), StringDecryptor.GetString(-1194930118), RegexOptions.IgnoreCase)
            result = Regex.Replace(result, StringDecryptor.GetString(-1194930144), String.Empty, RegexOptions.IgnoreCase)
            ' These two steps go back to exact literal matching, with no regex syntax and no case
            ' option.
            result = result.Replace(StringDecryptor.GetString(-1194930153), StringDecryptor.GetString(-1194929479))
            result = result.Replace(StringDecryptor.GetString(-1194929503), StringDecryptor.GetString(-1194929479))
            result = Regex.Replace(result, StringDecryptor.GetString(-1194929479), StringDecryptor.GetString(-1194927944))
            result = Regex.Replace(result, StringDecryptor.GetString(-1194929495), StringDecryptor.GetString(-1194927944))
            result = Regex.Replace(result, StringDecryptor.GetString(-1194930146), StringDecryptor.GetString(-1194927944))
            Return result
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Starts text with Process.Start. Text that begins with either of two prefixes is started
    ''' directly, without checking the file system. Other text is used only when it names an
    ''' existing file or directory. If it does not end with a given suffix, a program named by a
    ''' GetString value is started with the text as its argument; otherwise the text itself is
    ''' started. Paths that don't exist do nothing, and every exception is swallowed, including one
    ''' from null text.
    ''' </summary>
    Public Sub RunProgram(ByVal text As String)
        Try
            ' And and Or do not short-circuit, so both StartsWith calls always run; the text is
            ' lowercased first, so the prefix match ignores the text's case.
            If Not text.ToLower.StartsWith(StringDecryptor.GetString(-1194930167)) And Not text.ToLower.StartsWith(StringDecryptor.GetString(-1194929674)) Then
                If File.Exists(text) Or Directory.Exists(text) Then
                    If Not text.ToLower.EndsWith(StringDecryptor.GetString(-1194929695)) Then
                        Dim startInfo As New ProcessStartInfo()
                        startInfo.FileName = StringDecryptor.GetString(-1194929682)
                        startInfo.Arguments = text
                        Process.Start(startInfo)
                    Else
                        Process.Start(text)
                    End If
                End If
            Else
                Process.Start(text)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Saves the current entry and then writes settings, in that order, each time the form closes.
    ''' </summary>
    Private Sub frmMain_FormClosing(ByVal sender As System.Object, _
                               ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        SaveCurrentEntry()
        BookDataStore.WriteSettings()
    End Sub

    ''' <summary>
    ''' Fills the form's lists and sets their starting selections. ReadSettings must run before the
    ''' font loops below, because they read the "font" and "char1" tables of BookDataStore.BookData.
    ''' Setting SelectedIndex on ComboBox4 and ComboBox5 raises their SelectedIndexChanged handlers,
    ''' which call GenerateEbook(True) unless _loadingTemplate is True.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As System.Object, _
ByVal e As System.EventArgs) Handles MyBase.Load
        Label13.Text = String.Empty

        Dim counter As Integer
        Dim version As String
        version = Mid(My.Application.Info.Version.ToString, 1, My.Application.Info.Version.ToString.Length - 2)
        Me.Text = Me.Text & "	" & version
        'version = String suffix for Application Version
        Dim strCulture As String = System.Globalization.CultureInfo.CurrentCulture.Name
        ' The German texts must be set before the pages-per-folder and encoding lists below are
        ' filled, because those lists add these values.
        If Mid(strCulture.ToLower, 1, 2) = "de" Then
            AppStrings.AllInOneFolderText = StringDecryptor.GetString(-1194929722)
            AppStrings.ConvertButtonText = StringDecryptor.GetString(-1194929742)
            AppStrings.AutomaticEncodingText = StringDecryptor.GetString(-1194929748)
        End If

        Label11.Text = AppStrings.WebLinkText

        BookDataStore.ReadSettings()

        ' Stored in _isWordInstalled so that OnOpenFileClick can choose its filter without reading
        ' the registry again.
        _isWordInstalled = IsWordInstalled()

        CheckBox3.Text = CheckBox3.Text & Chr(176)
        CheckBox2.Text = CheckBox2.Text & Chr(176)

        'Font Size In List_Box
        For counter = 6 To 20
            ' The loop from 6 to 20 adds 15 entries, and the loop from 22 to 32 in steps of 2 adds
            ' six more (22, 24, 26, 28, 30, 32), giving 21 in total.
            ComboBox4.Items.Add(counter)
        Next
        For counter = 22 To 32 Step 2
            ComboBox4.Items.Add(counter)
        Next
        ' Index 4 is the fifth entry, which is size 10.
        ComboBox4.SelectedIndex = 4

        ' Font Families In List_Box
        Dim currentFontFamily As FontFamily
        For Each currentFontFamily In FontFamily.Families
            ComboBox5.Items.Add(currentFontFamily.Name)
        Next
        If ComboBox5.Items.Count > 0 Then
            For counter = 0 To ComboBox5.Items.Count - 1
                ' Compares each family name, lowercased, against a GetString value and stops at
                ' the first match.
                If LCase(ComboBox5.Items.Item(counter)) = StringDecryptor.GetString(-1194929797) Then
                    ComboBox5.SelectedIndex = counter
                    Exit For
                End If
            Next counter

            ' A VB For loop that runs to its end leaves counter one past the last index, so
            ' counter equals Count only when no name matched. With three families and no match,
            ' counter ends at 3 and the first family is selected; a match at index 1 exits with
            ' counter at 1. With no families at all, nothing is selected.
            If counter = ComboBox5.Items.Count Then
                ComboBox5.SelectedIndex = 0
            End If
        End If

        Dim listIndex As Integer

        'Seiten pro Ordner
        ComboBox3.Items.Add("50")
        ComboBox3.Items.Add("75")
        ComboBox3.Items.Add("100")
        ComboBox3.Items.Add("150")
        ComboBox3.Items.Add("200")
        ComboBox3.Items.Add("225")
        ComboBox3.Items.Add("250")
        ComboBox3.Items.Add("275")
        ComboBox3.Items.Add(AppStrings.AllInOneFolderText)
        ' ComboBox3 holds nine entries, the last being the all-in-one text; index 1 selects "75".
        ComboBox3.SelectedIndex = 1

        ' OpenLoadedBook and OnFileTypeChanged compare SelectedItem with the second and third of
        ' these strings. No selection is set for this list here.
        ComboBox2.Items.Add(StringDecryptor.GetString(-1194926698))
        ComboBox2.Items.Add(StringDecryptor.GetString(-1194927079))
        ComboBox2.Items.Add(StringDecryptor.GetString(-1194927137))

        'Schriften
        Dim exists As Boolean

        ' For each row of the "font" table, the name is added only if no existing ComboBox6 item
        ' equals it, so a name that appears on several rows is listed once.
        For counter = 0 To BookDataStore.BookData.Tables("font").Rows.Count - 1
            exists = False
            For listIndex = 0 To ComboBox6.Items.Count - 1
                If BookDataStore.BookData.Tables("font").Rows(counter).Item("name") = ComboBox6.Items.Item(listIndex) Then
                    exists = True
                    Exit For
                End If
            Next listIndex
            If Not exists Then
                ComboBox6.Items.Add(BookDataStore.BookData.Tables("font").Rows(counter).Item("name"))
            End If
        Next counter

        For counter = 0 To ComboBox6.Items.Count - 1
            ' The loop does not stop at a match, so if the list holds equal items the last one is
            ' selected. If nothing matches, index 0 is used below.
            If ComboBox6.Items.Item(counter) = BookDataStore.BookData.Tables("char1").Rows(0).Item("name") Then
                ComboBox6.SelectedIndex = counter
            End If
        Next counter

        If ComboBox6.SelectedIndex = -1 Then
            ComboBox6.SelectedIndex = 0
        End If

        ' Added before the encoding names so that it sits at index 0, which is selected below.
        ComboBox7.Items.Add(AppStrings.AutomaticEncodingText)
        'Encodings, Codepages..
        Dim EncInfo() As System.Text.EncodingInfo = System.Text.Encoding.GetEncodings
        Dim objAry(EncInfo.Length - 1) As Object
        For counter = 0 To EncInfo.Length - 1
            objAry(counter) = (EncInfo(counter).Name)
        Next counter
        ' Only the encoding names are sorted, using the default string comparison; the automatic
        ' entry stays first because it is already in the list.
        Array.Sort(objAry)
        For counter = 0 To EncInfo.Length - 1
            ComboBox7.Items.Add(objAry(counter))
        Next
        ComboBox7.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Saves the current entry, loads the entry now chosen in ComboBox1, and generates once. While
    ''' _loadingTemplate is True, the handlers in this file that check it exit at once, so control
    ''' changes made during LoadSelectedEntry do not each trigger GenerateEbook.
    ''' </summary>
    Private Sub ReloadPreview(ByVal sender As System.Object, _
                               ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        SaveCurrentEntry()
        _loadingTemplate = True
        LoadSelectedEntry()
        GenerateEbook(True)
        _loadingTemplate = False
    End Sub

    Private Sub SaveFiles_Click(ByVal sender As System.Object, _
                               ByVal e As EventArgs) Handles Button1.Click
        ' While the wait cursor is shown, a click only sets _stopRequested and does nothing else.
        If Cursor = Cursors.WaitCursor Then
            _stopRequested = True
            Exit Sub
        End If

        ' Calls GenerateEbook with False and then with True, the argument that every other call in
        ' this file passes.
        GenerateEbook(False)
        GenerateEbook(True)
    End Sub

    Private Sub OnFontSizeChanged(ByVal sender As System.Object, _
                               ByVal e As EventArgs) Handles ComboBox4.SelectedIndexChanged
        If _loadingTemplate = True Then
            Exit Sub
        End If

        GenerateEbook(True)
    End Sub

    Private Sub OnFontChanged(ByVal sender As System.Object, _
                                 ByVal e As EventArgs) Handles ComboBox5.SelectedIndexChanged
        If _loadingTemplate = True Then
            Exit Sub
        End If

        GenerateEbook(True)
    End Sub

    ''' <summary>
    ''' One handler serves six check boxes; each change regenerates once unless an entry is loading.
    ''' </summary>
    Private Sub OnDrawingOptionChanged(ByVal sender As System.Object, _
                                ByVal e As EventArgs) Handles CheckBox1.CheckedChanged, CheckBox4.CheckedChanged, CheckBox5.CheckedChanged, CheckBox6.CheckedChanged, CheckBox7.CheckedChanged, CheckBox8.CheckedChanged
        If _loadingTemplate = True Then
            Exit Sub
        End If

        GenerateEbook(True)
    End Sub

    Private Sub OnRotate90CheckedChanged(ByVal sender As System.Object, _
                               ByVal e As EventArgs) Handles CheckBox3.CheckedChanged
        ' Unchecking the other box raises its handler, which exits on _updatingRotation, so the
        ' preview is generated only once. Checking one box clears the other; unchecking a box
        ' leaves the other unchanged.
        If _updatingRotation = True Then
            Exit Sub
        End If

        If _loadingTemplate = True Then
            Exit Sub
        End If


        If CheckBox3.Checked = True Then
            _updatingRotation = True
            CheckBox2.Checked = False
        End If

        GenerateEbook(True)
        _updatingRotation = False
    End Sub

    ''' <summary>
    ''' Mirrors OnRotate90CheckedChanged with the two boxes swapped. _updatingRotation is cleared
    ''' only after GenerateEbook returns.
    ''' </summary>
    Private Sub OnRotate270CheckedChanged(ByVal sender As System.Object, _
                               ByVal e As EventArgs) Handles CheckBox2.CheckedChanged
        If _updatingRotation = True Then
            Exit Sub
        End If

        If _loadingTemplate = True Then
            Exit Sub
        End If

        If CheckBox2.Checked = True Then
            _updatingRotation = True
            CheckBox3.Checked = False
        End If

        GenerateEbook(True)
        _updatingRotation = False
    End Sub
    ''' <summary>
    ''' The filter includes the .doc and .eml types only when _isWordInstalled was True at load. The
    ''' ShowDialog result is not checked, so an empty FileName, as after cancelling with no earlier
    ''' name, ends the handler. Otherwise the handler clears SavedDocumentText, stores the path in
    ''' _sourcePath, turns chapter mode off and calls OpenLoadedBook.
    ''' </summary>
    Private Sub OnOpenFileClick(ByVal sender As System.Object, _
                               ByVal e As EventArgs) Handles Button2.Click
        Dim OpenFileDialog As New OpenFileDialog()
        OpenFileDialog.CheckFileExists = True

        If _isWordInstalled Then
            OpenFileDialog.Filter = "Microsoft Word (*.doc)|*.doc|E-Mails|*.eml|RTF|*.rtf|TXT|*.txt|HTML|*.htm; *.html|All Files|*.*"
        Else
            OpenFileDialog.Filter = "RTF|*.rtf|TXT|*.txt|HTML|*.htm; *.html|All Files|*.*"
        End If

        OpenFileDialog.ShowDialog()

        If OpenFileDialog.FileName = String.Empty Then
            Exit Sub
        End If

        AppStrings.SavedDocumentText = String.Empty

        _sourcePath = OpenFileDialog.FileName 'Name and Location
        _chapterMode = False

        OpenLoadedBook()
    End Sub

    Private Sub OpenLoadedBook()

        ' The last four characters, lowercased, must equal ".doc": "Book.DOC" matches, while
        ' "Book.docx" yields "docx" and does not.
        If Strings.Right(_sourcePath, 4).ToLower = ".doc" Then
            ' The "DocMsgView" flag in the first "char1" row is set and written to settings at
            ' once, so the message is not shown again while that flag stays True.
            If BookDataStore.BookData.Tables("char1").Rows(0).Item("DocMsgView") = False Then
                BookDataStore.BookData.Tables("char1").Rows(0).Item("DocMsgView") = True
                BookDataStore.WriteSettings()
                MsgBox("Microsoft Message: " & vbCrLf & _
                   "The data file encoding may not be displayed correctly." & vbCrLf & _
                   "Complete saving the origin file " & vbCrLf & _
                   "will reset the display properties for other codepages.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, StringDecryptor.GetString(-1194930699))
            End If
        End If

        Button1.Enabled = True
        GroupBox4.Enabled = True
        GroupBox9.Enabled = True
        GroupBox7.Enabled = True
        GroupBox8.Enabled = True
        GroupBox3.Enabled = True
        GroupBox5.Enabled = True
        GroupBox6.Enabled = True
        GroupBox13.Enabled = True

        Label5.Visible = False
        PictureBox2.Visible = False
        Button7.Enabled = True

        PictureBox1.Cursor = Cursors.Default

        ' JPEG shows group 10 and hides group 12, and PNG does the reverse. Any other type
        ' disables group 10 but leaves its visibility unchanged, and hides group 12.
        If ComboBox2.SelectedItem = StringDecryptor.GetString(-1194927079) Then
            GroupBox10.Enabled = True
            GroupBox10.Visible = True
            GroupBox12.Enabled = False
            GroupBox12.Visible = False


        Else
            GroupBox10.Enabled = False
        End If

        If ComboBox2.SelectedItem = StringDecryptor.GetString(-1194927137) Then
            GroupBox10.Enabled = False
            GroupBox10.Visible = False
            GroupBox12.Enabled = True
            GroupBox12.Visible = True
        Else
            GroupBox12.Enabled = False
            GroupBox12.Visible = False
        End If

        ' Generates once, after the groups match the selected file type.
        GenerateEbook(True)
    End Sub

    ''' <summary>
    ''' OnHeightChanged applies the same rules to TextBox1.
    ''' </summary>
    Private Sub OnWidthChanged(ByVal sender As System.Object, _
                 ByVal e As EventArgs) Handles TextBox2.TextChanged
        ' Val returns 0 for empty or non-numeric text, so "" or "abc" is rewritten as "0". "12abc"
        ' stays unchanged, because Val reads 12. The preview is regenerated only when
        ' _sizeTyped is True.
        If Val(TextBox2.Text) = 0 Then
            TextBox2.Text = "0"
        End If

        If _sizeTyped = False Then
            Exit Sub
        End If

        GenerateEbook(True)
    End Sub

    Private Sub OnHeightChanged(ByVal sender As System.Object, _
             ByVal e As EventArgs) Handles TextBox1.TextChanged
        If Val(TextBox1.Text) = 0 Then
            TextBox1.Text = "0"
        End If

        If _sizeTyped = False Then
            Exit Sub
        End If

        GenerateEbook(True)
    End Sub

    ''' <summary>
    ''' Unlike the size boxes, this handler exits while an entry is loading.
    ''' </summary>
    Private Sub OnFileTypeChanged(ByVal sender As System.Object, _
                          ByVal e As EventArgs) Handles ComboBox2.SelectedIndexChanged
        If _loadingTemplate = True Then
            Exit Sub
        End If

        ' The group is enabled only if GroupBox9 is enabled, which OpenLoadedBook does once a
        ' document has been opened.
        If ComboBox2.SelectedItem = StringDecryptor.GetString(-1194927079) Then
            GroupBox10.Enabled = GroupBox9.Enabled
            GroupBox10.Visible = True
        Else
            GroupBox10.Enabled = False
        End If

        If ComboBox2.SelectedItem = StringDecryptor.GetString(-1194927137) Then
            GroupBox10.Visible = False
            GroupBox12.Enabled = GroupBox9.Enabled
            GroupBox12.Visible = True
        Else
            GroupBox12.Enabled = False
            GroupBox12.Visible = False
        End If

        GenerateEbook(True)
    End Sub

    ''' <summary>
    ''' Derives a folder name from _sourcePath by taking the text after the last backslash and
    ''' cutting it at the last dot. "C:\Books\My.Story.txt" gives "My.Story.txt", then "My.Story",
    ''' and Desktop\My.Story is opened through RunProgram only if that folder exists. A name with no
    ''' dot is used whole. An empty _sourcePath gives an empty name, so the desktop folder itself is
    ''' the path checked.
    ''' </summary>
    Private Sub OnOpenOutputFolderClick(ByVal sender As System.Object, _
                          ByVal e As EventArgs) Handles Button3.Click
        Dim BookFolder As String
        Dim startsat As Integer

        ' A start of -1 makes InStrRev search from the end of the string.
        startsat = InStrRev(_sourcePath, "\", -1, CompareMethod.Binary)
        If startsat > 0 Then
            BookFolder = Mid$(_sourcePath, startsat + 1) 'enthaelt den dateinamen
        Else
            BookFolder = _sourcePath
        End If

        startsat = InStrRev(BookFolder, ".", -1, CompareMethod.Binary)
        If startsat > 0 Then
            BookFolder = Mid$(BookFolder, 1, startsat - 1) 'enthaelt den dateinamen
        End If

        If Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory) + "\" & BookFolder) = False Then
            Exit Sub
        End If

        RunProgram(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory) + "\" & BookFolder)
    End Sub

End Class
