''' <summary>
''' Checks start-up from the configuration lines in the working folder: which lines reach the global
''' lists and paths, which are dropped, what is written back, and that a failed read shows one
''' message and falls back to the built-in engine textures.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub StartReadsTheConfigurationOfTheWorkingFolder()
        Dim sFolder As String = NewFolder()
        Dim sWad As String = WriteWad(IO.Path.Combine(sFolder, "base.wad"), "WALL")
        Start("//my settings", "enginetexture=CLIP", "enginetexture=SKY", "wadpath=" & sWad)

        Assert.Empty(Seen)
        Assert.Equal({"CLIP", "SKY"}, gEngineTextures.Cast(Of String)())
        Assert.Equal({sWad}, gWAD.m_WADFullPathNames.Cast(Of String)())
        Assert.Equal({"//my settings"}, gConfigFileHeader.Cast(Of String)())
        Assert.Equal({"&File", "&Tools", "&Analysis", "&Help"}, Main.MainMenu1.MenuItems.Cast(Of MenuItem).Select(Function(m) m.Text))
        Assert.Equal(4, Main.TabControl1.TabPages.Count)
    End Sub

    <Fact>
    Public Sub ConfigurationStopsAtABlankLineBlanksMissingPathsAndFallsBackToDefaults()
        Dim sExisting As String = NewFolder()
        ' Only the first pair for OLD is kept, the missing vtex path becomes empty, and the blank
        ' line ends reading, so LATE is never added.
        Dim sFolder As String = Start("obsoletetexture=OLD=walls/new", "obsoletetexture=OLD=other", "vtexpath=/nowhere/vtex.exe", "materialsrcpath=" & sExisting, "", "enginetexture=LATE")
        Assert.Empty(Seen)
        Assert.Equal("walls/new", gObsoleteTextures("OLD"))
        Assert.Equal("", gVTEXPath)
        Assert.Equal(sExisting, gMaterialsrcPath)
        Assert.Empty(gEngineTextures)
        Base.SaveConfiguration()
        ' Empty settings write no line, so only the kept folder and the pair come back.
        Assert.Equal({"materialsrcpath=" & sExisting, "obsoletetexture=OLD=walls/new"}, IO.File.ReadAllLines(IO.Path.Combine(sFolder, "mapfool.cfg")))

        ' Calling Start with no lines leads to the read error and the five default engine
        ' textures.
        Start()
        Assert.Equal({"Error trying to read configuration - using default settings."}, Seen)
        Assert.Equal({"AAATRIGGER", "CLIP", "SKY", "NULL", "HINT"}, gEngineTextures.Cast(Of String)())
    End Sub

End Class
