' Handlers for the main form that pull text out of a document through COM automation and redraw
' the e-book preview by calling GenerateEbook(True) after changes to encoding, text, window size
' or margins. While _loadingTemplate is set, the encoding and refresh handlers do not redraw.
' Margin fields redraw only on Leave, and only once their TextChanged handler has set
' _marginsChanged. Height, width and pages-per-folder edits only set flags.
Imports System.IO


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the file read-only and saves a copy to a fixed temp path, then reads that copy back
    ''' and deletes it. It returns an empty string if automation throws or if no temp file was
    ''' written.
    ''' </summary>
    Public Function ExtractDOC(ByVal strPath As String) As String
        Dim AppObject As Object = Nothing
        Try
            Dim DocObject As Object
            AppObject = CreateObject("Word.Application")
            AppObject.Visible = False
            DocObject = AppObject.Documents.Open(strPath, , True, , , , , , , , , False)
            DocObject.SaveAs(System.IO.Path.GetTempPath() & "temp_ebooks.txt", 7)
            If _fileFormat = "UNICODE" Then
                AppObject.Visible = True
                DocObject.Close()
            Else
                DocObject.close(SaveChanges:=False)
            End If
            AppObject.Quit()
        Catch ex As Exception
            ' Word is quit here too, so a failed call leaves no Word running.
            If AppObject IsNot Nothing Then AppObject.Quit(SaveChanges:=False)
            Return String.Empty
        End Try
        GC.Collect()
        If File.Exists(System.IO.Path.GetTempPath() & "temp_ebooks.txt") Then
            ' Assigning to the function name sets the result without leaving, so the temp file is
            ' still deleted before the function returns.
            ExtractDOC = ReadTextFile(System.IO.Path.GetTempPath() & "temp_ebooks.txt")
            File.Delete(System.IO.Path.GetTempPath() & "temp_ebooks.txt")
        Else
            Return String.Empty
        End If
    End Function

    Private Sub OnEncodingChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        If Not Panel1.Visible Then
            Return
        End If
        ' Skips the redraw while a template is loading.
        If _loadingTemplate Then
            Return
        End If
        AppStrings.SavedDocumentText = String.Empty
        GenerateEbook(True)
    End Sub

    Private Sub OnHeightKeyPress(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.KeyPress
        _sizeTyped = True
    End Sub

    Private Sub OnWidthKeyPress(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.KeyPress
        _sizeTyped = True
    End Sub

    Private Sub OnPagesPerFolderChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        _pagesPerFolderChanged = True
    End Sub

    Private Sub OnRefreshRequested(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged, TrackBar1.Scroll
        If _loadingTemplate Then
            Return
        End If
        GenerateEbook(True)
    End Sub

    Private Sub OnEditTextClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' The dialog opens on the current saved text, and the preview is redrawn after it closes
        ' whatever the dialog's result.
        ShowLibrary.DocumentTextBox.Text = AppStrings.SavedDocumentText
        ShowLibrary.ShowDialog()
        GenerateEbook(True)
    End Sub

    Private Sub OnResizeEnforceMinSize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Clamps the window to at least 829 by 627, so a drag to 700 by 500 ends at 829 by 627.
        ' Setting Width or Height raises Resize again and re-enters this handler.
        If Width < 829 Then Width = 829
        If Height < 627 Then Height = 627
        GenerateEbook(True)
        Refresh()
    End Sub

    Private Sub OnNumericFieldsLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.Leave, TextBox5.Leave, TextBox6.Leave, TextBox7.Leave
        ' Val keeps only the leading number, so "12abc" becomes 12 and an empty box becomes 0.
        TextBox2.Text = Val(TextBox2.Text)
        TextBox5.Text = Val(TextBox5.Text)
        TextBox6.Text = Val(TextBox6.Text)
        TextBox4.Text = Val(TextBox4.Text)
        ' Nothing here resets the flag, so after any margin edit every later Leave redraws.
        If _marginsChanged Then
            GenerateEbook(True)
        End If
    End Sub

    Private Sub OnLayoutChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged, TextBox5.TextChanged, TextBox6.TextChanged, TextBox7.TextChanged
        _marginsChanged = True
    End Sub

    Private Sub OnPlaceholderClick(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub OnWebLinkClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label11.Click, PictureBox2.Click
        RunProgram(StringDecryptor.GetString(-1194932568))
    End Sub

End Class
