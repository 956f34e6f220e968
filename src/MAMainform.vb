Public Class MAMainform

    Public Const C_REVISION As String = "1.2"
    Public Const C_REVISIONDATE As String = "02 Feb 2005"

    Public Shared gMapHeader As ArrayList = New ArrayList()
    ''' <summary>
    ''' This is written before gMapHeader, so earlier header lines stay above this program's lines.
    ''' </summary>
    Public Shared gOldMapHeader As ArrayList = New ArrayList() 'For holding an original header copy
    ''' <summary>
    ''' Each value is written as a header line by SaveFile and the preview. Keeping one entry per
    ''' key keeps a change from being listed twice.
    ''' </summary>
    Public Shared gChangesHash As Hashtable = New Hashtable() 'Holds changes for writing to the header of the file (key = identifier, value = description line)
    Public Shared gFileOpened As Boolean = False

    Public Shared gObsoleteTextures As Hashtable = New Hashtable() 'Holds obsolete texture name/replacement texture name pairs (key = old, value = new)
    Public Shared gMaterialsrcPath As String
    Public Shared gVTEXPath As String

    Public Shared gHashPointClassNames As SortedList = New SortedList()
    Public Shared gHashBrushClassNames As SortedList = New SortedList()
    ''' <summary>
    ''' Keys are integer entity indices and equal each entity's m_iIndex. Deletion and the
    ''' row-to-entity maps rely on this. Because this is a SortedList, SaveFile and the preview
    ''' write entities in ascending key order.
    ''' </summary>
    Public Shared gHashMapEntities As SortedList = New SortedList()
    Public Shared gWorldSpawn As New CWorldSpawn()
    ''' <summary>
    ''' Key is the row in EntitiesOfTypeListBox, starting at 0. Value is the entity's key in
    ''' gHashMapEntities. It is rebuilt whenever that list box is refilled, so rows and keys stay
    ''' aligned.
    ''' </summary>
    Public Shared gEntitiesOfType As Hashtable = New Hashtable ' Hashtable to hold all the point entities of a selected class type.key/current point = index in hashmap
    Public Shared gBrushEntitiesOfType As Hashtable = New Hashtable 'Hash table to hold the index for a particular brush entity type
    Public Shared gCurrentPointEntity As Integer 'Holds the current index of the displayed point entity, referring to gHashMapEntities
    Public Shared gCurrentBrushEntity As Integer
    Public Shared gCurrentWorldBrushNumber As Integer

    Public Shared gInstallDirectory As String 'Global variable holding installation directory
    Public Shared gFileName As String 'Global variable for currently open filename
    Public Shared gRawArray() As String 'Global array for .map file text
    Public Shared gTextureNames As ArrayList = New ArrayList 'Array/Arraylist to hold all unique texture names
    Public Shared gWAD As New CMainWAD() 'Global object for holding the loaded wad files
    Public Shared gTexturePath As String 'Global string to hold path to prepend to textures
    Public Shared gEngineTextures As ArrayList = New ArrayList() 'Textures to not allow import to .wad
    Public Shared gConfigFileHeader As ArrayList = New ArrayList() 'Holds the comment lines of the config file for purposes of rewrite

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Loads mapfool.cfg into the shared settings. Each setting is a key=value line. Comment lines
    ''' are kept in gConfigFileHeader so the file can be rewritten with them.
    ''' </summary>
    Public Sub Initialize()
        ' This is the process working directory, not necessarily the folder holding the
        ' executable. mapfool.cfg is looked up here.
        gInstallDirectory = System.IO.Directory.GetCurrentDirectory
        'Hash-in program header and revision info
        gMapHeader.Add("//This map file modified by MAPFool, version " & C_REVISION)
        gMapHeader.Add("//MAPFool - a utility to ease import of Half-Life 1 maps into the Source engine. Written by Qualatix Solrilia")
        gMapHeader.Add("//For more information, see http:\\www.velronix.example")

        'Read configuration file
        Dim objReader As System.IO.StreamReader
        Try
            objReader = New System.IO.StreamReader(gInstallDirectory & "\mapfool.cfg")
            Dim fullstring As String
            Dim splitstring() As String
            Dim bLoaded As Boolean
            fullstring = objReader.ReadLine
            ' Comparing a String to Nothing with = also treats "" as equal. Reading therefore
            ' stops at end of file or at the first blank line, and later settings are ignored.
            Do Until fullstring = Nothing
                ' A line is treated as a comment if it contains "//" anywhere, including a setting
                ' line with a trailing comment.
                If fullstring.IndexOf("//") <> -1 Then
                    'Lines containing '//' are comments - keep them for rewriting the file
                    gConfigFileHeader.Add(fullstring)
                    fullstring = objReader.ReadLine
                Else
                    ' Keywords are matched as substrings, case-sensitive. The first branch that
                    ' matches wins, so the order of these tests matters.
                    If fullstring.IndexOf("enginetexture") <> -1 Then
                        ' The value is element 1, so any text after a second "=" is dropped. A
                        ' line with no "=" throws here. That lands in the Catch, which skips the
                        ' rest of the file and adds the default engine textures to any already read.
                        splitstring = fullstring.Split("="c)
                        gEngineTextures.Add(splitstring(1))
                    ElseIf fullstring.IndexOf("wadpath") <> -1 Then
                        splitstring = fullstring.Split("="c)
                        bLoaded = gWAD.LoadTexturesFromWAD(splitstring(1))
                        ' A WAD file that fails to load only produces a warning. The remaining
                        ' configuration lines are still read.
                        If bLoaded = False Then
                            MsgBox("Cannot load WAD file " & splitstring(1) & vbCrLf & "Please remove it from the Options menu.", MsgBoxStyle.OKOnly, "MAPFool")
                        End If
                    ElseIf fullstring.IndexOf("vtexpath") <> -1 Then
                        splitstring = fullstring.Split("="c)
                        gVTEXPath = splitstring(1)
                    ElseIf fullstring.IndexOf("materialsrcpath") <> -1 Then
                        splitstring = fullstring.Split("="c)
                        gMaterialsrcPath = splitstring(1)
                    ElseIf fullstring.IndexOf("obsoletetexture") <> -1 Then
                        ' The format is obsoletetexture=old=new. For example,
                        ' "obsoletetexture=OLDWALL=walls/newwall" maps OLDWALL to walls/newwall.
                        splitstring = fullstring.Split("="c)
                        ' If an old name appears twice, the first pair wins.
                        If gObsoleteTextures.ContainsKey(splitstring(1)) = False Then gObsoleteTextures.Add(splitstring(1), splitstring(2))
                    End If
                    fullstring = objReader.ReadLine
                End If
            Loop
        Catch ex As Exception
            MsgBox("Error trying to read configuration - using default settings.", MsgBoxStyle.OKOnly, "MAPFool")
            gEngineTextures.Add("AAATRIGGER")
            gEngineTextures.Add("CLIP")
            gEngineTextures.Add("SKY")
            gEngineTextures.Add("NULL")
            gEngineTextures.Add("HINT")
        Finally
            ' Paths that do not exist are blanked. Other code only tests for "". The VTEX path
            ' must be a file and the materialsrc path a directory. An unset path also becomes "",
            ' because Exists returns False for Nothing.
            If System.IO.File.Exists(gVTEXPath) = False Then gVTEXPath = ""
            If System.IO.Directory.Exists(gMaterialsrcPath) = False Then gMaterialsrcPath = ""

            ' objReader stays Nothing if the constructor threw, such as when mapfool.cfg is
            ' missing.
            If Not objReader Is Nothing Then objReader.Close()
        End Try

    End Sub

#Region "File menu functions"

    Private Sub mnuOpenFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuOpenFile.Click
        OpenFileDialog1.Filter = "MAP file (*.map)|*.map"
        If gFileOpened Then
            If MsgBox("You have .map information already loaded. Opening another file will overwrite this information. Proceed?", MsgBoxStyle.YesNo, "MAPFool") = MsgBoxResult.No Then Exit Sub
        End If
        If OpenFileDialog1.ShowDialog = DialogResult.OK Then

            'Call function to purge old data
            Base.PurgeGlobalData()
            gFileOpened = True
            gFileName = OpenFileDialog1.FileName

            Dim i As Integer
            Dim arrayLen As Integer = 0
            Dim objReader As System.IO.StreamReader
            'Sanity check
            If System.IO.File.Exists(gFileName) = False Then Exit Sub

            Try
                objReader = New System.IO.StreamReader(gFileName)
                Dim readString As String = objReader.ReadToEnd
                ' Text is split on CR only. The lines below strip the LF that follows each CR. For
                ' example, "a" CR LF "b" gives "a" and "b". A trailing CRLF adds a final empty
                ' element.
                Dim splitString() As String = readString.Split(ControlChars.Cr)
                arrayLen = splitString.Length
                ' The upper bound is arrayLen - 1, so the array holds exactly arrayLen lines.
                ReDim gRawArray(arrayLen - 1)
                For i = 0 To arrayLen - 1
                    gRawArray(i) = splitString(i).Replace(vbCr, "")
                    gRawArray(i) = gRawArray(i).Replace(vbLf, "")
                    gRawArray(i) = gRawArray(i).Replace(vbCrLf, "")
                Next
            Catch ex As Exception
                MsgBox("Failed trying to open file. error reported: " & ex.Message, MsgBoxStyle.OKOnly, "MAPFool")
                Exit Sub
            Finally
                If Not objReader Is Nothing Then
                    objReader.Close()
                End If
            End Try

            ' Saving is enabled only after a successful read, because the Catch exits before
            ' reaching here.
            mnuSaveAs.Enabled = True
            mnuSaveFile.Enabled = True

            Me.Text = "MAPFool - " & gFileName

            'Process the file to our internal structures
            Base.ParseMAPRawArray(gRawArray, gHashMapEntities, gWorldSpawn)
        End If

    End Sub

    ''' <summary>
    ''' End stops the process at once. There is no save prompt, and form closing events do not run.
    ''' </summary>
    Private Sub mnuExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        'Nothing to save, just exit
        End
    End Sub

    Private Sub MnuSaveFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSaveFile.Click
        Me.SaveFile()
    End Sub
    Private Sub mnuSaveAs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSaveAs.Click
        SaveFileDialog1.Filter = "MAP file (*.map)|*.map|all files (*.*)|*.*"
        SaveFileDialog1.FileName = gFileName
        If SaveFileDialog1.ShowDialog = DialogResult.OK Then
            ' The new name becomes current before the save, so later Save commands go to this
            ' path.
            gFileName = SaveFileDialog1.FileName
            Me.SaveFile()
        End If
    End Sub
    ''' <summary>
    ''' Writes the map in this order: old header copy, program header, timestamp, change notes,
    ''' separator, the worldspawn block with its brushes nested inside, then one block per entity.
    ''' PopulatePreviewFileTextBox builds the same text and must be kept in step with this.
    ''' </summary>
    Private Sub SaveFile()
        Dim sOneFace As String
        Dim sFace As ArrayList = New ArrayList()
        Dim iNumberOfBrushes As Integer
        Dim arrObjectKeyTemp() As String 'For holding sorted object properties for writing to file
        Dim arrObjectValue() As String
        Dim sDoubleQuote As String = ControlChars.Quote 'double-quote character

        'First check to see if there is a filename, if not, exit.
        If gFileName = "" Then Exit Sub

        'Write the file to disk
        Dim objWriter As System.IO.StreamWriter
        Dim enumerator As IDictionaryEnumerator
        Dim key As String
        Dim foundEntity As CMapEntity
        Dim iEntProp As Integer
        Dim iBrush As Integer

        Try
            ' This constructor overwrites an existing file and writes UTF-8 without a byte order
            ' mark.
            objWriter = New System.IO.StreamWriter(gFileName)
            ' Lines end in CR LF on every platform, as the open command reads them.
            objWriter.NewLine = vbCrLf

            'Write out the header
            For Each key In gOldMapHeader 'Header copy
                objWriter.WriteLine(key)
            Next
            For Each key In gMapHeader
                objWriter.WriteLine(key) 'Write out the default header
            Next
            objWriter.WriteLine("//Generated " & Now())

            ' Hashtable key order is unspecified, so change notes may appear in any order.
            If gChangesHash.Count Then
                'Loop through gchanges hash and write to header
                objWriter.WriteLine("//The following changes were made to this file:")
                For Each key In gChangesHash.Keys
                    objWriter.WriteLine(gChangesHash(key))
                Next
            End If

            objWriter.WriteLine("//----------------")

            'Write out typical worldspawn entity header
            objWriter.WriteLine("{")
            Dim arrPropertyValue() As String
            ' Keys and values come back as parallel arrays and are paired by index.
            gWorldSpawn.GetAllProperties(arrObjectKeyTemp, arrPropertyValue)
            For iEntProp = 0 To arrObjectKeyTemp.Length - 1
                objWriter.WriteLine(sDoubleQuote & arrObjectKeyTemp(iEntProp) & sDoubleQuote & " " & sDoubleQuote & arrPropertyValue(iEntProp) & sDoubleQuote)
            Next

            'Loop - append each brush of the world entity
            iNumberOfBrushes = gWorldSpawn.BrushCount - 1
            For iBrush = 0 To iNumberOfBrushes
                objWriter.WriteLine("{")
                sFace = gWorldSpawn.GetBrush(iBrush, True)
                For Each sOneFace In sFace
                    objWriter.WriteLine(sOneFace)
                Next
                objWriter.WriteLine("}")
            Next
            objWriter.WriteLine("}") 'Close off the world entity header

            'Loop - rebuild the hashmap, write out, next entity
            enumerator = gHashMapEntities.GetEnumerator
            enumerator.Reset()
            Do While enumerator.MoveNext()
                objWriter.WriteLine("{")
                foundEntity = CType(enumerator.Value, CMapEntity)

                'Loop - write out the entity properties
                foundEntity.GetAllProperties(arrObjectKeyTemp, arrObjectValue)
                For iEntProp = 0 To arrObjectKeyTemp.Length - 1
                    objWriter.WriteLine(sDoubleQuote & arrObjectKeyTemp(iEntProp) & sDoubleQuote & " " & sDoubleQuote & arrObjectValue(iEntProp) & sDoubleQuote)
                Next

                'Loop - write out any brush data
                If foundEntity.m_bIsPointEntity = False Then

                    For iBrush = 0 To foundEntity.BrushCount - 1
                        objWriter.WriteLine("{")
                        sFace = foundEntity.GetBrush(iBrush, True)
                        For Each sOneFace In sFace
                            objWriter.WriteLine(sOneFace)
                        Next
                        objWriter.WriteLine("}")
                    Next
                End If

                'done writing brush, write out closing curly brace and go on to next entity
                objWriter.WriteLine("}")
            Loop

        Catch ex As Exception
            MsgBox("Failed trying to save file. error reported: " & ex.Message, MsgBoxStyle.OKOnly, "MAPFool")
            ' Finally still runs after Exit Sub, so the writer is closed. The file may be left
            ' partly written.
            Exit Sub
        Finally
            If Not objWriter Is Nothing Then
                objWriter.Close()
            End If
        End Try

    End Sub
#End Region

    Private Sub MenuItem3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        'Show the About dialog
        Dim aboutdialog As New About
        aboutdialog.Show()
    End Sub

    Private Sub MenuItem5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        'Open options dialog, populating wad listbox if applicable
        Dim optionsdialog As New Options

        'Populate with wad
        Dim key As String
        Dim temp As String
        For Each key In gWAD.m_WADFullPathNames
            optionsdialog.WADListBox.Items.Add(key)
        Next

        'Populate the engine textures as well
        For Each temp In gEngineTextures
            optionsdialog.EngineTextureListBox.Items.Add(temp)
        Next

        ' Setting SelectedIndex to 0 on an empty list throws, so this happens only when there are
        ' items.
        If optionsdialog.WADListBox.Items.Count Then optionsdialog.WADListBox.SelectedIndex = 0
        If optionsdialog.EngineTextureListBox.Items.Count Then optionsdialog.EngineTextureListBox.SelectedIndex = 0
        If gVTEXPath <> "" Then optionsdialog.VTEXTextBox.Text = gVTEXPath
        If gMaterialsrcPath <> "" Then optionsdialog.MaterialsrcTextBox.Text = gMaterialsrcPath

        'On OK, store the engine textures and write the configuration to disk
        If optionsdialog.ShowDialog = DialogResult.OK Then
            ' The list is cleared and refilled so that entries removed in the dialog disappear.
            gEngineTextures.Clear()
            For Each key In optionsdialog.EngineTextureListBox.Items
                gEngineTextures.Add(key)
            Next
            Base.SaveConfiguration()
        End If

    End Sub

    Private Sub MenuItem8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        Dim convertdialog As New ConvertEntities
        Dim i As Integer
        Dim key As String
        Dim textureSplitName() As String
        Dim textureComposite As String
        convertdialog.CheckedListBox1.Items.Clear()

        For Each key In gObsoleteTextures.Keys
            ' The item text "old with "new"" is parsed back by splitting on " with " further
            ' below. Both formats must match. Hashtable order makes the list order arbitrary.
            textureComposite = key & " with " & ControlChars.Quote & gObsoleteTextures(key) & ControlChars.Quote
            convertdialog.CheckedListBox1.Items.Add(textureComposite, True)
        Next

        'Loop through map checking for these strings to replace.
        'First, add an entry to the hash table to indicate this file has been modified.
        Dim iCounter As Integer = 0
        If convertdialog.ShowDialog = DialogResult.OK Then

            Dim iBrush As Integer
            Dim ThisEnt As New CMapEntity
            Dim ThisBrush As CBrush
            Dim keytoremove As Integer

            'See if we have already modified this file, otherwise add a change note to the header hash table
            If gChangesHash.ContainsKey("convertentities") = False Then
                gChangesHash.Add("convertentities", "//   -Converted obsolete textures and entities to new Source specific ones")
            Else
                MsgBox("You already did this on this file!", MsgBoxStyle.OKOnly, "MAPFool")
                Exit Sub
            End If

            'FUNC_WALL -> FUNC_BRUSH or FUNC_DETAIL
            If convertdialog.FuncWallCheckBox.Checked = True Then
                For Each ThisEnt In gHashMapEntities.Values
                    If ThisEnt.GetClassName = "func_wall" Then
                        'See if this matches the requirements for a detail brush
                        If (ThisEnt.GetPropertyValue("rendermode") = "") And (ThisEnt.GetPropertyValue("renderamt") = "") And (ThisEnt.GetPropertyValue("targetname") = "") Then
                            ThisEnt.SetPropertyValue("classname", "func_detail")
                            iCounter += 1
                        Else
                            ThisEnt.SetPropertyValue("classname", "func_brush")
                            iCounter += 1
                        End If
                    End If
                Next
            End If

            'FUNC_WATER -> brushes of the world entity with special water texture
            If convertdialog.FuncWaterCheckBox.Checked = True Then

                Dim waterTexture As String
                waterTexture = convertdialog.WaterTextBox.Text
                ' Removal is deferred until the loop ends. Removing from gHashMapEntities inside
                ' the For Each over its Values would throw.
                Dim keysToRemove As New ArrayList

                For Each ThisEnt In gHashMapEntities.Values
                    If ThisEnt.GetClassName = "func_water" Then
                        'Move all of the brushes to the world with the special texture
                        For iBrush = 0 To ThisEnt.BrushCount - 1
                            ThisBrush = New CBrush
                            ThisBrush.SetAllFacets(ThisEnt.GetBrush(iBrush, True)) ' get all facets of brush into the Cbrush
                            ThisBrush.ReplaceFacetTextures(convertdialog.WaterTextBox.Text)
                            gWorldSpawn.AddBrush(ThisBrush)
                        Next
                        ' This relies on an entity's m_iIndex being equal to its key in
                        ' gHashMapEntities.
                        keysToRemove.Add(ThisEnt.m_iIndex)
                    End If
                Next
                'Remove all the empty water entities
                For Each keytoremove In keysToRemove
                    gHashMapEntities.Remove(keytoremove)
                Next
            End If

            If convertdialog.RenderColorCheckBox.Checked = True Then
                'Change black with rendermode normal entities to white
                For Each ThisEnt In gHashMapEntities.Values
                    Dim temprendefx As String = ThisEnt.GetPropertyValue("renderfx")
                    Dim temprendermode As String = ThisEnt.GetPropertyValue("rendermode")
                    'Renderfx has to be zero (or nothing in the case of point entities) and rendermode not 1 for us to change this entity
                    If (temprendefx = "" Or temprendefx = "0") And Not temprendermode = "1" And ThisEnt.GetPropertyValue("rendercolor") = "0 0 0" Then
                        ThisEnt.SetPropertyValue("rendercolor", "255 255 255")
                    End If
                Next
            End If

            'CLIP -> tools/toolsclip
            If convertdialog.CLIPCheckBox.Checked = True Then
                For Each ThisEnt In gHashMapEntities.Values
                    ThisEnt.ReplaceTexture("CLIP", "tools/toolsclip") 'Does nothing if not found
                Next
                gWorldSpawn.ReplaceTexture("CLIP", "tools/toolsclip")
            End If

            'AAATRIGGER -> tools/toolstrigger
            If convertdialog.TRIGGERCheckBox.Checked = True Then
                ' func_ladder is skipped so that the ladder step below can still find AAATRIGGER
                ' inside ladders. If this step ran on ladders, the ladder step would find nothing
                ' to convert.
                For Each ThisEnt In gHashMapEntities.Values
                    'Do not replace any textures that are directly inside a func_ladder
                    If ThisEnt.GetClassName() <> "func_ladder" Then
                        ThisEnt.ReplaceTexture("AAATRIGGER", "tools/toolstrigger") 'Does nothing if not found
                    End If
                Next
                gWorldSpawn.ReplaceTexture("AAATRIGGER", "tools/toolstrigger")
            End If

            'Convert any textures directly within a func_ladder to tools/toolsinvisibleladder
            If convertdialog.LadderCheckBox.Checked = True Then
                For Each ThisEnt In gHashMapEntities.Values
                    If ThisEnt.GetClassName() = "func_ladder" Then
                        ThisEnt.ReplaceTexture("AAATRIGGER", "tools/toolsinvisibleladder")
                    End If
                Next
            End If

            'NULL -> tools/toolsnodraw
            If convertdialog.NULLCheckBox.Checked = True Then
                For Each ThisEnt In gHashMapEntities.Values
                    ThisEnt.ReplaceTexture("NULL", "tools/toolsnodraw") 'Does nothing if not found
                Next
                gWorldSpawn.ReplaceTexture("NULL", "tools/toolsnodraw")
            End If

            'SKY -> tools/toolsskybox
            If convertdialog.SKYCheckBox.Checked = True Then
                For Each ThisEnt In gHashMapEntities.Values
                    ThisEnt.ReplaceTexture("SKY", "tools/toolsskybox") 'Does nothing if not found
                Next
                gWorldSpawn.ReplaceTexture("SKY", "tools/toolsskybox")
            End If

            'BLACK -> halflife/black
            If convertdialog.BLACKCheckBox.Checked = True Then
                For Each ThisEnt In gHashMapEntities.Values
                    ThisEnt.ReplaceTexture("BLACK", "halflife/black") 'Does nothing if not found
                Next
                gWorldSpawn.ReplaceTexture("BLACK", "halflife/black")
            End If

            'Now do generic texture replacement (Halflife texture)->(Source texture)
            If convertdialog.CheckedListBox1.Items.Count <> 0 And convertdialog.CheckedListBox1.CheckedItems.Count <> 0 Then
                For i = 0 To convertdialog.CheckedListBox1.Items.Count - 1

                    'If the element is checked, retrieve the split strings from it
                    If convertdialog.CheckedListBox1.GetItemChecked(i) = True Then
                        textureSplitName = CStr(convertdialog.CheckedListBox1.Items.Item(i)).Split(New String() {" with "}, StringSplitOptions.None)

                        'If we know this texture from the hash table, then let's change it
                        If textureSplitName(0) <> "" Then
                            ' The replacement name is looked up in gObsoleteTextures, not taken
                            ' from the text after " with ".
                            If gObsoleteTextures.ContainsKey(textureSplitName(0)) Then
                                'For every entity in GHASHMAPENTITES, replace all the occurances of textureSplitName(0) with gObsoleteTextures.Item(textureSplitName(0))
                                For Each ThisEnt In gHashMapEntities.Values
                                    ThisEnt.ReplaceTexture(textureSplitName(0), CStr(gObsoleteTextures.Item(textureSplitName(0)))) 'replaces including brushes.
                                Next
                                'Do the same in the worldspawn class
                                gWorldSpawn.ReplaceTexture(textureSplitName(0), CStr(gObsoleteTextures.Item(textureSplitName(0))))
                            End If
                        End If
                    End If
                Next
            End If

            'Repopulate listboxes
            Base.PopulateListBoxes()
            Base.BuildTextureNameArray()
        End If
    End Sub

#Region "Worldspawn functions"
    ''' <summary>
    ''' Only gTexturePath and the header note are set here. The entities are not changed, and the
    ''' preview is rebuilt.
    ''' </summary>
    Private Sub MenuItem11_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem11.Click
        'Prepend texture entries
        If gFileName = "" Then
            MsgBox("You must load a .map file first.", MsgBoxStyle.OKOnly, "MAPFool")
            Exit Sub
        End If

        Dim tpdiag As New TexturePath
        tpdiag.Label2.Text = "This will add a folder name in front of all of the non-engine specific textures in the file.  This folder name is where all of the materials you are importing into Source would be located.  For example, if your textures are in the folder '..\mymod\materials\mytextures' you would enter 'mytextures' below, which will add 'mytextures/' in front of the texture names in the .map file.  See the documentation before doing this if you are uncertain of what you are doing!"

        If gTexturePath <> "" Then tpdiag.TextBox1.Text = gTexturePath
        If tpdiag.ShowDialog() = DialogResult.OK Then
            gTexturePath = tpdiag.sPath

            If gChangesHash.ContainsKey("texturepath") = False Then
                gChangesHash.Add("texturepath", "//   -Added '" & gTexturePath & "' in front of all non-engine specific textures")
            Else
                ' Remove then Add replaces the note, so the header shows only the latest folder
                ' name.
                gChangesHash.Remove("texturepath")
                gChangesHash.Add("texturepath", "//   -Added '" & gTexturePath & "' in front of all non-engine specific textures")
            End If

            Me.MenuItem12.Enabled = True
            PopulatePreviewFileTextBox()
        End If
    End Sub
    Private Sub MenuItem12_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem12.Click
        'Remove texture entries
        If gFileName = "" Then
            MsgBox("You must load a .map file first.", MsgBoxStyle.OKOnly, "MAPFool")
            Exit Sub
        End If

        gTexturePath = ""
        ' Hashtable.Remove does nothing when the key is absent.
        gChangesHash.Remove("texturepath")
        PopulatePreviewFileTextBox()
        Me.MenuItem12.Enabled = False
    End Sub
    Private Sub MenuItem10_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem10.Click
        If gWAD.m_WADNames.Count = 0 Then
            MsgBox("You must load .wad files under options first.", MsgBoxStyle.OKOnly, "MAPFool")
            Exit Sub
        End If
        If gFileName = "" Then
            MsgBox("You must load a .map file first.", MsgBoxStyle.OKOnly, "MAPFool")
            Exit Sub
        End If

        Dim exportdialog As New ExportTGA
        exportdialog.TGAPathTextBox.Text = gMaterialsrcPath
        'Write out info label text to show how many texture names are in wad files.
        Dim validName As Integer
        Dim key As String
        ' Counts the map's texture names found in the loaded WADs. For example, 25 of 40 found
        ' shows "There are 25 out of a total of 40".
        For Each key In gTextureNames
            If gWAD.ContainsTexture(key) Then validName += 1
        Next

        If validName = 0 Then
            MsgBox("None of the texture names in the loaded map are contained in the loaded .wad files.", MsgBoxStyle.OKOnly, "MAPFool")
            Exit Sub
        End If

        exportdialog.TopLabel.Text = "There are " & validName.ToString & " out of a total of " & gTextureNames.Count.ToString & " in the .map file available for exporting."

        exportdialog.ShowDialog()
    End Sub
#End Region

    Private Sub MenuItem13_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem13.Click
        'VTEXPATH needs to be set under options for this thing to work correctly
        If gVTEXPath = "" Then
            MsgBox("Path to vtex.exe missing or obsolete - fix it under Options.", MsgBoxStyle.OKOnly, "MAPFool")
            Exit Sub
        End If
        Dim makematerialsdlg As New makematerials
        makematerialsdlg.TGAPathBox.Text = gMaterialsrcPath
        makematerialsdlg.CalculateDestPath(makematerialsdlg.TGAPathBox.Text)
        makematerialsdlg.RefreshEligibleFilesBox()
        makematerialsdlg.ShowDialog()
    End Sub

    Private Sub MenuItem17_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem17.Click
        If gFileName = "" Then
            MsgBox("You must load a .map file first.", MsgBoxStyle.OKOnly, "MAPFool")
            Exit Sub
        End If
        Dim stateDialog As New statediagram
        stateDialog.ShowDialog()
    End Sub

#Region "File preview feature"

    ''' <summary>
    ''' Builds the same text as SaveFile, but in memory, for the read-only preview box.
    ''' </summary>
    Public Sub PopulatePreviewFileTextBox()
        'Build the file text in a memory stream and show it in the preview box
        Dim objReaderMemStream As New System.IO.MemoryStream()
        Dim sOneFace As String
        Dim sFace As ArrayList = New ArrayList()
        Dim iNumberOfBrushes As Integer
        Dim arrObjectKeyTemp() As String 'For holding sorted object properties for writing to file
        Dim arrObjectValue() As String
        Dim MyStreamWriter As New System.IO.StreamWriter(objReaderMemStream)
        Dim sDoubleQuote As String = ControlChars.Quote 'double-quote character
        Dim sGeneratedText As String 'For holding the text in the preview file text box

        PreviewFileTextBox.Clear()

        Dim enumerator As IDictionaryEnumerator
        Dim key As String
        Dim foundEntity As CMapEntity
        Dim iEntProp As Integer
        Dim iBrush As Integer

        'Write out the header
        For Each key In gOldMapHeader 'Header copy
            MyStreamWriter.WriteLine(key)
        Next
        For Each key In gMapHeader
            MyStreamWriter.WriteLine(key) 'Write out the default header
        Next
        MyStreamWriter.WriteLine("//Generated " & Now())
        If gChangesHash.Count Then
            'Loop through gchanges hash and write to header
            MyStreamWriter.WriteLine("//The following changes were made to this file:")
            For Each key In gChangesHash.Keys
                MyStreamWriter.WriteLine(gChangesHash(key))
            Next
        End If
        MyStreamWriter.WriteLine("//----------------")

        'Write out typical worldspawn entity header
        MyStreamWriter.WriteLine("{")
        Dim arrPropertyValue() As String
        gWorldSpawn.GetAllProperties(arrObjectKeyTemp, arrPropertyValue)
        For iEntProp = 0 To arrObjectKeyTemp.Length - 1
            MyStreamWriter.WriteLine(sDoubleQuote & arrObjectKeyTemp(iEntProp) & sDoubleQuote & " " & sDoubleQuote & arrPropertyValue(iEntProp) & sDoubleQuote)
        Next

        'Loop - append each brush of the world entity
        iNumberOfBrushes = gWorldSpawn.BrushCount - 1
        For iBrush = 0 To iNumberOfBrushes
            MyStreamWriter.WriteLine("{")
            sFace = gWorldSpawn.GetBrush(iBrush, True)
            For Each sOneFace In sFace
                MyStreamWriter.WriteLine(sOneFace)
            Next
            MyStreamWriter.WriteLine("}")
        Next
        MyStreamWriter.WriteLine("}") 'Close off the world entity header

        'Loop - rebuild the hashmap, write out, next entity
        enumerator = gHashMapEntities.GetEnumerator
        enumerator.Reset()
        Do While enumerator.MoveNext()
            MyStreamWriter.WriteLine("{")
            foundEntity = CType(enumerator.Value, CMapEntity)

            'Loop - write out the entity properties
            foundEntity.GetAllProperties(arrObjectKeyTemp, arrObjectValue)
            For iEntProp = 0 To arrObjectKeyTemp.Length - 1
                MyStreamWriter.WriteLine(sDoubleQuote & arrObjectKeyTemp(iEntProp) & sDoubleQuote & " " & sDoubleQuote & arrObjectValue(iEntProp) & sDoubleQuote)
            Next

            'Loop - write out any brush data
            If foundEntity.m_bIsPointEntity = False Then

                For iBrush = 0 To foundEntity.BrushCount - 1
                    MyStreamWriter.WriteLine("{")
                    sFace = foundEntity.GetBrush(iBrush, True)
                    For Each sOneFace In sFace
                        MyStreamWriter.WriteLine(sOneFace)
                    Next
                    MyStreamWriter.WriteLine("}")
                Next
            End If

            'done writing brush, write out closing curly brace and go on to next entity
            MyStreamWriter.WriteLine("}")
        Loop

        ' Flush is needed before reading. Otherwise text still buffered in the writer would be
        ' missing from the preview.
        MyStreamWriter.Flush()
        ' Writing left the position at the end, so the stream is rewound before reading.
        objReaderMemStream.Seek(0, System.IO.SeekOrigin.Begin)

        Dim mystreamreader As New System.IO.StreamReader(objReaderMemStream)
        sGeneratedText = mystreamreader.ReadToEnd()
        PreviewFileTextBox.Text = sGeneratedText 'Load the populated string into the preview window

        ' Closing the reader also closes the memory stream. The second Close has no further
        ' effect.
        mystreamreader.Close()
        objReaderMemStream.Close()

    End Sub

    Private Sub FindButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FindButton.Click
        Dim iResult As Integer
        Dim richTextSearchType As RichTextBoxFinds = SetSearchMode()

        ' Find returns -1 when there is no match; an empty search text counts as no match.
        iResult = If(FindTextBox.Text = "", -1, PreviewFileTextBox.Find(FindTextBox.Text, 0, richTextSearchType))

        If iResult = -1 Then
            MsgBox("Word not found", MsgBoxStyle.OKOnly, "MAPFool")
            Exit Sub
        End If

        PreviewFileTextBox.Select(iResult, FindTextBox.Text.Length)
        FindNextButton.Enabled = True
        PreviewFileTextBox.ScrollToCaret()
    End Sub

    Private Sub FindNextButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FindNextButton.Click
        Dim iResult As Integer
        Dim richTextSearchType As RichTextBoxFinds = SetSearchMode()

        'Search for the next occurance by starting 1 character after the start of the last found result
        iResult = PreviewFileTextBox.Find(FindTextBox.Text, PreviewFileTextBox.SelectionStart + 1, richTextSearchType)

        If iResult = -1 Then
            FindNextButton.Enabled = False
            MsgBox("No more matches", MsgBoxStyle.OKOnly, "MAPFool")
            Exit Sub
        End If

        PreviewFileTextBox.Select(iResult, FindTextBox.Text.Length)
        PreviewFileTextBox.ScrollToCaret()
    End Sub

    ''' <summary>
    ''' Builds Find flags from the check boxes. None is zero, so Or None leaves the flags unchanged.
    ''' </summary>
    Private Function SetSearchMode() As RichTextBoxFinds

        Dim SearchOptions As RichTextBoxFinds

        If CaseCheckBox.Checked Then
            SearchOptions = RichTextBoxFinds.MatchCase
        Else
            SearchOptions = RichTextBoxFinds.None
        End If

        If WholeWordCheckBox.Checked Then
            SearchOptions = SearchOptions Or RichTextBoxFinds.WholeWord
        Else
            SearchOptions = SearchOptions Or RichTextBoxFinds.None
        End If
        Return SearchOptions
    End Function

    Private Sub FindTextBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FindTextBox.TextChanged
        ' Find Next is disabled on every edit, so it never continues a search for older text.
        FindNextButton.Enabled = False
    End Sub

#End Region

#Region " Point entity tab and functions "

    Public Sub PopulateEntityListBox()

        EntityListBox.Items.Clear()
        Dim key As Object

        For Each key In gHashPointClassNames.Keys
            Dim sTemporaryString As String = key.ToString & " : " & gHashPointClassNames.Item(key).ToString
            EntityListBox.Items.Add(sTemporaryString)
        Next

        'auto-select first entry in list box if any
        If EntityListBox.Items.Count Then
            EntityListBox.SelectedIndex = 0
            ' Items read "classname : value". Splitting on spaces takes element 0 as the class
            ' name, which assumes class names contain no spaces.
            Dim tempArray() As String = EntityListBox.SelectedItem.Split(" ")
            PopulateEntitiesOfTypeListBox(tempArray(0))
        Else
            EntitiesOfTypeListBox.Items.Clear()
            KeyValuesListBox.Items.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Lists every entity of the given class and rebuilds gEntitiesOfType so list rows map to
    ''' entity keys.
    ''' </summary>
    Public Sub PopulateEntitiesOfTypeListBox(ByVal sEntityType As String)
        EntitiesOfTypeListBox.Items.Clear()
        gEntitiesOfType.Clear()
        Dim sTemp As String
        Dim iCounter As Integer = 0
        Dim key As Integer
        Dim ThisEnt As New CMapEntity()

        For Each key In gHashMapEntities.Keys
            ThisEnt = CType(gHashMapEntities.Item(key), CMapEntity)
            sTemp = ThisEnt.GetClassName()
            'If we are of correct entity  class type...
            If sTemp = sEntityType Then

                'Check to see if the person has lazily specified an entity w/o targetname...
                Dim sEntityName As String = ThisEnt.GetPropertyValue("targetname")
                ' Entities with a targetname show as "classname (targetname)". Others show the
                ' class name only.
                If sEntityName <> "" Then sTemp &= " (" & ThisEnt.GetPropertyValue("targetname") & ")"

                EntitiesOfTypeListBox.Items.Add(sTemp) ' Add the entity name to listbox
                gEntitiesOfType.Add(iCounter, ThisEnt.m_iIndex)  ' Add the index of the entity in gHashMapEntites
                iCounter += 1

            End If
        Next

        'Auto select first entry in list
        If EntitiesOfTypeListBox.Items.Count Then
            EntitiesOfTypeListBox.SelectedIndex = 0
            ' This is the first row's entity key, not the row number.
            gCurrentPointEntity = gEntitiesOfType(0)
        Else
            ' No entity of this class is listed, so there is none to show.
            KeyValuesListBox.Items.Clear()
            Exit Sub
        End If

        PopulateKeyValuesListBox(gCurrentPointEntity)

    End Sub

    ''' <summary>
    ''' iEntityNumber is a key in gHashMapEntities, not a list row.
    ''' </summary>
    Public Sub PopulateKeyValuesListBox(ByVal iEntityNumber As Integer)
        'Take the proper hash key in the hash table and retrieve its listing makeup.
        Dim ThisEnt As New CMapEntity()
        Dim iCounter As Integer = 0

        KeyValuesListBox.Items.Clear()
        ThisEnt = CType(gHashMapEntities.Item(iEntityNumber), CMapEntity)

        Dim arrPropertyKey() As String
        Dim arrPropertyValue() As String
        ThisEnt.GetAllProperties(arrPropertyKey, arrPropertyValue)
        For iCounter = 0 To arrPropertyKey.Length - 1
            KeyValuesListBox.Items.Add(arrPropertyKey(iCounter) & " = " & arrPropertyValue(iCounter))
        Next

        'auto select first entry in listbox if any
        If KeyValuesListBox.Items.Count Then
            KeyValuesListBox.SelectedIndex = 0
        End If

    End Sub

    Private Sub EntitySummaryMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub EntitiesOfTypeListBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles EntitiesOfTypeListBox.SelectedIndexChanged
        Dim iSelectedEntity As Integer
        Dim iSelectedIndex As Integer

        iSelectedIndex = EntitiesOfTypeListBox.SelectedIndex

        iSelectedEntity = CType(gEntitiesOfType(iSelectedIndex), Integer)
        gCurrentPointEntity = iSelectedEntity
        PopulateKeyValuesListBox(iSelectedEntity)

    End Sub

    Private Sub EntityListBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles EntityListBox.SelectedIndexChanged

        'When the selected index changes, populate the EntitiesOfType box
        Dim tempArray() As String = EntityListBox.SelectedItem.Split(" ")
        PopulateEntitiesOfTypeListBox(tempArray(0))
    End Sub

    Private Sub ChangeButton_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim editkeydialog As New ModifyKey
        Dim ThisEnt As New CMapEntity

        'Take the properties of the active selected item in the point entities/list/properties/value tab and place it in the dialog box
        Dim iSelectedKey As Integer
        iSelectedKey = KeyValuesListBox.SelectedIndex

        ThisEnt = CType(gHashMapEntities.Item(gCurrentPointEntity), CMapEntity)

        Dim sKey As String
        Dim sValue As String
        ThisEnt.GetPropertyByIndex(iSelectedKey, sKey, sValue)
        editkeydialog.KeyNameTextBox.Text = sKey
        editkeydialog.KeyValueTextBox.Text = sValue

        'Set focus on the OK button (to make the name text box start as highlighted
        editkeydialog.OkModifyKeyButton.Focus()

        'Show the dialog
        If editkeydialog.ShowDialog() = DialogResult.OK Then
        End If

    End Sub


    ''' <summary>
    ''' A ListBox does not select on right-click by itself. This makes the context menu act on the
    ''' row under the pointer. Clicking below the last row gives -1, which clears the selection, so
    ''' the delete handlers find no selected item.
    ''' </summary>
    Private Sub EntitiesOfTypeListBox_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles EntitiesOfTypeListBox.MouseDown
        If e.Button = MouseButtons.Right Then
            Try
                EntitiesOfTypeListBox.SelectedIndex = EntitiesOfTypeListBox.IndexFromPoint(e.X, e.Y)
            Catch
                'do nothing!
            End Try
        End If
    End Sub

    Private Sub entitylistbox_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles EntityListBox.MouseDown
        If e.Button = MouseButtons.Right Then
            Try
                EntityListBox.SelectedIndex = EntityListBox.IndexFromPoint(e.X, e.Y)
            Catch
                'do nothing!
            End Try
        End If
    End Sub
#End Region

#Region "Brush Entity Tab and Functions"

    ''' <summary>
    ''' Gathers textures from every entity in gHashMapEntities and counts faces per texture.
    ''' textureCounter always equals tempArray.Count.
    ''' </summary>
    Public Sub PopulateEntityTextureListBox()

        Dim tempArray As ArrayList = New ArrayList()
        Dim tempTextureArray As ArrayList = New ArrayList()
        Dim tempTextureCount As ArrayList = New ArrayList()
        Dim entities As CMapEntity = New CMapEntity()
        EntityTextureListBox.Items.Clear()
        Dim key As Integer 'foreach variable
        Dim sTexture As String
        Dim iCounter As Integer = 0
        Dim textureCounter As Integer = 0
        Dim temp As Integer
        Dim index As Integer

        For Each key In gHashMapEntities.Keys
            entities = CType(gHashMapEntities.Item(key), CMapEntity)
            tempTextureArray = entities.GetAllTextures()

            'Add any non-duplicate entries.  Increment the texture counter for each unique texture.  Add an entity for tempTextureCount for each new texture.
            'Check here for conformity to GUI settings.  If we are sorting by texture frequency, restructure tempTextureArray and tempTextureCount based
            'upon the tempTextureCount values, decrementing by 1 to sort largest to smallest.

            For Each sTexture In tempTextureArray
                If tempArray.Contains(sTexture) = False Then
                    tempArray.Add(sTexture)
                    tempTextureCount.Add(1)
                    textureCounter = textureCounter + 1
                Else
                    'increment the tempTextureCount entry for the specific item in the tempTextureArray found in the current tempArray
                    index = tempArray.IndexOf(sTexture)
                    tempTextureCount(index) += 1 'Increment our counter
                End If
            Next
        Next

        Dim rearrange_array As Boolean
        Dim temp2 As String
        Dim iSwapCount As Integer

        If RadioButton3.Checked = True Then 'Sort by frequency

            ' Passes repeat until one makes no swap; rearrange_array stays True only then. Equal
            ' counts are never swapped, so ties keep first-seen order. For example, counts 3, 7, 7
            ' become 7, 7, 3.
            Do 'Bubble sort, largest count first
                rearrange_array = True
                For temp = 0 To textureCounter - 2
                    If tempTextureCount(temp) < tempTextureCount(temp + 1) Then
                        rearrange_array = False
                        temp2 = tempArray(temp)
                        iSwapCount = tempTextureCount(temp)
                        tempArray(temp) = tempArray(temp + 1)
                        tempTextureCount(temp) = tempTextureCount(temp + 1)
                        tempArray(temp + 1) = temp2
                        tempTextureCount(temp + 1) = iSwapCount
                    End If
                Next
            Loop Until rearrange_array

            'Add the number of textures to the final entry
            For temp = 0 To textureCounter - 1
                tempArray(temp) &= " (" & tempTextureCount(temp) & " faces)"
            Next
        Else 'Sort alphabetically
            ' The face-count suffix is added before sorting, so the sort compares whole "name (n
            ' faces)" strings.
            For temp = 0 To textureCounter - 1
                tempArray(temp) &= " (" & tempTextureCount(temp) & " faces)"
            Next
            tempArray.Sort()
        End If

        BrushGroupBox.Text = "Brush Texturing (" & CStr(textureCounter) & " textures used)"
        For temp = 0 To textureCounter - 1
            EntityTextureListBox.Items.Add(tempArray(temp))
        Next

        'Auto select top index
        If EntityTextureListBox.Items.Count Then
            ' Selecting a row raises SelectedIndexChanged, which draws the preview.
            EntityTextureListBox.SelectedIndex = 0
        Else
            EntityTexturePictureBox.Image = Nothing
            BEImageLabel.Text = "No brush entities!"
        End If

    End Sub
    Public Sub PopulateBrushEntityListBox()
        BrushEntityListBox.Items.Clear()
        Dim key As Object

        For Each key In gHashBrushClassNames.Keys
            Dim sTemporaryString As String = key.ToString & " : " & gHashBrushClassNames.Item(key).ToString
            BrushEntityListBox.Items.Add(sTemporaryString)
        Next

        'auto-select first entry in list box if any
        If BrushEntityListBox.Items.Count Then
            BrushEntityListBox.SelectedIndex = 0
            Dim tempArray() As String = BrushEntityListBox.SelectedItem.Split(" ")
            PopulateBrushEntitiesOfTypeListBox(tempArray(0))
        Else
            BrushEntityOfTypeListBox.Items.Clear()
            BrushKeyValuesListBox.Items.Clear()
            BrushListBox.Items.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds gBrushEntitiesOfType so rows in BrushEntityOfTypeListBox map to entity keys.
    ''' </summary>
    Public Sub PopulateBrushEntitiesOfTypeListBox(ByVal sEntityType As String)
        BrushEntityOfTypeListBox.Items.Clear()
        gBrushEntitiesOfType.Clear()

        Dim sTemp As String
        Dim iCounter As Integer = 0
        Dim key As Integer
        Dim ThisEnt As New CMapEntity()

        For Each key In gHashMapEntities.Keys
            ThisEnt = CType(gHashMapEntities.Item(key), CMapEntity)
            sTemp = ThisEnt.GetClassName()
            'If we are of correct entity  class type...
            If sTemp = sEntityType Then

                'Check to see if the person has lazily specified an entity w/o targetname...
                Dim sEntityName As String = ThisEnt.GetPropertyValue("targetname")
                If sEntityName <> "" Then sTemp &= " (" & ThisEnt.GetPropertyValue("targetname") & ")"

                BrushEntityOfTypeListBox.Items.Add(sTemp) ' Add the entity name to listbox
                gBrushEntitiesOfType.Add(iCounter, ThisEnt.m_iIndex)  ' Add the index of the entity in gHashMapEntites
                iCounter += 1
            End If
        Next

        'auto-select the first entry in this list
        If BrushEntityOfTypeListBox.Items.Count Then
            BrushEntityOfTypeListBox.SelectedIndex = 0
            BEOTGroupBox.Text = "List of " & sEntityType & " entities"
        Else
            BrushKeyValuesListBox.Items.Clear()
            BrushListBox.Items.Clear()
            ' No entity of this class is listed, so there is none to show.
            Exit Sub
        End If

        gCurrentBrushEntity = gBrushEntitiesOfType(0)

        PopulateBrushKeyValuesListBox(gCurrentBrushEntity)
        PopulateBrushListBox(gCurrentBrushEntity)

    End Sub

    Public Sub PopulateBrushKeyValuesListBox(ByVal iEntityNumber As Integer)
        'Take the entity from the iEntityNumber and print all of the key values in Brush Key-Value listbox
        Dim ThisEnt As New CMapEntity()
        Dim iCounter As Integer = 0

        BrushKeyValuesListBox.Items.Clear()
        ThisEnt = CType(gHashMapEntities.Item(iEntityNumber), CMapEntity)

        Dim arrPropertyKey() As String
        Dim arrPropertyValue() As String
        ThisEnt.GetAllProperties(arrPropertyKey, arrPropertyValue)
        For iCounter = 0 To arrPropertyKey.Length - 1
            BrushKeyValuesListBox.Items.Add(arrPropertyKey(iCounter) & " = " & arrPropertyValue(iCounter))
        Next

        'auto select first entry in listbox if any
        If BrushKeyValuesListBox.Items.Count Then
            BrushKeyValuesListBox.SelectedIndex = 0
        End If

    End Sub

    Public Sub PopulateBrushListBox(ByVal iEntityNumber As Integer)
        'Take the entity from the iEntityNumber and list all of its linear textures in the Brush listbox
        Dim ThisEnt As New CMapEntity()
        Dim TexturesFaces As New ArrayList
        Dim iCounter As Integer = 0
        Dim iBrushCount As Integer
        Dim sBrushTexture As String

        BrushListBox.Items.Clear()
        ThisEnt = CType(gHashMapEntities.Item(iEntityNumber), CMapEntity)
        iBrushCount = ThisEnt.BrushCount()

        For iCounter = 0 To iBrushCount - 1
            TexturesFaces = ThisEnt.GetBrushTextures(iCounter)
            For Each sBrushTexture In TexturesFaces
                If BrushListBox.Items.Contains(sBrushTexture) = False Then
                    BrushListBox.Items.Add(sBrushTexture)
                End If
            Next
        Next

        'auto select first
        If BrushListBox.Items.Count Then
            BrushListBox.SelectedIndex = 0
        End If

    End Sub

    Private Sub BrushEntityListBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BrushEntityListBox.SelectedIndexChanged
        'When the selected index changes, populate the EntitiesOfType box
        Dim tempArray() As String = BrushEntityListBox.SelectedItem.Split(" ")
        PopulateBrushEntitiesOfTypeListBox(tempArray(0))
    End Sub
    Private Sub BrushEntityOfTypeListBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BrushEntityOfTypeListBox.SelectedIndexChanged
        'Populate the key values and brush lists with the new entity
        Dim iSelectedEntity As Integer
        Dim iSelectedIndex As Integer

        iSelectedIndex = BrushEntityOfTypeListBox.SelectedIndex

        iSelectedEntity = gBrushEntitiesOfType(iSelectedIndex)
        gCurrentBrushEntity = iSelectedEntity
        PopulateBrushKeyValuesListBox(iSelectedEntity)
        PopulateBrushListBox(iSelectedEntity)
    End Sub
    Private Sub EntityTextureListBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles EntityTextureListBox.SelectedIndexChanged
        'Try to draw the image associated with the selected texture.
        'Get the image and dimensions
        Dim tmpArray() As String = Me.EntityTextureListBox.SelectedItem.Split(" ")
        Dim textureName As String = tmpArray(0)

        Dim iWidth As Integer
        Dim iHeight As Integer
        Dim iReturnImage As Image
        Dim sWADFoundIn As String

        gWAD.GetTexture(textureName, iWidth, iHeight, iReturnImage, sWADFoundIn)

        ' An image of Nothing means the texture is in none of the loaded WADs.
        If Not (iReturnImage Is Nothing) Then
            EntityTexturePictureBox.Image = iReturnImage
            EntityTexturePictureBox.SizeMode = PictureBoxSizeMode.CenterImage
            BEImageLabel.Text = textureName & " (" & CStr(iWidth) & "x" & CStr(iHeight) & ") in: " & sWADFoundIn
        Else
            EntityTexturePictureBox.Image = Nothing
            BEImageLabel.Text = textureName & " not found in WAD files!"
        End If
    End Sub

    ''' <summary>
    ''' RadioButton3 and RadioButton4 share a group, so choosing either one changes this button. One
    ''' handler covers both sort orders.
    ''' </summary>
    Private Sub RadioButton4_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged
        PopulateEntityTextureListBox()
    End Sub

    Private Sub BrushExportTGAButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BrushExportTGAButton.Click
        Dim tmpArray() As String
        Dim saveTGADlg As ExportTGA

        If Me.EntityTextureListBox.SelectedIndex >= 0 Then
            'Check to see if the texture is in a wad file.  If not, nothing to save
            tmpArray = Me.EntityTextureListBox.SelectedItem.Split(" ")
            If Not gWAD.ContainsTexture(tmpArray(0)) Then
                MsgBox("This texture is not contained in the loaded .wad files.", MsgBoxStyle.OKOnly, "MAPFool")
                Exit Sub
            End If
            If gWAD.m_WADNames.Count = 0 Then
                MsgBox("You must load .wad files under options first.", MsgBoxStyle.OKOnly, "MAPFool")
                Exit Sub
            End If
            If gFileName = "" Then
                MsgBox("You must load a .map file first.", MsgBoxStyle.OKOnly, "MAPFool")
                Exit Sub
            End If
            saveTGADlg = New ExportTGA()
            saveTGADlg.Text = "Export this texture to .tga"
            saveTGADlg.TGAPathTextBox.Text = gMaterialsrcPath
            saveTGADlg.sTexName = tmpArray(0)
            saveTGADlg.TopLabel.Text = "Export " & tmpArray(0) & ":"
            ' bAllTextures False makes the dialog export only sTexName.
            saveTGADlg.bAllTextures = False
            saveTGADlg.Label1.Text = "Path to export to:"
            saveTGADlg.ShowDialog()
        End If

    End Sub

    Private Sub BrushEntityOfTypeListBox_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BrushEntityOfTypeListBox.MouseDown
        If e.Button = MouseButtons.Right Then
            Try
                BrushEntityOfTypeListBox.SelectedIndex = BrushEntityOfTypeListBox.IndexFromPoint(e.X, e.Y)
            Catch
                'do nothing!
            End Try
        End If
    End Sub

    Private Sub BrushEntityListBox_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BrushEntityListBox.MouseDown
        If e.Button = MouseButtons.Right Then
            Try
                BrushEntityListBox.SelectedIndex = BrushEntityListBox.IndexFromPoint(e.X, e.Y)
            Catch
                'do nothing!
            End Try
        End If
    End Sub
