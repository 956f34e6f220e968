' J9 upgrade of obsolete entries and its texture pairs, J10 texture folder name, J12 make materials.
Public Class ToolTests

    ''' <summary>
    ''' Each entity exercises one conversion rule, as the first test's assertions show: func_wall
    ''' becomes func_detail, or func_brush with rendermode 4; func_water leaves the entity list
    ''' while its two !WATER faces return as a second worldspawn brush of nodraw; and only the light
    ''' without rendermode has its black rendercolor turned white.
    ''' </summary>
    Private Shared ReadOnly ObsoleteMap As String = String.Join(vbCrLf, {
        "{", """classname"" ""worldspawn""", Brush("CLIP", "AAATRIGGER", "NULL", "SKY", "BLACK", "OLDTEX"), "}",
        "{", """classname"" ""func_wall""", Brush("WALL"), "}",
        "{", """classname"" ""func_wall""", """rendermode"" ""4""", Brush("WALL"), "}",
        "{", """classname"" ""func_water""", Brush("!WATER", "!WATER"), "}",
        "{", """classname"" ""func_ladder""", Brush("AAATRIGGER"), "}",
        "{", """classname"" ""trigger_once""", Brush("AAATRIGGER"), "}",
        "{", """classname"" ""light""", """rendercolor"" ""0 0 0""", "}",
        "{", """classname"" ""light""", """rendermode"" ""1""", """rendercolor"" ""0 0 0""", "}", ""})

    ''' <summary>
    ''' Joins every texture of one entity with commas so a single string comparison covers all its
    ''' faces.
    ''' </summary>
    Private Function Textures(ByVal entity As CMapEntity) As String
        Return String.Join(",", entity.GetAllTextures().Cast(Of String))
    End Function

    <Fact>
    Public Sub UpgradeObsoleteEntriesConvertsEntitiesAndTexturesOncePerFile()
        ' The extra pair is the one the conversion dialog must list, checked, when it opens.
        Dim sFolder As String = Start(Cfg, "obsoletetexture=OLDTEX=walls/newtex")
        OpenMap(sFolder, ObsoleteMap)
        Answer(Sub() Main.MenuItem8.PerformClick(), Sub(f)
                                                        Assert.Equal({"OLDTEX with ""walls/newtex"""}, CType(f, ConvertEntities).CheckedListBox1.CheckedItems.Cast(Of String))
                                                        Press("Ok")(f)
                                                    End Sub)
        Dim entities = gHashMapEntities.Values.Cast(Of CMapEntity).ToList()
        Assert.Equal({"func_detail", "func_brush", "func_ladder", "trigger_once", "light", "light"}, entities.Select(Function(e) e.GetClassName()))
        ' Face order is kept while each name is mapped: the engine names to tool textures, BLACK
        ' to a halflife path, and OLDTEX through the configured pair.
        Assert.Equal("tools/toolsclip,tools/toolstrigger,tools/toolsnodraw,tools/toolsskybox,halflife/black,walls/newtex", String.Join(",", gWorldSpawn.GetBrushTextures(0).Cast(Of String)))
        Assert.Equal(2, gWorldSpawn.BrushCount)
        Assert.Equal("tools/toolsnodraw,tools/toolsnodraw", String.Join(",", gWorldSpawn.GetBrushTextures(1).Cast(Of String)))
        Assert.Equal("tools/toolsinvisibleladder", Textures(entities(2)))
        Assert.Equal("tools/toolstrigger", Textures(entities(3)))
        Assert.Equal({"255 255 255", "0 0 0"}, entities.Skip(4).Select(Function(e) e.GetPropertyValue("rendercolor")))
        Assert.Contains("//   -Converted obsolete textures and entities to new Source specific ones", Main.PreviewFileTextBox.Text)

        ' On a second run the dialog is confirmed, then the message box that follows is answered,
        ' because the conversion is remembered for the open file.
        Answer(Sub() Main.MenuItem8.PerformClick(), Press("Ok"), Press("OK"))
        Assert.Equal("You already did this on this file!", Seen.Last())
    End Sub

    <Fact>
    Public Sub TexturePairsAreAddedRemovedImportedExportedAndSaved()
        Dim sFolder As String = Start(Cfg)
        OpenMap(sFolder, ObsoleteMap)
        Dim sCsv As String = IO.Path.Combine(sFolder, "pairs.csv")
        IO.File.WriteAllLines(sCsv, {"// my pairs", "OLDTEX,walls/newtex", "CRATE,props/crate"})
        Dim sBad As String = IO.Path.Combine(sFolder, "bad.csv")
        IO.File.WriteAllLines(sBad, {"a,b,c"})
        Dim sOut As String = IO.Path.Combine(sFolder, "out.csv")

        Answer(Sub() Main.MenuItem8.PerformClick(),
               Sub(f)
                   Dim dlg As ConvertEntities = CType(f, ConvertEntities)
                   ' The Add button opens a key editor; the name and value typed there become the
                   ' pair whitewall with walls/white.
                   Answer(Sub() dlg.AddButton.PerformClick(), Sub(k)
                                                                  CType(k, ModifyKey).KeyNameTextBox.Text = "whitewall"
                                                                  CType(k, ModifyKey).KeyValueTextBox.Text = "walls/white"
                                                                  Press("Ok")(k)
                                                              End Sub)
                   ' The comment line in the file is skipped, so two imported pairs join the added
                   ' one for three items.
                   Answer(Sub() dlg.LoadButton.PerformClick(), PickFile(sCsv))
                   Assert.Equal(3, dlg.CheckedListBox1.Items.Count)
                   ' Index 0 is the hand-added pair; removing it leaves the two imported ones, as
                   ' the final key check confirms.
                   dlg.CheckedListBox1.SelectedIndex = 0
                   dlg.RemoveButton.PerformClick()
                   ' A line with three fields aborts the import with a message, and none of its
                   ' values reach the table.
                   Answer(Sub() dlg.LoadButton.PerformClick(), PickFile(sBad), Press("OK"))
                   Assert.Equal("Corrupted file. Import aborted.", Seen.Last())
                   ' Saving writes a comment header line and then one line per pair; the test
                   ' sorts the pairs so their order does not matter.
                   Answer(Sub() dlg.SaveButton.PerformClick(), PickFile(sOut))
                   ' Item 0 is now OLDTEX, so this pair is stored on Ok but not applied to the
                   ' map.
                   dlg.CheckedListBox1.SetItemChecked(0, False)
                   Press("Ok")(f)
               End Sub)
        Assert.Equal({"CRATE", "OLDTEX"}, gObsoleteTextures.Keys.Cast(Of String).OrderBy(Function(x) x))
        Assert.Equal({"CRATE,props/crate", "OLDTEX,walls/newtex"}, IO.File.ReadAllLines(sOut).Skip(1).OrderBy(Function(x) x))
        Assert.StartsWith("// MAPFool exported texture pairs", IO.File.ReadAllLines(sOut)(0))
        ' Pressing Ok writes every pair, checked or not, to the configuration file as
        ' obsoletetexture lines.
        Assert.Equal({"obsoletetexture=CRATE=props/crate", "obsoletetexture=OLDTEX=walls/newtex"},
                     IO.File.ReadAllLines(IO.Path.Combine(sFolder, "mapfool.cfg")).Where(Function(l) l.StartsWith("obsolete")).OrderBy(Function(x) x))
        ' Only the pair left checked is applied.
        Assert.Contains("OLDTEX", gWorldSpawn.GetAllTextures().Cast(Of String))
    End Sub

    <Fact>
    Public Sub TextureFolderNameIsPrependedToNonEngineTexturesWithoutPathAndRemoved()
        ' SKY is listed as an engine texture, so it must stay without a folder.
        Dim sFolder As String = Start(Cfg, "enginetexture=SKY")
        ' Giving FLOOR a path checks that textures already holding a folder are left alone.
        OpenMap(sFolder, SampleMap.Replace("FLOOR", "walls/FLOOR"))
        ' Each call opens the prompt, types the name and answers the message box that follows.
        Dim typeName = Sub(sName As String) Answer(Sub() Main.MenuItem11.PerformClick(), TypeFolder(sName), Press("OK"))
        typeName("my.tex")
        ' The dot is rejected, so Seen holds the prompt title and then the error, and nothing is
        ' added for the remove item to undo.
        Assert.Equal({"Insert Texture Folder Name", "Folder name contains one or more invalid characters."}, Seen)
        Assert.False(Main.MenuItem12.Enabled)
        ' The leading backslash is dropped and the trailing slash kept, giving the prefix mytex/
        ' seen in the faces below.
        typeName("\mytex/")
        Dim preview As String = Main.PreviewFileTextBox.Text
        Assert.Contains(") mytex/WALL [", preview)
        Assert.Contains(") mytex/DOOR [", preview)
        Assert.Contains(") SKY [", preview)
        Assert.Contains(") walls/FLOOR [", preview)
        Assert.DoesNotContain(") WALL [", preview)
        Assert.Contains("//   -Added 'mytex/' in front of all non-engine specific textures", preview)

        ' The remove item strips the prefix from every face and disables itself again.
        Main.MenuItem12.PerformClick()
        Assert.Contains(") WALL [", Main.PreviewFileTextBox.Text)
        Assert.DoesNotContain("mytex", Main.PreviewFileTextBox.Text)
        Assert.False(Main.MenuItem12.Enabled)
    End Sub

    <Fact>
    Public Sub BrushFacetTexturesAndTheirReplacement()
        Dim b As New CBrush
        ' A full facet: three points, the texture, then two bracketed axes and trailing numbers.
        b.AddFacet("( 0 0 0 ) ( 1 0 0 ) ( 0 1 0 ) WALL [ 1 0 0 0 ] [ 0 -1 0 0 ] 0 1 1")
        ' Ending right after the texture, or having only two points as in the next facet, makes
        ' the texture read as corrupt brush.
        b.AddFacet("( 0 0 0 ) ( 1 0 0 ) ( 0 1 0 ) WALL")
        b.AddFacet("( 0 0 0 ) ( 1 0 0 ) WALL 0 0")
        b.AddFacet("( 0 0 0 ) ( 1 0 0 ) ( 0 1 0 ) WALLTOP 0 0 0 1 1")
        ' The doubled space before CRATE still yields the texture name, and it is kept when the
        ' texture is replaced.
        b.AddFacet("( 0 0 0 ) ( 1 0 0 ) ( 0 1 0 )  CRATE 0 0 0 1 1")
        b.SetAllFacets(b.GetAllFacets())
        Assert.Equal({"WALL", "corrupt brush", "corrupt brush", "WALLTOP", "CRATE"}, b.GetAllFacetTextures().Cast(Of String))
        ' Indexes past either end give an empty string rather than an error.
        Assert.Equal("", b.GetFacetTexture(5))
        Assert.Equal("", b.GetFacetTexture(-1))
        ' Only an exact match is replaced, so WALLTOP stays as it was.
        b.ReplaceFacetTextures("WALL", "tools/x")
        Assert.Equal("( 0 0 0 ) ( 1 0 0 ) ( 0 1 0 ) tools/x [ 1 0 0 0 ] [ 0 -1 0 0 ] 0 1 1", b.GetAllFacets()(0))
        Assert.Equal("( 0 0 0 ) ( 1 0 0 ) ( 0 1 0 ) WALLTOP 0 0 0 1 1", b.GetAllFacets()(3))
        ' With one argument, facets 3 and 4 both get NEW whatever texture they had.
        b.ReplaceFacetTextures("NEW")
        Assert.Equal("( 0 0 0 ) ( 1 0 0 ) ( 0 1 0 ) NEW 0 0 0 1 1", b.GetAllFacets()(3))
        Assert.Equal("( 0 0 0 ) ( 1 0 0 ) ( 0 1 0 )  NEW 0 0 0 1 1", b.GetAllFacets()(4))
    End Sub

    <Fact>
    Public Sub MakeMaterialsCompilesThePowerOfTwoTgaFilesAndWritesVmtFiles()
        Dim sFolder As String = Start(Cfg)
        Dim sWalls As String = MaterialsrcWalls(IO.Path.Combine(sFolder, "mod"), "wall", "door")
        ' This .tga is written by hand rather than from a WAD; the dialog lists it as 20x16, not a
        ' power of two, unchecked and in red.
        IO.File.WriteAllBytes(IO.Path.Combine(sWalls, "odd.tga"), {0, 0, 2, 0, 0, 0, 0, 0, 0, 0, 0, 0, 20, 0, 16, 0, 24, 0})
        gMaterialsrcPath = Win(sWalls)

        Dim rows As String = "", label As String = ""
        Answer(Sub() Main.MenuItem13.PerformClick(),
               Sub(f)
                   Dim dlg As makematerials = CType(f, makematerials)
                   ' Captures each eligible row as name, size, status, checked state and colour
                   ' before any button changes them.
                   rows = String.Join(",", dlg.EligibleTextBox.Items.Cast(Of ListViewItem).OrderBy(Function(r) r.Text).Select(Function(r) r.Text & " " & r.SubItems(1).Text & " " & r.SubItems(2).Text & " " & r.Checked & " " & r.ForeColor.Name))
                   ' Running with nothing checked and then with everything checked still leaves
                   ' output only for the two power-of-two textures.
                   dlg.ClearAllButton.PerformClick()
                   dlg.Button1.PerformClick()
                   dlg.CheckAllButton.PerformClick()
                   dlg.Button1.PerformClick()
                   label = dlg.Label3.Text
                   dlg.Button2.PerformClick()
               End Sub)
        Assert.Equal("door.tga 16x16 Ok True Black,odd.tga 20x16 Not power of 2 False Red,wall.tga 16x16 Ok True Black", rows)
        Assert.Equal("Finished.", label)
        ' The output lands in materials/walls beside materialsrc in the mod folder, matching the
        ' walls part of the source path.
        Dim sMaterials As String = IO.Path.Combine(sFolder, "mod", "materials", "walls")
        Assert.Equal({"door.vmt", "door.vtf", "wall.vmt", "wall.vtf"}, IO.Directory.GetFiles(sMaterials).Select(Function(x) IO.Path.GetFileName(x)).OrderBy(Function(x) x))
        ' Each .vmt names the texture by its folder below materials and the file name without
        ' extension.
        Assert.Equal("""LightmappedGeneric""" & vbCrLf & "{" & vbCrLf & "      ""$baseTexture"" ""walls/door""" & vbCrLf & "}" & vbCrLf, IO.File.ReadAllText(IO.Path.Combine(sMaterials, "door.vmt")))
        Dim vtf() As Byte = IO.File.ReadAllBytes(IO.Path.Combine(sMaterials, "wall.vtf"))
        Assert.Equal(New Byte() {86, 84, 70, 0, 7, 0, 0, 0, 2, 0, 0, 0, 80, 0, 0, 0, 16, 0, 16, 0}, vtf.Take(20))
        Assert.Equal(80 + 512, vtf.Length)
    End Sub

    ''' <summary>The mod folder sits right under the file system root, as "D:\mod" does, and the first run is aborted.</summary>
    <Fact>
    Public Sub MakeMaterialsTakesAFolderWithSlashesUnderTheRootAndRunsAgainAfterAbort()
        Start(Cfg)
        ' A unique folder directly under the root, written with forward slashes.
        Dim sMod As String = "/mapfool-" & Guid.NewGuid().ToString("N")
        Try
            gMaterialsrcPath = MaterialsrcWalls(sMod, "wall")
            Dim label As String = ""
            Answer(Sub() Main.MenuItem13.PerformClick(),
                   Sub(f)
                       Dim dlg As makematerials = CType(f, makematerials)
                       ' The tick can run only while the dialog pumps messages, so it clicks
                       ' Button2 during the first Button1 run; the sleep makes the 1 ms interval
                       ' already due.
                       Dim abort As New Timer With {.Interval = 1}
                       AddHandler abort.Tick, Sub()
                                                  abort.Stop()
                                                  dlg.Button2.PerformClick()
                                              End Sub
                       abort.Start()
                       Threading.Thread.Sleep(50)
                       dlg.Button1.PerformClick()
                       label = dlg.Label3.Text
                       ' The destination is worked out again from the source box before the second
                       ' run, which then completes.
                       dlg.CalculateDestPath(dlg.TGAPathBox.Text)
                       dlg.Button1.PerformClick()
                       dlg.Button2.PerformClick()
                   End Sub)
            Assert.Equal("Process aborted.", label)
            Dim sMaterials As String = IO.Path.Combine(sMod, "materials", "walls")
            Assert.True(IO.File.Exists(IO.Path.Combine(sMaterials, "wall.vtf")))
            Assert.Contains("""$baseTexture"" ""walls/wall""", IO.File.ReadAllText(IO.Path.Combine(sMaterials, "wall.vmt")))
        Finally
            ' Removes the folder from the root even when an assertion fails.
            IO.Directory.Delete(sMod, True)
        End Try
    End Sub

    ''' <summary>Makes gameinfo.txt and a .tga for each texture in materialsrc/walls of the mod folder, points vtex.exe at the stand-in, and returns the walls folder.</summary>
    Private Function MaterialsrcWalls(ByVal sMod As String, ByVal ParamArray names() As String) As String
        Dim sWalls As String = IO.Path.Combine(sMod, "materialsrc", "walls")
        IO.Directory.CreateDirectory(sWalls)
        IO.File.WriteAllText(IO.Path.Combine(sMod, "gameinfo.txt"), "")
        ' The names go into gTextureNames first because loading a WAD keeps only textures the map
        ' uses.
        gTextureNames.AddRange(names)
        gWAD.LoadTexturesFromWAD(WriteWad(IO.Path.Combine(sMod, "a.wad"), names.Select(Function(n) n.ToUpper()).ToArray()))
        For Each n As String In names
            gWAD.SaveTGA(n, IO.Path.Combine(sWalls, n & ".tga"))
        Next
        ' gVTEXPath points at the vtex.exe under the stubs folder of Root.
        gVTEXPath = IO.Path.Combine(Root, "stubs", "vtex", "bin", "Debug", "net48", "vtex.exe")
        Return sWalls
    End Function

End Class
