Imports System.Drawing

''' <summary>
''' The jobs of the main window, each through the form's own handlers: opening a document,
''' changing what the preview is drawn with, editing the text and choosing a player.
''' </summary>
<Collection("Form")>
Public Class PreviewTests
    Implements IDisposable

    ''' <summary>
    ''' Each test opens this text from story.txt, so every check of AppStrings.SavedDocumentText
    ''' against Story depends on it being read back unchanged.
    ''' </summary>
    Private Const Story As String = "It was a bright cold day in April, and the clocks were striking thirteen. " & _
        "The small player shows one page at a time, and each page is an image drawn from this text."

    Private ReadOnly _form As frmMain

    ''' <summary>
    ''' The settings file is reset first so that each test starts from the shipped Midi 176x220
    ''' template. The zero from OpenDocument means opening a .txt file raises no dialog besides the
    ''' file dialog.
    ''' </summary>
    Public Sub New()
        FormDriver.ResetSettings()
        _form = StartForm()
        Assert.Equal(0, OpenDocument(_form, WriteDocument("story.txt", Story)))
    End Sub

    ''' <summary>
    ''' Closing the form writes the chosen template into the settings file, as TemplateTests shows,
    ''' so the next constructor resets that file again.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        _form.Close()
    End Sub

    <Fact>
    Public Sub OpeningATextFileShowsItsFirstPage()
        Dim page As Bitmap = Preview(_form)
        ' The page size comes from the shipped template's width and height, 176 and 220.
        Assert.Equal(New Size(176, 220), page.Size)
        Assert.Equal(Story, AppStrings.SavedDocumentText)
        ' The corner sample is the background, which takes Label10's colour. Text is drawn in
        ' Label9's colour.
        Assert.Equal(_form.Label10.BackColor.ToArgb(), page.GetPixel(0, 0).ToArgb())
        Dim inked As Boolean = False
        ' Any one pixel in the text colour along row 14 is enough to show that the first line was
        ' drawn.
        For x As Integer = 0 To page.Width - 1
            inked = inked OrElse page.GetPixel(x, 14).ToArgb() = _form.Label9.BackColor.ToArgb()
        Next
        Assert.True(inked, "the first line is drawn in the text colour")
        Assert.False(_form.Label5.Visible)
        Assert.EndsWith(StringDecryptor.GetString(-1194931734), _form.Label13.Text)
    End Sub

    <Fact>
    Public Sub EachDrawingSettingRedrawsThePreview()
        ' Each action changes one drawing setting. The values 14 and "DejaVu Serif" must be items
        ' already in those lists.
        Dim changes As New List(Of Action) From {
            Sub() _form.ComboBox4.SelectedItem = 14,
            Sub() _form.ComboBox5.SelectedItem = "DejaVu Serif",
            Sub() _form.CheckBox4.Checked = True,
            Sub() _form.CheckBox5.Checked = True,
            Sub() _form.CheckBox7.Checked = True}
        For i As Integer = 0 To changes.Count - 1
            ' Preview copies the image, so before keeps the old page after the PictureBox gets a
            ' new one.
            Dim before As Bitmap = Preview(_form)
            changes(i)()
            Assert.False(SameImage(before, Preview(_form)), "change " & i)
        Next
        ' After all five changes, the corner has Label9's colour, the one the first test found in
        ' the text.
        Assert.Equal(_form.Label9.BackColor.ToArgb(), Preview(_form).GetPixel(0, 0).ToArgb())

        ' Mono's GDI+ draws the same pixels with and without antialiasing, and the line breaks
        ' that ignoring returns acts on are hidden strings: these show only that the page is
        ' drawn again, from the changed text.
        For Each box As CheckBox In New CheckBox() {_form.CheckBox1, _form.CheckBox6}
            Dim drawn As Bitmap = Preview(_form)
            ' The text is replaced before the toggle, so the redraw differs even where the setting
            ' itself leaves the pixels the same.
            AppStrings.SavedDocumentText = box.Text
            box.Checked = Not box.Checked
            Assert.False(SameImage(drawn, Preview(_form)), box.Text)
        Next
    End Sub

    <Fact>
    Public Sub RotationsExcludeEachOtherAndTurnThePage()
        Dim upright As Bitmap = Preview(_form)
        _form.CheckBox3.Checked = True
        Dim turned90 As Bitmap = Preview(_form)
        ' Checking one rotation box clears the other, in both directions.
        _form.CheckBox2.Checked = True
        Assert.False(_form.CheckBox3.Checked)
        Dim turned270 As Bitmap = Preview(_form)
        _form.CheckBox3.Checked = True
        Assert.False(_form.CheckBox2.Checked)

        ' A quarter turn keeps the page's size, and turning the 90° page by a further 180° gives
        ' exactly the 270° page.
        Assert.Equal(upright.Size, turned90.Size)
        Assert.False(SameImage(upright, turned90))
        turned90.RotateFlip(RotateFlipType.Rotate180FlipNone)
        Assert.True(SameImage(turned90, turned270))
    End Sub

    <Fact>
    Public Sub TypedSizesAndMarginsReachThePreview()
        ' A KeyPress comes before each text change, as typing would raise it.
        Raise(_form.TextBox2, "OnKeyPress", New KeyPressEventArgs("0"c))
        _form.TextBox2.Text = "150"
        Raise(_form.TextBox1, "OnKeyPress", New KeyPressEventArgs("0"c))
        _form.TextBox1.Text = "200"
        Assert.Equal(New Size(150, 200), Preview(_form).Size)

        Raise(_form.TextBox2, "OnKeyPress", New KeyPressEventArgs("0"c))
        _form.TextBox2.Text = ""
        ' The box is emptied first. The trailing "x" in "160x" is then ignored, and the width
        ' becomes 160.
        _form.TextBox2.Text = "160x"
        Assert.Equal(New Size(160, 200), Preview(_form).Size)

        Dim before As Bitmap = Preview(_form)
        ' Leaving a margin box strips the unit, so "30px" becomes "30", and the page is drawn
        ' again.
        _form.TextBox6.Text = "30px"
        Raise(_form.TextBox6, "OnLeave", EventArgs.Empty)
        Assert.Equal("30", _form.TextBox6.Text)
        Assert.False(SameImage(before, Preview(_form)))
    End Sub

    <Fact>
    Public Sub BackgroundImageIsDrawnAndSurvivesLeavingAMarginBox()
        Dim background As String = Path.Combine(Path.GetTempPath(), "ebook-tests", "red.png")
        ' A plain red 20×20 PNG means that pixel (2, 2) can only be red if the image is drawn.
        Using red As New Bitmap(20, 20)
            Graphics.FromImage(red).Clear(Color.Red)
            red.Save(background, Imaging.ImageFormat.Png)
        End Using
        _form.TextBox3.Text = background
        Assert.Equal(Color.Red.ToArgb(), Preview(_form).GetPixel(2, 2).ToArgb())

        ' Leaving a margin box must keep the background path and the drawn image.
        _form.TextBox5.Text = "4"
        Raise(_form.TextBox5, "OnLeave", EventArgs.Empty)
        Assert.Equal(background, _form.TextBox3.Text)
        Assert.Equal(Color.Red.ToArgb(), Preview(_form).GetPixel(2, 2).ToArgb())
    End Sub

    <Fact>
    Public Sub ImageTypesShowTheirGroupAndFileSize()
        ' This is Label13's size text for image type 0.
        Dim bmpSize As String = _form.Label13.Text
        ' Type 2 shows GroupBox12, hides GroupBox10 and changes the size text. Going back to type
        ' 0 restores the same text.
        _form.ComboBox2.SelectedIndex = 2
        Assert.True(_form.GroupBox12.Visible)
        Assert.False(_form.GroupBox10.Visible)
        Assert.NotEqual(bmpSize, _form.Label13.Text)

        _form.ComboBox2.SelectedIndex = 0
        Assert.False(_form.GroupBox12.Visible)
        Assert.Equal(bmpSize, _form.Label13.Text)

        ' JPEG needs the hidden MIME type of its encoder: the group shows, then saving the page
        ' stops there.
        Assert.ThrowsAny(Of SystemException)(Sub() _form.ComboBox2.SelectedIndex = 1)
        Assert.True(_form.GroupBox10.Visible)
        Assert.False(_form.GroupBox12.Visible)
    End Sub

    <Fact>
    Public Sub AnotherEncodingReadsTheTextAgain()
        Dim greeting As String = WriteDocument("greeting.txt", "")
        ' The file is UTF-8 without a BOM. "ü" and "ß" take two bytes each, and re-reading as
        ' us-ascii turns those four bytes into four "?", giving "Gr????e".
        File.WriteAllText(greeting, "Grüße", New System.Text.UTF8Encoding(False))
        OpenDocument(_form, greeting)
        Assert.Equal("Grüße", AppStrings.SavedDocumentText)
        _form.ComboBox7.SelectedItem = "us-ascii"
        Assert.Equal("Gr????e", AppStrings.SavedDocumentText)
    End Sub

    <Fact>
    Public Sub EditedTextIsShownAfterOkAndNotAfterCancel()
        Dim before As Bitmap = Preview(_form)
        Dim shown As String = Nothing
        ' The dialog must first show the current text. Cancel then keeps both that text and the
        ' preview, whatever was typed.
        ClickAnswering(_form.Button7, Sub(dialog)
                                          Dim edit As ShowLibrary = DirectCast(dialog, ShowLibrary)
                                          shown = edit.DocumentTextBox.Text
                                          edit.DocumentTextBox.Text = "Cancelled"
                                          edit.Cancel_Button.PerformClick()
                                      End Sub)
        Assert.Equal(Story, shown)
        Assert.Equal(Story, AppStrings.SavedDocumentText)
        Assert.True(SameImage(before, Preview(_form)))

        ' OK replaces the document text, and the preview is redrawn from it.
        ClickAnswering(_form.Button7, Sub(dialog)
                                          DirectCast(dialog, ShowLibrary).DocumentTextBox.Text = "Edited"
                                          DirectCast(dialog, ShowLibrary).OK_Button.PerformClick()
                                      End Sub)
        Assert.Equal("Edited", AppStrings.SavedDocumentText)
        Assert.False(SameImage(before, Preview(_form)))
    End Sub

    <Fact>
    Public Sub AnotherPlayerBringsItsTemplateIntoThePreview()
        ' The Mini template brings its 128x160 page and font size 8.
        _form.ComboBox1.SelectedItem = "Mini 128x160"
        Assert.Equal(New Size(128, 160), Preview(_form).Size)
        Assert.Equal(8, _form.ComboBox4.SelectedItem)

        ' The last chosen player is not among Pocket's models, so OnMakerChanged falls back to
        ' index 0, "Pocket 240x320", and loads its template.
        _form.ComboBox6.SelectedItem = "Pocket"
        Assert.Equal("Pocket 240x320", _form.ComboBox1.SelectedItem)
        Assert.Equal(New Size(240, 320), Preview(_form).Size)
        Assert.Equal("DejaVu Serif", _form.ComboBox5.SelectedItem)
    End Sub

    <Fact>
    Public Sub TheDocNoticeShowsOnceEvenAcrossStarts()
        ' A .doc file raises one extra notice the first time. Later opens, even from a new form,
        ' raise none.
        Dim doc As String = WriteDocument("letter.doc", Story)
        Assert.Equal(1, OpenDocument(_form, doc))
        Assert.Equal(0, OpenDocument(_form, doc))
        _form.Close()
        Dim again As frmMain = StartForm()
        Assert.Equal(0, OpenDocument(again, doc))
        again.Close()
    End Sub

    <Fact>
    Public Sub ConvertMakesThePageFolderAndStopsAtTheHiddenFileExtension()
        ' This is the page folder under the desktop. It is removed in Finally so that later runs
        ' start without it.
        Dim desktop As String = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory) & StringDecryptor.GetString(-1194930728)
        Try
            ' The document's full path is appended to the desktop folder name. That folder exists
            ' even though converting throws.
            Assert.Throws(Of MissingMemberException)(Sub() ClickAnswering(_form.Button1, Sub(dialog) dialog.Close()))
            Assert.True(Directory.Exists(desktop & Path.Combine(Path.GetTempPath(), "ebook-tests", "story.txt")))
        Finally
            If Directory.Exists(desktop) Then Directory.Delete(desktop, True)
        End Try
    End Sub

    <Fact>
    Public Sub ConvertWithoutThePngToolSaysSoAndGivesTheWindowBack()
        Dim desktop As String = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory) & StringDecryptor.GetString(-1194930728)
        Try
            ' Type 2 is the one for which checking CheckBox8 raises one notice. After that notice
            ' the cursor is back to default.
            _form.ComboBox2.SelectedIndex = 2
            Assert.Equal(1, DoAnswering(Sub() _form.CheckBox8.Checked = True, Sub(dialog) dialog.Close()))
            Assert.Equal(Cursors.Default, _form.Cursor)
            ' The cover question, then the missing tool in the saving run and in the preview after it.
            Assert.Equal(3, ClickAnswering(_form.Button1, Sub(dialog) dialog.Close()))
            ' After the three closed dialogs, the Open button and GroupBox4 are enabled again, and
            ' the progress bar is hidden.
            Assert.True(_form.Button2.Enabled)
            Assert.True(_form.GroupBox4.Enabled)
            Assert.False(_form.ProgressBar1.Visible)
            Assert.Equal(Cursors.Default, _form.Cursor)
        Finally
            If Directory.Exists(desktop) Then Directory.Delete(desktop, True)
        End Try
    End Sub

    <Fact>
    Public Sub TheWindowKeepsItsMinimumSize()
        ' A smaller size is raised to the form's minimum of 829x627.
        _form.Size = New Size(500, 400)
        Assert.Equal(New Size(829, 627), _form.Size)
    End Sub

End Class
