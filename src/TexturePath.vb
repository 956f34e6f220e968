' Validates a typed folder name and, on OK, stores it in sPath with outer whitespace, slashes,
' backslashes and dots stripped and one forward slash appended.
Partial Class TexturePath

	''' <summary>
	''' Holds the cleaned folder name, ending in "/" once the dialog returns OK.
	''' </summary>
	Public sPath As String

	Public Sub New()
		InitializeComponent()
	End Sub

	Private Sub OkButtonTexturePath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButtonTexturePath.Click

		If TextBox1.Text = "" Then
			MsgBox("Please enter a folder name.", , "MAPFool") : Exit Sub
		Else
			sPath = TextBox1.Text

			' Each Trim strips only its own character from both ends, so " /tex/ " becomes "tex".
			sPath = sPath.Trim
			sPath = sPath.Trim("/")
			sPath = sPath.Trim("\")
			sPath = sPath.Trim(".")

			If sPath = "" Then
					MsgBox("Folder name contains one or more invalid characters.", , "MAPFool")
					Exit Sub
			Else
				' Forward slashes inside the name pass this check, so "a/b" is accepted as "a/b/".
				If sPath.IndexOf(".") > -1 Or sPath.IndexOf("?") > -1 Or sPath.IndexOf(ControlChars.Quote) > -1 Or sPath.IndexOf("<") > -1 Or sPath.IndexOf(">") > -1 Or sPath.IndexOf("|") > -1 Or sPath.IndexOf(":") > -1 Or sPath.IndexOf(";") > -1 Or sPath.IndexOf("*") > -1 Or sPath.IndexOf("\") > -1 Then
				MsgBox("Folder name contains one or more invalid characters.", , "MAPFool")
				TextBox1.Focus()
				Exit Sub
				Else

					sPath = sPath & "/"
					' Setting DialogResult.OK closes the dialog. Read sPath only after OK,
					' because rejected input still leaves it changed.
					Me.DialogResult = DialogResult.OK

				End If
			End If
		End If

	End Sub
End Class
