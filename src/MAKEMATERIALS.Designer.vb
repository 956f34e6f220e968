Partial Class makematerials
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

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TGAPathBox As System.Windows.Forms.TextBox
    Friend WithEvents ButtonMMBrowse As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents VMTDestTextBox As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents EligibleTextBox As System.Windows.Forms.ListView
    Friend WithEvents FileName As System.Windows.Forms.ColumnHeader
    Friend WithEvents Status As System.Windows.Forms.ColumnHeader
    Friend WithEvents ImageSize As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckAllButton As System.Windows.Forms.Button
    Friend WithEvents ClearAllButton As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.TGAPathBox = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.ButtonMMBrowse = New System.Windows.Forms.Button
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.CheckBox3 = New System.Windows.Forms.CheckBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.VMTDestTextBox = New System.Windows.Forms.TextBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.EligibleTextBox = New System.Windows.Forms.ListView
        Me.FileName = New System.Windows.Forms.ColumnHeader
        Me.ImageSize = New System.Windows.Forms.ColumnHeader
        Me.Status = New System.Windows.Forms.ColumnHeader
        Me.Label3 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.CheckAllButton = New System.Windows.Forms.Button
        Me.ClearAllButton = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'TGAPathBox
        '
        Me.TGAPathBox.Location = New System.Drawing.Point(8, 24)
        Me.TGAPathBox.Name = "TGAPathBox"
        Me.TGAPathBox.ReadOnly = True
        Me.TGAPathBox.Size = New System.Drawing.Size(280, 20)
        Me.TGAPathBox.TabIndex = 9
        Me.TGAPathBox.Text = ""
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(240, 16)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Selected Folder of Source .tga Files:"
        '
        'ButtonMMBrowse
        '
        Me.ButtonMMBrowse.Location = New System.Drawing.Point(304, 24)
        Me.ButtonMMBrowse.Name = "ButtonMMBrowse"
        Me.ButtonMMBrowse.Size = New System.Drawing.Size(88, 24)
        Me.ButtonMMBrowse.TabIndex = 12
        Me.ButtonMMBrowse.Text = "Browse..."
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(304, 176)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(88, 24)
        Me.Button2.TabIndex = 14
        Me.Button2.Text = "Cancel"
        '
        'Button1
        '
        Me.Button1.Enabled = False
        Me.Button1.Location = New System.Drawing.Point(304, 144)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(88, 24)
        Me.Button1.TabIndex = 13
        Me.Button1.Text = "Proceed!"
        '
        'CheckBox2
        '
        Me.CheckBox2.Checked = True
        Me.CheckBox2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox2.Location = New System.Drawing.Point(8, 40)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(176, 24)
        Me.CheckBox2.TabIndex = 16
        Me.CheckBox2.Text = "Create generic .vmt file"
        '
        'CheckBox1
        '
        Me.CheckBox1.Location = New System.Drawing.Point(8, 16)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(176, 24)
        Me.CheckBox1.TabIndex = 15
        Me.CheckBox1.Text = "Overwrite existing file(s)"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CheckBox1)
        Me.GroupBox1.Controls.Add(Me.CheckBox2)
        Me.GroupBox1.Controls.Add(Me.CheckBox3)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 96)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(192, 96)
        Me.GroupBox1.TabIndex = 17
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Options:"
        '
        'CheckBox3
        '
        Me.CheckBox3.Location = New System.Drawing.Point(8, 64)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(176, 24)
        Me.CheckBox3.TabIndex = 17
        Me.CheckBox3.Text = "Display First VTEX Output"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(240, 16)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "Calculated Folder for Destination Files:"
        '
        'VMTDestTextBox
        '
        Me.VMTDestTextBox.Location = New System.Drawing.Point(8, 64)
        Me.VMTDestTextBox.Name = "VMTDestTextBox"
        Me.VMTDestTextBox.ReadOnly = True
        Me.VMTDestTextBox.Size = New System.Drawing.Size(384, 20)
        Me.VMTDestTextBox.TabIndex = 19
        Me.VMTDestTextBox.Text = ""
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.EligibleTextBox)
        Me.GroupBox2.Location = New System.Drawing.Point(0, 200)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(392, 224)
        Me.GroupBox2.TabIndex = 20
        Me.GroupBox2.TabStop = False
        '
        'EligibleTextBox
        '
        Me.EligibleTextBox.CheckBoxes = True
        Me.EligibleTextBox.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.FileName, Me.ImageSize, Me.Status})
        Me.EligibleTextBox.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.EligibleTextBox.Location = New System.Drawing.Point(8, 16)
        Me.EligibleTextBox.MultiSelect = False
        Me.EligibleTextBox.Name = "EligibleTextBox"
        Me.EligibleTextBox.Size = New System.Drawing.Size(376, 200)
        Me.EligibleTextBox.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.EligibleTextBox.TabIndex = 0
        Me.EligibleTextBox.View = System.Windows.Forms.View.Details
        '
        'FileName
        '
        Me.FileName.Text = "File Name"
        Me.FileName.Width = 111
        '
        'ImageSize
        '
        Me.ImageSize.Text = "Image Dimensions"
        Me.ImageSize.Width = 98
        '
        'Status
        '
        Me.Status.Text = "Status"
        Me.Status.Width = 152
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 504)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(384, 24)
        Me.Label3.TabIndex = 22
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.ProgressBar1)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 536)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(384, 48)
        Me.GroupBox3.TabIndex = 21
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Progress:"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(8, 16)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(368, 24)
        Me.ProgressBar1.TabIndex = 0
        '
        'CheckAllButton
        '
        Me.CheckAllButton.Location = New System.Drawing.Point(8, 464)
        Me.CheckAllButton.Name = "CheckAllButton"
        Me.CheckAllButton.Size = New System.Drawing.Size(88, 24)
        Me.CheckAllButton.TabIndex = 23
        Me.CheckAllButton.Text = "Check All"
        '
        'ClearAllButton
        '
        Me.ClearAllButton.Location = New System.Drawing.Point(104, 464)
        Me.ClearAllButton.Name = "ClearAllButton"
        Me.ClearAllButton.Size = New System.Drawing.Size(88, 24)
        Me.ClearAllButton.TabIndex = 24
        Me.ClearAllButton.Text = "Clear All"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(16, 424)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(352, 32)
        Me.Label4.TabIndex = 25
        Me.Label4.Text = "Note: Textures in red are invalid and won't be processed even if you check them!"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'makematerials
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(402, 592)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.ClearAllButton)
        Me.Controls.Add(Me.CheckAllButton)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.VMTDestTextBox)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.ButtonMMBrowse)
        Me.Controls.Add(Me.TGAPathBox)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "makematerials"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Make Materials"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
