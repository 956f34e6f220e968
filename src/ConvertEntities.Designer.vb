Partial Class ConvertEntities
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
    Friend WithEvents ObsoleteBox As System.Windows.Forms.GroupBox
    Friend WithEvents FuncWallCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents CLIPCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents TRIGGERCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents LadderCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents NULLCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents SKYCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents FuncWaterCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents WaterTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CancelButtonConvert As System.Windows.Forms.Button
    Friend WithEvents OkButtonConvert As System.Windows.Forms.Button
    Friend WithEvents BLACKCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents CheckedListBox1 As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents RemoveButton As System.Windows.Forms.Button
    Friend WithEvents AddButton As System.Windows.Forms.Button
    Friend WithEvents LoadButton As System.Windows.Forms.Button
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RenderColorCheckBox As System.Windows.Forms.CheckBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.ObsoleteBox = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.WaterTextBox = New System.Windows.Forms.TextBox()
        Me.FuncWaterCheckBox = New System.Windows.Forms.CheckBox()
        Me.FuncWallCheckBox = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.LoadButton = New System.Windows.Forms.Button()
        Me.AddButton = New System.Windows.Forms.Button()
        Me.RemoveButton = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CheckedListBox1 = New System.Windows.Forms.CheckedListBox()
        Me.BLACKCheckBox = New System.Windows.Forms.CheckBox()
        Me.SKYCheckBox = New System.Windows.Forms.CheckBox()
        Me.NULLCheckBox = New System.Windows.Forms.CheckBox()
        Me.LadderCheckBox = New System.Windows.Forms.CheckBox()
        Me.TRIGGERCheckBox = New System.Windows.Forms.CheckBox()
        Me.CLIPCheckBox = New System.Windows.Forms.CheckBox()
        Me.CancelButtonConvert = New System.Windows.Forms.Button()
        Me.OkButtonConvert = New System.Windows.Forms.Button()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.RenderColorCheckBox = New System.Windows.Forms.CheckBox()
        Me.ObsoleteBox.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'ObsoleteBox
        '
        Me.ObsoleteBox.Controls.Add(Me.Label1)
        Me.ObsoleteBox.Controls.Add(Me.WaterTextBox)
        Me.ObsoleteBox.Controls.Add(Me.FuncWaterCheckBox)
        Me.ObsoleteBox.Controls.Add(Me.FuncWallCheckBox)
        Me.ObsoleteBox.Location = New System.Drawing.Point(8, 8)
        Me.ObsoleteBox.Name = "ObsoleteBox"
        Me.ObsoleteBox.Size = New System.Drawing.Size(248, 96)
        Me.ObsoleteBox.TabIndex = 0
        Me.ObsoleteBox.TabStop = False
        Me.ObsoleteBox.Text = "Obsolete Entities to Convert:"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(32, 66)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 16)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Texture to use:"
        '
        'WaterTextBox
        '
        Me.WaterTextBox.Location = New System.Drawing.Point(112, 64)
        Me.WaterTextBox.Name = "WaterTextBox"
        Me.WaterTextBox.Size = New System.Drawing.Size(128, 20)
        Me.WaterTextBox.TabIndex = 2
        Me.WaterTextBox.Text = "tools/toolsnodraw"
        '
        'FuncWaterCheckBox
        '
        Me.FuncWaterCheckBox.Checked = True
        Me.FuncWaterCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.FuncWaterCheckBox.Location = New System.Drawing.Point(8, 40)
        Me.FuncWaterCheckBox.Name = "FuncWaterCheckBox"
        Me.FuncWaterCheckBox.Size = New System.Drawing.Size(232, 24)
        Me.FuncWaterCheckBox.TabIndex = 1
        Me.FuncWaterCheckBox.Text = """func_water"" to world brushes"
        '
        'FuncWallCheckBox
        '
        Me.FuncWallCheckBox.Checked = True
        Me.FuncWallCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.FuncWallCheckBox.Location = New System.Drawing.Point(8, 16)
        Me.FuncWallCheckBox.Name = "FuncWallCheckBox"
        Me.FuncWallCheckBox.Size = New System.Drawing.Size(232, 24)
        Me.FuncWallCheckBox.TabIndex = 0
        Me.FuncWallCheckBox.Text = """func_wall"" to ""func_detail"" / ""func_brush"""
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.SaveButton)
        Me.GroupBox1.Controls.Add(Me.LoadButton)
        Me.GroupBox1.Controls.Add(Me.AddButton)
        Me.GroupBox1.Controls.Add(Me.RemoveButton)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.CheckedListBox1)
        Me.GroupBox1.Controls.Add(Me.BLACKCheckBox)
        Me.GroupBox1.Controls.Add(Me.SKYCheckBox)
        Me.GroupBox1.Controls.Add(Me.NULLCheckBox)
        Me.GroupBox1.Controls.Add(Me.LadderCheckBox)
        Me.GroupBox1.Controls.Add(Me.TRIGGERCheckBox)
        Me.GroupBox1.Controls.Add(Me.CLIPCheckBox)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 112)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(616, 264)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Obsolete Textures to Replace::"
        '
        'SaveButton
        '
        Me.SaveButton.Location = New System.Drawing.Point(520, 224)
        Me.SaveButton.Name = "SaveButton"
        Me.SaveButton.Size = New System.Drawing.Size(88, 24)
        Me.SaveButton.TabIndex = 13
        Me.SaveButton.Text = "Export..."
        '
        'LoadButton
        '
        Me.LoadButton.Location = New System.Drawing.Point(432, 224)
        Me.LoadButton.Name = "LoadButton"
        Me.LoadButton.Size = New System.Drawing.Size(88, 24)
        Me.LoadButton.TabIndex = 12
        Me.LoadButton.Text = "Import..."
        '
        'AddButton
        '
        Me.AddButton.Location = New System.Drawing.Point(248, 224)
        Me.AddButton.Name = "AddButton"
        Me.AddButton.Size = New System.Drawing.Size(88, 24)
        Me.AddButton.TabIndex = 11
        Me.AddButton.Text = "Add..."
        '
        'RemoveButton
        '
        Me.RemoveButton.Location = New System.Drawing.Point(336, 224)
        Me.RemoveButton.Name = "RemoveButton"
        Me.RemoveButton.Size = New System.Drawing.Size(88, 24)
        Me.RemoveButton.TabIndex = 10
        Me.RemoveButton.Text = "Remove"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(248, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(224, 16)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Additional Replacements:"
        '
        'CheckedListBox1
        '
        Me.CheckedListBox1.Location = New System.Drawing.Point(248, 32)
        Me.CheckedListBox1.Name = "CheckedListBox1"
        Me.CheckedListBox1.Size = New System.Drawing.Size(360, 184)
        Me.CheckedListBox1.TabIndex = 8
        '
        'BLACKCheckBox
        '
        Me.BLACKCheckBox.Checked = True
        Me.BLACKCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.BLACKCheckBox.Location = New System.Drawing.Point(8, 136)
        Me.BLACKCheckBox.Name = "BLACKCheckBox"
        Me.BLACKCheckBox.Size = New System.Drawing.Size(232, 24)
        Me.BLACKCheckBox.TabIndex = 7
        Me.BLACKCheckBox.Text = "BLACK with ""halflife/black"""
        '
        'SKYCheckBox
        '
        Me.SKYCheckBox.Checked = True
        Me.SKYCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.SKYCheckBox.Location = New System.Drawing.Point(8, 112)
        Me.SKYCheckBox.Name = "SKYCheckBox"
        Me.SKYCheckBox.Size = New System.Drawing.Size(232, 24)
        Me.SKYCheckBox.TabIndex = 6
        Me.SKYCheckBox.Text = "SKY with ""tools/toolsskybox"""
        '
        'NULLCheckBox
        '
        Me.NULLCheckBox.Checked = True
        Me.NULLCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.NULLCheckBox.Location = New System.Drawing.Point(8, 88)
        Me.NULLCheckBox.Name = "NULLCheckBox"
        Me.NULLCheckBox.Size = New System.Drawing.Size(232, 24)
        Me.NULLCheckBox.TabIndex = 5
        Me.NULLCheckBox.Text = "NULL with ""tools/toolsnodraw"""
        '
        'LadderCheckBox
        '
        Me.LadderCheckBox.Checked = True
        Me.LadderCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.LadderCheckBox.Location = New System.Drawing.Point(8, 64)
        Me.LadderCheckBox.Name = "LadderCheckBox"
        Me.LadderCheckBox.Size = New System.Drawing.Size(240, 24)
        Me.LadderCheckBox.TabIndex = 4
        Me.LadderCheckBox.Text = "Cover func_ladder with ""tools/toolstrigger"""
        '
        'TRIGGERCheckBox
        '
        Me.TRIGGERCheckBox.Checked = True
        Me.TRIGGERCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.TRIGGERCheckBox.Location = New System.Drawing.Point(8, 40)
        Me.TRIGGERCheckBox.Name = "TRIGGERCheckBox"
        Me.TRIGGERCheckBox.Size = New System.Drawing.Size(232, 24)
        Me.TRIGGERCheckBox.TabIndex = 3
        Me.TRIGGERCheckBox.Text = "AAATRIGGER with ""tools/toolstrigger"""
        '
        'CLIPCheckBox
        '
        Me.CLIPCheckBox.Checked = True
        Me.CLIPCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CLIPCheckBox.Location = New System.Drawing.Point(8, 16)
        Me.CLIPCheckBox.Name = "CLIPCheckBox"
        Me.CLIPCheckBox.Size = New System.Drawing.Size(232, 24)
        Me.CLIPCheckBox.TabIndex = 2
        Me.CLIPCheckBox.Text = "CLIP with ""tools/toolsclip"""
        '
        'CancelButtonConvert
        '
        Me.CancelButtonConvert.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButtonConvert.Location = New System.Drawing.Point(528, 48)
        Me.CancelButtonConvert.Name = "CancelButtonConvert"
        Me.CancelButtonConvert.Size = New System.Drawing.Size(88, 24)
        Me.CancelButtonConvert.TabIndex = 4
        Me.CancelButtonConvert.Text = "Cancel"
        '
        'OkButtonConvert
        '
        Me.OkButtonConvert.Location = New System.Drawing.Point(528, 16)
        Me.OkButtonConvert.Name = "OkButtonConvert"
        Me.OkButtonConvert.Size = New System.Drawing.Size(88, 24)
        Me.OkButtonConvert.TabIndex = 5
        Me.OkButtonConvert.Text = "Ok"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RenderColorCheckBox)
        Me.GroupBox2.Location = New System.Drawing.Point(264, 8)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(256, 96)
        Me.GroupBox2.TabIndex = 6
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Other Fixes:"
        '
        'RenderColorCheckBox
        '
        Me.RenderColorCheckBox.Checked = True
        Me.RenderColorCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.RenderColorCheckBox.Location = New System.Drawing.Point(8, 16)
        Me.RenderColorCheckBox.Name = "RenderColorCheckBox"
        Me.RenderColorCheckBox.Size = New System.Drawing.Size(136, 24)
        Me.RenderColorCheckBox.TabIndex = 0
        Me.RenderColorCheckBox.Text = "RenderColor ""bug"""
        '
        'ConvertEntities
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(626, 384)
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.CancelButtonConvert)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ObsoleteBox)
        Me.Controls.Add(Me.OkButtonConvert)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "ConvertEntities"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Convert Obsolete Entities"
        Me.ObsoleteBox.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
