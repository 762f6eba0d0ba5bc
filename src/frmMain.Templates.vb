Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private Function GetColorBrush(ByVal color As Color) As Brush
        Return New SolidBrush(color)
    End Function

    ''' <summary>
    ''' Returns the row of table "font" that holds the template of the given player model.
    ''' </summary>
    Private Function FindTemplate(ByVal player As String) As DataRow
        For Each row As DataRow In BookDataStore.BookData.Tables("font").Rows
            If row.Item("player") = player Then Return row
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Fills the player list with the models of the chosen maker and selects the player last
    ''' chosen when it is one of them, else the first.
    ''' </summary>
    Private Sub OnMakerChanged(ByVal sender As System.Object, ByVal e As EventArgs) Handles ComboBox6.SelectedIndexChanged
        ComboBox1.Items.Clear()
        For Each row As DataRow In BookDataStore.BookData.Tables("font").Rows
            If row.Item("name") = ComboBox6.SelectedItem Then ComboBox1.Items.Add(row.Item("player"))
        Next
        ComboBox1.SelectedIndex = Math.Max(ComboBox1.Items.IndexOf(BookDataStore.BookData.Tables("char1").Rows(0).Item("player")), 0)
    End Sub

    ''' <summary>
    ''' Writes the template controls into the row of the model shown so far.
    ''' </summary>
    Private Sub SaveCurrentEntry()
        If _selectedPlayer Is Nothing Then Exit Sub
        Dim row As DataRow = FindTemplate(_selectedPlayer)
        row.Item("width") = TextBox2.Text
        row.Item("height") = TextBox1.Text
        row.Item("imagetype") = ComboBox2.SelectedIndex
        row.Item("pages") = ComboBox3.SelectedIndex
        row.Item("fontname") = ComboBox5.SelectedItem
        row.Item("fontsize") = ComboBox4.SelectedItem
    End Sub

    ''' <summary>
    ''' Sets the template controls from the row of the chosen model and remembers the maker and
    ''' model as the last chosen.
    ''' </summary>
    Private Sub LoadSelectedEntry()
        If ComboBox1.SelectedItem Is Nothing Then Exit Sub
        Dim row As DataRow = FindTemplate(ComboBox1.SelectedItem)
        TextBox2.Text = row.Item("width")
        TextBox1.Text = row.Item("height")
        ComboBox2.SelectedIndex = row.Item("imagetype")
        ComboBox3.SelectedIndex = row.Item("pages")
        If ComboBox5.Items.Count > 0 Then
            ComboBox5.SelectedIndex = Math.Max(ComboBox5.Items.IndexOf(row.Item("fontname")), 0)
        End If
        ComboBox4.SelectedItem = CInt(row.Item("fontsize"))
        _selectedPlayer = ComboBox1.SelectedItem
        BookDataStore.BookData.Tables("char1").Rows(0).Item("name") = ComboBox6.SelectedItem
        BookDataStore.BookData.Tables("char1").Rows(0).Item("player") = _selectedPlayer
    End Sub

End Class
