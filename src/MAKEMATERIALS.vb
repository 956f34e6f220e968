' Converts the .tga images in a 'materialsrc' folder into material files by running an external
' converter on each one, and can also write a matching .vmt text file for each. Choosing a folder
' sets the destination path and rebuilds a checklist. RefreshEligibleFilesBox reads each image's
' size from its header and keeps only the accepted files in the shared TGAFiles list. The convert
' handler then works through the files that are both in TGAFiles and checked, one at a time. The
' shared bRunning and bAbort flags let the close button stop that loop between files.
Imports System.IO
Public Class makematerials

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Full paths of the images that passed the size check on the last refresh. Rows shown in red
    ''' are never added, so checking them by hand does not get them processed.
    ''' </summary>
    Public Shared TGAFiles As New ArrayList
    ''' <summary>
    ''' Set only while the convert loop runs. Button2_Click reads it to decide whether a click
    ''' aborts the run or closes the form.
    ''' </summary>
    Public Shared bRunning As Boolean = False
    Public Shared bAbort As Boolean = False
    ''' <summary>
    ''' After a folder is picked, the destination path must be worked out before the list is
    ''' rebuilt, because CalculateDestPath may disable Button1.
    ''' </summary>
    Private Sub ButtonMMBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonMMBrowse.Click
        Dim WantedFolder As New FolderBrowserDialog
        WantedFolder.Description = "Browse to the folder that contains the .tga files you want to convert in to materials.  NOTE: This folder MUST be either 'materialsrc' or a sub-folder within 'materialsrc'."
        WantedFolder.ShowNewFolderButton = False
        WantedFolder.SelectedPath = TGAPathBox.Text
        If WantedFolder.ShowDialog() = DialogResult.OK Then
            TGAPathBox.Text = WantedFolder.SelectedPath
            CalculateDestPath(TGAPathBox.Text)
            RefreshEligibleFilesBox()
        End If

    End Sub

    ''' <summary>
    ''' Runs the conversion. It needs a gameinfo.txt folder above the source, creates the
    ''' destination if needed, and then handles each selected file in turn. It pumps messages
    ''' between files so that an abort click can take effect.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim sSourcePath As String = TGAPathBox.Text
        Dim sDestPath As String = VMTDestTextBox.Text
        Dim aSourceFolder() As String = sSourcePath.Split("\"c, "/"c)
        Dim aDestFolder() As String = sDestPath.Split("\"c, "/"c)
        Dim gameinfoExists As Boolean = False
        Dim ix As Integer
        ' The search starts from the first two path segments, so "D:\mod\materialsrc" tries
        ' "D:\mod" first. Each deeper folder is tried in turn, and the first one holding
        ' gameinfo.txt ends the search.
        Dim sWorkingPath As String = aSourceFolder(0)
        For ix = 1 To aSourceFolder.Length - 1
            sWorkingPath += "\" & aSourceFolder(ix)
            If Directory.Exists(sWorkingPath) AndAlso File.Exists(sWorkingPath & "\gameinfo.txt") Then
                gameinfoExists = True
                Exit For
            End If
        Next
        ' If found, sWorkingPath is the folder holding gameinfo.txt, and it is later passed to the
        ' converter as the -game argument.
        If gameinfoExists = False Then
            MsgBox("Unable to find gameinfo.txt file in the parent folder for the 'materialsrc' folder.", , "MAPFool")
            Exit Sub
        End If
        If Not Directory.Exists(sDestPath) Then
            Try
                Directory.CreateDirectory(sDestPath)
            Catch ex As Exception
                MsgBox("Failed trying to create sub-directory path '" & sDestPath & "'. error reported: " & ex.Message, , "MAPFool")
                Exit Sub
            End Try
        End If
        Button1.Enabled = False
        bRunning = True
        bAbort = False
        ' The converter path is wrapped in quotes so that a path with spaces still forms a single
        ' command-line argument.
        Dim sVTEXPath As String = """" & MAMainform.gVTEXPath & """"
        ' The working directory becomes the converter's own folder, which is its path with the
        ' executable name removed.
        Directory.SetCurrentDirectory(Replace(MAMainform.gVTEXPath, "vtex.exe", ""))
        Dim sOptions As String = ""
        Dim tgalist As New ArrayList
        ' Only files that are both in TGAFiles and ticked in the list are kept. They are matched
        ' by file name, which is unique because all the files come from one folder.
        For ix = 0 To TGAFiles.Count - 1
            Dim ifile As New FileInfo(TGAFiles(ix))
            Dim sFileName As String = ifile.Name
            Dim li As New ListViewItem
            For Each li In EligibleTextBox.Items
                If li.Text = sFileName And li.Checked = True Then
                    tgalist.Add(TGAFiles(ix))
                End If
            Next
        Next
        Dim ifilecount As Integer = tgalist.Count
        ' If nothing is selected, the run ends at once and the button is re-enabled.
        If ifilecount = 0 Then bRunning = False : Button1.Enabled = True : Exit Sub
        Dim ivbshowflag As AppWinStyle
        ' CheckBox3 controls only the first file: it shows the converter window without the quiet
        ' switch. Every later file runs minimized with -quiet.
        If CheckBox3.Checked Then
            ivbshowflag = AppWinStyle.NormalNoFocus
        Else
            ivbshowflag = AppWinStyle.MinimizedNoFocus
            sOptions = " -quiet "
        End If

        For ix = 0 To ifilecount - 1
            Application.DoEvents()
            If ix > 0 Then
                ivbshowflag = AppWinStyle.MinimizedNoFocus
                sOptions = " -quiet"
            End If
            ' bAbort is checked after DoEvents, so an abort click is noticed before the next file
            ' starts, never in the middle of one.
            If bAbort Then Exit For
            Dim sGameOption As String = " -game """ & sWorkingPath & """"
            Dim tgafile As New FileInfo(tgalist(ix))
            Dim sfile As String = tgafile.Name
            ' Removes the extension text from the name, so "wall.tga" becomes "wall".
            Dim sFileNoExt As String = sfile.Replace(tgafile.Extension, "")
            Label3.Text = "Processing file " & (ix + 1).ToString & " of " & ifilecount.ToString & ": " & sfile

            ' Shell waits up to 3000 ms for the converter. If the converter takes longer, Shell
            ' returns and the loop goes on while the process keeps running.
            If CheckBox1.Checked = True Then
                Try
                    Shell(sVTEXPath & sOptions & sGameOption & " " & """" & tgalist(ix) & """", ivbshowflag, True, 3000)
                Catch ex As Exception
                    MsgBox("Failed trying to run vtex.exe. error reported: " & ex.Message, , "MAPFool")
                    Exit For
                End Try
            Else
                ' Without CheckBox1, a file is converted only when no .vtf with the same base name
                ' already exists in the destination.
                If Not File.Exists(sDestPath & "\" & sFileNoExt & ".vtf") Then
                    Try
                        Shell(sVTEXPath & sOptions & sGameOption & " " & """" & tgalist(ix) & """", ivbshowflag, True, 3000)
                    Catch ex As Exception
                        MsgBox("Failed trying to run vtex.exe. error reported: " & ex.Message, , "MAPFool")
                        Exit For
                    End Try
                End If
            End If
            If CheckBox2.Checked Then
                ' Scans the destination path segments from the last one back to find "materials".
                ' For "D:\mod\materials\walls\brick", i stops at 2, and the texture path becomes
                ' "walls/brick/".
                Dim i As Integer = aDestFolder.Length
                Dim localpath As String = ""
                Dim foundflag As Boolean = False
                Do
                    i -= 1
                    If aDestFolder(i) = "materials" Then
                        foundflag = True
                    End If
                Loop Until i = 0 Or foundflag = True
                ' A .vmt is written only when "materials" is found after the first segment; if it
                ' is missing, i reaches 0 and the file is skipped.
                If i <> 0 Then
                    i += 1
                    If i <= aDestFolder.Length - 1 Then
                        For j As Integer = i To aDestFolder.Length - 1
                            localpath += aDestFolder(j) & "/"
                        Next
                    End If
                    ' A trailing separator leaves an empty last segment. For "D:\mod\materials\"
                    ' the loop builds "/", which is reset here so $baseTexture is just the file
                    ' name.
                    If localpath = "/" Then localpath = ""
                    Dim VMTContents As String
                    VMTContents = """LightmappedGeneric""" & vbCrLf
                    VMTContents += "{" & vbCrLf
                    VMTContents += "      " & """" & "$baseTexture" & """" & " "
                    VMTContents += """" & localpath & sFileNoExt & """" & vbCrLf
                    VMTContents += "}" & vbCrLf
                    ' CheckBox1 overwrites an existing .vmt; otherwise an existing one is kept.
                    If CheckBox1.Checked = True Or (CheckBox1.Checked = False And Not File.Exists(sDestPath & "\" & sFileNoExt & ".vmt")) Then
                        Try
                            Dim sWriter As New System.IO.StreamWriter(sDestPath & "\" & sFileNoExt & ".vmt")
                            sWriter.Write(VMTContents)
                            sWriter.Close()
                        Catch ex As Exception
                            MsgBox("Failed trying to write .vmt -  error reported: " & ex.Message, , "MAPFool")
                            Exit For
                        End Try
                    End If
                End If
            End If
            ' Progress is rounded to a whole percent. For example, 1 of 3 files gives 33 and 2 of
            ' 3 gives 67.
            ProgressBar1.Value = CInt(((ix + 1) / (ifilecount)) * 100)
            Refresh()
        Next
        ' Button1 stays disabled after a run, and the relabelled Button2 closes the form on its
        ' next click because bRunning is now false.
        bRunning = False
        ProgressBar1.Value = 100
        If bAbort Then
            Label3.Text = "Process aborted."
        Else
            Label3.Text = "Finished."
        End If
        Button2.Text = "Done"
    End Sub
    ''' <summary>
    ''' Derives the output folder by replacing every "materialsrc" in the source path with
    ''' "materials", e.g. "D:\mod\materialsrc\walls" becomes "D:\mod\materials\walls". A blank path
    ''' or one without that text disables conversion.
    ''' </summary>
    Public Sub CalculateDestPath(ByVal sPath As String)
        If sPath = "" Then
            VMTDestTextBox.Text = "Invalid - blank source path selected"
            Button1.Enabled = False
            GroupBox2.Text = "No images"
        Else
            If sPath.IndexOf("materialsrc") = -1 Then
                VMTDestTextBox.Text = "Invalid - source path does not contain a 'materialsrc' folder."
                Button1.Enabled = False
                GroupBox2.Text = "No images"
            Else
                VMTDestTextBox.Text = sPath.Replace("materialsrc", "materials")
                Button1.Enabled = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds both TGAFiles and the list view from scratch, so rows and stored paths always come
    ''' from the same scan.
    ''' </summary>
    Public Sub RefreshEligibleFilesBox()
        'reads the currently selected source folder and flags .tga files that fail the power of 2 test
        TGAFiles.Clear()
        EligibleTextBox.Items.Clear()
        Dim sPath As String = TGAPathBox.Text
        If sPath = "" Then Exit Sub
        Dim TGAFilesArray() As String
        Try
            TGAFilesArray = Directory.GetFiles(sPath, "*.tga")
        Catch ex As Exception
            MsgBox("Failed trying to read directory. error reported: " & ex.Message, , "MAPFool")
            Exit Sub
        End Try
        Dim ix As Integer
        Dim iNotEligible As Integer = 0
        Dim oFileStream As FileStream
        Dim oReader As BinaryReader
        Dim iWidth As Integer
        Dim iHeight As Integer
        ' An empty folder leaves Button1's state unchanged and only updates the group caption.
        If TGAFilesArray.Length = 0 Then
            GroupBox2.Text = "No files found in folder."
            Exit Sub
        End If
        For ix = 0 To TGAFilesArray.Length - 1
            Dim ifile As New FileInfo(TGAFilesArray(ix))
            Dim sFileName As String = ifile.Name
            'NOW WE FIND OUT IF THE SIZES ARE OK TO COPY IN THEIR CURRENT FORM
            'we need to check the dimensions of the .tgas
            'when the check fails, the reason is flagged to the user in the list view
            Try
                oFileStream = New FileStream(TGAFilesArray(ix), FileMode.Open, FileAccess.Read)
                oReader = New BinaryReader(oFileStream)
                ' A TGA header is 18 bytes, and width and height sit at offsets 12 and 14. Fewer
                ' than 16 bytes cannot hold both, so the scan stops at this file.
                If oFileStream.Length < 16 Then
                    MsgBox(TGAFilesArray(ix) & "is not a valid format file - header undersize.", , "MAPFool")
                    oReader.Close()
                    oFileStream.Close()
                    Exit Sub
                End If
                ' Both values are read as little-endian 16-bit integers, which matches the TGA
                ' header layout.
                oFileStream.Seek(12, SeekOrigin.Begin)
                iWidth = oReader.ReadInt16()
                iHeight = oReader.ReadInt16()
            Catch ex As Exception
                ' A read error stops the whole refresh, which leaves the rows already added and
                ' the old caption in place.
                MsgBox("Failed trying to read image. error reported: " & ex.Message, , "MAPFool")
                Exit Sub
            Finally
                If oReader IsNot Nothing Then
                    oReader.Close()
                End If
                If oFileStream IsNot Nothing Then
                    oFileStream.Close()
                End If
            End Try
            Dim sNotEligible As String = ""
            ' A file is rejected if Is2N fails for either dimension. It is then shown in red and
            ' unchecked, and it is left out of TGAFiles.
            If Not Base.Is2N(iWidth) Or Not Base.Is2N(iHeight) Then
                sNotEligible = "Not power of 2"
            End If
            If Not sNotEligible = "" Then
                Dim iViewMain As New ListViewItem
                iViewMain.Text = sFileName
                iViewMain.SubItems.Add(iWidth.ToString & "x" & iHeight.ToString)
                iViewMain.SubItems.Add(sNotEligible)
                iViewMain.ForeColor = Color.Red
                iViewMain.Checked = False
                EligibleTextBox.Items.Add(iViewMain)
                iNotEligible += 1
            Else
                Dim iViewMain As New ListViewItem
                iViewMain.Text = sFileName
                iViewMain.SubItems.Add(iWidth.ToString & "x" & iHeight.ToString)
                iViewMain.SubItems.Add("Ok")
                iViewMain.ForeColor = Color.Black
                iViewMain.Checked = True
                EligibleTextBox.Items.Add(iViewMain)
                TGAFiles.Add(TGAFilesArray(ix))
            End If
        Next
        ' The caption counts every .tga found, including the rejected ones.
        GroupBox2.Text = "Found " & TGAFilesArray.Length.ToString & " files, " & iNotEligible.ToString & " are wrong size:"
    End Sub

    ''' <summary>
    ''' During a run this only sets the flags, and the loop ends before its next file. Otherwise it
    ''' closes the form with a Cancel result.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If bRunning Then
            bRunning = False
            bAbort = True
        Else
            bAbort = False
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Ticks only the rows marked "Ok" and unticks the rejected ones.
    ''' </summary>
    Private Sub CheckAllButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckAllButton.Click
        Dim li As New ListViewItem
        For Each li In EligibleTextBox.Items
            If li.SubItems(2).Text = "Ok" Then
                li.Checked = True
            Else
                li.Checked = False
            End If
        Next
    End Sub

    Private Sub ClearAllButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearAllButton.Click
        Dim li As New ListViewItem
        For Each li In EligibleTextBox.Items
            li.Checked = False
        Next
    End Sub
	''' <summary>
	''' Compares two fixed files byte by byte and reports the first offset where they differ. The
	''' loop length comes from the first file only.
	''' </summary>
	Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
		Dim MyStream As New FileStream("c:\good.tga", FileMode.Open, FileAccess.Read)
		Dim MyReader As New BinaryReader(MyStream)
		Dim TwoStream As New FileStream("c:\bad.tga", FileMode.Open, FileAccess.Read)
		Dim TwoReader As New BinaryReader(TwoStream)
		Dim i As Integer
		For i = 0 To MyStream.Length - 1
			Dim sb1 As Byte = MyReader.ReadByte
			Dim sb2 As Byte = TwoReader.ReadByte
			If sb1 <> sb2 Then
				MsgBox("Files differ at offset: " & i.ToString)
				Exit For
			End If
		Next
		MyReader.Close()
		TwoReader.Close()
		MyStream.Close()
		TwoStream.Close()
	End Sub
End Class
