' J13 action sequences, and the entity lookup it rests on.
Public Class SequenceTests

    ''' <summary>
    ''' Keys come in name, value pairs, each written as a quoted line between braces.
    ''' </summary>
    Private Shared Function Entity(ByVal ParamArray keys() As String) As String
        Dim lines As New List(Of String) From {"{"}
        For i As Integer = 0 To keys.Length - 1 Step 2
            lines.Add("""" & keys(i) & """ """ & keys(i + 1) & """")
        Next
        lines.Add("}")
        Return String.Join(vbCrLf, lines)
    End Function

    ''' <summary>
    ''' Worldspawn holds one WALL brush; the given entities follow, and the text ends with a line
    ''' break.
    ''' </summary>
    Private Shared Function MapOf(ByVal ParamArray entities() As String) As String
        Return String.Join(vbCrLf, {"{", """classname"" ""worldspawn""", Brush("WALL"), "}"}.Concat(entities)) & vbCrLf
    End Function

    ''' <summary>
    ''' mm's extra keys name targets with delays (relay 2.5, ct 0, eg 1, ss 3); ct retargets relay
    ''' to door2 before relay fires, so door1 is never reached.
    ''' </summary>
    Private Shared ReadOnly ChainMap As String = MapOf(
        Entity("classname", "trigger_once", "target", "mm"),
        Entity("classname", "multi_manager", "targetname", "mm", "origin", "0 0 0", "relay", "2.5", "ct", "0", "eg", "1", "ss", "3"),
        Entity("classname", "trigger_changetarget", "targetname", "ct", "target", "relay", "m_iszNewTarget", "door2"),
        Entity("classname", "trigger_relay", "targetname", "relay", "target", "door1", "triggerstate", "2"),
        Entity("classname", "func_door", "targetname", "door2"),
        Entity("classname", "func_door", "targetname", "door1"),
        Entity("classname", "env_global", "targetname", "eg", "globalstate", "power", "triggermode", "1"),
        Entity("classname", "multisource", "targetname", "ms", "globalstate", "power"),
        Entity("classname", "scripted_sequence", "targetname", "ss", "m_iszEntity", "sci"),
        Entity("classname", "monster_scientist", "targetname", "sci"))

    ''' <summary>Opens Analysis > Action Sequences, lets setup change the dialog, presses Go! and returns the report.</summary>
    Private Function Report(ByVal setup As Action(Of statediagram), ByVal ParamArray more() As Action(Of Form)) As String
        ' The report is copied inside the reply, because Answer returns only after the dialog has
        ' closed.
        Dim sText As String = ""
        Dim go As Action(Of Form) = Sub(f)
                                        Dim dlg As statediagram = CType(f, statediagram)
                                        setup(dlg)
                                        dlg.GoButton.PerformClick()
                                        ' Carriage returns are removed so the expected text can be
                                        ' joined with vbLf alone.
                                        sText = dlg.RichTextBox1.Text.Replace(vbCr, "")
                                        dlg.CancelButtona.PerformClick()
                                    End Sub
        ' go answers the Action Sequences dialog itself; more answers the forms that open while go
        ' runs, such as message boxes from Go!.
        Answer(Sub() Main.MenuItem17.PerformClick(), {go}.Concat(more).ToArray())
        Return sText
    End Function

    <Fact>
    Public Sub ActionSequencesFollowTheChainsAndListUnreachedNames()
        OpenMap(Start(Cfg), ChainMap)
        ' mm's targets come in delay order 0, 1, 2.5, 3, not key order; each level indents five
        ' more spaces, and names never reached are listed last.
        Assert.Equal(String.Join(vbLf, {
            "SEQUENCE #1",
            "trigger_once (no targetname) fires mm",
            "     multi_manager mm (0 0 0) fires ct after 0 seconds",
            "          trigger_changetarget ct changes the target of relay to door2",
            "     multi_manager mm (0 0 0) fires eg after 1 seconds",
            "          env_global eg turns on power",
            "               multisource ms follows power",
            "     multi_manager mm (0 0 0) fires relay after 2.5 seconds",
            "          trigger_relay relay toggles door2",
            "               func_door door2",
            "     multi_manager mm (0 0 0) fires ss after 3 seconds",
            "          scripted_sequence ss orders monster sci ",
            "               monster_scientist sci",
            "",
            "Named entities are used in these sequences:",
            "ct: 1", "door2: 1", "eg: 1", "mm: 1", "ms: 1", "relay: 1", "sci: 1", "ss: 1",
            "",
            "Unable to determine where the following named entities were used in any sequences:",
            "func_door door1", ""}), Report(Sub(d) Return))

        ' An empty target elsewhere leaves an unnamed entity that fires something a start, and
        ' empty or non-numeric multi_manager delays are read as 0.
        OpenMap(Start(Cfg), MapOf(Entity("classname", "info_target", "target", ""),
                                  Entity("classname", "func_button", "target", "mm2"),
                                  Entity("classname", "multi_manager", "targetname", "mm2", "a", "", "b", "x", "c", "0")))
        Dim sText As String = Report(Sub(d) Return)
        ' mm2 has no origin, hence the empty brackets; the delay text is printed as written, while
        ' a, b and c all sort as 0 and keep key order.
        Assert.Contains("func_button (no targetname) fires mm2" & vbLf & "     multi_manager mm2 () fires a after  seconds" & vbLf, sText)
        Assert.Contains("fires b after x seconds" & vbLf & "     multi_manager mm2 () fires c after 0 seconds", sText)
    End Sub

    <Fact>
    Public Sub RecursionLimitCommaIndentCopyAndCancel()
        Dim chain As New List(Of String) From {Entity("classname", "trigger_once", "target", "r1")}
        ' Relays r1 to r22 form a chain 22 deep; the last one's target is empty.
        For i As Integer = 1 To 22
            chain.Add(Entity("classname", "trigger_relay", "targetname", "r" & i, "target", If(i < 22, "r" & (i + 1), "")))
        Next
        OpenMap(Start(Cfg), MapOf(chain.ToArray()))
        ' At the default limit the chain is too deep, so Seen gets the dialog title, then the
        ' abort message answered by OK.
        Report(Sub(d) Return, Press("OK"))
        Assert.Equal({"Action Sequences", "Operation aborted - exceeded recursion limit."}, Seen)

        Dim copied As String = ""
        Dim sText As String = Report(Sub(d)
                                         ' A limit of 30 lets all 22 levels through, and CheckBox1
                                         ' indents with commas, so r22 at depth 22 has 22 commas.
                                         d.NumericUpDown1.Value = 30
                                         d.CheckBox1.Checked = True
                                         ' Added after the dialog's own handlers, this one runs
                                         ' once the report is built, so Copy copies the whole
                                         ' report as RTF.
                                         AddHandler d.GoButton.Click, Sub()
                                                                          d.CopyButton.PerformClick()
                                                                          copied = Clipboard.GetText(TextDataFormat.Rtf)
                                                                      End Sub
                                     End Sub)
        Assert.Contains(vbLf & ",,,,,,,,,,,,,,,,,,,,,,trigger_relay r22" & vbLf, sText)
        Assert.StartsWith("{\rtf", copied)
        Assert.Contains("SEQUENCE #1", copied)
        Assert.Contains("r22", copied)

        ' Cancel on the Please Hold window stops the run.
        Dim timer As New Timer With {.Interval = 1}
        ' Every millisecond tick presses Cancel on any visible Please Hold window.
        AddHandler timer.Tick, Sub()
                                   For Each hold In Application.OpenForms.OfType(Of PleaseHold)()
                                       If hold.Visible Then hold.CancelButtonTex.PerformClick()
                                   Next
                               End Sub
        For i As Integer = 1 To 400
            ' 400 more starts, each leading into the 22-deep chain, make the run long enough for
            ' the timer to catch the Please Hold window.
            chain.Add(Entity("classname", "trigger_once", "target", "r1"))
        Next
        OpenMap(Start(Cfg), MapOf(chain.ToArray()))
        timer.Start()
        ' The raised limit rules out the recursion abort, so the last message seen is the
        ' cancellation, answered by OK.
        Report(Sub(d) d.NumericUpDown1.Value = 30, Press("OK"))
        timer.Stop()
        Assert.Equal("Operation Cancelled!", Seen.Last())
    End Sub

    <Fact>
    Public Sub EntitiesAreFoundByExactTargetname()
        OpenMap(Start(Cfg), SampleMap)
        ' An empty name and a name differing only in case both give Nothing.
        Assert.Null(Base.GetAllEntitiesByName(""))
        Assert.Null(Base.GetAllEntitiesByName("Door1"))
        Assert.Equal("func_door", CType(Base.GetAllEntitiesByName("door1").Cast(Of CMapEntity).Single(), CMapEntity).GetClassName())
        ' Is2N is expected True for 2 and 1024 and False for 0, 1, 2048 and 20.
        Assert.Equal({False, False, True, True, False, False}, {0, 1, 2, 1024, 2048, 20}.Select(Function(n) Base.Is2N(n)))
    End Sub

End Class