#End Region

    'Generic delete entity
    Private Sub MenuItem14_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem14.Click
        'Determine if we are on the brush or entity tab
        If (TabControl1.SelectedIndex = 1 And Not BrushEntityOfTypeListBox.SelectedItem = Nothing) Then
            'we are on brushes tab selected entry, delete the item in the hash table (we need to map to the actual item in the hash table!)
            Dim iBrushEntity As Integer
            ' ContextMenu1 serves both this list and EntitiesOfTypeListBox, so the tab decides
            ' which list is meant. Tabs are numbered in the order they were added: 0 Raw File
            ' Data, 1 Brush Entities, 2 Point Entities, 3 World Brushes.
            iBrushEntity = BrushEntityOfTypeListBox.SelectedIndex
            ' The list row is mapped to the entity's key through gBrushEntitiesOfType. Removing by
            ' row number would delete the wrong entity.
            gHashMapEntities.Remove(gBrushEntitiesOfType(iBrushEntity))
            'Repopulate textures hash table and listboxes
            Base.BuildTextureNameArray()
            Base.PopulateListBoxes()
            PopulateEntityTextureListBox()
        ElseIf (TabControl1.SelectedIndex = 2 And Not EntitiesOfTypeListBox.SelectedItem = Nothing) Then
            'We are on the entities tab, delete the map entity from the hash table
            Dim iPointEntity As Integer
            iPointEntity = EntitiesOfTypeListBox.SelectedIndex
            gHashMapEntities.Remove(gEntitiesOfType(iPointEntity))
            Base.PopulateListBoxes()
        End If
    End Sub

    'Generic delete entities of this type
    Private Sub MenuItem15_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem15.Click
        ' ContextMenu2 is shared by EntityListBox and BrushEntityListBox.
        ' TabControl1.SelectedIndex picks the list: 1 is Brush Entities, 2 is Point Entities.
        Dim iRemoveEntities As ArrayList
        Dim iRemoveEntry As Integer
        Dim sEntityToRemove() As String
        Dim sBrushEntityToRemove() As String
        Dim TempEnt As CMapEntity

        'Right clicking, selecting Delete All on the Brush tab
        If (TabControl1.SelectedIndex = 1 And Not BrushEntityListBox.SelectedItem = Nothing) Then
            'Get the currently selected entity (always first part of string)
            sBrushEntityToRemove = BrushEntityListBox.SelectedItem.split(" ")

            'Pop up a yes/no message box
            If MsgBox("Delete ALL " & sBrushEntityToRemove(0) & " from this map?", MsgBoxStyle.YesNo) = vbYes Then

                'Loop through the whole hash table, collecting the key (index) of each entity of this type.
                'The removal is done afterwards so the enumeration is not disturbed.
                iRemoveEntities = New ArrayList

                ' Keys are collected first and removed afterwards. Removing from a SortedList
                ' while its Values are being enumerated throws InvalidOperationException.
                For Each TempEnt In gHashMapEntities.Values
                    'Check if this entity is the same as the one we want to remove
                    If TempEnt.GetClassName = sBrushEntityToRemove(0) Then iRemoveEntities.Add(TempEnt.m_iIndex)
                Next

                'Now we can perform the remove...
                For Each iRemoveEntry In iRemoveEntities
                    gHashMapEntities.Remove(iRemoveEntry)
                Next

                Base.BuildTextureNameArray()
                Base.PopulateListBoxes()
                PopulateEntityTextureListBox()
            End If

            'Right clicking, selecting Delete All on the Entities tab
        ElseIf (TabControl1.SelectedIndex = 2 And Not EntityListBox.SelectedItem = Nothing) Then
            'Get the currently selected entity (always first part of string)
            sEntityToRemove = EntityListBox.SelectedItem.split(" ")

            'Pop up a yes/no message box
            If MsgBox("Delete ALL " & sEntityToRemove(0) & " from this map?", MsgBoxStyle.YesNo) = vbYes Then

                'Loop through the whole hash table, collecting the key (index) of each entity of this type.
                'The removal is done afterwards so the enumeration is not disturbed.
                iRemoveEntities = New ArrayList

                For Each TempEnt In gHashMapEntities.Values
                    'Check if this entity is the same as the one we want to remove
                    If TempEnt.GetClassName = sEntityToRemove(0) Then iRemoveEntities.Add(TempEnt.m_iIndex)
                Next

                'Now we can perform the remove...
                For Each iRemoveEntry In iRemoveEntities
                    gHashMapEntities.Remove(iRemoveEntry)
                Next

                Base.PopulateListBoxes()
            End If
        End If
    End Sub

