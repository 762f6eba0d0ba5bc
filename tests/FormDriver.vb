Imports System.Drawing
Imports System.Reflection

''' <summary>
''' Drives the main form as a user would: starts it as the program does, answers the dialogs
''' that its handlers open, and raises the events that keyboard focus raises.
''' </summary>
Friend Module FormDriver

    Friend ReadOnly SettingsPath As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "eBook.xml")
    Private _shippedSettings As String

    ''' <summary>
    ''' Puts the settings file back as it was shipped, and forgets the cached document text.
    ''' </summary>
    Friend Sub ResetSettings()
        If _shippedSettings Is Nothing Then _shippedSettings = File.ReadAllText(SettingsPath)
        File.WriteAllText(SettingsPath, _shippedSettings)
        AppStrings.SavedDocumentText = String.Empty
    End Sub

    Friend Function StartForm() As frmMain
        Dim form As New frmMain()
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    ''' <summary>
    ''' Clicks the button, or does the user's action, and runs the answer on each dialog that it
    ''' opens; returns how many it opened.
    ''' </summary>
    Friend Function ClickAnswering(ByVal button As Button, ByVal answer As Action(Of Form)) As Integer
        Return DoAnswering(AddressOf button.PerformClick, answer)
    End Function

    Friend Function DoAnswering(ByVal userAction As Action, ByVal answer As Action(Of Form)) As Integer
        Dim answered As New HashSet(Of Form)
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   For Each open As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                                       If Not TypeOf open Is frmMain AndAlso open.Visible AndAlso answered.Add(open) Then
                                           answer(open)
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Try
            userAction()
            Application.DoEvents()
        Finally
            timer.Dispose()
        End Try
        Return answered.Count
    End Function

    Friend Function FindControls(Of T As Control)(ByVal parent As Control) As List(Of T)
        Dim found As New List(Of T)
        For Each child As Control In parent.Controls
            If TypeOf child Is T Then found.Add(DirectCast(child, T))
            found.AddRange(FindControls(Of T)(child))
        Next
        Return found
    End Function

    ''' <summary>
    ''' Opens a document with the Open button, typing its path into the file dialog. Any other
    ''' dialog is closed; returns how many there were.
    ''' </summary>
    Friend Function OpenDocument(ByVal form As frmMain, ByVal documentPath As String) As Integer
        Dim others As Integer = 0
        ClickAnswering(form.Button2, Sub(dialog)
                                         If dialog.Text <> "Open" Then
                                             others += 1
                                             dialog.Close()
                                             Return
                                         End If
                                         FindControls(Of ComboBox)(dialog).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown AndAlso c.GetType() Is GetType(ComboBox)).Text = documentPath
                                         FindControls(Of Button)(dialog).First(Function(b) b.Text = "Open").PerformClick()
                                     End Sub)
        Return others
    End Function

    Friend Function WriteDocument(ByVal name As String, ByVal text As String) As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "ebook-tests")
        Directory.CreateDirectory(folder)
        Dim documentPath As String = Path.Combine(folder, name)
        File.WriteAllText(documentPath, text)
        Return documentPath
    End Function

    ''' <summary>
    ''' Raises a control event that only focus or the keyboard raise, such as Leave or KeyPress.
    ''' </summary>
    Friend Sub Raise(ByVal control As Control, ByVal onEvent As String, ByVal e As EventArgs)
        GetType(Control).GetMethod(onEvent, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(control, New Object() {e})
    End Sub

    ''' A copy of the preview, to compare two previews.
    Friend Function Preview(ByVal form As frmMain) As Bitmap
        Return New Bitmap(form.PictureBox1.Image)
    End Function

    Friend Function SameImage(ByVal first As Bitmap, ByVal second As Bitmap) As Boolean
        If first.Size <> second.Size Then Return False
        For x As Integer = 0 To first.Width - 1
            For y As Integer = 0 To first.Height - 1
                If first.GetPixel(x, y) <> second.GetPixel(x, y) Then Return False
            Next
        Next
        Return True
    End Function

End Module
