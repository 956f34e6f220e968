''' <summary>
''' Builds a formatted text report, in RichTextBox1, of how the entities in
''' MAMainform.gHashMapEntities fire one another. GoButton_Click chooses the starting entities and,
''' for each one, calls AuditEntity. AuditEntity looks entities up by name and passes each to
''' DiagramEntity, which prints a line and calls AuditEntity again one indent level deeper for
''' whatever that entity fires. The recursion runs until the names run out or the NumericUpDown1
''' depth limit throws CancelException. m_EntityIndices and TargetSubstitutes are reset for each
''' sequence, while usedEntityIndexes and SequenceArray last for the whole run and feed the two
''' summaries printed at the end. The ADD helpers append text in one style, and CopyButton copies
''' the finished report.
''' </summary>
Public Class statediagram
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Indices of every entity diagrammed in the current sequence. It is emptied before each
    ''' sequence and copied into a CWhereUsed when the sequence ends. DiagramEntity checks it, so an
    ''' entity met twice is printed again but its targets are followed only once, which stops loops.
    ''' </summary>
    Private m_EntityIndices As New ArrayList
    ''' <summary>
    ''' Every entity index that started a sequence or appeared inside one during this run. Named
    ''' entities missing from it are listed as unaccounted for at the end of the report.
    ''' </summary>
    Dim usedEntityIndexes As New ArrayList
    ''' <summary>
    ''' One CWhereUsed per sequence, in the order the sequences were built. The summary of which
    ''' sequences use each name reads it.
    ''' </summary>
    Dim SequenceArray As New ArrayList
    ''' <summary>
    ''' Maps a targetname to the new target a trigger_changetarget gave it, so entities diagrammed
    ''' later in the same sequence show the changed target. It is cleared for each sequence.
    ''' </summary>
    Dim TargetSubstitutes As New Hashtable


    ''' <summary>
    ''' Runs the whole report: collect every referenced name, choose the starting entities, diagram
    ''' one sequence per start, then print a name-to-sequences summary and the named entities never
    ''' reached. A CancelException, from the Stop flag or the depth limit, ends the run early, keeps
    ''' the text already written and restores the form.
    ''' </summary>
    Private Sub GoButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GoButton.Click
        Me.Enabled = False
        Dim pulledIndexes As New ArrayList
        Dim sOrigin, sClassName, sGlobalName As String
        Dim sKey, names As String
        Dim sDelay As String
        Dim entity As New CMapEntity
        Dim targets As String
        Dim sMaster As String
        RichTextBox1.Clear()
        usedEntityIndexes.Clear()
        SequenceArray.Clear()
        Dim iSequence As Integer
        Dim mTargetNames As New ArrayList
        Dim classChecks As New ArrayList
        Dim iIndex As Integer
        Dim sData As String


        Dim whereused As CWhereUsed

        Dim ndx As Integer


        'This code Greys out the form while we work on .. 
        Dim mycancel As New CancelException("Operation Cancelled!")
        Dim mypleasehold As New PleaseHold
        ' The stop flag is read through the PleaseHold type rather than the instance, so it must
        ' be reset before the dialog shows; a True left over from an earlier run would cancel the
        ' first sequence.
        PleaseHold.bStop = False

        mypleasehold.Show()

        Try
            ' Load classChecks with Classes that lead to potential sequences
            ' Load mTargetNames with everything targeted by something.
            classChecks.Add("trigger_once")
            classChecks.Add("trigger_multiple")
            classChecks.Add("trigger_auto")
            classChecks.Add("env_beam")
            classChecks.Add("env_laser")
            classChecks.Add("trigger_hurt")

            mypleasehold.Label1.Text = "Finding all targets"

            ' Load All the target names
            For Each entity In MAMainform.gHashMapEntities.Values
                ' Properties are walked by index because a multi_manager stores the names it fires
                ' as keys, which a lookup by a fixed property name cannot find.
                For iIndex = 0 To entity.PropertyCount - 1
                    entity.GetPropertyByIndex(iIndex, sKey, sData)
                    Select Case sKey
                        'targets #1

                        Case "target", "killtarget", "TriggerTarget", "changetarget", "firetarget", "m_iszNewTarget", "m_iszAltTarget"
                            ' mTargetNames holds every name any entity refers to; the empty name
                            ' is dropped after this loop.
                            If mTargetNames.Contains(sData) = False Then mTargetNames.Add(sData)
                        'target #2
                        Case "message"
                            ' For these classes the message is text or a sound, not a name. The
                            ' same class list appears in TargetsSomething and in the message cases
                            ' of DiagramEntity.
                            Select Case entity.GetClassName
                                Case "ambient_generic", "speaker", "func_rotating", "trigger_once", "game_text"
                                Case Else
                                    If mTargetNames.Contains(sData) = False Then mTargetNames.Add(sData)
                            End Select

                        'target #3
                        Case Else
                            ' A multi_manager's own keys are the names it fires, so every key
                            ' other than origin and targetname is recorded as targeted.
                            If entity.GetClassName = "multi_manager" Then
                                If sKey <> "origin" And sKey <> "targetname" Then
                                    If mTargetNames.Contains(sKey) = False Then mTargetNames.Add(sKey)
                                End If
                            End If

                    End Select

                Next
            Next

            ' An empty value names no entity, so unnamed entities do not count as targeted.
            mTargetNames.Remove("")
            'So now mTargetNames is an array of targetnames, killtargetnames, etc... 

            ' So go thru every entity
            ' and if it is an entrypoint class (trigger_*, etc..) that targets something
            ' or targets something without being targeted itself - add it

            For Each entity In MAMainform.gHashMapEntities.Values

                sClassName = entity.GetClassName

                ' There are two rules for a start. A class from classChecks, or any class whose
                ' name contains "monster" (case-sensitive), is pulled whenever it has a target,
                ' killtarget or TriggerTarget, even if something else targets it. Any other entity
                ' is pulled only if it targets something and no property anywhere names its
                ' targetname. An entity with no targetname qualifies, because the empty name was
                ' removed above.
                If (classChecks.Contains(sClassName) Or (sClassName.IndexOf("monster") <> -1)) And (entity.GetPropertyValue("target") <> "" Or entity.GetPropertyValue("killtarget") <> "" Or entity.GetPropertyValue("TriggerTarget") <> "") Then 'this entitity is self indicting!
                    pulledIndexes.Add(entity.m_iIndex)
                Else
                    ' is there anything targeted ? 
                    ' and is this thing targeted? 
                    If TargetsSomething(entity) And mTargetNames.Contains(entity.GetPropertyValue("targetname")) = False Then
                        'If we're the first thing that targets something - make us a starting point
                        pulledIndexes.Add(entity.m_iIndex)
                    End If
                End If
            Next


            'So at this point - we should have a list of all the entities and monsters

            iSequence = 1
            Dim sAction, sKillTarget, sTarget As String

            ' Each start becomes one sequence, numbered from 1 in the order pulledIndexes was
            ' filled, which follows the order gHashMapEntities.Values yields.
            For Each ndx In pulledIndexes
                mypleasehold.Label1.Text = "Building Sequence # " & iSequence
                ' DoEvents lets the PleaseHold dialog process input so bStop can change; the check
                ' right after turns a stop into CancelException.
                Application.DoEvents()
                If PleaseHold.bStop Then Throw mycancel

                ' Both per-sequence collections are reset so that visited entities and target
                ' changes from one sequence do not carry into the next.
                m_EntityIndices.Clear()
                TargetSubstitutes.Clear()

                'Add sEntityName to the List of monster that have been used.
                usedEntityIndexes.Add(ndx)
                entity = CType(MAMainform.gHashMapEntities(ndx), CMapEntity)
                ADDUNDERLINE("SEQUENCE #" + iSequence.ToString, True)

                'This is the PIVOT entity of the sequence - show all its info...

                sTarget = entity.GetPropertyValue("target")
                sMaster = entity.GetPropertyValue("master")
                sDelay = entity.GetPropertyValue("delay")
                names = entity.GetPropertyValue("targetname")
                targets = entity.GetPropertyValue("TriggerTarget")
                sKillTarget = entity.GetPropertyValue("killtarget")
                sOrigin = entity.GetPropertyValue("origin")
                sGlobalName = entity.GetPropertyValue("globalname")

                ' Recording the start first means a chain that loops back to it prints it again
                ' but does not follow its targets a second time.
                If m_EntityIndices.Contains(entity.m_iIndex) = False Then m_EntityIndices.Add(entity.m_iIndex)

                Me.ADDITALIC(entity.GetClassName + " ")

                If names <> "" Then
                    ADDBOLD(names)
                Else
                    Me.ADD("(no targetname)")
                End If

                If sGlobalName <> "" Then
                    ADD(" (globalname ")
                    ADDBOLD(sGlobalName)
                    ADD(") ")
                End If
                If sOrigin <> "" Then
                    ADD(" (" + sOrigin + ")")
                End If
                If sMaster <> "" Then
                    ADD(" if enabled by ")
                    ADDITALIC("multisource")
                    ADD(" ")
                    ADDBOLD(sMaster)
                End If
                If sTarget <> "" Then
                    ADD(" fires ")
                    ADDBOLD(sTarget)
                End If
                If targets <> "" Then
                    ADD(" fires ")
                    ADDBOLD(targets)
                End If
                If sKillTarget <> "" Then
                    ADD(" kills ")
                    ADDBOLD(sKillTarget)
                End If
                If sDelay <> "" Then
                    ADD(" after " + sDelay + " seconds")
                End If
                ' Ends the header line for the start entity.
                ADD("", True)
                'Audit entity prints out info for the targets, etc of the entity..
                AuditEntity(sTarget, 1)
                ' Only target and TriggerTarget are followed from the start; the killtarget is
                ' printed but its entity is not diagrammed.
                AuditEntity(targets, 1)

                Me.ADD("", True)

                ' CWhereUsed.add copies the indices item by item, so clearing m_EntityIndices for
                ' the next start leaves this sequence's record intact.
                Dim mywhereused As New CWhereUsed
                mywhereused.iSequence = iSequence
                mywhereused.add(m_EntityIndices)

                SequenceArray.Add(mywhereused)

                iSequence += 1

            Next
            ' statearray is a SortedList keyed by targetname, so the summary prints names in
            ' sorted order. Each value is a comma-separated list of sequence numbers.
            Dim statearray As New SortedList, anothername As String

            mypleasehold.Label1.Text = "Summarizing Entity Usage"
            For ndx = 0 To SequenceArray.Count - 1
                'through each of the sequences
                Application.DoEvents()
                If PleaseHold.bStop Then Throw mycancel

                whereused = CType(SequenceArray(ndx), CWhereUsed)

                For Each iIndex In whereused.mEntityIndex
                    'through each entity in the sequence

                    entity = CType(MAMainform.gHashMapEntities(iIndex), CMapEntity)
                    sKey = entity.GetPropertyValue("targetname")
                    ' An entity seen in sequences 1 and 3 ends up with the value "1, 3"; the first
                    ' sequence stores the bare number and later ones append ", n".
                    If statearray.ContainsKey(sKey) Then

                        ' Worked case: with "1, 12" stored and sequence 2, the search for ", 2,"
                        ' in ", 1, 12," fails, so ", 2" is appended to give "1, 12, 2". A plain
                        ' search for "2" would have matched 12.
                        sAction = ", " + CStr(whereused.iSequence)

                        ' The list is wrapped in ", " and "," so whole numbers are compared,
                        ' the first one included.
                        If (", " & statearray(sKey) & ",").IndexOf(sAction & ",") = -1 Then
                            statearray(sKey) &= sAction
                        End If

                    Else
                        ' Unnamed entities are left out of the summary.
                        If sKey <> "" Then
                            statearray.Add(sKey, CStr(whereused.iSequence))
                        End If

                    End If

                Next

            Next

            'At this point StateArray is a list of named citizens names and which sequence(s) their
            ' name appears in..

            Me.ADDUNDERLINE("Named entities are used in these sequences:", True)

            For Each anothername In statearray.Keys
                ADDBOLD(anothername)
                ADD(": ")
                ADD(statearray(anothername), True)
            Next

            ADD("", True)
            Me.ADDUNDERLINE("Unable to determine where the following named entities were used in any sequences:", True)
            ' Lists every named entity never reached as a start or inside any sequence, with its
            ' origin when one is set.
            For Each entity In MAMainform.gHashMapEntities.Values

                Application.DoEvents()
                If PleaseHold.bStop Then Throw mycancel

                If usedEntityIndexes.Contains(entity.m_iIndex) = False And entity.GetPropertyValue("targetname") <> "" Then
                    sOrigin = entity.GetPropertyValue("origin")
                    Me.ADDITALIC(entity.GetClassName + " ")
                    ADDBOLD(entity.GetPropertyValue("targetname"))
                    If sOrigin <> "" Then
                        ADD(" (" + sOrigin + ")", True)
                    Else
                        ADD("", True)
                    End If
                End If
            Next

        Catch exc As CancelException
            ' Exit Sub skips the cleanup after End Try, so the dialog is closed and the form
            ' re-enabled here.
            mypleasehold.Close()
            MsgBox(exc.Message)
            Me.Enabled = True
            Exit Sub

        End Try
        Me.Enabled = True
        mypleasehold.Close()
    End Sub

    'This sub will do a lot of recursion - for every class that could possibly begin a sequence
    Private Sub DiagramEntity(ByVal entity As CMapEntity, ByVal iIndentLevel As Integer)
        Dim names, targets, sMaster, sClassName As String
        Dim sKey As String
        Dim sData As String
        Dim sOrigin, sGlobalName As String
        Dim sKillTarget As String
        Dim AlreadyThere As Boolean = False

        Dim iIndex As Integer

        names = entity.GetPropertyValue("targetname")
        sOrigin = entity.GetPropertyValue("origin")
        sClassName = entity.GetClassName
        sMaster = entity.GetPropertyValue("master")
        targets = entity.GetPropertyValue("target")
        ' sKey holds spawnflags here for the env_global test; the multi_manager branch reuses sKey
        ' for property names.
        sKey = entity.GetPropertyValue("spawnflags")
        sKillTarget = entity.GetPropertyValue("killtarget")
        sGlobalName = entity.GetPropertyValue("globalname")

        ' A trigger_changetarget diagrammed earlier in this sequence may have redirected this
        ' name. For example, a changetarget with target relay1 and m_iszNewTarget lamp2 makes
        ' relay1 appear to fire lamp2.
        If TargetSubstitutes.ContainsKey(names) Then
            targets = TargetSubstitutes(names)
        End If

        ' AlreadyThere marks a repeat visit within this sequence; the entity is still printed, but
        ' no branch follows its targets again.
        If m_EntityIndices.Contains(entity.m_iIndex) = False Then
            m_EntityIndices.Add(entity.m_iIndex)
        Else
            AlreadyThere = True
        End If


        'Ok since I am earlier flagging the trigger_auto/ monsters that
        ' are either activated by other sequences, we are going to kind of skip 
        ' this entity as a name - but track which sequence it gets activated in.


        If usedEntityIndexes.Contains(entity.m_iIndex) = False Then
            usedEntityIndexes.Add(entity.m_iIndex)
        End If

        Select Case sClassName
            Case "multi_manager"
                'multimanager breaks out into its own section
                'multi_manager diagrams->

                Dim arKeys As New ArrayList
                Dim arValues As New ArrayList, bSortDone As Boolean, sTempName, sTempValue As String

                ' Every key except the fixed ones is treated as a fired name, and its value as
                ' that name's delay in seconds.
                For iIndex = 0 To entity.PropertyCount - 1
                    entity.GetPropertyByIndex(iIndex, sKey, sData)
                    If sKey <> "origin" And sKey <> "classname" And sKey <> "targetname" And sKey <> "master" And sKey <> "spawnflags" Then
                        arKeys.Add(sKey)
                        arValues.Add(sData)
                    End If

                Next

                'Ok so here, we want to sort so that the ones with lower delay come first..
                bSortDone = False
                ' Passes repeat until one makes no swap. Equal delays keep their property order,
                ' because only a strictly greater value swaps.
                Do
                    bSortDone = True
                    For iIndex = 0 To arValues.Count - 2
                        ' The bubble sort orders the fired names by delay, lowest first; Val reads
                        ' an empty or non-numeric value as 0. For example, {b:"2.5", a:"0"}
                        ' becomes a then b.
                        If Val(arValues(iIndex)) > Val(arValues(iIndex + 1)) Then
                            bSortDone = False
                            sTempValue = CStr(arValues(iIndex))
                            sTempName = CStr(arKeys(iIndex))
                            arValues(iIndex) = arValues(iIndex + 1)
                            arKeys(iIndex) = arKeys(iIndex + 1)
                            arValues(iIndex + 1) = sTempValue
                            arKeys(iIndex + 1) = sTempName

                        End If
                    Next
                Loop Until bSortDone

                'OK at this point, we have 2 arrays - akeys and values - sorted
                'by the value of their "delay" entry.
                For iIndex = 0 To arValues.Count - 1
                    ' Each fired name gets its own line, which repeats the manager's name, origin
                    ' and master together with that name's delay.
                    sKey = CStr(arKeys(iIndex))
                    sData = CStr(arValues(iIndex))

                    ADD(indent(iIndentLevel))
                    ADDITALIC("multi_manager ")
                    ADDBOLD(names)
                    ADD(" (" + sOrigin + ")")
                    If sMaster <> "" Then
                        ADD(" if enabled by ")
                        ADDITALIC("multisource")
                        ADD(" ")
                        ADDBOLD(sMaster)
                    End If
                    ADD(" fires ")
                    ADDBOLD(sKey)
                    ADD(" after " + sData + " seconds", True)

                    ' Names are followed only on the first visit, so a multi_manager reached twice
                    ' lists its names without expanding them again.
                    If AlreadyThere = False Then AuditEntity(sKey, iIndentLevel + 1)

                Next

            Case "env_global"
                'NOT in GAME DLL source !!!
                Dim globalstate, triggermode, triggerstate As String
                globalstate = entity.GetPropertyValue("globalstate")
                triggermode = entity.GetPropertyValue("triggermode")
                triggerstate = entity.GetPropertyValue("triggerstate")

                ADD(indent(iIndentLevel))
                ADDITALIC("env_global ")
                ADDBOLD(names)
                If sOrigin <> "" Then
                    ADD(" (" + sOrigin + ")")
                End If

                'TRIGGER MODE
                Select Case triggermode
                    ' An empty triggermode is shown as a toggle; a value not listed here prints no
                    ' action, only the name.
                    Case "0" 'SF_GLOBAL_SET_OFF
                        ADD(" turns off ")
                        ADDBOLD(globalstate)
                    Case "1" 'SF_GLOBAL_SET_ON 
                        ADD(" turns on ")
                        ADDBOLD(globalstate)
                    Case "2" 'SF_GLOBAL_SET_DEAD 
                        ADD(" dead?? ")
                        ADDBOLD(globalstate)

                    Case "", "4"  'SF_GLOBAL_TOGGLE 
                        ADD(" toggles ")
                        ADDBOLD(globalstate)

                End Select

                'IF THIS ITEM HAS CUSTOMIZED INITIAL STATE
                If sKey = "1" Then  'SF_GLOBAL_SET

                    ' The initial state is printed only when spawnflags reads exactly "1" and
                    ' triggerstate is 0, 1 or 2.
                    Select Case triggerstate
                        'STATES
                        Case "0" 'OFF
                            ADD(" sets initial state to OFF ")

                        Case "1" ' ON 
                            ADD(" sets initial state to ON ")

                        Case "2" ' DEAD  
                            ADD(" sets initial state to DEAD ")
                    End Select

                End If

                ADD("", True)
                ' Instead of looking up a name, this follows the global state to every multisource
                ' that reads it.
                If AlreadyThere = False Then AuditGlobal(globalstate, iIndentLevel + 1)

            Case "trigger_relay"
                Dim delay, triggermode As String
                delay = entity.GetPropertyValue("delay")
                ' The relay's mode comes from the triggerstate property. Mode "4" is printed as a
                ' kill, and the check at the end of this case then skips following its target.
                triggermode = entity.GetPropertyValue("triggerstate")

                ADD(indent(iIndentLevel))
                ADDITALIC("trigger_relay ")
                ADDBOLD(names)
                If sOrigin <> "" Then
                    ADD(" (" + sOrigin + ")")
                End If

                If sMaster <> "" Then
                    ADD(" if enabled by ")
                    ADDITALIC("multisource")
                    ADD(" ")
                    ADDBOLD(sMaster)
                End If

                Select Case triggermode

                    Case "0" 'relay OFF
                        ADD(" turns off ")
                        ADDBOLD(targets)

                    Case "1" 'relay ON
                        ADD(" turns on ")
                        ADDBOLD(targets)

                    Case "2" 'TOGGLE
                        ADD(" toggles ")
                        ADDBOLD(targets)

                    Case "4" 'relay kill me
                        ADD(" kills ")
                        ADDBOLD(targets)

                End Select

                If sKillTarget <> "" Then
                    ADD(" kills ")
                    ADDBOLD(sKillTarget)
                End If
                If delay <> "" Then
                    ADD(" after " + delay + " seconds")
                End If

                ADD("", True)
                If AlreadyThere = False And triggermode <> "4" Then AuditEntity(targets, iIndentLevel + 1)


            Case "scripted_sequence" 'only this one diagrams kill_target = "pointclass" 
                Dim ForceMovingActorName, DelayBeforeSequences As String
                ' m_iszEntity names the monster the sequence orders. That monster is diagrammed as
                ' well as the target.
                ForceMovingActorName = entity.GetPropertyValue("m_iszEntity")
                DelayBeforeSequences = entity.GetPropertyValue("delay")

                ADD(indent(iIndentLevel))
                ADDITALIC("scripted_sequence ")
                ADDBOLD(names)
                If sOrigin <> "" Then
                    ADD(" (" + sOrigin + ")")
                End If
                If ForceMovingActorName <> "" Then
                    ADD(" orders monster ")
                    ADDBOLD(ForceMovingActorName)
                    ADD(" ")
                End If

                If targets <> "" Then
                    ADD(" fires ")
                    ADDBOLD(targets)
                End If

                If sKillTarget <> "" Then
                    ADD(" kills ")
                    ADDBOLD(sKillTarget)
                End If

                If DelayBeforeSequences <> "" Then
                    ADD(" after " + DelayBeforeSequences + " seconds")
                End If

                ADD("", True)

                If AlreadyThere = False Then
                    AuditEntity(ForceMovingActorName, iIndentLevel + 1)
                    AuditEntity(targets, iIndentLevel + 1)
                End If

            Case "trigger_changetarget"

                Dim changeFinishedDelay, NewTargetName As String
                changeFinishedDelay = entity.GetPropertyValue("delay")
                NewTargetName = entity.GetPropertyValue("m_iszNewTarget")

                ' The latest changetarget for a name wins. An existing entry is removed first,
                ' because Hashtable.Add throws on a duplicate key.
                If Not TargetSubstitutes.ContainsKey(targets) Then
                    TargetSubstitutes.Add(targets, NewTargetName)
                Else
                    TargetSubstitutes.Remove(targets)
                    TargetSubstitutes.Add(targets, NewTargetName)
                End If

                ' Nothing is followed from a trigger_changetarget; its effect shows only through
                ' TargetSubstitutes, on entities met afterwards in this sequence.
                ADD(indent(iIndentLevel))
                ADDITALIC(entity.GetClassName + " ")
                ADDBOLD(names)
                If sOrigin <> "" Then
                    ADD(" (" + sOrigin + ")")
                End If

                If targets <> "" Then
                    ADD(" changes the target of ")
                    ADDBOLD(targets)
                End If
                If NewTargetName <> "" Then
                    ADD(" to ")
                    ADDBOLD(NewTargetName)
                End If

                If sKillTarget <> "" Then
                    ADD(" kills ")
                    ADDBOLD(sKillTarget)
                End If

                If changeFinishedDelay <> "" Then
                    ADD(" after " + changeFinishedDelay + " seconds")
                End If

                ADD("", True)

            ' A multisource is printed with the global state it follows, and nothing is recursed
            ' from it.
            Case "multisource"
                Dim globalstate As String
                globalstate = entity.GetPropertyValue("globalstate")

                ADD(indent(iIndentLevel))
                ADDITALIC("multisource ")
                ADDBOLD(names)
                If sOrigin <> "" Then
                    ADD(" (" + sOrigin + ")")
                End If
                If globalstate <> "" Then
                    ADD(" follows ")
                    ADDBOLD(globalstate)
                End If
                ADD("", True)

            Case Else ' all other entities
                ' This branch covers target, firetarget and message. A message either prints as
                ' text or sound, or is treated as a name to fire.
                Dim singledelay, singletarget, singlemessage As String
                Dim swdelay As Integer

                singledelay = entity.GetPropertyValue("delay")
                singletarget = entity.GetPropertyValue("firetarget")
                singlemessage = entity.GetPropertyValue("message")

                If sClassName = "path_corner" Then swdelay = 2

                ADD(indent(iIndentLevel))
                ADDITALIC(entity.GetClassName + " ")
                ADDBOLD(names)
                If sGlobalName <> "" Then
                    ADD(" (globalname ")
                    ADDBOLD(sGlobalName)
                    ADD(") ")
                End If
                If sOrigin <> "" Then
                    ADD(" (" + sOrigin + ")")
                End If
                If sMaster <> "" Then
                    ADD(" if enabled by ")
                    ADDITALIC("multisource")
                    ADD(" ")
                    ADDBOLD(sMaster)
                End If

                If targets <> "" Then
                    ADD(" fires ")
                    ADDBOLD(targets)
                End If

                If singletarget <> "" Then
                    ADD(" fires ")
                    ADDBOLD(singletarget)
                End If

                ' Clearing singlemessage in the text and sound cases keeps it out of the
                ' AuditEntity call at the end, so only a message printed as "fires" is followed.
                If singlemessage <> "" Then
                    Select Case sClassName

                        'This case is for func_rotating orginal class name entries that show as actions

                        Case "func_rotating"
                            ' The message is its sound, so it is not followed as a target below.
                            singlemessage = ""

                        Case "ambient_generic"
                            'plays a wav
                            ADD(" plays WAV ")
                            ADDBOLD(singlemessage)
                            singlemessage = ""

                        Case "speaker", "func_rotating", "trigger_once", "game_text"
                            'plays a sound or speaks a line or sentence
                            ADD(" displays/speaks message ")
                            ADDBOLD(singlemessage)
                            singlemessage = ""

                        Case Else
                            ' monster - works thru playsentence
                            ADD(" fires ")
                            ADDBOLD(singlemessage)

                    End Select

                End If

                If sKillTarget <> "" Then
                    ADD(" kills ")
                    ADDBOLD(sKillTarget)
                End If

                If singledelay <> "" Then
                    ADD(" after " + singledelay + " seconds")
                End If
                ADD("", True)

                ' All three names are passed even when empty. AuditEntity checks the depth limit
                ' before it returns on an empty name.
                If AlreadyThere = False Then
                    AuditEntity(targets, iIndentLevel + 1)
                    AuditEntity(singlemessage, iIndentLevel + 1)
                    AuditEntity(singletarget, iIndentLevel + 1)
                End If
        End Select


    End Sub

    ''' <summary>
    ''' Returns True as soon as a listed target-style property has a value, or a message has one on
    ''' a class whose message is not text or sound. It returns False when no property qualifies,
    ''' including for an entity with no properties. Only the property names listed here are checked.
    ''' </summary>
    Private Function TargetsSomething(ByVal entity As CMapEntity) As Boolean
        Dim iIndex As Integer
        Dim sKey As String = "", sData As String = ""
        For iIndex = 0 To entity.PropertyCount - 1
            entity.GetPropertyByIndex(iIndex, sKey, sData)
            Select Case sKey

                'targets #1

                Case "target", "killtarget", "TriggerTarget", "changetarget", "firetarget", "m_iszNewTarget", "m_iszAltTarget"
                    If sData <> "" Then Return True

                Case "message"
                    ' On these classes the message is text or a sound, so it is skipped and the
                    ' properties after it are still checked.
                    Select Case entity.GetClassName
                        'target #2
                        Case "ambient_generic", "speaker", "func_rotating", "trigger_once", "game_text"
                            Continue For
                        Case Else
                            If sData <> "" Then Return True
                    End Select

            End Select
        Next

        Return False
    End Function

    ''' <summary>
    ''' Appends text in the current selection font; bReturn adds a CRLF to end the line.
    ''' </summary>
    Private Sub ADD(ByVal sString As String, Optional ByVal bReturn As Boolean = False)
        If bReturn Then
            RichTextBox1.AppendText(sString + vbCrLf)
        Else
            RichTextBox1.AppendText(sString)
        End If
    End Sub

    ''' <summary>
    ''' Builds the prefix for a line at depth iLevel: one comma per level when CheckBox1 is ticked,
    ''' otherwise five spaces per level. Level 2 gives ",," or ten spaces. The result collects in
    ''' the function's own name, which starts as Nothing and is treated as empty by string
    ''' concatenation.
    ''' </summary>
    Private Function indent(ByVal iLevel As Integer) As String
        Dim ndx As Integer

        For ndx = 1 To iLevel
            If CheckBox1.Checked Then
                indent += ","
            Else
                indent += "     "
            End If
        Next

    End Function

    ''' <summary>
    ''' Appended text takes the selection font. The font is switched to bold in the current family
    ''' and size, the text is added, and the font is set back to regular, so after the call the
    ''' style is regular whatever it was before.
    ''' </summary>
    Private Sub ADDBOLD(ByVal sString As String)
        Dim bTemp As Font
        bTemp = RichTextBox1.SelectionFont
        RichTextBox1.SelectionFont = New System.Drawing.Font(bTemp.FontFamily, bTemp.Size, FontStyle.Bold)
        RichTextBox1.AppendText(sString)
        RichTextBox1.SelectionFont = New System.Drawing.Font(bTemp.FontFamily, bTemp.Size, FontStyle.Regular)

    End Sub

    ''' <summary>
    ''' Same pattern as ADDBOLD, but italic; the style is left regular afterwards.
    ''' </summary>
    Private Sub ADDITALIC(ByVal sString As String)
        Dim bTemp As Font
        bTemp = RichTextBox1.SelectionFont
        RichTextBox1.SelectionFont = New System.Drawing.Font(bTemp.FontFamily, bTemp.Size, FontStyle.Italic)
        RichTextBox1.AppendText(sString)
        RichTextBox1.SelectionFont = New System.Drawing.Font(bTemp.FontFamily, bTemp.Size, FontStyle.Regular)

    End Sub

    ''' <summary>
    ''' Same pattern as ADDBOLD, but underlined, with an optional CRLF written inside the underlined
    ''' run.
    ''' </summary>
    Private Sub ADDUNDERLINE(ByVal sString As String, Optional ByVal bReturn As Boolean = False)
        Dim bTemp As Font
        bTemp = RichTextBox1.SelectionFont
        RichTextBox1.SelectionFont = New System.Drawing.Font(bTemp.FontFamily, bTemp.Size, FontStyle.Underline)
        If bReturn Then
            RichTextBox1.AppendText(sString + vbCrLf)
        Else
            RichTextBox1.AppendText(sString)
        End If
        RichTextBox1.SelectionFont = New System.Drawing.Font(bTemp.FontFamily, bTemp.Size, FontStyle.Regular)

    End Sub

    ''' <summary>
    ''' Diagrams every entity that carries the given name, one recursion level deeper. The depth
    ''' check comes before the empty-name check, so an entity diagrammed at the limit aborts the
    ''' whole run when it reaches its AuditEntity calls. With NumericUpDown1 at 10, a level-10
    ''' entity's first call at level 11 throws, and GoButton_Click catches it.
    ''' </summary>
    Private Sub AuditEntity(ByVal sEntityName As String, ByVal iIndentLevel As Integer)

        If iIndentLevel > NumericUpDown1.Value Then
            Throw New CancelException("Operation aborted - exceeded recursion limit.")
        End If
        If sEntityName = "" Then Exit Sub

        Dim mylist As ArrayList
        Dim item As CMapEntity
        ' This sub will handle most entities
        mylist = Base.GetAllEntitiesByName(sEntityName)

        If Not mylist Is Nothing Then
            For Each item In mylist
                DiagramEntity(item, iIndentLevel)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Uses the same depth limit as AuditEntity. It scans all entities for a multisource whose
    ''' globalstate matches exactly and diagrams each one found.
    ''' </summary>
    Private Sub AuditGlobal(ByVal sGlobalState As String, ByVal iIndentLevel As Integer)
        Dim entity As CMapEntity
        If iIndentLevel > NumericUpDown1.Value Then
            Throw New CancelException("Operation aborted - exceeded recursion limit.")

        End If
        If sGlobalState = "" Then Exit Sub

        For Each entity In MAMainform.gHashMapEntities.Values
            If entity.GetPropertyValue("globalstate") = sGlobalState And entity.GetClassName = "multisource" Then
                DiagramEntity(entity, iIndentLevel)
            End If
        Next
    End Sub



    Private Sub CopyButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyButton.Click
        ' Select(0, TextLength) selects the whole report as SelectAll does; under Mono SelectAll
        ' leaves the selection empty, so nothing was copied.
        RichTextBox1.Select(0, RichTextBox1.TextLength)
        RichTextBox1.Copy()
        ' Collapses the selection back to the start so the report is not left highlighted after
        ' copying.
        RichTextBox1.Select(0, 0)

    End Sub
    ''' <summary>
    ''' Carries the text shown by the MsgBox in GoButton_Click. It is thrown both for the Stop flag
    ''' and for the depth limit, so both end the run the same way. Message is overridden to return
    ''' the stored string.
    ''' </summary>
    Public Class CancelException
        Inherits System.Exception
        Private _mStrException As String
        Public Overrides ReadOnly Property Message() As String
            Get
                Return _mStrException
            End Get
        End Property
        Public Sub New(ByRef strExcepMessage As String)
            _mStrException = strExcepMessage
        End Sub
    End Class
    ''' <summary>
    ''' Record of one finished sequence: its number and its own copy of the entity indices
    ''' diagrammed in it.
    ''' </summary>
    Private Class CWhereUsed
        Public mEntityIndex As New ArrayList
        Public iSequence As Integer

        ''' <summary>
        ''' Appends each index from aArray, so later changes to aArray do not alter this record.
        ''' </summary>
        Public Sub add(ByVal aArray As ArrayList)
            Dim iIndex As Integer
            For Each iIndex In aArray
                mEntityIndex.Add(iIndex)
            Next

        End Sub

    End Class
End Class