#Region "World Texture Tab"

    ''' <summary>
    ''' Same counting and sorting as PopulateEntityTextureListBox, but over brushes directly in the
    ''' world entity.
    ''' </summary>
    Public Sub PopulateWorldTextureListBox()
        'Populate the texture list box from the list of brushes directly in the world entity
        Dim tempArray As New ArrayList
        Dim tempTextureArray As New ArrayList
        Dim tempTextureCount As New ArrayList
        Dim iCounter As Integer
        Dim iBrushCount As Integer
        Dim iTextureCount As Integer
        Dim txt As String
        Dim i As Integer
        Dim index As Integer

        WorldTextureListBox.Items.Clear()

        'Iterate through the brushes
        iBrushCount = gWorldSpawn.BrushCount
        iTextureCount = 0
        For iCounter = 0 To iBrushCount - 1
            tempArray = gWorldSpawn.GetBrushTextures(iCounter)

            'Iterate through the textures for each brush
            For Each txt In tempArray
                If tempTextureArray.Contains(txt) = False Then
                    tempTextureArray.Add(txt)
                    tempTextureCount.Add(1)
                    iTextureCount = iTextureCount + 1
                Else
                    'increment the tempTextureCount entry for the specific item in the tempTextureArray found in the current tempArray
                    index = tempTextureArray.IndexOf(txt)
                    tempTextureCount(index) += 1 'Increment our counter
                End If
            Next
        Next

        'Bubble sort, largest count first

        Dim rearrange_array As Boolean
        Dim temp2 As String

        If RadioButton2.Checked = True Then 'Sort by frequency

            Do
                rearrange_array = True
                For i = 0 To iTextureCount - 2
                    If tempTextureCount(i) < tempTextureCount(i + 1) Then
                        rearrange_array = False
                        temp2 = tempTextureArray(i)
                        ' index is reused here as the swap temporary for the count.
                        index = tempTextureCount(i)
                        tempTextureArray(i) = tempTextureArray(i + 1)
                        tempTextureCount(i) = tempTextureCount(i + 1)
                        tempTextureArray(i + 1) = temp2
                        tempTextureCount(i + 1) = index
                    End If
                Next
            Loop Until rearrange_array

            'Add the number of textures to the final entry
            For i = 0 To iTextureCount - 1
                tempTextureArray(i) &= " (" & tempTextureCount(i) & " faces)"
            Next
        Else 'Sort alphabetically
            For i = 0 To iTextureCount - 1
                tempTextureArray(i) &= " (" & tempTextureCount(i) & " faces)"
            Next
            tempTextureArray.Sort()
        End If


        For i = 0 To iTextureCount - 1
            WorldTextureListBox.Items.Add(tempTextureArray(i))
        Next
        GroupBox9.Text = "World Texturing (" & CStr(iTextureCount) & " textures used)"

        If WorldTextureListBox.Items.Count Then
            WorldTextureListBox.SelectedIndex = 0
        End If
    End Sub

    Public Sub PopulateWorldKeyListBox()
        WorldSpawnKeyListBox.Items.Clear()
        Dim iCounter As Integer

        Dim arrPropertyKey() As String
        Dim arrPropertyValue() As String
        gWorldSpawn.GetAllProperties(arrPropertyKey, arrPropertyValue)
        For iCounter = 0 To arrPropertyKey.Length - 1
            WorldSpawnKeyListBox.Items.Add(arrPropertyKey(iCounter) & " = " & arrPropertyValue(iCounter))
        Next
        WorldSpawnKeyListBox.SelectedIndex = 0
    End Sub

    Private Sub WorldReplaceTextureButton_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' RadioButton1 and RadioButton2 share a group, so this one handler covers both sort orders.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        PopulateWorldTextureListBox()
    End Sub
    Private Sub WorldTextureListBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles WorldTextureListBox.SelectedIndexChanged
        'Try to draw the image associated with the selected texture.

        'Get the image and dimensions
        Dim tmpArray() As String = Me.WorldTextureListBox.SelectedItem.Split(" ")
        Dim textureName As String = tmpArray(0)

        Dim iWidth As Integer
        Dim iHeight As Integer
        Dim iReturnImage As Image
        Dim sWADFoundIn As String

        gWAD.GetTexture(textureName, iWidth, iHeight, iReturnImage, sWADFoundIn)

        If Not (iReturnImage Is Nothing) Then
            Me.WorldPictureBox.Image = iReturnImage
            WorldPictureBox.SizeMode = PictureBoxSizeMode.CenterImage
            ImageDataLabel.Text = textureName & " (" & CStr(iWidth) & "x" & CStr(iHeight) & ") in: " & sWADFoundIn
        Else
            Me.WorldPictureBox.Image = Nothing
            ImageDataLabel.Text = textureName & " not found in WAD files!"
        End If

    End Sub
