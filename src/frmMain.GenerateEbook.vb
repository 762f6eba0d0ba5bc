' Renders a text document into a series of page images and, unless previewing, saves them in
' folders on the desktop. GenerateEbook loads the source text once into
' AppStrings.SavedDocumentText. It then walks the text with the index l, building TextLine until
' the line wraps or meets a break, and draws each finished line onto the page bitmap through G2.
' The bitmap is emitted when it is full, at a page marker or at the end of the text. Each emitted
' page goes through a temporary file for the preview and the size label, then is saved under a
' path chosen by the folder-grouping settings. The form fields _groupFolders, _lastGroupFolder and
' _savedPageCount are reset at the start of a saving run and updated per folder and per saved
' page, and _stopRequested can end a running conversion early.
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Web
Imports Microsoft.VisualBasic.CompilerServices

Partial Public Class frmMain
    Inherits Form

    ''' <summary>
    ''' With Preview True, only the first page is rendered and shown in PictureBox1, and the method
    ''' returns without asking for a cover, disabling controls, creating output folders or saving
    ''' pages into them. Otherwise the whole document is converted.
    ''' </summary>
    Public Sub GenerateEbook(Optional ByVal Preview As Boolean = False)
        Dim BookCover As String
        Dim picsInFolder As Integer
        Dim bShowCover As Boolean
        Dim ImageFormat As ImageFormat
        Dim sChapterName As String
        Dim bPagePrinted As Boolean
        Dim i, p As Integer
        Dim BookName As String
        Dim BottomMargin, j As Integer
        Dim bEndOfLine As Boolean
        Dim Extension As String
        Dim iPageNumber As Integer
        Dim bPageBreak As Boolean
        Dim G2 As Graphics
        Dim bBlankLine As Boolean
        Dim LeftMargin, LinesPerPage As Integer
        Dim f As Font
        Dim fs As FontStyle
        Dim ThisPage As Bitmap
        Dim ImageColor As Color
        Dim FontBrush As Brush
        ' l is the 1-based position in the document text as read by Mid, and j is the 1-based line
        ' slot on the current page; both start at 1.
        Dim l As Integer = 1
        j = 1
        iPageNumber = 0
        Dim RightMargin, PageWidth, PageHeight As Integer
        Dim Subfolder As String
        Dim TextLine As String = String.Empty
        ' These defaults are replaced by the margin boxes before any drawing takes place.
        Dim TopMargin As Integer = 8
        LeftMargin = 8
        RightMargin = 8
        BottomMargin = 8
        Subfolder = String.Empty
        Extension = String.Empty
        bPageBreak = False

        ' These return before the cursor or any control is changed, so nothing needs restoring.
        If Not IO.File.Exists(_sourcePath) Then Exit Sub
        ' Page sizes come from TextBox1 and TextBox2 through Val, so empty or non-numeric text
        ' gives 0 and stops here, before a Bitmap with a zero dimension could be requested.
        If Val(TextBox1.Text) < 1 Or Val(TextBox2.Text) < 1 Then Exit Sub

        Dim SourceUPPER As String
        Dim OutputName As String
        Dim PageName As String

        If Preview = False Then
            ' The cover prompt appears only for a real conversion. A cancelled dialog leaves
            ' FileName empty, so bShowCover stays False and BookCover stays Nothing.
            If MsgBox(StringDecryptor.GetString(-1194931298), MsgBoxStyle.YesNo, StringDecryptor.GetString(-1194931345)) = MsgBoxResult.Yes Then
                Dim ofd As New OpenFileDialog
                ofd.Filter = StringDecryptor.GetString(-1194931361)

                ofd.InitialDirectory = _sourcePath

                ofd.ShowDialog()
                If Not ofd.FileName = String.Empty Then
                    bShowCover = True
                    BookCover = ofd.FileName
                End If
            End If
        End If

        _sizeTyped = False
        _pagesPerFolderChanged = False

        ' From here on the cursor and the controls are changed; both are restored near the end of
        ' the method, and the Preview exit restores the cursor.
        Me.Cursor = Cursors.WaitCursor

        If Preview = False Then
            Button2.Enabled = False
            GroupBox4.Enabled = False
            GroupBox2.Enabled = False
            GroupBox7.Enabled = False
            GroupBox8.Enabled = False
            GroupBox3.Enabled = False
            GroupBox5.Enabled = False
            GroupBox6.Enabled = False
            GroupBox9.Enabled = False
            CheckBox1.Enabled = False
            Button5.Enabled = False
            Label11.Visible = False
        End If

        If Preview = False Then
            ' _lastGroupFolder starts at -1 with a one-element _groupFolders, so the first folder
            ' recorded raises it to 0 and fills that element.
            _lastGroupFolder = -1
            ReDim _groupFolders(0)
            _savedPageCount = 0
        End If

        ' Button1's caption is changed for the duration of the run and set back to
        ' AppStrings.ConvertButtonText at the end.
        If Preview = False Then Button1.Text = StringDecryptor.GetString(-1194932015)
        If Preview = False Then ProgressBar1.Visible = True
        If Preview = False Then
            ' Button3 is disabled only when ComboBox1 holds the -1194927030 item and ComboBox3
            ' holds a page count rather than AppStrings.AllInOneFolderText.
            If ComboBox1.SelectedItem = StringDecryptor.GetString(-1194927030) And Not ComboBox3.SelectedItem = AppStrings.AllInOneFolderText Then
                Button3.Enabled = False
            Else
                Button3.Enabled = True
            End If
        End If

        ' Chapter mode selects ComboBox3's last entry here, before the folder and naming code
        ' reads ComboBox3.
        If _chapterMode Then
            ComboBox3.SelectedIndex = ComboBox3.Items.Count - 1
        End If

        ' BookName is the text after the last occurrence of the -1194930728 string in _sourcePath.
        ' Extension is whatever follows the last -1194930752 string in that name, and it is then
        ' cut off the name. With no such string, the whole path or name is kept and Extension
        ' stays empty.
        i = InStrRev(_sourcePath, StringDecryptor.GetString(-1194930728))
        If i > 0 Then
            BookName = Mid(_sourcePath, i + 1)
        Else
            BookName = _sourcePath
        End If
        i = InStrRev(BookName, StringDecryptor.GetString(-1194930752))
        If i > 0 Then
            Extension = Mid(BookName, i + 1)
            BookName = Mid(BookName, 1, i - 1)
        End If

        ' The BookName folder on the desktop is created only when pages will be saved inside it:
        ' for any ComboBox1 choice other than -1194927030, or for that choice combined with all
        ' pages in one folder.
        If Preview = False Then
            If (Not ComboBox1.SelectedItem = StringDecryptor.GetString(-1194927030)) Or (ComboBox1.SelectedItem = StringDecryptor.GetString(-1194927030) And ComboBox3.SelectedItem = AppStrings.AllInOneFolderText) Then
                If Not IO.Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory) & StringDecryptor.GetString(-1194930728) & BookName) Then
                    IO.Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory) & StringDecryptor.GetString(-1194930728) & BookName)
                End If
            End If
        End If

        ' Without rotation the page is TextBox2 wide and TextBox1 high. With CheckBox3 or
        ' CheckBox2, the page is drawn TextBox1 wide and turned a quarter before saving. For
        ' example, TextBox1 = 600 and TextBox2 = 800 give a 600 by 800 drawing that is saved as
        ' 800 by 600, the same size as the unrotated result.
        If CheckBox3.Checked Or CheckBox2.Checked Then
            PageWidth = Val(TextBox1.Text)
            PageHeight = Val(TextBox2.Text)
        Else
            PageWidth = Val(TextBox2.Text)
            PageHeight = Val(TextBox1.Text)
        End If

        ' CheckBox5 swaps the roles of the two colour labels. Normally Label10 gives the
        ' background and Label9 the text colour.
        If Not CheckBox5.Checked Then
            ImageColor = Label10.BackColor
            FontBrush = GetColorBrush(Label9.BackColor)
        Else
            ImageColor = Label9.BackColor
            FontBrush = GetColorBrush(Label10.BackColor)
        End If

        ' ImageFormat is used by the Bitmap.Save calls. JPEG pages are written through SaveJpeg
        ' with TrackBar1.Value instead.
        If ComboBox2.SelectedItem = StringDecryptor.GetString(-1194926698) Then
            ImageFormat = ImageFormat.Bmp
        ElseIf ComboBox2.SelectedItem = StringDecryptor.GetString(-1194927079) Then
            ImageFormat = ImageFormat.Jpeg
        ElseIf ComboBox2.SelectedItem = StringDecryptor.GetString(-1194927137) Then
            ImageFormat = ImageFormat.Png
        End If
        ' Val gives 0 for non-numeric text, so a bad margin becomes 0 instead of raising.
        TopMargin = Val(TextBox6.Text)
        LeftMargin = Val(TextBox7.Text)
        RightMargin = Val(TextBox4.Text)
        BottomMargin = Val(TextBox5.Text)

        ' ThisPage is the drawing surface for the current page and G2 draws on it. Both are
        ' replaced after an emitted page only when a rotation has changed the bitmap's shape.
        ThisPage = New Bitmap(PageWidth, PageHeight, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        G2 = Graphics.FromImage(ThisPage)
        ' CheckBox1 selects ClearType anti-aliased text; otherwise text is drawn one bit per pixel
        ' with grid fitting.
        If CheckBox1.Checked Then
            G2.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
        Else
            G2.TextRenderingHint = Drawing.Text.TextRenderingHint.SingleBitPerPixelGridFit
        End If
        ' With no entry chosen in ComboBox5, the font family named by -1194927097 is used. The
        ' size always comes from ComboBox4, and ChooseFontStyle picks the style from the family
        ' name.
        If ComboBox5.SelectedIndex = -1 Or ComboBox5.Items.Count = 0 Then
            fs = ChooseFontStyle(StringDecryptor.GetString(-1194927097))
            f = New Font(StringDecryptor.GetString(-1194927097), CSng(ComboBox4.SelectedItem), fs)
        Else
            fs = ChooseFontStyle(ComboBox5.SelectedItem.ToString)
            f = New Font(ComboBox5.SelectedItem.ToString, CSng(ComboBox4.SelectedItem), fs)
        End If
        ' LinesPerPage is a count of lines, not pixels, truncated by Fix. For example, 800 - 8 - 8 =
        ' 784 and a measured line height of 19 gives 41.26, so 41 lines.
        LinesPerPage = Fix((PageHeight - TopMargin - BottomMargin) / TextRenderer.MeasureText(StringDecryptor.GetString(-1194932003), f).Height)

        ' Each page starts with the background colour, then the optional image named in TextBox3,
        ' drawn at its own size from the top-left corner. The same steps run again after every
        ' emitted page.
        G2.Clear(ImageColor)

        If File.Exists(TextBox3.Text) Then
            Dim BackImage As New Bitmap(TextBox3.Text)
            G2.DrawImage(BackImage, 0, 0, BackImage.Width, BackImage.Height)
            BackImage.Dispose()
        End If

        ' The text is read only while AppStrings.SavedDocumentText is empty, so a preview followed
        ' by a conversion reuses what the first call loaded. Extension is matched in upper case,
        ' and the markup branches decode entities and then strip tags. The branch guarded by
        ' _isWordInstalled leaves the text empty when that flag is False.
        If AppStrings.SavedDocumentText = String.Empty Then
            If _chapterMode = False Then
                Select Case Extension.ToUpper
                    Case StringDecryptor.GetString(-1194931695)
                        AppStrings.SavedDocumentText = ReadTextFile(_sourcePath)
                    Case StringDecryptor.GetString(-1194931681), StringDecryptor.GetString(-1194931707)
                        AppStrings.SavedDocumentText = ReadTextFile(_sourcePath)
                        AppStrings.SavedDocumentText = HttpUtility.HtmlDecode(AppStrings.SavedDocumentText)
                        AppStrings.SavedDocumentText = StripHTML(AppStrings.SavedDocumentText)
                    Case StringDecryptor.GetString(-1194931208)
                        AppStrings.SavedDocumentText = ExtractTextFromArchive(_sourcePath)
                        AppStrings.SavedDocumentText = HttpUtility.HtmlDecode(AppStrings.SavedDocumentText)
                        AppStrings.SavedDocumentText = StripHTML(AppStrings.SavedDocumentText)
                    Case StringDecryptor.GetString(-1194931226)
                        AppStrings.SavedDocumentText = ExtractTextFromEnvironmentTool(_sourcePath)
                        AppStrings.SavedDocumentText = HttpUtility.HtmlDecode(AppStrings.SavedDocumentText)
                        AppStrings.SavedDocumentText = StripHTML(AppStrings.SavedDocumentText)
                    Case StringDecryptor.GetString(-1194931214)
                        AppStrings.SavedDocumentText = ConvertWithExternalTool(_sourcePath)
                    Case StringDecryptor.GetString(-1194931220)
                        If _isWordInstalled Then
                            AppStrings.SavedDocumentText = ExtractDOC(_sourcePath)
                        End If
                    Case Else
                        AppStrings.SavedDocumentText = ReadTextFile(_sourcePath)
                End Select
            Else
                ' In chapter mode the file is read whole with the system default encoding, and no
                ' markup decoding or stripping is applied.
                AppStrings.SavedDocumentText = My.Computer.FileSystem.ReadAllText(_sourcePath, System.Text.Encoding.Default)
            End If
        End If

        ' Empty text skips all pagination, saving and the Beep, but the cursor and controls are
        ' still restored below.
        If AppStrings.SavedDocumentText <> String.Empty Then
            ' SourceUPPER is used only to match the 13-character page marker without regard to
            ' case, at the same index l as the original text.
            SourceUPPER = AppStrings.SavedDocumentText.ToUpper
            ' ProgressBar1 runs from 0 to the text length and is set to l - 1 at each emitted
            ' page.
            ProgressBar1.Maximum = AppStrings.SavedDocumentText.Length

            'save to file
            If Preview = False Then
                ' With a page-count grouping, the first group folder is created before the loop.
                ' Its name is built from the -1194932027 string and ComboBox3's count, and in the
                ' -1194927030 layout it is also recorded in _groupFolders.
                If Not ComboBox3.SelectedItem = AppStrings.AllInOneFolderText Then
                    Subfolder = StringDecryptor.GetString(-1194932027) & Format(CInt(ComboBox3.SelectedItem), StringDecryptor.GetString(-1194932047))

                    If ComboBox1.SelectedItem = StringDecryptor.GetString(-1194927030) Then
                        If Not IO.Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory) & StringDecryptor.GetString(-1194930728) & BookName & StringDecryptor.GetString(-1194927944) & Subfolder) Then
                            IO.Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory) & StringDecryptor.GetString(-1194930728) & BookName & StringDecryptor.GetString(-1194927944) & Subfolder)
                        End If
                        If Preview = False Then
                            ' _groupFolders records each group folder made in this mode.
                            _lastGroupFolder += 1
                            ReDim Preserve _groupFolders(_lastGroupFolder)
                            _groupFolders(_lastGroupFolder) = BookName & StringDecryptor.GetString(-1194927944) & Subfolder
                        End If
                    Else
                        If Not IO.Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory) & StringDecryptor.GetString(-1194930728) & BookName & StringDecryptor.GetString(-1194930728) & Subfolder) Then
                            IO.Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory) & StringDecryptor.GetString(-1194930728) & BookName & StringDecryptor.GetString(-1194930728) & Subfolder)
                        End If
                    End If
                End If
            End If

            ''''''''''''''''BEGIN PAGINATION PROCESS''''''''''''''''''''''''

            Do
                bEndOfLine = False
                bBlankLine = False
                ' A chosen cover makes the first pass end the line and break the page without
                ' consuming any text, so the cover becomes image 1.
                If bShowCover Then
                    bPageBreak = True
                    bEndOfLine = True
                End If

                ' This is a chapter marker. If the current page already has content, the first
                ' pass only flushes it. The next pass, with bPagePrinted set by the emit, reads the
                ' chapter name. The check on l > 2 keeps a marker at the very start from emitting
                ' an empty page.
                If Mid(AppStrings.SavedDocumentText, l, 2) = StringDecryptor.GetString(-1194932034) And _chapterMode Then
                    If bPageBreak = False And l > 2 And bPagePrinted = False Then
                        bPageBreak = True
                        bEndOfLine = True
                    Else
                        bPagePrinted = False
                        ' p is the position of the closing -1194932059 string, searched from l.
                        ' The chapter name is the text between the two-character opening marker
                        ' and p, with each invalid file-name character replaced by "_"; for
                        ' example, "Part 1: Start" becomes "Part 1_ Start". l then moves two
                        ' characters past p and skips at most one of each break character.
                        p = InStr(l, AppStrings.SavedDocumentText, StringDecryptor.GetString(-1194932059))
                        If p > 0 Then
                            sChapterName = String.Join("_", Mid(AppStrings.SavedDocumentText, l + 2, p - l - 2).Split(Path.GetInvalidFileNameChars()))
                            l = p + 2
                            If Mid(AppStrings.SavedDocumentText, l, 1) = StringDecryptor.GetString(-1194929479) Then
                                l += 1
                            End If
                            If Mid(AppStrings.SavedDocumentText, l, 1) = StringDecryptor.GetString(-1194929503) Then
                                l += 1
                            End If
                        End If
                        ' Keeps l at most one past the end, which ends the loop and keeps
                        ' ProgressBar1.Value within its maximum.
                        If l > Len(AppStrings.SavedDocumentText) Then
                            l = Len(AppStrings.SavedDocumentText) + 1
                        End If
                    End If
                End If

                ' Outside chapter mode, the 13-character marker ends the line, forces a page break
                ' and is skipped, so it never appears on a page.
                If Mid(SourceUPPER, l, 13) = StringDecryptor.GetString(-1194932052) And _chapterMode = False Then
                    bEndOfLine = True
                    l += 13
                    bPageBreak = True
                End If

                If bPageBreak = False Then
                    ' With CheckBox6 on, a break character that follows another break ends the
                    ' line and leaves a blank line (bBlankLine). A lone break becomes a single
                    ' separator, so wrapped lines rejoin. With CheckBox6 off, every such break
                    ' ends the line.
                    If Mid(AppStrings.SavedDocumentText, l, 1) = StringDecryptor.GetString(-1194929479) Then
                        If l > 1 Then
                            If (Mid(AppStrings.SavedDocumentText, l - 1, 1) = StringDecryptor.GetString(-1194929479) Or Mid(AppStrings.SavedDocumentText, l - 1, 1) = StringDecryptor.GetString(-1194929503)) And CheckBox6.Checked Then
                                bEndOfLine = True
                                bBlankLine = True
                                l += 1
                            ElseIf CheckBox6.Checked = False Then
                                bEndOfLine = True
                                l += 1
                            Else
                                If Len(TextLine) > 0 Then
                                    If Strings.Right(TextLine, 1) <> StringDecryptor.GetString(-1194927944) Then
                                        TextLine += StringDecryptor.GetString(-1194927944)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' Word wrap: if the next character would push TextLine past the width between
                    ' the margins, l moves back to just after the last -1194927944 separator and
                    ' the line is cut before that separator. For a 13-character TextLine whose
                    ' last separator is at position 10, l goes back 3, the first 9 characters are
                    ' drawn, and the last 3 are read again for the next line. With no separator
                    ' the line is cut where it stands, and the current character starts the next
                    ' line.
                    If TextRenderer.MeasureText(TextLine & Mid(AppStrings.SavedDocumentText, l, 1), f).Width > PageWidth - LeftMargin - RightMargin Then
                        i = InStrRev(TextLine, StringDecryptor.GetString(-1194927944))
                        If i > 0 Then
                            l -= (Len(TextLine) - i)
                            TextLine = Mid(TextLine, 1, i - 1)
                        End If
                        bEndOfLine = True
                    End If

                    ' Break characters are never added to TextLine, and a separator at the start
                    ' of an empty line is dropped. l advances past the character in every case.
                    If bEndOfLine = False Then
                        If Not (Mid(AppStrings.SavedDocumentText, l, 1) = StringDecryptor.GetString(-1194929503)) And Not (Mid(AppStrings.SavedDocumentText, l, 1) = StringDecryptor.GetString(-1194929479)) Then
                            If Not (TextLine = String.Empty And Mid(AppStrings.SavedDocumentText, l, 1) = StringDecryptor.GetString(-1194927944)) Then TextLine += Mid(AppStrings.SavedDocumentText, l, 1)
                        End If
                        l += 1
                    End If
                End If

                ' Lines past LinesPerPage are counted but not drawn.
                If bEndOfLine Or l > Len(AppStrings.SavedDocumentText) Then
                    If j <= LinesPerPage Then
                        If CheckBox7.Checked = False Then
                            ' Each line is drawn f.Height pixels below the previous one, starting
                            ' at TopMargin. With TopMargin 8 and a height of 19, slot 3 is drawn
                            ' at y = 19 * 2 + 8 = 46. CheckBox7 right-aligns the line by measuring
                            ' TextLine.
                            G2.DrawString(TextLine, f, FontBrush, LeftMargin, f.Height * (j - 1) + TopMargin)
                        Else
                            G2.DrawString(TextLine, f, FontBrush, PageWidth - RightMargin / 2 - TextRenderer.MeasureText(TextLine, f).Width, f.Height * (j - 1) + TopMargin)
                        End If
                    End If
                    If bBlankLine Then
                        ' A blank line uses two slots: the line itself and the empty slot after
                        ' it.
                        j += 2
                    Else
                        j += 1
                    End If

                    ' The condition groups as (j > LinesPerPage And Not _chapterMode) Or end of
                    ' text Or bPageBreak. In chapter mode a page is emitted only at the end of the
                    ' text or at a break, so a chapter longer than LinesPerPage lines keeps only
                    ' its first LinesPerPage lines on its image.
                    If j > LinesPerPage And Not _chapterMode Or l > Len(AppStrings.SavedDocumentText) Or bPageBreak Then  'print bitmap

                        ' iPageNumber counts emitted images, the cover included. It numbers the
                        ' files and the stamp in the corner.
                        iPageNumber += 1

                        ' The cover page clears G2, which also removes the background image, and
                        ' draws the cover scaled to fit, keeping its aspect ratio and centred. On
                        ' a page 600 wide and 800 high, a 2000 by 1000 cover passes the height
                        ' check, then gets height 600 / 2000 * 1000 = 300 and width 600, and is
                        ' drawn at top (800 - 300) / 2 = 250.
                        If bShowCover Then
                            bShowCover = False
                            G2.Clear(ImageColor)

                            If IO.File.Exists(BookCover) Then
                                Dim CoverImage As New Bitmap(BookCover)

                                Dim height As Integer = CoverImage.Height
                                Dim width As Integer = CoverImage.Width

                                If height > PageHeight Then
                                    width = PageHeight / height * width
                                    height = PageHeight
                                End If

                                If width > PageWidth Then
                                    height = PageWidth / width * height
                                    width = PageWidth
                                End If

                                G2.DrawImage(CoverImage, CInt((PageWidth - width) / 2), CInt((PageHeight - height) / 2), width, height)
                                CoverImage.Dispose()
                            End If
                        End If
                        ' CheckBox4 stamps iPageNumber in the top-right corner, 1 pixel from the
                        ' top. It uses a 7-point font, positioned by the width measured with an
                        ' 8-point font.
                        If CheckBox4.Checked Then
                            Using numberFont As New Font(StringDecryptor.GetString(-1194927097), 7, fs), measureFont As New Font(StringDecryptor.GetString(-1194927097), 8, fs)
                                G2.DrawString(iPageNumber.ToString, numberFont, FontBrush, PageWidth - TextRenderer.MeasureText(iPageNumber.ToString, measureFont).Width, 1)
                            End Using
                        End If

                        ' Rotation happens after all drawing and changes ThisPage's width and
                        ' height. For that reason a new bitmap is created after saving when either
                        ' box is checked.
                        If CheckBox3.Checked Then
                            ThisPage.RotateFlip(RotateFlipType.Rotate90FlipNone)
                        End If

                        If CheckBox2.Checked Then
                            ThisPage.RotateFlip(RotateFlipType.Rotate270FlipNone)
                        End If
                        ProgressBar1.Value = l - 1
                        PictureBox1.Visible = False
                        PictureBox1.Image = ThisPage

                        ' PictureBox1 is centred in GroupBox1 when it fits inside Panel1;
                        ' otherwise it is placed at a fixed offset near the top-left.
                        If PictureBox1.Width <= Panel1.Width And PictureBox1.Height <= Panel1.Height Then
                            PictureBox1.Left = (GroupBox1.Width - PictureBox1.Width) / 2
                            PictureBox1.Top = (GroupBox1.Height - PictureBox1.Height) / 2
                        Else
                            PictureBox1.Left = 6
                            PictureBox1.Top = 5
                        End If

                        PictureBox1.Visible = True

                        ' DoEvents lets the form repaint the new page and handle pending clicks,
                        ' including the click that sets _stopRequested.
                        Application.DoEvents()
                        ' The page is first written to a temporary file. This lets the preview
                        ' show the saved encoding and lets Label13 show the file size.
                        If File.Exists(Path.GetTempPath() & StringDecryptor.GetString(-1194932096)) Then File.Delete(Path.GetTempPath() & StringDecryptor.GetString(-1194932096))

                        ' The temporary copy uses the same encoder choice as the final save:
                        ' SaveJpeg with TrackBar1.Value for JPEG, the external program from the
                        ' application folder for PNG with CheckBox8, and Bitmap.Save otherwise.
                        Select Case ComboBox2.SelectedItem
                            Case StringDecryptor.GetString(-1194927079)
                                SaveJpeg(Path.GetTempPath() & StringDecryptor.GetString(-1194932096), ThisPage, TrackBar1.Value)
                            Case StringDecryptor.GetString(-1194927137)
                                If CheckBox8.Checked Then

                                    ' If the external program is missing, a message is shown and
                                    ' Exit Do leaves the loop, so the folder renaming and the Beep
                                    ' after the loop still run.
                                    If Not File.Exists(System.AppDomain.CurrentDomain.BaseDirectory & StringDecryptor.GetString(-1194932111)) Then
                                        MsgBox(StringDecryptor.GetString(-1194932122), MsgBoxStyle.OkOnly)
                                        Exit Do
                                    Else
                                        If File.Exists(Path.GetTempPath() & StringDecryptor.GetString(-1194932157)) Then File.Delete(Path.GetTempPath() & StringDecryptor.GetString(-1194932157))
                                        ThisPage.Save(Path.GetTempPath() & StringDecryptor.GetString(-1194932157), ImageFormat)
                                        ' The program runs hidden, and WaitForExit blocks until it
                                        ' ends, so its output exists before it is read and the
                                        ' intermediate file is deleted.
                                        Dim myProcess As New Process()
                                        myProcess.StartInfo.FileName = System.AppDomain.CurrentDomain.BaseDirectory & StringDecryptor.GetString(-1194932111)
                                        myProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
                                        myProcess.StartInfo.Arguments = StringDecryptor.GetString(-1194932176) & Path.GetTempPath() & StringDecryptor.GetString(-1194932224) & Path.GetTempPath() & StringDecryptor.GetString(-1194931718)
                                        myProcess.Start()
                                        myProcess.WaitForExit()

                                        File.Delete(Path.GetTempPath() & StringDecryptor.GetString(-1194932157))
                                    End If
                                Else
                                    ThisPage.Save(Path.GetTempPath() & StringDecryptor.GetString(-1194932096), ImageFormat)
                                End If
                            Case Else
                                ThisPage.Save(Path.GetTempPath() & StringDecryptor.GetString(-1194932096), ImageFormat)
                        End Select

                        ' Only JPEG and PNG reload the saved copy into PictureBox1, so the preview
                        ' shows the compressed result. If the load fails, the in-memory page stays
                        ' on display.
                        If ComboBox2.SelectedItem = StringDecryptor.GetString(-1194927079) Or ComboBox2.SelectedItem = StringDecryptor.GetString(-1194927137) Then
                            Try
                                PictureBox1.Load(Path.GetTempPath() & StringDecryptor.GetString(-1194932096))
                            Catch ex As Exception

                            End Try

                        End If
                        ' The size is shown in rounded KB: 51,300 bytes gives 50.1, shown as 50.
                        ' Any failure here, such as a missing file, is ignored.
                        Try
                            'IF THERE IS A TEMP FILE LEFT OVER, DELETE IT
                            Dim fileSize As Integer = FileLen(Path.GetTempPath() & StringDecryptor.GetString(-1194932096))
                            File.Delete(Path.GetTempPath() & StringDecryptor.GetString(-1194932096))
                            Label13.Text = Math.Round(fileSize / 1024) & StringDecryptor.GetString(-1194931734)
                        Catch ex As Exception

                        End Try

                        ' A preview stops after its first emitted page, before any folder or
                        ' output-file work. Its controls were never disabled, so only the cursor
                        ' needs restoring.
                        If Preview Then
                            Me.Cursor = Cursors.Default
                            Exit Sub
                        End If

                        ' _stopRequested, set by a click on Convert during the run, stops it before
                        ' this page is saved, and clears itself. The final folder renaming and Beep
                        ' still run.
                        If _stopRequested Then
                            _stopRequested = False
                            Exit Do
                        End If

                        'save to file

                        If ComboBox1.SelectedItem = StringDecryptor.GetString(-1194927030) Then
                            If ComboBox2.SelectedItem = StringDecryptor.GetString(-1194926698) Then
                                ThisPage.RotateFlip(RotateFlipType.RotateNoneFlipY)
                            End If
                        End If

                        If Not ComboBox3.SelectedItem = AppStrings.AllInOneFolderText Then
                            ' picsInFolder counts images in the current group folder. When
                            ' it passes N, a new folder is named from iPageNumber to
                            ' iPageNumber + N - 1. With N = 50, page 51 opens a folder numbered
                            ' 51 to 100.
                            picsInFolder += 1
                            If picsInFolder > ComboBox3.SelectedItem Then
                                picsInFolder = 1
                                Subfolder = Format(iPageNumber, StringDecryptor.GetString(-1194932047)) & StringDecryptor.GetString(-1194931760) & Format(ComboBox3.SelectedItem + iPageNumber - 1, StringDecryptor.GetString(-1194932047))

                                ' The new folder is created the same way as the first one and, in
                                ' the -1194927030 layout, appended to _groupFolders.
                                If ComboBox1.SelectedItem = StringDecryptor.GetString(-1194927030) Then
                                    If Not IO.Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory) & StringDecryptor.GetString(-1194930728) & BookName & StringDecryptor.GetString(-1194927944) & Subfolder) Then
                                        IO.Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory) & StringDecryptor.GetString(-1194930728) & BookName & StringDecryptor.GetString(-1194927944) & Subfolder)
                                    End If
                                    If Preview = False Then
                                        _lastGroupFolder += 1
                                        ReDim Preserve _groupFolders(_lastGroupFolder)
                                        _groupFolders(_lastGroupFolder) = BookName & StringDecryptor.GetString(-1194927944) & Subfolder
                                    End If
                                Else
                                    If Not IO.Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory) & StringDecryptor.GetString(-1194930728) & BookName & StringDecryptor.GetString(-1194930728) & Subfolder) Then
                                        IO.Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory) & StringDecryptor.GetString(-1194930728) & BookName & StringDecryptor.GetString(-1194930728) & Subfolder)
                                    End If
                                End If

                            End If

                        End If

                        ' When no cover was chosen BookCover is Nothing, which VB string
                        ' comparison treats as equal to String.Empty. In that case the first
                        ' chapter image also takes its chapter name.
                        If _chapterMode And Not (iPageNumber = 1 And BookCover <> String.Empty) Then
                            ' In chapter mode the file is named after the chapter, the cover as
                            ' in the other mode. Two chapters with the same name give the same
                            ' OutputName.
                            PageName = sChapterName
                        Else
                            PageName = BookName & StringDecryptor.GetString(-1194927944) & Format(iPageNumber, StringDecryptor.GetString(-1194932047))
                        End If

                        ' The three branches match the folder layouts: all pages in the BookName
                        ' folder; a folder whose name joins BookName and Subfolder with the
                        ' -1194927944 string; or Subfolder inside the BookName folder.
                        ' FileExtension comes from a late-bound call to a Strings member named by
                        ' -1194929777, with ComboBox2's item as its argument.
                        If ComboBox3.SelectedItem = AppStrings.AllInOneFolderText Then
                            Dim FormatArguments As Object() = New Object() {ComboBox2.SelectedItem}
                            Dim CopyBack As Boolean() = New Boolean() {True}
                            Dim FileExtension As Object = NewLateBinding.LateGet(Nothing, GetType(Strings), StringDecryptor.GetString(-1194929777), FormatArguments, Nothing, Nothing, CopyBack)
                            If CopyBack(0) Then ComboBox2.SelectedItem = FormatArguments(0)
                            OutputName = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory) & StringDecryptor.GetString(-1194930728) & BookName & StringDecryptor.GetString(-1194930728) & PageName & StringDecryptor.GetString(-1194930752) & FileExtension
                        ElseIf ComboBox1.SelectedItem = StringDecryptor.GetString(-1194927030) Then
                            Dim FormatArguments As Object() = New Object() {ComboBox2.SelectedItem}
                            Dim CopyBack As Boolean() = New Boolean() {True}
                            Dim FileExtension As Object = NewLateBinding.LateGet(Nothing, GetType(Strings), StringDecryptor.GetString(-1194929777), FormatArguments, Nothing, Nothing, CopyBack)
                            If CopyBack(0) Then ComboBox2.SelectedItem = FormatArguments(0)
                            OutputName = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory) & StringDecryptor.GetString(-1194930728) & BookName & StringDecryptor.GetString(-1194927944) & Subfolder & StringDecryptor.GetString(-1194930728) & PageName & StringDecryptor.GetString(-1194930752) & FileExtension
                        Else
                            Dim FormatArguments As Object() = New Object() {ComboBox2.SelectedItem}
                            Dim CopyBack As Boolean() = New Boolean() {True}
                            Dim FileExtension As Object = NewLateBinding.LateGet(Nothing, GetType(Strings), StringDecryptor.GetString(-1194929777), FormatArguments, Nothing, Nothing, CopyBack)
                            If CopyBack(0) Then ComboBox2.SelectedItem = FormatArguments(0)
                            OutputName = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory) & StringDecryptor.GetString(-1194930728) & BookName & StringDecryptor.GetString(-1194930728) & Subfolder & StringDecryptor.GetString(-1194930728) & PageName & StringDecryptor.GetString(-1194930752) & FileExtension
                        End If

                        ' The final save makes the same encoder choice as the temporary copy, but
                        ' here the external program writes straight to OutputName.
                        If ComboBox2.SelectedItem = StringDecryptor.GetString(-1194927079) Then
                            SaveJpeg(OutputName, ThisPage, TrackBar1.Value)
                        Else
                            If ComboBox2.SelectedItem = StringDecryptor.GetString(-1194927137) Then
                                If CheckBox8.Checked Then
                                    If Not File.Exists(System.AppDomain.CurrentDomain.BaseDirectory & StringDecryptor.GetString(-1194932111)) Then
                                        MsgBox(StringDecryptor.GetString(-1194932122), MsgBoxStyle.OkOnly)
                                        Exit Do
                                    Else
                                        If File.Exists(Path.GetTempPath() & StringDecryptor.GetString(-1194932157)) Then File.Delete(Path.GetTempPath() & StringDecryptor.GetString(-1194932157))
                                        ThisPage.Save(Path.GetTempPath() & StringDecryptor.GetString(-1194932157), ImageFormat)
                                        Dim myProcess As New Process()
                                        myProcess.StartInfo.FileName = System.AppDomain.CurrentDomain.BaseDirectory & StringDecryptor.GetString(-1194932111)
                                        myProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
                                        myProcess.StartInfo.Arguments = StringDecryptor.GetString(-1194932176) & Path.GetTempPath() & StringDecryptor.GetString(-1194932224) & OutputName & StringDecryptor.GetString(-1194930824)
                                        myProcess.Start()
                                        myProcess.WaitForExit()

                                        File.Delete(Path.GetTempPath() & StringDecryptor.GetString(-1194932157))
                                    End If

                                Else
                                    ThisPage.Save(OutputName, ImageFormat)
                                End If
                            Else
                                ThisPage.Save(OutputName, ImageFormat)
                            End If
                        End If

                        ' _savedPageCount is increased once per saved image. It is reset to 0 at the
                        ' start of a saving run.
                        _savedPageCount += 1
                        ' PatchEmbeddedHeader works on the file already written to OutputName, so
                        ' it runs after the save.
                        If ComboBox1.SelectedItem = StringDecryptor.GetString(-1194927030) AndAlso ComboBox2.SelectedItem = StringDecryptor.GetString(-1194926698) Then
                            PatchEmbeddedHeader(OutputName)
                        End If

                        ' After a rotation ThisPage has swapped dimensions, so a new PageWidth by
                        ' PageHeight bitmap and a new G2 are made. Without rotation, the same
                        ' bitmap, still shown by PictureBox1, is cleared and reused.
                        If CheckBox3.Checked Or CheckBox2.Checked Then
                            ThisPage = New Bitmap(PageWidth, PageHeight, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
                            G2.Dispose()
                            G2 = Graphics.FromImage(ThisPage)
                            If CheckBox1.Checked Then
                                G2.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
                            Else
                                G2.TextRenderingHint = Drawing.Text.TextRenderingHint.SingleBitPerPixelGridFit
                            End If
                        End If
                        j = 1
                        G2.Clear(ImageColor)
                        If File.Exists(TextBox3.Text) Then
                            Dim BackImage As New Bitmap(TextBox3.Text)
                            G2.DrawImage(BackImage, 0, 0, BackImage.Width, BackImage.Height)
                            BackImage.Dispose()
                        End If
                        ' bPagePrinted marks that a page was just emitted. A chapter marker right
                        ' after it then reads the name instead of emitting an empty page.
                        bPagePrinted = True
                        bPageBreak = False
                    End If
                    ' TextLine is emptied after every ended line, whether or not a page was
                    ' emitted.
                    TextLine = String.Empty
                End If

            Loop Until l > Len(AppStrings.SavedDocumentText)

            ' If Subfolder contains the -1194931760 string, the last group folder is renamed so
            ' that its name ends at the real last image number. With N = 50 and 120 images, the
            ' folder opened at image 101 as 101 to 150 becomes 101 to 120. Mid(LastFolderName, 1,
            ' i) keeps the name up to the first character of that string. Any folder already
            ' holding the new name is deleted recursively first, and in the -1194927030 layout the
            ' last _groupFolders entry is updated.
            If Not ComboBox3.SelectedItem = AppStrings.AllInOneFolderText Then
                Dim LastFolderName As String = Subfolder
                i = InStr(1, LastFolderName, StringDecryptor.GetString(-1194931760))
                If i > 0 Then
                    LastFolderName = Mid(LastFolderName, 1, i) & Format(iPageNumber, StringDecryptor.GetString(-1194932047))
                    If LastFolderName <> Subfolder AndAlso Not IO.Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory) & StringDecryptor.GetString(-1194930728) & BookName & StringDecryptor.GetString(-1194930728) & LastFolderName) Then
                        If ComboBox1.SelectedItem = StringDecryptor.GetString(-1194927030) Then
                            If IO.Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory) & StringDecryptor.GetString(-1194930728) & BookName & StringDecryptor.GetString(-1194927944) & LastFolderName) Then
                                IO.Directory.Delete(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory) & StringDecryptor.GetString(-1194930728) & BookName & StringDecryptor.GetString(-1194927944) & LastFolderName, True)
                            End If
                            IO.Directory.Move(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory) & StringDecryptor.GetString(-1194930728) & BookName & StringDecryptor.GetString(-1194927944) & Subfolder, Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory) & StringDecryptor.GetString(-1194930728) & BookName & StringDecryptor.GetString(-1194927944) & LastFolderName)
                            If Preview = False Then _groupFolders(_lastGroupFolder) = BookName & StringDecryptor.GetString(-1194927944) & LastFolderName
                        Else
                            If IO.Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory) & StringDecryptor.GetString(-1194930728) & BookName & StringDecryptor.GetString(-1194930728) & LastFolderName) Then
                                IO.Directory.Delete(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory) & StringDecryptor.GetString(-1194930728) & BookName & StringDecryptor.GetString(-1194930728) & LastFolderName, True)
                            End If
                            IO.Directory.Move(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory) & StringDecryptor.GetString(-1194930728) & BookName & StringDecryptor.GetString(-1194930728) & Subfolder, Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory) & StringDecryptor.GetString(-1194930728) & BookName & StringDecryptor.GetString(-1194930728) & LastFolderName)
                        End If
                    End If
                End If
            End If

            ' The Beep marks the end of any non-empty run, including one ended by _stopRequested
            ' or by a missing external program.
            Beep()
        End If

        Me.Cursor = Cursors.Default

        ' The controls disabled at the start of a saving run are enabled again here, and
        ' ProgressBar1 is hidden.
        If Preview = False Then
            Button2.Enabled = True
            GroupBox4.Enabled = True
            GroupBox2.Enabled = True
            GroupBox7.Enabled = True
            GroupBox8.Enabled = True
            GroupBox3.Enabled = True
            GroupBox5.Enabled = True
            GroupBox6.Enabled = True
            GroupBox9.Enabled = True
            ProgressBar1.Visible = False
            CheckBox1.Enabled = True
            Button5.Enabled = True
            Button1.Text = AppStrings.ConvertButtonText
            Label11.Visible = True
        End If

        ' Button4 is enabled after every saving run, even one whose text was empty and produced no
        ' pages.
        If Preview = False Then Button4.Enabled = True
    End Sub

End Class
