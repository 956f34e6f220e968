''' <summary>
''' Exports cached WAD textures to .tga files in a folder the user picks. bAllTextures, set before
''' the export button is pressed, chooses between every name in MAMainform.gTextureNames and just
''' sTexName. Each target file is built from the folder and texture name and checked by
''' IsInsideFolder. It is skipped if it exists and overwriting is off; otherwise it is written
''' through MAMainform.gWAD.SaveTGA.
''' </summary>
Public Class ExportTGA

	Public bAllTextures As Boolean = True
	Public sTexName As String

	Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub

	Private Sub ButtonTGABrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonTGABrowse.Click
		Dim FolderBrowserDialog1 As New FolderBrowserDialog

		FolderBrowserDialog1.SelectedPath = TGAPathTextBox.Text
		FolderBrowserDialog1.Description = "Select the folder to export the .tga file(s) into:"
		If FolderBrowserDialog1.ShowDialog = DialogResult.OK Then
			TGAPathTextBox.Text = FolderBrowserDialog1.SelectedPath
		End If

	End Sub

	Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
		If TGAPathTextBox.Text = "" Then
			MsgBox("You must enter a valid path name.", , "MAPFool")
			Exit Sub
		End If

		' Both buttons stay disabled afterwards, so each form performs at most one export.
		Button1.Enabled = False
		ButtonTGABrowse.Enabled = False
		Button2.Text = "Done" 'required in case last texture was processed

		MAMainform.gMaterialsrcPath = TGAPathTextBox.Text
		If bAllTextures Then
			ExportAllTextures()
		Else
			ExportOneTexture()
		End If

	End Sub

	Private Sub ExportAllTextures()
		Dim iTotalTexCount As Integer = MAMainform.gTextureNames.Count
		Dim sTexName As String
		Dim TGAPathForFile As String = TGAPathTextBox.Text & "\"
		Dim TGAFullPathAndFileName As String
		Dim iNumWritten As Integer
		iNumWritten = 0

		Dim bOverwrite As Boolean
		bOverwrite = CheckBox1.Checked
		CheckBox1.Enabled = False

		For Each sTexName In MAMainform.gTextureNames
			TGAFullPathAndFileName = TGAPathForFile & sTexName & ".tga"

			If Not IsInsideFolder(TGAPathForFile, TGAFullPathAndFileName) OrElse (Not bOverwrite And IO.File.Exists(TGAFullPathAndFileName)) Then
				'skip it
			Else
				If MAMainform.gWAD.SaveTGA(sTexName, TGAFullPathAndFileName) = True Then
					iNumWritten += 1
					' Only successful writes advance the bar, so with 200 names and 50 written it
					' shows 25 until set to 100 below.
					ProgressBar1.Value = CInt(iNumWritten / iTotalTexCount * 100)
				End If
			End If

		Next

		ProgressBar1.Value = 100
		MsgBox(iNumWritten.ToString & " of " & iTotalTexCount.ToString & " successfully exported.", , "MAPFool")

	End Sub
	Private Sub ExportOneTexture()
		' An empty name ends silently; a skipped export also shows no message here.
		If sTexName = "" Then Exit Sub
		Dim TGAPathForFile As String = TGAPathTextBox.Text & "\"
		Dim TGAFullPathAndFileName As String

		Dim bOverwrite As Boolean
		bOverwrite = CheckBox1.Checked
		CheckBox1.Enabled = False

		TGAFullPathAndFileName = TGAPathForFile & sTexName & ".tga"

		If Not IsInsideFolder(TGAPathForFile, TGAFullPathAndFileName) OrElse (Not bOverwrite And IO.File.Exists(TGAFullPathAndFileName)) Then
			'skip it
		Else
			If MAMainform.gWAD.SaveTGA(sTexName, TGAFullPathAndFileName) = True Then
				ProgressBar1.Value = 100
				MsgBox("Texture successfully exported.", , "MAPFool")
			End If
		End If

	End Sub

	Private Function IsInsideFolder(ByVal sFolder As String, ByVal sFile As String) As Boolean
		Try
			Dim sBase As String = IO.Path.GetFullPath(sFolder)
			' The trailing separator keeps a sibling folder such as C:\out2 from passing as inside
			' C:\out.
			If Not sBase.EndsWith(IO.Path.DirectorySeparatorChar.ToString) Then
				sBase &= IO.Path.DirectorySeparatorChar
			End If
			' A name such as ..\x resolves outside the folder and fails this prefix test; an
			' exception from a malformed path counts as outside, so that texture is skipped.
			Return IO.Path.GetFullPath(sFile).StartsWith(sBase, StringComparison.OrdinalIgnoreCase)
		Catch ex As Exception
			Return False
		End Try
	End Function
End Class