#End Region

    Private Sub WorldExportTGAButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles WorldExportTGAButton.Click

        Dim tmpArray() As String
        Dim saveTGADlg As ExportTGA

        If Me.WorldTextureListBox.SelectedIndex >= 0 Then
            'Check to see if the texture is in a wad file.  If not, nothing to save
            tmpArray = Me.WorldTextureListBox.SelectedItem.Split(" ")
            If Not gWAD.ContainsTexture(tmpArray(0)) Then
                MsgBox("This texture is not contained in the loaded .wad files.", MsgBoxStyle.OKOnly, "MAPFool")
                Exit Sub
            End If
            If gWAD.m_WADNames.Count = 0 Then
                MsgBox("You must load .wad files under options first.", MsgBoxStyle.OKOnly, "MAPFool")
                Exit Sub
            End If
            If gFileName = "" Then
                MsgBox("You must load a .map file first.", MsgBoxStyle.OKOnly, "MAPFool")
                Exit Sub
            End If
            saveTGADlg = New ExportTGA()
            saveTGADlg.Text = "Export this texture to .tga"
            saveTGADlg.TGAPathTextBox.Text = gMaterialsrcPath
            saveTGADlg.sTexName = tmpArray(0)
            saveTGADlg.TopLabel.Text = "Export " & tmpArray(0) & ":"
            saveTGADlg.bAllTextures = False
            saveTGADlg.Label1.Text = "Path to export to:"
            saveTGADlg.ShowDialog()

        End If

    End Sub
End Class
