' WAD3 reading and removal, the .tga writer, J8 options and J11 export of all textures.
Public Class WadTests

    <Fact>
    Public Sub LoadingRejectsBadFilesAndLoadsOnlyMapTexturesWithTheFirstWadWinning()
        Dim sFolder As String = Start(Cfg)
        gTextureNames.AddRange({"wall", "door"})
        Dim sOld As String = IO.Path.Combine(sFolder, "old.wad")
        ' An older WAD2 tag is refused before anything else is read.
        IO.File.WriteAllBytes(sOld, System.Text.Encoding.ASCII.GetBytes("WAD2" & New String(ChrW(0), 8)))
        Dim sShort As String = IO.Path.Combine(sFolder, "short.wad")
        ' The WAD3 tag passes, but the header leads to the undersize-directory message.
        IO.File.WriteAllBytes(sShort, System.Text.Encoding.ASCII.GetBytes("WAD3" & ChrW(10) & New String(ChrW(0), 3) & ChrW(12) & New String(ChrW(0), 3)))
        Dim results As New List(Of Object)
        ' Both loads run in one action, and each failure's message box is answered with OK.
        Answer(Sub()
                   results.Add(gWAD.LoadTexturesFromWAD(sOld))
                   results.Add(gWAD.LoadTexturesFromWAD(sShort))
               End Sub, Press("OK"), Press("OK"))
        Assert.Equal({"This is not a valid WAD3 format file, or is an older WAD format.", "This is not a valid format file - directory structure undersize."}, Seen)
        Assert.Equal({False, False}, results.Cast(Of Boolean))
        ' A failed load records no path.
        Assert.Empty(gWAD.m_WADFullPathNames)

        Dim sA As String = WriteWad(IO.Path.Combine(sFolder, "a.wad"), "WALL", "OTHER")
        Dim sB As String = WriteWad(IO.Path.Combine(sFolder, "b.wad"), "WALL", "DOOR")
        ' WALL is in both files; the lookups below show the first loaded file keeps it, and that
        ' names match whatever their case.
        Assert.True(gWAD.LoadTexturesFromWAD(sA))
        Assert.True(gWAD.LoadTexturesFromWAD(sB))
        Dim iWidth, iHeight As Integer, image As Image = Nothing, sWadName As String = ""
        gWAD.GetTexture("WALL", iWidth, iHeight, image, sWadName)
        Assert.Equal("a.wad", sWadName)
        gWAD.GetTexture("door", iWidth, iHeight, image, sWadName)
        Assert.Equal("b.wad", sWadName)
        ' OTHER is in a.wad but not among the map's texture names, so it was never loaded.
        Assert.False(gWAD.ContainsTexture("other"))
        Assert.Equal({"a.wad", "b.wad"}, gWAD.m_WADNames.Cast(Of String))

        ' Removing a.wad drops its WALL, and b.wad's copy does not take its place because it was
        ' skipped when loaded.
        Assert.True(gWAD.RemoveWAD(sA))
        Assert.False(gWAD.ContainsTexture("wall"))
        Assert.True(gWAD.ContainsTexture("door"))
        Assert.Equal({"b.wad"}, gWAD.m_WADNames.Cast(Of String))
        ' A path that is no longer loaded gives False.
        Assert.False(gWAD.RemoveWAD(sA))
    End Sub

    <Fact>
    Public Sub SaveTgaWritesAColourMappedRunLengthFileAndRefusesLargeTextures()
        Dim sFolder As String = Start(Cfg)
        gTextureNames.Add("wall")
        gWAD.LoadTexturesFromWAD(WriteWad(IO.Path.Combine(sFolder, "a.wad"), "WALL"))
        Dim sTga As String = IO.Path.Combine(sFolder, "wall.tga")
        ' The name is matched without regard to case.
        Assert.True(gWAD.SaveTGA("Wall", sTga))

        Dim data() As Byte = IO.File.ReadAllBytes(sTga)
        ' An 18-byte header, 256 three-byte palette entries and one two-byte packet per pixel of
        ' the 16x16 texture, so 18 + 768 + 512 = 1298 bytes.
        Assert.Equal(18 + 256 * 3 + 16 * 16 * 2, data.Length)
        Assert.Equal(New Byte() {0, 1, 9, 0, 0, 0, 1, 24, 0, 0, 0, 0, 16, 0, 16, 0, 8, 0}, data.Take(18))
        For n As Integer = 0 To 255
            ' Palette entry n is checked as n \ 2, 255 - n, n; for n = 10 that is 5, 245, 10.
            Assert.Equal(New Byte() {CByte(n \ 2), CByte(255 - n), CByte(n)}, data.Skip(18 + n * 3).Take(3))
        Next
        ' Rows run bottom-up: the first packet is the WAD's last row.
        For p As Integer = 0 To 255
            ' Packet p holds 128 and the index p Mod 16 + 15 - p \ 16: p = 0 gives 15, p = 15
            ' gives 30 and p = 16 gives 14.
            Assert.Equal(New Byte() {128, CByte(p Mod 16 + 15 - p \ 16)}, data.Skip(18 + 768 + p * 2).Take(2))
        Next

        ' A 1024-wide texture is refused, as is a name not in the WAD, and neither call leaves a
        ' file.
        gWAD.AddTexture(New CTexture With {.sName = "HUGE", .iWidth = 1024, .iHeight = 16})
        Assert.False(gWAD.SaveTGA("huge", IO.Path.Combine(sFolder, "huge.tga")))
        Assert.False(gWAD.SaveTGA("missing", IO.Path.Combine(sFolder, "missing.tga")))
        Assert.False(IO.File.Exists(IO.Path.Combine(sFolder, "huge.tga")))
    End Sub

    <Fact>
    Public Sub OptionsAddAndRemoveWadsAndEngineTexturesThenWriteTheConfiguration()
        ' The leading comment line must survive the rewrite of the configuration.
        Dim sFolder As String = Start("//kept comment", Cfg, "obsoletetexture=OLD=walls/new")
        OpenMap(sFolder, SampleMap)
        Dim sWad As String = WriteWad(IO.Path.Combine(sFolder, "base.wad"), "WALL", "CRATE")
        Dim sVtex As String = IO.Path.Combine(sFolder, "vtex.exe")
        IO.File.WriteAllText(sVtex, "")
        gMaterialsrcPath = sFolder
        ' With tab 3 selected, ImageDataLabel is expected to report where CRATE is found after
        ' each WAD change.
        Main.TabControl1.SelectedIndex = 3

        Answer(Sub() Main.MenuItem5.PerformClick(),
               Sub(f)
                   Dim dlg As Options = CType(f, Options)
                   Answer(Sub() dlg.AddWADButton.PerformClick(), PickFile(sWad))
                   Assert.Equal({sWad}, dlg.WADListBox.Items.Cast(Of String))
                   Assert.Equal("CRATE (16x16) in: base.wad", Main.ImageDataLabel.Text)
                   ' Choosing the same WAD a second time is refused with a message.
                   Answer(Sub() dlg.AddWADButton.PerformClick(), PickFile(sWad), Press("OK"))
                   Assert.Equal("This WAD file is already loaded!", Seen.Last())
                   dlg.EngineTextureTextBox.Text = "HINT"
                   dlg.AddEngineTextureButton.PerformClick()
                   ' Removing index 0 leaves HINT as the only engine texture.
                   dlg.EngineTextureListBox.SelectedIndex = 0
                   dlg.RemoveEngineTextureButton.PerformClick()
                   Answer(Sub() dlg.VTEXButton.PerformClick(), PickFile(sVtex))
                   Assert.Equal(sFolder, dlg.MaterialsrcTextBox.Text)
                   dlg.OkButtonOptions.PerformClick()
               End Sub)
        Assert.Equal({"HINT"}, gEngineTextures.Cast(Of String))
        ' Lines are written back as comments first, then engine textures, WAD paths, vtex path,
        ' materialsrc path and obsolete pairs.
        Assert.Equal({"//kept comment", "enginetexture=HINT", "wadpath=" & sWad, "vtexpath=" & sVtex, "materialsrcpath=" & sFolder, "obsoletetexture=OLD=walls/new"},
                     IO.File.ReadAllLines(IO.Path.Combine(sFolder, "mapfool.cfg")))

        Answer(Sub() Main.MenuItem5.PerformClick(),
               Sub(f)
                   Dim dlg As Options = CType(f, Options)
                   ' The WAD is removed at once, and the cancel below does not bring it back.
                   dlg.RemoveWADButton.PerformClick()
                   Assert.Empty(dlg.WADListBox.Items)
                   Assert.Equal("CRATE not found in WAD files!", Main.ImageDataLabel.Text)
                   dlg.OptionsCancelButton.PerformClick()
               End Sub)
        Assert.Empty(gWAD.m_WADFullPathNames)
    End Sub

    <Fact>
    Public Sub ExportTexturesWritesEveryTextureFoundInTheWads()
        ' The map uses six textures, of which the WADs hold three.
        Dim sFolder As String = OpenSample("WALL", "DOOR", "CRATE")
        Dim sOut As String = IO.Path.Combine(sFolder, "out")
        IO.Directory.CreateDirectory(sOut)
        ' An existing wall.tga tests the overwrite box: unchecked, the file is left as it was and
        ' not counted as exported.
        IO.File.WriteAllText(IO.Path.Combine(sOut, "wall.tga"), "old")

        Dim label As String = ""
        Dim exportAll = Sub(overwrite As Boolean) Answer(Sub() Main.MenuItem10.PerformClick(),
                                   Sub(f)
                                       Dim dlg As ExportTGA = CType(f, ExportTGA)
                                       label = dlg.TopLabel.Text
                                       ' The export folder also becomes gMaterialsrcPath, as
                                       ' checked after the first run.
                                       dlg.TGAPathTextBox.Text = Win(sOut)
                                       dlg.CheckBox1.Checked = overwrite
                                       dlg.Button1.PerformClick()
                                       ' The export finishes within the click, so the bar is full
                                       ' when it returns.
                                       Assert.Equal(100, dlg.ProgressBar1.Value)
                                       dlg.Button2.PerformClick()
                                   End Sub, Press("OK"))
        exportAll(False)
        Assert.Equal("There are 3 out of a total of 6 in the .map file available for exporting.", label)
        Assert.Equal("2 of 6 successfully exported.", Seen.Last())
        Assert.Equal({"crate.tga", "door.tga", "wall.tga"}, IO.Directory.GetFiles(sOut).Select(Function(x) IO.Path.GetFileName(x)).OrderBy(Function(x) x))
        Assert.Equal("old", IO.File.ReadAllText(IO.Path.Combine(sOut, "wall.tga")))
        Assert.Equal(Win(sOut), gMaterialsrcPath)

        exportAll(True)
        Assert.Equal("3 of 6 successfully exported.", Seen.Last())
        ' With overwrite on, wall.tga is rewritten and has the same length as door.tga written
        ' alongside it.
        Assert.Equal(IO.File.ReadAllBytes(IO.Path.Combine(sOut, "door.tga")).Length, IO.File.ReadAllBytes(IO.Path.Combine(sOut, "wall.tga")).Length)
    End Sub

End Class
