Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Designer"

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.Label5 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.Label13 = New System.Windows.Forms.Label
        Me.ComboBox6 = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.ComboBox2 = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.ComboBox3 = New System.Windows.Forms.ComboBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button5 = New System.Windows.Forms.Button
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.GroupBox10 = New System.Windows.Forms.GroupBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.TrackBar1 = New Dotnetrix.Controls.TrackBar
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.Button6 = New System.Windows.Forms.Button
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.CheckBox3 = New System.Windows.Forms.CheckBox
        Me.CheckBox4 = New System.Windows.Forms.CheckBox
        Me.CheckBox5 = New System.Windows.Forms.CheckBox
        Me.GroupBox12 = New System.Windows.Forms.GroupBox
        Me.CheckBox8 = New System.Windows.Forms.CheckBox
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.ComboBox4 = New System.Windows.Forms.ComboBox
        Me.ComboBox5 = New System.Windows.Forms.ComboBox
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.GroupBox11 = New System.Windows.Forms.GroupBox
        Me.ComboBox7 = New System.Windows.Forms.ComboBox
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.CheckBox7 = New System.Windows.Forms.CheckBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.CheckBox6 = New System.Windows.Forms.CheckBox
        Me.TabPage5 = New System.Windows.Forms.TabPage
        Me.GroupBox13 = New System.Windows.Forms.GroupBox
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.TextBox6 = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.TextBox7 = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.Button7 = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.GroupBox13.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "gbMid")
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Panel1)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.ProgressBar1)
        Me.GroupBox1.Name = "gbMid"
        Me.GroupBox1.TabStop = False
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "lbMessage")
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label11.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label11.Name = "lbMessage"
        '
        'ProgressBar1
        '
        resources.ApplyResources(Me.ProgressBar1, "pbProgress")
        Me.ProgressBar1.Name = "pbProgress"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "lbFilesSum")
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.Label5.Name = "lbFilesSum"
        '
        'GroupBox2
        '
        Me.GroupBox2.ContextMenuStrip = Me.ContextMenuStrip1
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.ComboBox6)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.ComboBox2)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.TextBox1)
        Me.GroupBox2.Controls.Add(Me.TextBox2)
        Me.GroupBox2.Controls.Add(Me.ComboBox1)
        Me.GroupBox2.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.GroupBox2, "gbControl")
        Me.GroupBox2.Name = "gbControl"
        Me.GroupBox2.TabStop = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.ToolStripMenuItem2})
        Me.ContextMenuStrip1.Name = "cmProgress"
        resources.ApplyResources(Me.ContextMenuStrip1, "cmProgress")
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "tsisave"
        resources.ApplyResources(Me.ToolStripMenuItem1, "tsisave")
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "tsiclear"
        resources.ApplyResources(Me.ToolStripMenuItem2, "tsiclear")
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "lbSuffix")
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label13.Name = "lbSuffix"
        '
        'ComboBox6
        '
        Me.ComboBox6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox6.FormattingEnabled = True
        resources.ApplyResources(Me.ComboBox6, "cbSuffix")
        Me.ComboBox6.Name = "cbSuffix"
        Me.ComboBox6.Sorted = True
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "lbAbout")
        Me.Label3.Name = "lbAbout"
        '
        'ComboBox2
        '
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.FormattingEnabled = True
        resources.ApplyResources(Me.ComboBox2, "cbAbout")
        Me.ComboBox2.Name = "cbAbout"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "lbAlwaysTop")
        Me.Label1.Name = "lbAlwaysTop"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "lbSaveto")
        Me.Label2.Name = "lbSaveto"
        '
        'TextBox1
        '
        resources.ApplyResources(Me.TextBox1, "txtSavePath")
        Me.TextBox1.Name = "txtSavePath"
        '
        'TextBox2
        '
        resources.ApplyResources(Me.TextBox2, "TextBox2")
        Me.TextBox2.Name = "TextBox2"
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        resources.ApplyResources(Me.ComboBox1, "cbSavePath")
        Me.ComboBox1.Name = "cbSavePath"
        Me.ComboBox1.Sorted = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.ComboBox3)
        resources.ApplyResources(Me.GroupBox3, "gbShowform")
        Me.GroupBox3.Name = "gbShowform"
        Me.GroupBox3.TabStop = False
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label6")
        Me.Label4.Name = "Label6"
        '
        'ComboBox3
        '
        Me.ComboBox3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox3.FormattingEnabled = True
        resources.ApplyResources(Me.ComboBox3, "cbShowform")
        Me.ComboBox3.Name = "cbShowform"
        '
        'Button1
        '
        resources.ApplyResources(Me.Button1, "btClose")
        Me.Button1.Name = "btClose"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        resources.ApplyResources(Me.Button2, "btSetting")
        Me.Button2.Name = "btSetting"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        resources.ApplyResources(Me.Button3, "btExit")
        Me.Button3.Name = "btExit"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button4
        '
        resources.ApplyResources(Me.Button4, "btAbout")
        Me.Button4.Name = "btAbout"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button5
        '
        resources.ApplyResources(Me.Button5, "btHelp")
        Me.Button5.Name = "btHelp"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        resources.ApplyResources(Me.TabControl1, "tabsetting")
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Name = "tabsetting"
        Me.TabControl1.SelectedIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GroupBox10)
        Me.TabPage1.Controls.Add(Me.GroupBox9)
        Me.TabPage1.Controls.Add(Me.GroupBox4)
        Me.TabPage1.Controls.Add(Me.GroupBox12)
        resources.ApplyResources(Me.TabPage1, "tabpTextImage")
        Me.TabPage1.Name = "tabpTextImage"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.Label12)
        Me.GroupBox10.Controls.Add(Me.TrackBar1)
        resources.ApplyResources(Me.GroupBox10, "gbfont")
        Me.GroupBox10.Name = "gbfont"
        Me.GroupBox10.TabStop = False
        '
        'Label12
        '
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        resources.ApplyResources(Me.Label12, "lbpreview")
        Me.Label12.Name = "lbpreview"
        '
        'TrackBar1
        '
        resources.ApplyResources(Me.TrackBar1, "trTrack")
        Me.TrackBar1.Maximum = 100
        Me.TrackBar1.Minimum = 1
        Me.TrackBar1.Name = "trTrack"
        Me.TrackBar1.TickFrequency = 10
        Me.TrackBar1.Value = 1
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.Button6)
        Me.GroupBox9.Controls.Add(Me.TextBox3)
        resources.ApplyResources(Me.GroupBox9, "gbhtml")
        Me.GroupBox9.Name = "gbhtml"
        Me.GroupBox9.TabStop = False
        '
        'Button6
        '
        resources.ApplyResources(Me.Button6, "btWifon")
        Me.Button6.Name = "btWifon"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'TextBox3
        '
        resources.ApplyResources(Me.TextBox3, "txtSplit")
        Me.TextBox3.Name = "txtSplit"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.CheckBox1)
        Me.GroupBox4.Controls.Add(Me.CheckBox2)
        Me.GroupBox4.Controls.Add(Me.CheckBox3)
        Me.GroupBox4.Controls.Add(Me.CheckBox4)
        Me.GroupBox4.Controls.Add(Me.CheckBox5)
        resources.ApplyResources(Me.GroupBox4, "gbimage")
        Me.GroupBox4.Name = "gbimage"
        Me.GroupBox4.TabStop = False
        '
        'CheckBox1
        '
        resources.ApplyResources(Me.CheckBox1, "cbfont8")
        Me.CheckBox1.Checked = True
        Me.CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox1.Name = "cbfont8"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'CheckBox2
        '
        resources.ApplyResources(Me.CheckBox2, "cbtran")
        Me.CheckBox2.Name = "cbtran"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'CheckBox3
        '
        resources.ApplyResources(Me.CheckBox3, "cbwrap")
        Me.CheckBox3.Name = "cbwrap"
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'CheckBox4
        '
        resources.ApplyResources(Me.CheckBox4, "cbforecolor")
        Me.CheckBox4.Name = "cbforecolor"
        Me.CheckBox4.UseVisualStyleBackColor = True
        '
        'CheckBox5
        '
        resources.ApplyResources(Me.CheckBox5, "cbbackcolor")
        Me.CheckBox5.Name = "cbbackcolor"
        Me.CheckBox5.UseVisualStyleBackColor = True
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.CheckBox8)
        resources.ApplyResources(Me.GroupBox12, "gbas")
        Me.GroupBox12.Name = "gbas"
        Me.GroupBox12.TabStop = False
        '
        'CheckBox8
        '
        resources.ApplyResources(Me.CheckBox8, "CheckBox1")
        Me.CheckBox8.Name = "CheckBox1"
        Me.CheckBox8.UseVisualStyleBackColor = True
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.GroupBox8)
        Me.TabPage4.Controls.Add(Me.GroupBox7)
        resources.ApplyResources(Me.TabPage4, "tabpFormat")
        Me.TabPage4.Name = "tabpFormat"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.Label10)
        Me.GroupBox8.Controls.Add(Me.Label9)
        Me.GroupBox8.Controls.Add(Me.Label7)
        Me.GroupBox8.Controls.Add(Me.Label8)
        resources.ApplyResources(Me.GroupBox8, "gbhotkey")
        Me.GroupBox8.Name = "gbhotkey"
        Me.GroupBox8.TabStop = False
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.White
        Me.Label10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label10, "lbse")
        Me.Label10.Name = "lbse"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Black
        Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label9, "lbfc")
        Me.Label9.Name = "lbfc"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "lbbc")
        Me.Label7.Name = "lbbc"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label3")
        Me.Label8.Name = "Label3"
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.Label6)
        Me.GroupBox7.Controls.Add(Me.ComboBox4)
        Me.GroupBox7.Controls.Add(Me.ComboBox5)
        resources.ApplyResources(Me.GroupBox7, "gbfolder")
        Me.GroupBox7.Name = "gbfolder"
        Me.GroupBox7.TabStop = False
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label1")
        Me.Label6.Name = "Label1"
        '
        'ComboBox4
        '
        Me.ComboBox4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox4.FormattingEnabled = True
        resources.ApplyResources(Me.ComboBox4, "cbftag")
        Me.ComboBox4.Name = "cbftag"
        '
        'ComboBox5
        '
        Me.ComboBox5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox5.FormattingEnabled = True
        resources.ApplyResources(Me.ComboBox5, "cblast")
        Me.ComboBox5.Name = "cblast"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupBox11)
        Me.TabPage2.Controls.Add(Me.GroupBox6)
        Me.TabPage2.Controls.Add(Me.GroupBox5)
        resources.ApplyResources(Me.TabPage2, "tabpOther")
        Me.TabPage2.Name = "tabpOther"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.ComboBox7)
        resources.ApplyResources(Me.GroupBox11, "gbexe")
        Me.GroupBox11.Name = "gbexe"
        Me.GroupBox11.TabStop = False
        '
        'ComboBox7
        '
        Me.ComboBox7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox7.FormattingEnabled = True
        resources.ApplyResources(Me.ComboBox7, "cbtype")
        Me.ComboBox7.Name = "cbtype"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.CheckBox7)
        resources.ApplyResources(Me.GroupBox6, "gbnew")
        Me.GroupBox6.Name = "gbnew"
        Me.GroupBox6.TabStop = False
        '
        'CheckBox7
        '
        resources.ApplyResources(Me.CheckBox7, "cbnshow")
        Me.CheckBox7.Name = "cbnshow"
        Me.CheckBox7.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.CheckBox6)
        resources.ApplyResources(Me.GroupBox5, "gbdrag")
        Me.GroupBox5.Name = "gbdrag"
        Me.GroupBox5.TabStop = False
        '
        'CheckBox6
        '
        resources.ApplyResources(Me.CheckBox6, "cbdshow")
        Me.CheckBox6.Checked = True
        Me.CheckBox6.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox6.Name = "cbdshow"
        Me.CheckBox6.UseVisualStyleBackColor = True
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.GroupBox13)
        resources.ApplyResources(Me.TabPage5, "TabPage5")
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'GroupBox13
        '
        Me.GroupBox13.Controls.Add(Me.TextBox4)
        Me.GroupBox13.Controls.Add(Me.Label15)
        Me.GroupBox13.Controls.Add(Me.TextBox5)
        Me.GroupBox13.Controls.Add(Me.Label16)
        Me.GroupBox13.Controls.Add(Me.TextBox6)
        Me.GroupBox13.Controls.Add(Me.Label17)
        Me.GroupBox13.Controls.Add(Me.TextBox7)
        Me.GroupBox13.Controls.Add(Me.Label14)
        resources.ApplyResources(Me.GroupBox13, "gblarge")
        Me.GroupBox13.Name = "gblarge"
        Me.GroupBox13.TabStop = False
        '
        'TextBox4
        '
        resources.ApplyResources(Me.TextBox4, "txtclen")
        Me.TextBox4.Name = "txtclen"
        '
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label13")
        Me.Label15.Name = "Label13"
        '
        'TextBox5
        '
        resources.ApplyResources(Me.TextBox5, "txtccode")
        Me.TextBox5.Name = "txtccode"
        '
        'Label16
        '
        resources.ApplyResources(Me.Label16, "Label2")
        Me.Label16.Name = "Label2"
        '
        'TextBox6
        '
        resources.ApplyResources(Me.TextBox6, "txtblen")
        Me.TextBox6.Name = "txtblen"
        '
        'Label17
        '
        resources.ApplyResources(Me.Label17, "Label4")
        Me.Label17.Name = "Label4"
        '
        'TextBox7
        '
        resources.ApplyResources(Me.TextBox7, "txtbcode")
        Me.TextBox7.Name = "txtbcode"
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label5")
        Me.Label14.Name = "Label5"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.GroupBox3)
        resources.ApplyResources(Me.TabPage3, "tabpPyConvert")
        Me.TabPage3.Name = "tabpPyConvert"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'Button7
        '
        resources.ApplyResources(Me.Button7, "Button1")
        Me.Button7.Name = "Button1"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        resources.ApplyResources(Me.Panel1, "plPreview")
        Me.Panel1.Controls.Add(Me.PictureBox2)
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Name = "plPreview"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.PictureBox1, "piPreview")
        Me.PictureBox1.Name = "piPreview"
        Me.PictureBox1.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox2.Image = LocalizedResources.ha()
        resources.ApplyResources(Me.PictureBox2, "btIn")
        Me.PictureBox2.Name = "btIn"
        Me.PictureBox2.TabStop = False
        '
        'frmMain
        '
        Me.AcceptButton = Me.Button2
        Me.AllowDrop = True
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.KeyPreview = True
        Me.Name = "frmMain"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.GroupBox13.ResumeLayout(False)
        Me.GroupBox13.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
