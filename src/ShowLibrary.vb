''' <summary>
''' Shows the text of the open document for editing. OK keeps the edited text as the document
''' text; Cancel leaves the document text as it was.
''' </summary>
Public Class ShowLibrary
    Inherits System.Windows.Forms.Form

    Friend WithEvents DocumentTextBox As System.Windows.Forms.TextBox
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.DocumentTextBox = New System.Windows.Forms.TextBox
        Me.OK_Button = New System.Windows.Forms.Button
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'DocumentTextBox
        '
        Me.DocumentTextBox.Anchor = CType(AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right, AnchorStyles)
        Me.DocumentTextBox.Location = New System.Drawing.Point(12, 12)
        Me.DocumentTextBox.Multiline = True
        Me.DocumentTextBox.Name = "DocumentTextBox"
        Me.DocumentTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.DocumentTextBox.Size = New System.Drawing.Size(560, 380)
        Me.DocumentTextBox.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = CType(AnchorStyles.Bottom Or AnchorStyles.Right, AnchorStyles)
        Me.OK_Button.Location = New System.Drawing.Point(416, 404)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(75, 26)
        Me.OK_Button.TabIndex = 1
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = CType(AnchorStyles.Bottom Or AnchorStyles.Right, AnchorStyles)
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(497, 404)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(75, 26)
        Me.Cancel_Button.TabIndex = 2
        Me.Cancel_Button.Text = "Cancel"
        '
        'ShowLibrary
        '
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(584, 442)
        Me.Controls.Add(Me.DocumentTextBox)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.Cancel_Button)
        Me.Name = "ShowLibrary"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Edit text"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' GenerateEbook draws pages from this shared text instead of rereading the file, and if
        ' the box is left empty, it reads the file again.
        AppStrings.SavedDocumentText = DocumentTextBox.Text
        ' Setting DialogResult closes the modal dialog and returns OK to its caller.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

End Class
