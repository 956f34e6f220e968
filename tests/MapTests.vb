' J2 open, J3 save, J4 find, and the .map parsing rules they rest on.
Public Class MapTests

    <Fact>
    Public Sub OpenReadsTheMapIntoPreviewTabsAndTextures()
        ' OTHER is placed in the WAD although no face of the sample map uses it.
        OpenSample("WALL", "DOOR", "OTHER")
        ' The preview keeps the map's own header line and puts the program's line straight after
        ' it.
        Assert.StartsWith("// Saved by an editor" & vbLf & "//This map file modified by MAPFool", Main.PreviewFileTextBox.Text)
        ' Point classes are listed by name, each with its entity count.
        Assert.Equal({"info_player_start : 1", "light : 2"}, Main.EntityListBox.Items.Cast(Of String))
        Assert.Equal({"func_door : 1", "func_wall : 1"}, Main.BrushEntityListBox.Items.Cast(Of String))
        ' Worldspawn keys are shown as "key = value" in their file order.
        Assert.Equal({"classname = worldspawn", "wad = \half-life\valve\halflife.wad", "mapversion = 220"}, Main.WorldSpawnKeyListBox.Items.Cast(Of String))
        ' Lower-case names find the upper-case WAD textures.
        Assert.True(gWAD.ContainsTexture("wall") And gWAD.ContainsTexture("door"))
        ' OTHER is in base.wad, yet it is not reported: it is not among the textures the map uses.
        Assert.False(gWAD.ContainsTexture("other"))
        Assert.True(Main.mnuSaveFile.Enabled)

        ' A second open asks first; No keeps the map that is loaded.
        Answer(Sub() Main.mnuOpenFile.PerformClick(), Press("No"))
        ' Seen holds the confirmation question; No leaves all five non-worldspawn entities loaded.
        Assert.StartsWith("You have .map information already loaded.", Seen.Single())
        Assert.Equal(5, gHashMapEntities.Count)
    End Sub

    <Fact>
    Public Sub ParsingKeepsHeaderDropsKeysAboveClassnameAndSortsEntityKinds()
        ' No map is opened; the parser runs directly on raw lines, filling the shared entity table
        ' and worldspawn.
        Start(Cfg)
        ' The editor comment gives way to two header lines, and an angle key is put above
        ' info_player_start's classname.
        Dim lines() As String = ("// first" & vbCrLf & "// second" & vbCrLf & SampleMap.Replace("// Saved by an editor" & vbCrLf, "") _
            .Replace("{" & vbCrLf & """classname"" ""info_player_start""", "{" & vbCrLf & """angle"" ""90""" & vbCrLf & """classname"" ""info_player_start""")).Split({vbCrLf}, StringSplitOptions.None)
        Base.ParseMAPRawArray(lines, gHashMapEntities, gWorldSpawn)

        ' The comment lines before the first brace are kept as the old header.
        Assert.Equal({"// first", "// second"}, gOldMapHeader.Cast(Of String))
        Assert.Equal(3, gWorldSpawn.PropertyCount)
        Assert.Equal(2, gWorldSpawn.BrushCount)
        Dim entities = gHashMapEntities.Values.Cast(Of CMapEntity).ToList()
        ' Brush entities come first and point entities after, each in file order.
        Assert.Equal({"func_door", "func_wall", "light", "light", "info_player_start"}, entities.Select(Function(e) e.GetClassName()))
        Assert.Equal({False, False, True, True, True}, entities.Select(Function(e) e.m_bIsPointEntity))
        Assert.Equal({1, 1, 0, 0, 0}, entities.Select(Function(e) e.BrushCount))
        ' The angle key above classname is dropped, so a lookup gives an empty string, while
        ' origin below it is kept.
        Assert.Equal("", entities(4).GetPropertyValue("angle"))
        Assert.Equal("0 0 0", entities(4).GetPropertyValue("origin"))
        ' Each entity's m_iIndex equals its key in the entity table, in the same order.
        Assert.Equal(gHashMapEntities.Keys.Cast(Of Integer), entities.Select(Function(e) e.m_iIndex))
        ' Texture names are stored in lower case, each once; both sides are sorted before
        ' comparing.
        Assert.Equal({"wall", "floor", "sky", "crate", "door", "clip"}.OrderBy(Function(x) x), gTextureNames.Cast(Of String).OrderBy(Function(x) x))
    End Sub

    <Fact>
    Public Sub MalformedMapsGiveAMessageAndPurgeAllData()
        Dim sFolder As String = Start(Cfg)
        OpenMap(sFolder, SampleMap)
        ' Since a map is already open, OpenMap first answers Yes; the file has no worldspawn, so
        ' its message box is answered with OK and all data is purged.
        OpenMap(sFolder, SampleMap.Replace("""worldspawn""", """func_group"""), Press("OK"))
        Assert.Equal("Malformed .map file - missing worldspawn data", Seen.Last())
        Assert.Equal(0, gHashMapEntities.Count)
        Assert.False(gFileOpened)

        ' Cutting the last closing brace leaves an entity unclosed, which aborts parsing and also
        ' empties the worldspawn brushes and world texture list.
        OpenMap(sFolder, SampleMap.Substring(0, SampleMap.LastIndexOf("}")), Press("OK"))
        Assert.Equal("ERROR - malformed .map file.  Process aborted.", Seen.Last())
        Assert.Equal(0, gHashMapEntities.Count)
        Assert.Equal(0, gWorldSpawn.BrushCount)
        Assert.Equal(0, Main.WorldTextureListBox.Items.Count)
        ' The emptied worldspawn has no keys; the preview still builds.
        Answer(Sub() Main.MenuItem11.PerformClick(), TypeFolder("tex"))
        Assert.Contains("-Added 'tex/'", Main.PreviewFileTextBox.Text)
    End Sub

    <Fact>
    Public Sub SaveAsWritesHeadersNotesWorldAndEntitiesThatOpenAgain()
        ' SKY and CLIP are declared engine textures besides AAATRIGGER, so the prefix must skip
        ' them.
        Dim sFolder As String = Start(Cfg, "enginetexture=SKY", "enginetexture=CLIP")
        OpenMap(sFolder, SampleMap)
        Answer(Sub() Main.MenuItem11.PerformClick(), TypeFolder("mytex"))
        Dim sSaved As String = IO.Path.Combine(sFolder, "saved.map")
        Answer(Sub() Main.mnuSaveAs.PerformClick(), PickFile(sSaved))

        ' Splitting on CR LF shows the saved file uses CR LF line ends.
        Dim lines() As String = IO.File.ReadAllText(sSaved).Split({vbCrLf}, StringSplitOptions.None)
        Assert.Equal("// Saved by an editor", lines(0))
        Assert.Equal("//This map file modified by MAPFool, version 1.2", lines(1))
        Assert.StartsWith("//Generated ", lines(4))
        Assert.Equal({"//The following changes were made to this file:", "//   -Added 'mytex/' in front of all non-engine specific textures", "//----------------", "{", """classname"" ""worldspawn"""}, lines.Skip(5).Take(5))
        Assert.Contains("( 0 0 0 ) ( 1 0 0 ) ( 0 1 0 ) mytex/WALL [ 1 0 0 0 ] [ 0 -1 0 0 ] 0 1 1", lines)
        Assert.Contains("( 0 0 0 ) ( 1 0 0 ) ( 0 1 0 ) SKY [ 1 0 0 0 ] [ 0 -1 0 0 ] 0 1 1", lines)
        ' The file ends with info_player_start and a final line break, which gives the empty last
        ' element.
        Assert.Equal({"{", """classname"" ""info_player_start""", """origin"" ""0 0 0""", "}", ""}, lines.Skip(lines.Length - 5))

        ' Save writes to the same file again; the saved file opens as a map.
        IO.File.Delete(sSaved)
        ' Save writes to the path chosen by Save As without any dialog, so no Answer is needed.
        Main.mnuSaveFile.PerformClick()
        Assert.True(IO.File.Exists(sSaved))
        ' Yes confirms replacing the loaded map, then the saved path is picked: two dialogs in
        ' all.
        Answer(Sub() Main.mnuOpenFile.PerformClick(), Press("Yes"), PickFile(sSaved))
        Assert.Equal(2, Seen.Count)
        Assert.Equal(5, gHashMapEntities.Count)
        ' The eight comment lines before the first brace, notes included, become the header on
        ' re-reading.
        Assert.Equal(lines.Take(8), gOldMapHeader.Cast(Of String))
        ' Entity 0 is func_door, and its first face texture carries the prefix saved earlier.
        Assert.Equal("mytex/DOOR", CType(gHashMapEntities.GetByIndex(0), CMapEntity).GetBrushTextures(0)(0))
    End Sub

    <Fact>
    Public Sub FindAndFindNextSearchThePreview()
        Dim sFolder As String = Start(Cfg)
        OpenMap(sFolder, SampleMap)
        Dim preview As String = Main.PreviewFileTextBox.Text
        Main.FindTextBox.Text = "light"
        Main.FindButton.PerformClick()
        ' The quoted match starts one character before the selection, which holds the word after
        ' the quote mark.
        Assert.Equal(preview.IndexOf("""light"""), Main.PreviewFileTextBox.SelectionStart - 1)
        Assert.True(Main.FindNextButton.Enabled)
        Main.FindNextButton.PerformClick()
        ' The second "light" class value is also the last, so the next Find Next finds nothing.
        Assert.Equal(preview.LastIndexOf("""light"""), Main.PreviewFileTextBox.SelectionStart - 1)
        Answer(Sub() Main.FindNextButton.PerformClick(), Press("OK"))
        Assert.Equal({"No more matches"}, Seen)
        ' With no further matches, Find Next is disabled until a new Find.
        Assert.False(Main.FindNextButton.Enabled)

        Main.CaseCheckBox.Checked = True
        Main.FindTextBox.Text = "LIGHT"
        ' With case matching on, LIGHT does not match the lower-case text.
        Answer(Sub() Main.FindButton.PerformClick(), Press("OK"))
        Assert.Equal({"Word not found"}, Seen)

        Main.CaseCheckBox.Checked = False
        Main.WholeWordCheckBox.Checked = True
        Main.FindTextBox.Text = "ligh"
        ' As a whole word, "ligh" fails because "light" goes on; without that option it matches
        ' the first light.
        Answer(Sub() Main.FindButton.PerformClick(), Press("OK"))
        Assert.Equal({"Word not found"}, Seen)
        Main.WholeWordCheckBox.Checked = False
        Main.FindButton.PerformClick()
        Assert.Equal(preview.IndexOf("""light"""), Main.PreviewFileTextBox.SelectionStart - 1)

        Main.FindTextBox.Text = ""
        ' An empty search string is reported as not found and leaves the preview text as it was.
        Answer(Sub() Main.FindButton.PerformClick(), Press("OK"))
        Assert.Equal({"Word not found"}, Seen)
        Assert.Equal(preview, Main.PreviewFileTextBox.Text)
    End Sub

End Class
