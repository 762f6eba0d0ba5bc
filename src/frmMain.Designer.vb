Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents _groupPreview As System.Windows.Forms.GroupBox
    Friend WithEvents _groupPlayer As System.Windows.Forms.GroupBox

    Friend WithEvents _screenHeightLabel As System.Windows.Forms.Label

    Friend WithEvents _screenWidthLabel As System.Windows.Forms.Label
    Friend WithEvents _screenHeightTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _screenWidthTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _mp3PlayerComboBox As System.Windows.Forms.ComboBox

    Friend WithEvents _imageTypeLabel As System.Windows.Forms.Label
    Friend WithEvents _imageTypeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _pageGroup As System.Windows.Forms.GroupBox

    Friend WithEvents _pagesLabel As System.Windows.Forms.Label
    Friend WithEvents _pagesPerFolderComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _convertButton As System.Windows.Forms.Button
    Friend WithEvents _openButton As System.Windows.Forms.Button

    Friend WithEvents _loadingLabel As System.Windows.Forms.Label
    Friend WithEvents _progressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents _resultsButton As System.Windows.Forms.Button
    Friend WithEvents _copyToPlayerButton As System.Windows.Forms.Button
    Friend WithEvents _openTemplateButton As System.Windows.Forms.Button

    Friend WithEvents _tabControl As System.Windows.Forms.TabControl
    Friend WithEvents _tabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents _imageGroup As System.Windows.Forms.GroupBox
    Friend WithEvents _antialiasCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents _rotate270CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents _rotate90CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents _pageNumbersCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents _inverseCheckBox As System.Windows.Forms.CheckBox

    Friend WithEvents _tabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents _tabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents _returnsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents _ignoreEntersCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents _rightToLeftCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents _orientationGroup As System.Windows.Forms.GroupBox

    Friend WithEvents _tabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents _fontGroup As System.Windows.Forms.GroupBox
    Friend WithEvents _fontLabel As System.Windows.Forms.Label
    Friend WithEvents _fontSizeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _fontComboBox As System.Windows.Forms.ComboBox

    Friend WithEvents _colorsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents _colorLabel As System.Windows.Forms.Label
    Friend WithEvents _colorTitleLabel As System.Windows.Forms.Label
    Friend WithEvents _foreColorLabel As System.Windows.Forms.Label

    Friend WithEvents _backColorLabel As System.Windows.Forms.Label
    Friend WithEvents _backgroundGroup As System.Windows.Forms.GroupBox
    Friend WithEvents _backgroundImageTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _browseBackgroundButton As System.Windows.Forms.Button
    Friend WithEvents _urlLabel As System.Windows.Forms.Label
    Friend WithEvents _mp3MakerComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _jpegGroup As System.Windows.Forms.GroupBox
    Friend WithEvents _jpegQualityTrackBar As Dotnetrix.Controls.TrackBar
    Friend WithEvents _jpegQualityLabel As System.Windows.Forms.Label
    Friend WithEvents _filesizeLabel As System.Windows.Forms.Label

    Friend WithEvents _mp3PlayerContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents _resetTemplateMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _resetAllTemplatesMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _encodingComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _miscGroup As System.Windows.Forms.GroupBox
    Friend WithEvents _pngGroup As System.Windows.Forms.GroupBox
    Friend WithEvents _compressPngCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents _editDocumentButton As System.Windows.Forms.Button
    Friend WithEvents _tabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents _marginsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents _marginTitleLabel As System.Windows.Forms.Label
    Friend WithEvents _marginRightTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _marginRightLabel As System.Windows.Forms.Label
    Friend WithEvents _marginBottomBox As System.Windows.Forms.TextBox

End Class
