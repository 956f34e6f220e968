Partial Class MAMainform
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents mnuOpenFile As System.Windows.Forms.MenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents EntityListBox As System.Windows.Forms.ListBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents KeyValuesListBox As System.Windows.Forms.ListBox
    Friend WithEvents EntitiesOfTypeListBox As System.Windows.Forms.ListBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents BrushEntityListBox As System.Windows.Forms.ListBox
    Friend WithEvents BrushEntityOfTypeListBox As System.Windows.Forms.ListBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents BrushKeyValuesListBox As System.Windows.Forms.ListBox
    Friend WithEvents BrushListBox As System.Windows.Forms.ListBox
    Friend WithEvents BrushGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents WorldSpawnKeyListBox As System.Windows.Forms.ListBox
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents mnuSaveAs As System.Windows.Forms.MenuItem
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents WorldTextureListBox As System.Windows.Forms.ListBox
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents WorldPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents ImageDataLabel As System.Windows.Forms.Label
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents BEOTGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents BEImageLabel As System.Windows.Forms.Label
    Friend WithEvents EntityTextureListBox As System.Windows.Forms.ListBox
    Friend WithEvents GroupBox12 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents EntityTexturePictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSaveFile As System.Windows.Forms.MenuItem
    Friend WithEvents BrushExportTGAButton As System.Windows.Forms.Button
    Friend WithEvents WorldExportTGAButton As System.Windows.Forms.Button
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Friend WithEvents ContextMenu2 As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem15 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem16 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem17 As System.Windows.Forms.MenuItem
    Friend WithEvents FindTextBox As System.Windows.Forms.TextBox
    Friend WithEvents FindButton As System.Windows.Forms.Button
    Friend WithEvents FindNextButton As System.Windows.Forms.Button
    Friend WithEvents CaseCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents WholeWordCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents PreviewFileTextBox As System.Windows.Forms.RichTextBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MAMainform))
        Me.MainMenu1 = New System.Windows.Forms.MainMenu()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.mnuOpenFile = New System.Windows.Forms.MenuItem()
        Me.mnuSaveFile = New System.Windows.Forms.MenuItem()
        Me.mnuSaveAs = New System.Windows.Forms.MenuItem()
        Me.MenuItem4 = New System.Windows.Forms.MenuItem()
        Me.MenuItem5 = New System.Windows.Forms.MenuItem()
        Me.MenuItem6 = New System.Windows.Forms.MenuItem()
        Me.mnuExit = New System.Windows.Forms.MenuItem()
        Me.MenuItem7 = New System.Windows.Forms.MenuItem()
        Me.MenuItem8 = New System.Windows.Forms.MenuItem()
        Me.MenuItem9 = New System.Windows.Forms.MenuItem()
        Me.MenuItem11 = New System.Windows.Forms.MenuItem()
        Me.MenuItem12 = New System.Windows.Forms.MenuItem()
        Me.MenuItem10 = New System.Windows.Forms.MenuItem()
        Me.MenuItem13 = New System.Windows.Forms.MenuItem()
        Me.MenuItem16 = New System.Windows.Forms.MenuItem()
        Me.MenuItem17 = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.WholeWordCheckBox = New System.Windows.Forms.CheckBox()
        Me.CaseCheckBox = New System.Windows.Forms.CheckBox()
        Me.FindNextButton = New System.Windows.Forms.Button()
        Me.FindButton = New System.Windows.Forms.Button()
        Me.FindTextBox = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.EntityListBox = New System.Windows.Forms.ListBox()
        Me.ContextMenu2 = New System.Windows.Forms.ContextMenu()
        Me.MenuItem15 = New System.Windows.Forms.MenuItem()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.EntitiesOfTypeListBox = New System.Windows.Forms.ListBox()
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu()
        Me.MenuItem14 = New System.Windows.Forms.MenuItem()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.KeyValuesListBox = New System.Windows.Forms.ListBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.BrushGroupBox = New System.Windows.Forms.GroupBox()
        Me.BrushExportTGAButton = New System.Windows.Forms.Button()
        Me.GroupBox12 = New System.Windows.Forms.GroupBox()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.BEImageLabel = New System.Windows.Forms.Label()
        Me.EntityTexturePictureBox = New System.Windows.Forms.PictureBox()
        Me.EntityTextureListBox = New System.Windows.Forms.ListBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.BrushKeyValuesListBox = New System.Windows.Forms.ListBox()
        Me.BrushListBox = New System.Windows.Forms.ListBox()
        Me.BEOTGroupBox = New System.Windows.Forms.GroupBox()
        Me.BrushEntityOfTypeListBox = New System.Windows.Forms.ListBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.BrushEntityListBox = New System.Windows.Forms.ListBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.WorldExportTGAButton = New System.Windows.Forms.Button()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.WorldPictureBox = New System.Windows.Forms.PictureBox()
        Me.ImageDataLabel = New System.Windows.Forms.Label()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.WorldTextureListBox = New System.Windows.Forms.ListBox()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.WorldSpawnKeyListBox = New System.Windows.Forms.ListBox()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.PreviewFileTextBox = New System.Windows.Forms.RichTextBox()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.BrushGroupBox.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.BEOTGroupBox.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem7, Me.MenuItem16, Me.MenuItem2})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuOpenFile, Me.mnuSaveFile, Me.mnuSaveAs, Me.MenuItem4, Me.MenuItem5, Me.MenuItem6, Me.mnuExit})
        Me.MenuItem1.Text = "&File"
        '
        'mnuOpenFile
        '
        Me.mnuOpenFile.Index = 0
        Me.mnuOpenFile.Text = "&Open..."
        '
        'mnuSaveFile
        '
        Me.mnuSaveFile.Enabled = False
        Me.mnuSaveFile.Index = 1
        Me.mnuSaveFile.Text = "&Save"
        '
        'mnuSaveAs
        '
        Me.mnuSaveAs.Enabled = False
        Me.mnuSaveAs.Index = 2
        Me.mnuSaveAs.Text = "Save As..."
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 3
        Me.MenuItem4.Text = "-"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 4
        Me.MenuItem5.Text = "&Options..."
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 5
        Me.MenuItem6.Text = "-"
        '
        'mnuExit
        '
        Me.mnuExit.Index = 6
        Me.mnuExit.Text = "E&xit"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 1
        Me.MenuItem7.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem8, Me.MenuItem9, Me.MenuItem10, Me.MenuItem13})
        Me.MenuItem7.Text = "&Tools"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 0
        Me.MenuItem8.Text = "Upgrade Obsolete &Entries..."
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 1
        Me.MenuItem9.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem11, Me.MenuItem12})
        Me.MenuItem9.Text = "&Texture Folder Name..."
        '
        'MenuItem11
        '
        Me.MenuItem11.Index = 0
        Me.MenuItem11.Text = "&Prepend..."
        '
        'MenuItem12
        '
        Me.MenuItem12.Enabled = False
        Me.MenuItem12.Index = 1
        Me.MenuItem12.Text = "&Remove"
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 2
        Me.MenuItem10.Text = "E&xport textures to .tga..."
        '
        'MenuItem13
        '
        Me.MenuItem13.Index = 3
        Me.MenuItem13.Text = "&Make materials..."
        '
        'MenuItem16
        '
        Me.MenuItem16.Index = 2
        Me.MenuItem16.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem17})
        Me.MenuItem16.Text = "&Analysis"
        '
        'MenuItem17
        '
        Me.MenuItem17.Index = 0
        Me.MenuItem17.Text = "Action Sequences..."
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 3
        Me.MenuItem2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem3})
        Me.MenuItem2.Text = "&Help"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 0
        Me.MenuItem3.Text = "&About..."
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.PreviewFileTextBox)
        Me.GroupBox1.Controls.Add(Me.WholeWordCheckBox)
        Me.GroupBox1.Controls.Add(Me.CaseCheckBox)
        Me.GroupBox1.Controls.Add(Me.FindNextButton)
        Me.GroupBox1.Controls.Add(Me.FindButton)
        Me.GroupBox1.Controls.Add(Me.FindTextBox)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(760, 544)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = ".map File Preview (READ ONLY)"
        '
        'WholeWordCheckBox
        '
        Me.WholeWordCheckBox.Location = New System.Drawing.Point(488, 512)
        Me.WholeWordCheckBox.Name = "WholeWordCheckBox"
        Me.WholeWordCheckBox.Size = New System.Drawing.Size(176, 16)
        Me.WholeWordCheckBox.TabIndex = 6
        Me.WholeWordCheckBox.Text = "Whole Word Only"
        '
        'CaseCheckBox
        '
        Me.CaseCheckBox.Location = New System.Drawing.Point(488, 488)
        Me.CaseCheckBox.Name = "CaseCheckBox"
        Me.CaseCheckBox.Size = New System.Drawing.Size(176, 16)
        Me.CaseCheckBox.TabIndex = 5
        Me.CaseCheckBox.Text = "Case Sensitive"
        '
        'FindNextButton
        '
        Me.FindNextButton.Enabled = False
        Me.FindNextButton.Location = New System.Drawing.Point(320, 496)
        Me.FindNextButton.Name = "FindNextButton"
        Me.FindNextButton.Size = New System.Drawing.Size(112, 24)
        Me.FindNextButton.TabIndex = 4
        Me.FindNextButton.Text = "Find Next"
        '
        'FindButton
        '
        Me.FindButton.Location = New System.Drawing.Point(200, 496)
        Me.FindButton.Name = "FindButton"
        Me.FindButton.Size = New System.Drawing.Size(112, 24)
        Me.FindButton.TabIndex = 3
        Me.FindButton.Text = "Find"
        '
        'FindTextBox
        '
        Me.FindTextBox.Location = New System.Drawing.Point(8, 496)
        Me.FindTextBox.Name = "FindTextBox"
        Me.FindTextBox.Size = New System.Drawing.Size(184, 20)
        Me.FindTextBox.TabIndex = 2
        Me.FindTextBox.Text = ""
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.EntityListBox)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(248, 328)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Point Entities in map (Total):"
        '
        'EntityListBox
        '
        Me.EntityListBox.ContextMenu = Me.ContextMenu2
        Me.EntityListBox.Location = New System.Drawing.Point(8, 16)
        Me.EntityListBox.Name = "EntityListBox"
        Me.EntityListBox.Size = New System.Drawing.Size(232, 303)
        Me.EntityListBox.TabIndex = 0
        '
        'ContextMenu2
        '
        Me.ContextMenu2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem15})
        '
        'MenuItem15
        '
        Me.MenuItem15.Index = 0
        Me.MenuItem15.Text = "Delete All"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.EntitiesOfTypeListBox)
        Me.GroupBox3.Location = New System.Drawing.Point(256, 8)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(264, 328)
        Me.GroupBox3.TabIndex = 4
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "List"
        '
        'EntitiesOfTypeListBox
        '
        Me.EntitiesOfTypeListBox.ContextMenu = Me.ContextMenu1
        Me.EntitiesOfTypeListBox.Location = New System.Drawing.Point(8, 16)
        Me.EntitiesOfTypeListBox.Name = "EntitiesOfTypeListBox"
        Me.EntitiesOfTypeListBox.Size = New System.Drawing.Size(248, 303)
        Me.EntitiesOfTypeListBox.TabIndex = 0
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem14})
        '
        'MenuItem14
        '
        Me.MenuItem14.Index = 0
        Me.MenuItem14.Text = "&Delete this entity"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.KeyValuesListBox)
        Me.GroupBox4.Location = New System.Drawing.Point(528, 8)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(232, 328)
        Me.GroupBox4.TabIndex = 5
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Key Names and Values"
        '
        'KeyValuesListBox
        '
        Me.KeyValuesListBox.Location = New System.Drawing.Point(8, 16)
        Me.KeyValuesListBox.Name = "KeyValuesListBox"
        Me.KeyValuesListBox.Size = New System.Drawing.Size(216, 173)
        Me.KeyValuesListBox.TabIndex = 0
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Location = New System.Drawing.Point(8, 8)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(776, 600)
        Me.TabControl1.TabIndex = 6
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(768, 574)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Raw File Data"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.BrushGroupBox)
        Me.TabPage3.Controls.Add(Me.GroupBox7)
        Me.TabPage3.Controls.Add(Me.BEOTGroupBox)
        Me.TabPage3.Controls.Add(Me.GroupBox5)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(768, 574)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Brush Entities"
        '
        'BrushGroupBox
        '
        Me.BrushGroupBox.Controls.Add(Me.BrushExportTGAButton)
        Me.BrushGroupBox.Controls.Add(Me.GroupBox12)
        Me.BrushGroupBox.Controls.Add(Me.GroupBox6)
        Me.BrushGroupBox.Controls.Add(Me.EntityTextureListBox)
        Me.BrushGroupBox.Location = New System.Drawing.Point(8, 8)
        Me.BrushGroupBox.Name = "BrushGroupBox"
        Me.BrushGroupBox.Size = New System.Drawing.Size(512, 328)
        Me.BrushGroupBox.TabIndex = 3
        Me.BrushGroupBox.TabStop = False
        Me.BrushGroupBox.Text = "Brush Entity Texturing:"
        '
        'BrushExportTGAButton
        '
        Me.BrushExportTGAButton.Location = New System.Drawing.Point(8, 288)
        Me.BrushExportTGAButton.Name = "BrushExportTGAButton"
        Me.BrushExportTGAButton.Size = New System.Drawing.Size(208, 32)
        Me.BrushExportTGAButton.TabIndex = 4
        Me.BrushExportTGAButton.Text = "Export Selected as .tga..."
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.RadioButton3)
        Me.GroupBox12.Controls.Add(Me.RadioButton4)
        Me.GroupBox12.Location = New System.Drawing.Point(8, 232)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(208, 48)
        Me.GroupBox12.TabIndex = 3
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "Sort Method:"
        '
        'RadioButton3
        '
        Me.RadioButton3.Location = New System.Drawing.Point(128, 16)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(72, 24)
        Me.RadioButton3.TabIndex = 1
        Me.RadioButton3.Text = "frequency"
        '
        'RadioButton4
        '
        Me.RadioButton4.Location = New System.Drawing.Point(8, 16)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.TabIndex = 0
        Me.RadioButton4.Text = "Alphabetical"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.BEImageLabel)
        Me.GroupBox6.Controls.Add(Me.EntityTexturePictureBox)
        Me.GroupBox6.Location = New System.Drawing.Point(232, 8)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(272, 312)
        Me.GroupBox6.TabIndex = 2
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Texture Preview:"
        '
        'BEImageLabel
        '
        Me.BEImageLabel.Location = New System.Drawing.Point(8, 24)
        Me.BEImageLabel.Name = "BEImageLabel"
        Me.BEImageLabel.Size = New System.Drawing.Size(256, 16)
        Me.BEImageLabel.TabIndex = 7
        '
        'EntityTexturePictureBox
        '
        Me.EntityTexturePictureBox.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.EntityTexturePictureBox.Location = New System.Drawing.Point(8, 48)
        Me.EntityTexturePictureBox.Name = "EntityTexturePictureBox"
        Me.EntityTexturePictureBox.Size = New System.Drawing.Size(256, 256)
        Me.EntityTexturePictureBox.TabIndex = 0
        Me.EntityTexturePictureBox.TabStop = False
        '
        'EntityTextureListBox
        '
        Me.EntityTextureListBox.Location = New System.Drawing.Point(8, 16)
        Me.EntityTextureListBox.Name = "EntityTextureListBox"
        Me.EntityTextureListBox.Size = New System.Drawing.Size(208, 212)
        Me.EntityTextureListBox.TabIndex = 1
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.BrushKeyValuesListBox)
        Me.GroupBox7.Controls.Add(Me.BrushListBox)
        Me.GroupBox7.Location = New System.Drawing.Point(528, 336)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(232, 232)
        Me.GroupBox7.TabIndex = 2
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Textures, Key Names And Values:"
        '
        'BrushKeyValuesListBox
        '
        Me.BrushKeyValuesListBox.Location = New System.Drawing.Point(8, 112)
        Me.BrushKeyValuesListBox.Name = "BrushKeyValuesListBox"
        Me.BrushKeyValuesListBox.Size = New System.Drawing.Size(216, 108)
        Me.BrushKeyValuesListBox.TabIndex = 0
        '
        'BrushListBox
        '
        Me.BrushListBox.Font = New System.Drawing.Font("Lucida Sans Unicode", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BrushListBox.ItemHeight = 15
        Me.BrushListBox.Location = New System.Drawing.Point(8, 16)
        Me.BrushListBox.Name = "BrushListBox"
        Me.BrushListBox.Size = New System.Drawing.Size(216, 79)
        Me.BrushListBox.TabIndex = 0
        '
        'BEOTGroupBox
        '
        Me.BEOTGroupBox.Controls.Add(Me.BrushEntityOfTypeListBox)
        Me.BEOTGroupBox.Location = New System.Drawing.Point(264, 336)
        Me.BEOTGroupBox.Name = "BEOTGroupBox"
        Me.BEOTGroupBox.Size = New System.Drawing.Size(256, 232)
        Me.BEOTGroupBox.TabIndex = 1
        Me.BEOTGroupBox.TabStop = False
        Me.BEOTGroupBox.Text = "List"
        '
        'BrushEntityOfTypeListBox
        '
        Me.BrushEntityOfTypeListBox.ContextMenu = Me.ContextMenu1
        Me.BrushEntityOfTypeListBox.Location = New System.Drawing.Point(8, 16)
        Me.BrushEntityOfTypeListBox.Name = "BrushEntityOfTypeListBox"
        Me.BrushEntityOfTypeListBox.Size = New System.Drawing.Size(240, 212)
        Me.BrushEntityOfTypeListBox.TabIndex = 0
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.BrushEntityListBox)
        Me.GroupBox5.Location = New System.Drawing.Point(8, 336)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(248, 232)
        Me.GroupBox5.TabIndex = 0
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Brush Entities in map (Total):"
        '
        'BrushEntityListBox
        '
        Me.BrushEntityListBox.ContextMenu = Me.ContextMenu2
        Me.BrushEntityListBox.Location = New System.Drawing.Point(8, 16)
        Me.BrushEntityListBox.Name = "BrushEntityListBox"
        Me.BrushEntityListBox.Size = New System.Drawing.Size(232, 212)
        Me.BrushEntityListBox.TabIndex = 0
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupBox2)
        Me.TabPage2.Controls.Add(Me.GroupBox3)
        Me.TabPage2.Controls.Add(Me.GroupBox4)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(768, 574)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Point Entities"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.GroupBox9)
        Me.TabPage4.Controls.Add(Me.GroupBox8)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(768, 574)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "World Brushes"
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.WorldExportTGAButton)
        Me.GroupBox9.Controls.Add(Me.GroupBox11)
        Me.GroupBox9.Controls.Add(Me.GroupBox10)
        Me.GroupBox9.Controls.Add(Me.WorldTextureListBox)
        Me.GroupBox9.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(512, 328)
        Me.GroupBox9.TabIndex = 5
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "World Brush Texturing"
        '
        'WorldExportTGAButton
        '
        Me.WorldExportTGAButton.Location = New System.Drawing.Point(8, 288)
        Me.WorldExportTGAButton.Name = "WorldExportTGAButton"
        Me.WorldExportTGAButton.Size = New System.Drawing.Size(208, 32)
        Me.WorldExportTGAButton.TabIndex = 8
        Me.WorldExportTGAButton.Text = "Export Selected as .tga..."
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.WorldPictureBox)
        Me.GroupBox11.Controls.Add(Me.ImageDataLabel)
        Me.GroupBox11.Location = New System.Drawing.Point(232, 8)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(272, 312)
        Me.GroupBox11.TabIndex = 7
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "Texture Preview:"
        '
        'WorldPictureBox
        '
        Me.WorldPictureBox.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.WorldPictureBox.Location = New System.Drawing.Point(8, 48)
        Me.WorldPictureBox.Name = "WorldPictureBox"
        Me.WorldPictureBox.Size = New System.Drawing.Size(256, 256)
        Me.WorldPictureBox.TabIndex = 5
        Me.WorldPictureBox.TabStop = False
        '
        'ImageDataLabel
        '
        Me.ImageDataLabel.Location = New System.Drawing.Point(8, 24)
        Me.ImageDataLabel.Name = "ImageDataLabel"
        Me.ImageDataLabel.Size = New System.Drawing.Size(256, 16)
        Me.ImageDataLabel.TabIndex = 6
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.RadioButton2)
        Me.GroupBox10.Controls.Add(Me.RadioButton1)
        Me.GroupBox10.Location = New System.Drawing.Point(8, 232)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(208, 48)
        Me.GroupBox10.TabIndex = 2
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Sort Method:"
        '
        'RadioButton2
        '
        Me.RadioButton2.Location = New System.Drawing.Point(128, 16)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(72, 24)
        Me.RadioButton2.TabIndex = 1
        Me.RadioButton2.Text = "frequency"
        '
        'RadioButton1
        '
        Me.RadioButton1.Location = New System.Drawing.Point(8, 16)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.TabIndex = 0
        Me.RadioButton1.Text = "Alphabetical"
        '
        'WorldTextureListBox
        '
        Me.WorldTextureListBox.Location = New System.Drawing.Point(8, 16)
        Me.WorldTextureListBox.Name = "WorldTextureListBox"
        Me.WorldTextureListBox.Size = New System.Drawing.Size(208, 212)
        Me.WorldTextureListBox.TabIndex = 0
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.WorldSpawnKeyListBox)
        Me.GroupBox8.Location = New System.Drawing.Point(528, 8)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(232, 328)
        Me.GroupBox8.TabIndex = 3
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Worldspawn Key Names And Values"
        '
        'WorldSpawnKeyListBox
        '
        Me.WorldSpawnKeyListBox.Location = New System.Drawing.Point(8, 16)
        Me.WorldSpawnKeyListBox.Name = "WorldSpawnKeyListBox"
        Me.WorldSpawnKeyListBox.Size = New System.Drawing.Size(216, 173)
        Me.WorldSpawnKeyListBox.TabIndex = 0
        '
        'PreviewFileTextBox
        '
        Me.PreviewFileTextBox.DetectUrls = False
        Me.PreviewFileTextBox.Font = New System.Drawing.Font("Lucida Sans Unicode", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PreviewFileTextBox.HideSelection = False
        Me.PreviewFileTextBox.Location = New System.Drawing.Point(8, 16)
        Me.PreviewFileTextBox.Name = "PreviewFileTextBox"
        Me.PreviewFileTextBox.ReadOnly = True
        Me.PreviewFileTextBox.Size = New System.Drawing.Size(744, 464)
        Me.PreviewFileTextBox.TabIndex = 7
        Me.PreviewFileTextBox.Text = ""
        '
        'MAMainform
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(792, 617)
        Me.Controls.Add(Me.TabControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.MainMenu1
        Me.Name = "MAMainform"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MAPFool"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.BrushGroupBox.ResumeLayout(False)
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.BEOTGroupBox.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
