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

End Class
