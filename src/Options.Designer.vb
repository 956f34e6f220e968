Option Explicit On
Partial Class Options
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents WADListBox As System.Windows.Forms.ListBox
    Friend WithEvents OkButtonOptions As System.Windows.Forms.Button
    Friend WithEvents AddWADButton As System.Windows.Forms.Button
    Friend WithEvents RemoveWADButton As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents EngineTextureListBox As System.Windows.Forms.ListBox
    Friend WithEvents AddEngineTextureButton As System.Windows.Forms.Button
    Friend WithEvents RemoveEngineTextureButton As System.Windows.Forms.Button
    Friend WithEvents EngineTextureTextBox As System.Windows.Forms.TextBox
    Friend WithEvents OptionsCancelButton As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents VTEXTextBox As System.Windows.Forms.TextBox
    Friend WithEvents VTEXButton As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents MaterialsrcTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MaterialsrcButton As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.WADListBox = New System.Windows.Forms.ListBox
        Me.AddWADButton = New System.Windows.Forms.Button
        Me.RemoveWADButton = New System.Windows.Forms.Button
        Me.OkButtonOptions = New System.Windows.Forms.Button
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.EngineTextureTextBox = New System.Windows.Forms.TextBox
        Me.RemoveEngineTextureButton = New System.Windows.Forms.Button
        Me.AddEngineTextureButton = New System.Windows.Forms.Button
        Me.EngineTextureListBox = New System.Windows.Forms.ListBox
        Me.OptionsCancelButton = New System.Windows.Forms.Button
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.MaterialsrcButton = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.MaterialsrcTextBox = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.VTEXTextBox = New System.Windows.Forms.TextBox
        Me.VTEXButton = New System.Windows.Forms.Button
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.WADListBox)
        Me.GroupBox1.Controls.Add(Me.AddWADButton)
        Me.GroupBox1.Controls.Add(Me.RemoveWADButton)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(432, 144)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = ".WAD Files loaded:"
        '
        'WADListBox
        '
        Me.WADListBox.Location = New System.Drawing.Point(8, 16)
        Me.WADListBox.Name = "WADListBox"
        Me.WADListBox.Size = New System.Drawing.Size(272, 121)
        Me.WADListBox.TabIndex = 0
        '
        'AddWADButton
        '
        Me.AddWADButton.Location = New System.Drawing.Point(312, 24)
        Me.AddWADButton.Name = "AddWADButton"
        Me.AddWADButton.Size = New System.Drawing.Size(88, 24)
        Me.AddWADButton.TabIndex = 4
        Me.AddWADButton.Text = "Add..."
        '
        'RemoveWADButton
        '
        Me.RemoveWADButton.Location = New System.Drawing.Point(312, 56)
        Me.RemoveWADButton.Name = "RemoveWADButton"
        Me.RemoveWADButton.Size = New System.Drawing.Size(88, 24)
        Me.RemoveWADButton.TabIndex = 5
        Me.RemoveWADButton.Text = "Remove"
        '
        'OkButtonOptions
        '
        Me.OkButtonOptions.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OkButtonOptions.Location = New System.Drawing.Point(352, 272)
        Me.OkButtonOptions.Name = "OkButtonOptions"
        Me.OkButtonOptions.Size = New System.Drawing.Size(88, 24)
        Me.OkButtonOptions.TabIndex = 3
        Me.OkButtonOptions.Text = "Ok"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.EngineTextureTextBox)
        Me.GroupBox2.Controls.Add(Me.RemoveEngineTextureButton)
        Me.GroupBox2.Controls.Add(Me.AddEngineTextureButton)
        Me.GroupBox2.Controls.Add(Me.EngineTextureListBox)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 160)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(336, 168)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Engine specific texture names to exclude from insert path:"
        '
        'EngineTextureTextBox
        '
        Me.EngineTextureTextBox.Location = New System.Drawing.Point(192, 48)
        Me.EngineTextureTextBox.Name = "EngineTextureTextBox"
        Me.EngineTextureTextBox.Size = New System.Drawing.Size(136, 20)
        Me.EngineTextureTextBox.TabIndex = 7
        Me.EngineTextureTextBox.Text = ""
        '
        'RemoveEngineTextureButton
        '
        Me.RemoveEngineTextureButton.Location = New System.Drawing.Point(216, 112)
        Me.RemoveEngineTextureButton.Name = "RemoveEngineTextureButton"
        Me.RemoveEngineTextureButton.Size = New System.Drawing.Size(88, 24)
        Me.RemoveEngineTextureButton.TabIndex = 6
        Me.RemoveEngineTextureButton.Text = "Remove"
        '
        'AddEngineTextureButton
        '
        Me.AddEngineTextureButton.Location = New System.Drawing.Point(216, 80)
        Me.AddEngineTextureButton.Name = "AddEngineTextureButton"
        Me.AddEngineTextureButton.Size = New System.Drawing.Size(88, 24)
        Me.AddEngineTextureButton.TabIndex = 5
        Me.AddEngineTextureButton.Text = "Add"
        '
        'EngineTextureListBox
        '
        Me.EngineTextureListBox.Location = New System.Drawing.Point(8, 16)
        Me.EngineTextureListBox.Name = "EngineTextureListBox"
        Me.EngineTextureListBox.Size = New System.Drawing.Size(176, 147)
        Me.EngineTextureListBox.TabIndex = 0
        '
        'OptionsCancelButton
        '
        Me.OptionsCancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.OptionsCancelButton.Location = New System.Drawing.Point(352, 304)
        Me.OptionsCancelButton.Name = "OptionsCancelButton"
        Me.OptionsCancelButton.Size = New System.Drawing.Size(88, 24)
        Me.OptionsCancelButton.TabIndex = 5
        Me.OptionsCancelButton.Text = "Cancel"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.MaterialsrcButton)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.MaterialsrcTextBox)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.VTEXTextBox)
        Me.GroupBox3.Controls.Add(Me.VTEXButton)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 336)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(432, 224)
        Me.GroupBox3.TabIndex = 6
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Path Info:"
        '
        'MaterialsrcButton
        '
        Me.MaterialsrcButton.Location = New System.Drawing.Point(336, 88)
        Me.MaterialsrcButton.Name = "MaterialsrcButton"
        Me.MaterialsrcButton.Size = New System.Drawing.Size(88, 24)
        Me.MaterialsrcButton.TabIndex = 10
        Me.MaterialsrcButton.Text = "Browse..."
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 72)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(224, 16)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Full path to your textures folder:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MaterialsrcTextBox
        '
        Me.MaterialsrcTextBox.Location = New System.Drawing.Point(8, 88)
        Me.MaterialsrcTextBox.Name = "MaterialsrcTextBox"
        Me.MaterialsrcTextBox.Size = New System.Drawing.Size(320, 20)
        Me.MaterialsrcTextBox.TabIndex = 8
        Me.MaterialsrcTextBox.Text = ""
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(288, 24)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Full path to vtex.exe:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'VTEXTextBox
        '
        Me.VTEXTextBox.Location = New System.Drawing.Point(8, 40)
        Me.VTEXTextBox.Name = "VTEXTextBox"
        Me.VTEXTextBox.Size = New System.Drawing.Size(320, 20)
        Me.VTEXTextBox.TabIndex = 0
        Me.VTEXTextBox.Text = ""
        '
        'VTEXButton
        '
        Me.VTEXButton.Location = New System.Drawing.Point(336, 40)
        Me.VTEXButton.Name = "VTEXButton"
        Me.VTEXButton.Size = New System.Drawing.Size(88, 24)
        Me.VTEXButton.TabIndex = 7
        Me.VTEXButton.Text = "Browse..."
        '
        'Options
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(448, 568)
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.OptionsCancelButton)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.OkButtonOptions)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Options"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Options"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
