' Drives a chain of cascading selection levels held in ComboBoxEx2 to ComboBoxEx10, each paired
' with a companion combo (ComboBoxEx12 to ComboBoxEx20) that shows only the value. Each call
' refills the level after comboID from dataWizzardList, picks a default entry and stores id fields
' parsed from the chosen entry. It then rebuilds a summary string, a results grid and the enabled
' state of Button1 from whatever every level now shows. Levels 0 and 1 list rows keyed by the
' ComboBoxEx1 choice; deeper levels list rows whose RefTop equals the NodeID chosen one level up.
' State shared across calls includes checkStrDrawerIDs, the id* fields used by the filters at
' levels 6 and 7, and the LabelX texts, so each branch depends on the ones above it having run.
Partial Public Class wizzardAuszug
    Inherits Form

    ''' <summary>
    ''' comboID chooses which pair is refilled: 0 fills ComboBoxEx2/ComboBoxEx12, and each higher
    ''' value fills the pair one step further, up to 8, which fills ComboBoxEx10/ComboBoxEx20. Any
    ''' value outside 0 to 8 skips the refill and only rebuilds the summary, grid and label
    ''' visibility at the end.
    ''' </summary>
    Private Sub fillComboBoxBGR(comboID As Integer, nodeID As Integer)
        Dim dataWizzardNode As List(Of BGRObjektKetten) = dataWizzardList.Where(Function(n) n.NodeID = nodeID).ToList
        If comboID = 0 Then
            ' The ComboBoxEx1 choice is reduced to one of three keys. Empty stays empty, "zargen"
            ' in any case becomes "ZARGEN", and any other text, for example "abc", becomes "MHL".
            Dim checkObjektID As String = ComboBoxEx1.Text.ToUpper
            If checkObjektID <> "" And checkObjektID <> "ZARGEN" Then
                checkObjektID = "MHL"
            End If
            ' The match on RefObjektWert is exact and case-sensitive, so only rows stored exactly
            ' as "ZARGEN" or "MHL" are listed.
            Dim dataWizzard As List(Of BGRObjektKetten) = dataWizzardList.Where(Function(a) a.RefObjektWert = checkObjektID).ToList
            Dim nodeCounter As Integer = -1
            ' Both a match and a non-empty ComboBoxEx1 are required. With ComboBoxEx1 empty, the
            ' filter runs against "" and may still match rows, but nothing is refilled and
            ' checkStrDrawerIDs(0) keeps its previous value.
            If dataWizzard.Count > 0 And ComboBoxEx1.Text <> "" Then
                ' Every lower level's text is blanked so that stale choices from an earlier pass
                ' cannot be read back by the Val and Split parsing in later branches or in the
                ' grid section below.
                ComboBoxEx3.Text = ""
                ComboBoxEx4.Text = ""
                ComboBoxEx5.Text = ""
                ComboBoxEx6.Text = ""
                ComboBoxEx7.Text = ""
                ComboBoxEx8.Text = ""
                ComboBoxEx9.Text = ""
                ComboBoxEx10.Text = ""
                ComboBoxEx2.Text = ""
                ComboBoxEx12.Text = ""
                ComboBoxEx2.Visible = True
                ' A blank item goes first so the user can choose nothing. This shifts every row's
                ' position by one, which is why the code reads items at zaehler + 1 and selects
                ' nodeCounter + 1.
                ComboBoxEx2.Items.Clear()
                ComboBoxEx2.Items.Add("")
                ComboBoxEx12.Items.Clear()
                ComboBoxEx12.Items.Add("")
                For zaehler As Integer = 0 To dataWizzard.Count - 1
                    ' Each entry packs the row as
                    ' "NodeID/RefObjektWert/RefTop/RefBottom/RefObjektTyp". For example, the entry
                    ' "40/X/5/9/T" later gives Val 40 (its NodeID), Split index 3 gives "9"
                    ' (RefBottom) and index 4 gives "T" (the type).
                    ComboBoxEx2.Items.Add(dataWizzard.Item(zaehler).NodeID & "/" & dataWizzard.Item(zaehler).RefObjektWert & "/" & dataWizzard.Item(zaehler).RefTop & "/" & dataWizzard.Item(zaehler).RefBottom & "/" & dataWizzard.Item(zaehler).RefObjektTyp)
                    ' The companion combo gets only RefObjektWert, in the same order, so both
                    ' lists stay index-aligned with dataWizzard, offset by the shared blank.
                    ComboBoxEx12.Items.Add(dataWizzard.Item(zaehler).RefObjektWert)
                    ' This slot is overwritten on each pass. After the loop it holds
                    ' "NodeID/RefTop/RefBottom" of the last listed row, not of the selected one.
                    ' The summary after the branches only needs it to be something other than
                    ' "-1", and the MHL path reads its third field.
                    checkStrDrawerIDs(comboID) = dataWizzard.Item(zaehler).NodeID & "/" & dataWizzard.Item(zaehler).RefTop & "/" & dataWizzard.Item(zaehler).RefBottom
                    ' Default precedence inside one row: a "J" row that is not of type "Anwendung"
                    ' comes first, then a text match depending on CheckBox1. Across rows, later
                    ' matches overwrite earlier ones. For example, if row 0 is "J" and row 2's
                    ' entry contains "FRONT" while CheckBox1 is unchecked, nodeCounter ends at 2.
                    If dataWizzard.Item(zaehler).IsDefaultWert = "J" And dataWizzard.Item(zaehler).RefObjektTyp <> "Anwendung" Then
                        nodeCounter = zaehler
                    ElseIf CheckBox1.Checked = False And ComboBoxEx2.Items(zaehler + 1).ToString.ToUpper.Contains("FRONT") Then
                        nodeCounter = zaehler
                    ElseIf CheckBox1.Checked = True And ComboBoxEx2.Items(zaehler + 1).ToString.ToUpper.Contains("INNEN") Then
                        nodeCounter = zaehler
                    End If
                    ' The label ends up with the last row's RefObjektTyp. The minNeededZargen test
                    ' at the end compares LabelX5 to LabelX9 in the same way.
                    LabelX2.Text = dataWizzard.Item(zaehler).RefObjektTyp
                Next
                If nodeCounter >= 0 Then
                    ' Setting SelectedItem, not just Text, makes the chosen entry the combo's
                    ' selection. The + 1 skips the blank item.
                    ComboBoxEx2.SelectedItem = ComboBoxEx2.Items(nodeCounter + 1) ' nodeCounter + 1
                    ' The companion is synchronised by value, not by index. If the same
                    ' RefObjektWert occurs more than once, the last occurrence wins. The blank at
                    ' index 0 never matches a non-empty value.
                    For zaehler As Integer = 0 To ComboBoxEx12.Items.Count - 1
                        If ComboBoxEx12.Items(zaehler) = dataWizzard.Item(nodeCounter).RefObjektWert Then
                            ComboBoxEx12.SelectedItem = ComboBoxEx12.Items(zaehler)
                        End If
                    Next
                End If
            End If
        ElseIf comboID = 1 Then
            ' Same key mapping as at level 0. It is recomputed here because each branch runs on
            ' its own call.
            Dim checkObjektID As String = ComboBoxEx1.Text.ToUpper
            If checkObjektID <> "" And checkObjektID <> "ZARGEN" Then
                checkObjektID = "MHL"
            End If
            Dim PunkteObjektGruppeID As Integer = Val(ComboBoxEx2.Text)

            ' The slot is reset before listing. If nothing gets listed (no match, or ComboBoxEx2
            ' empty), it stays "-1", and the summary loop then treats level 1 as missing when it
            ' is below minNeededZargen.
            checkStrDrawerIDs(comboID) = "-1"
            ' This splits the level-0 entry back into its five fields. Index 3 is the RefBottom of
            ' the chosen row, and index 4 its type.
            Dim tmp0() As String = Split(ComboBoxEx2.Text, "/")
            If tmp0.Length >= 3 Then
                ' For either key, the RefBottom of the level-0 choice is first taken as
                ' idZargensystem, before the type dispatch below may set other ids.
                If checkObjektID = "MHL" Or checkObjektID = "ZARGEN" Then
                    idZargensystem = Val(tmp0(3))
                End If
            End If
            ' Type dispatch: the entry's type is tested by substring against each name constant in
            ' this order, and the first hit stores RefBottom into that id. For example, a type
            ' containing nameTypFarbe in "40/X/5/9/T" sets idFarbe to 9. Because Contains is a
            ' substring test, a constant that contains another would be caught by whichever comes
            ' first.
            If tmp0.Length >= 5 Then
                If tmp0(4).Contains(nameTypZargensystem) Then
                    idZargensystem = Val(tmp0(3))
                ElseIf tmp0(4).Contains(nameTypFarbe) Then
                    idFarbe = Val(tmp0(3))
                ElseIf tmp0(4).Contains(nameTypSystemhoehe) Then
                    idSystemhöhe = Val(tmp0(3))
                ElseIf tmp0(4).Contains(nameTypNennlaenge) Then
                    idNennlaenge = Val(tmp0(3))
                ElseIf tmp0(4).Contains(nameTypBelastbarkeit) Then
                    idBelastbarkeit = Val(tmp0(3))
                ElseIf tmp0(4).Contains(nameTypOeffnung) Then
                    idOeffnung = Val(tmp0(3))
                ElseIf tmp0(4).Contains(nameTypAnwendung) Then
                    idAnwendung = Val(tmp0(3))
                ElseIf tmp0(4).Contains(nameTypFrontbefestigung) Then
                    idFrontbefestigung = Val(tmp0(3))
                End If
            End If

            ' When the key is MHL, idZargensystem is set once more from RefBottom. For MHL it
            ' therefore always ends as the level-0 RefBottom, whatever the dispatch just did, as
            ' long as the entry has more than three fields.
            Dim checkObjektTyp As String = ComboBoxEx1.Text.ToUpper
            If checkObjektTyp <> "" And checkObjektTyp <> "ZARGEN" Then
                checkObjektTyp = "MHL"
                If tmp0.Length > 3 Then
                    idZargensystem = Val(tmp0(3))
                End If
            End If
            ' Level 1 lists the same key-matched rows as level 0, not children of the level-0
            ' choice; only the companion pair and the default logic differ.
            Dim dataWizzard As List(Of BGRObjektKetten) = dataWizzardList.Where(Function(b) b.RefObjektWert = checkObjektTyp).ToList
            Dim nodeCounter As Integer = -1
            ' The refill needs both candidate rows and a non-empty level-0 text. Otherwise levels
            ' 2 and below keep their current items.
            If dataWizzard.Count > 0 And ComboBoxEx2.Text <> "" Then
                ComboBoxEx4.Text = ""
                ComboBoxEx5.Text = ""
                ComboBoxEx6.Text = ""
                ComboBoxEx7.Text = ""
                ComboBoxEx8.Text = ""
                ComboBoxEx9.Text = ""
                ComboBoxEx10.Text = ""
                ComboBoxEx3.Text = ""
                ComboBoxEx13.Text = ""
                ComboBoxEx3.Visible = True
                ComboBoxEx3.Items.Clear()
                ComboBoxEx3.Items.Add("")
                ComboBoxEx13.Items.Clear()
                ComboBoxEx13.Items.Add("")
                For zaehler As Integer = 0 To dataWizzard.Count - 1
                    ComboBoxEx3.Items.Add(dataWizzard.Item(zaehler).NodeID & "/" & dataWizzard.Item(zaehler).RefObjektWert & "/" & dataWizzard.Item(zaehler).RefTop & "/" & dataWizzard.Item(zaehler).RefBottom & "/" & dataWizzard.Item(zaehler).RefObjektTyp)
                    ComboBoxEx13.Items.Add(dataWizzard.Item(zaehler).RefObjektWert)
                    checkStrDrawerIDs(comboID) = dataWizzard.Item(zaehler).NodeID & "/" & dataWizzard.Item(zaehler).RefTop & "/" & dataWizzard.Item(zaehler).RefBottom
                    ' Unlike level 0, a "J" row of type "Anwendung" may be the default here. The
                    ' FRONT and INNEN checks still follow when a row is not "J".
                    If dataWizzard.Item(zaehler).IsDefaultWert = "J" Then
                        nodeCounter = zaehler
                    ElseIf CheckBox1.Checked = False And ComboBoxEx3.Items(zaehler + 1).ToString.ToUpper.Contains("FRONT") Then
                        nodeCounter = zaehler
                    ElseIf CheckBox1.Checked = True And ComboBoxEx3.Items(zaehler + 1).ToString.ToUpper.Contains("INNEN") Then
                        nodeCounter = zaehler
                    End If
                    LabelX3.Text = dataWizzard.Item(zaehler).RefObjektTyp
                    ' If any listed row has type "Anwendung", both level-1 combos are locked so
                    ' the default cannot be changed by hand. Nothing in this method turns them
                    ' back on.
                    If dataWizzard.Item(zaehler).RefObjektTyp = "Anwendung" Then
                        ComboBoxEx3.Enabled = False
                        ComboBoxEx13.Enabled = False
                    End If
                Next
                If nodeCounter >= 0 Then
                    ComboBoxEx3.SelectedItem = ComboBoxEx3.Items(nodeCounter + 1) ' nodeCounter + 1
                    For zaehler As Integer = 0 To ComboBoxEx13.Items.Count - 1
                        If ComboBoxEx13.Items(zaehler) = dataWizzard.Item(nodeCounter).RefObjektWert Then
                            ComboBoxEx13.SelectedItem = ComboBoxEx13.Items(zaehler)
                        End If
                    Next
                End If
            End If
        ElseIf comboID = 2 Then
            ' Val stops at the first "/", so "12/A/3/7/T" yields 12, and the next list holds every
            ' row whose RefTop is 12 (the rows under it). An empty selection yields 0.
            Dim PunkteObjektGruppeID As Integer = Val(ComboBoxEx3.Text)
            ' Reset so that level 2 counts as missing in the summary unless the loop below lists
            ' at least one child row.
            checkStrDrawerIDs(comboID) = "-1"
            Dim tmp0() As String = Split(ComboBoxEx3.Text, "/")
            ' Same type dispatch as at level 1, now applied to the level-1 choice, so a later
            ' level can overwrite an id set earlier when the types repeat.
            If tmp0.Length >= 5 Then
                If tmp0(4).Contains(nameTypZargensystem) Then
                    idZargensystem = Val(tmp0(3))
                ElseIf tmp0(4).Contains(nameTypFarbe) Then
                    idFarbe = Val(tmp0(3))
                ElseIf tmp0(4).Contains(nameTypSystemhoehe) Then
                    idSystemhöhe = Val(tmp0(3))
                ElseIf tmp0(4).Contains(nameTypNennlaenge) Then
                    idNennlaenge = Val(tmp0(3))
                ElseIf tmp0(4).Contains(nameTypBelastbarkeit) Then
                    idBelastbarkeit = Val(tmp0(3))
                ElseIf tmp0(4).Contains(nameTypOeffnung) Then
                    idOeffnung = Val(tmp0(3))
                ElseIf tmp0(4).Contains(nameTypAnwendung) Then
                    idAnwendung = Val(tmp0(3))
                ElseIf tmp0(4).Contains(nameTypFrontbefestigung) Then
                    idFrontbefestigung = Val(tmp0(3))
                End If
            End If

            Dim checkObjektTyp As String = ComboBoxEx1.Text.ToUpper
            If checkObjektTyp <> "" And checkObjektTyp <> "ZARGEN" Then
                checkObjektTyp = "MHL"
            End If
            ' Children of the level-1 choice: rows whose RefTop equals its NodeID. An unselected
            ' level gives 0 and matches only rows with RefTop 0, but the text check below then
            ' blocks the refill.
            Dim dataWizzard As List(Of BGRObjektKetten) = dataWizzardList.Where(Function(c) c.RefTop = PunkteObjektGruppeID).ToList
            Dim nodeCounter As Integer = -1
            If dataWizzard.Count > 0 And ComboBoxEx3.Text <> "" Then
                ' Only levels below the one being filled are blanked, plus the pair being filled.
                ' Levels above keep their choice.
                ComboBoxEx5.Text = ""
                ComboBoxEx6.Text = ""
                ComboBoxEx7.Text = ""
                ComboBoxEx8.Text = ""
                ComboBoxEx9.Text = ""
                ComboBoxEx10.Text = ""
                ComboBoxEx4.Text = ""
                ComboBoxEx14.Text = ""
                ComboBoxEx4.Visible = True
                ComboBoxEx4.Items.Clear()
                ComboBoxEx4.Items.Add("")
                ComboBoxEx14.Items.Clear()
                ComboBoxEx14.Items.Add("")
                For zaehler As Integer = 0 To dataWizzard.Count - 1
                    ComboBoxEx4.Items.Add(dataWizzard.Item(zaehler).NodeID & "/" & dataWizzard.Item(zaehler).RefObjektWert & "/" & dataWizzard.Item(zaehler).RefTop & "/" & dataWizzard.Item(zaehler).RefBottom & "/" & dataWizzard.Item(zaehler).RefObjektTyp)
                    ComboBoxEx14.Items.Add(dataWizzard.Item(zaehler).RefObjektWert)
                    checkStrDrawerIDs(comboID) = dataWizzard.Item(zaehler).NodeID & "/" & dataWizzard.Item(zaehler).RefTop & "/" & dataWizzard.Item(zaehler).RefBottom
                    ' From level 2 down, only a "J" flag makes a default. If several rows carry
                    ' "J", the last one wins; with none, nothing is preselected.
                    If dataWizzard.Item(zaehler).IsDefaultWert = "J" Then
                        nodeCounter = zaehler
                    End If
                    LabelX4.Text = dataWizzard.Item(zaehler).RefObjektTyp
                Next
                If nodeCounter >= 0 Then
                    ComboBoxEx4.SelectedItem = ComboBoxEx4.Items(nodeCounter + 1) ' nodeCounter + 1
                    For zaehler As Integer = 0 To ComboBoxEx14.Items.Count - 1
                        If ComboBoxEx14.Items(zaehler) = dataWizzard.Item(nodeCounter).RefObjektWert Then
                            ComboBoxEx14.SelectedItem = ComboBoxEx14.Items(zaehler)
                        End If
                    Next
                End If
            End If
        ElseIf comboID = 3 Then
            ' The level-2 choice's NodeID becomes the parent key for level 3, read by Val up to
            ' the first "/".
            Dim PunkteObjektGruppeID As Integer = Val(ComboBoxEx4.Text)
            ' Reset so level 3 is counted as missing until the loop below lists a child row.
            checkStrDrawerIDs(comboID) = "-1"
            Dim tmp0() As String = Split(ComboBoxEx4.Text, "/")
            ' This dispatch stores the level-2 choice's RefBottom into whichever id its type
            ' names.
            If tmp0.Length >= 5 Then
                If tmp0(4).Contains(nameTypZargensystem) Then
                    idZargensystem = Val(tmp0(3))
                ElseIf tmp0(4).Contains(nameTypFarbe) Then
                    idFarbe = Val(tmp0(3))
                ElseIf tmp0(4).Contains(nameTypSystemhoehe) Then
                    idSystemhöhe = Val(tmp0(3))
                ElseIf tmp0(4).Contains(nameTypNennlaenge) Then
                    idNennlaenge = Val(tmp0(3))
                ElseIf tmp0(4).Contains(nameTypBelastbarkeit) Then
                    idBelastbarkeit = Val(tmp0(3))
                ElseIf tmp0(4).Contains(nameTypOeffnung) Then
                    idOeffnung = Val(tmp0(3))
                ElseIf tmp0(4).Contains(nameTypAnwendung) Then
                    idAnwendung = Val(tmp0(3))
                ElseIf tmp0(4).Contains(nameTypFrontbefestigung) Then
                    idFrontbefestigung = Val(tmp0(3))
                End If
            End If
            Dim checkObjektTyp As String = ComboBoxEx1.Text.ToUpper
            If checkObjektTyp <> "" And checkObjektTyp <> "ZARGEN" Then
                checkObjektTyp = "MHL"
            End If
            ' These are the children of the level-2 choice, listed in ComboBoxEx5 with values in
            ' ComboBoxEx15.
            Dim dataWizzard As List(Of BGRObjektKetten) = dataWizzardList.Where(Function(d) d.RefTop = PunkteObjektGruppeID).ToList
            Dim nodeCounter As Integer = -1
            If dataWizzard.Count > 0 And ComboBoxEx4.Text <> "" Then
                ' Levels 5 to 10 are blanked, so a changed level-2 choice invalidates everything
                ' below it.
                ComboBoxEx6.Text = ""
                ComboBoxEx7.Text = ""
                ComboBoxEx8.Text = ""
                ComboBoxEx9.Text = ""
                ComboBoxEx10.Text = ""

                ComboBoxEx5.Text = ""
                ComboBoxEx15.Text = ""
                ComboBoxEx5.Visible = True
                ComboBoxEx5.Items.Clear()
                ComboBoxEx5.Items.Add("")
                ComboBoxEx15.Items.Clear()
                ComboBoxEx15.Items.Add("")
                For zaehler As Integer = 0 To dataWizzard.Count - 1
                    ComboBoxEx5.Items.Add(dataWizzard.Item(zaehler).NodeID & "/" & dataWizzard.Item(zaehler).RefObjektWert & "/" & dataWizzard.Item(zaehler).RefTop & "/" & dataWizzard.Item(zaehler).RefBottom & "/" & dataWizzard.Item(zaehler).RefObjektTyp)
                    ComboBoxEx15.Items.Add(dataWizzard.Item(zaehler).RefObjektWert)
                    checkStrDrawerIDs(comboID) = dataWizzard.Item(zaehler).NodeID & "/" & dataWizzard.Item(zaehler).RefTop & "/" & dataWizzard.Item(zaehler).RefBottom
                    ' Only a "J" flag sets the default. The last flagged row is the one
                    ' preselected.
                    If dataWizzard.Item(zaehler).IsDefaultWert = "J" Then
                        nodeCounter = zaehler
                    End If
                    ' LabelX5 is one of the labels checked against triggerminNeeded at the end. If
                    ' it matches, five levels (0 to 4) must be filled.
                    LabelX5.Text = dataWizzard.Item(zaehler).RefObjektTyp
                Next
                If nodeCounter >= 0 Then
                    ComboBoxEx5.SelectedItem = ComboBoxEx5.Items(nodeCounter + 1) ' nodeCounter + 1
                    For zaehler As Integer = 0 To ComboBoxEx15.Items.Count - 1
                        If ComboBoxEx15.Items(zaehler) = dataWizzard.Item(nodeCounter).RefObjektWert Then
                            ComboBoxEx15.SelectedItem = ComboBoxEx15.Items(zaehler)
                        End If
                    Next
                End If
            End If
        ElseIf comboID = 4 Then
            ' The level-3 choice's NodeID keys the children listed at level 4.
            Dim PunkteObjektGruppeID As Integer = Val(ComboBoxEx5.Text)
            ' Reset so level 4 counts as missing in the summary until a child row is listed.
            checkStrDrawerIDs(comboID) = "-1"
            Dim tmp0() As String = Split(ComboBoxEx5.Text, "/")
            ' Here the level-3 choice's RefBottom may set one of the ids that the bedingung
            ' filters at levels 6 and 7 compare against.
            If tmp0.Length >= 5 Then
                If tmp0(4).Contains(nameTypZargensystem) Then
                    idZargensystem = Val(tmp0(3))
                ElseIf tmp0(4).Contains(nameTypFarbe) Then
                    idFarbe = Val(tmp0(3))
                ElseIf tmp0(4).Contains(nameTypSystemhoehe) Then
                    idSystemhöhe = Val(tmp0(3))
                ElseIf tmp0(4).Contains(nameTypNennlaenge) Then
                    idNennlaenge = Val(tmp0(3))
                ElseIf tmp0(4).Contains(nameTypBelastbarkeit) Then
                    idBelastbarkeit = Val(tmp0(3))
                ElseIf tmp0(4).Contains(nameTypOeffnung) Then
                    idOeffnung = Val(tmp0(3))
                ElseIf tmp0(4).Contains(nameTypAnwendung) Then
                    idAnwendung = Val(tmp0(3))
                ElseIf tmp0(4).Contains(nameTypFrontbefestigung) Then
                    idFrontbefestigung = Val(tmp0(3))
                End If
            End If

            Dim checkObjektTyp As String = ComboBoxEx1.Text.ToUpper
            If checkObjektTyp <> "" And checkObjektTyp <> "ZARGEN" Then
                checkObjektTyp = "MHL"
            End If
            ' These are the children of the level-3 choice; they fill ComboBoxEx6 and
            ' ComboBoxEx16.
            Dim dataWizzard As List(Of BGRObjektKetten) = dataWizzardList.Where(Function(e) e.RefTop = PunkteObjektGruppeID).ToList
            Dim nodeCounter As Integer = -1
            If dataWizzard.Count > 0 And ComboBoxEx5.Text <> "" Then
                ' Blanks levels 6 to 10 and the level-4 pair before refilling.
                ComboBoxEx7.Text = ""
                ComboBoxEx8.Text = ""
                ComboBoxEx9.Text = ""
                ComboBoxEx10.Text = ""

                ComboBoxEx6.Text = ""
                ComboBoxEx16.Text = ""
                ComboBoxEx6.Visible = True
                ComboBoxEx6.Items.Clear()
                ComboBoxEx6.Items.Add("")
                ComboBoxEx16.Items.Clear()
                ComboBoxEx16.Items.Add("")
                For zaehler As Integer = 0 To dataWizzard.Count - 1
                    ComboBoxEx6.Items.Add(dataWizzard.Item(zaehler).NodeID & "/" & dataWizzard.Item(zaehler).RefObjektWert & "/" & dataWizzard.Item(zaehler).RefTop & "/" & dataWizzard.Item(zaehler).RefBottom & "/" & dataWizzard.Item(zaehler).RefObjektTyp)
                    ComboBoxEx16.Items.Add(dataWizzard.Item(zaehler).RefObjektWert)
                    checkStrDrawerIDs(comboID) = dataWizzard.Item(zaehler).NodeID & "/" & dataWizzard.Item(zaehler).RefTop & "/" & dataWizzard.Item(zaehler).RefBottom
                    ' The default is picked only by the "J" flag.
                    If dataWizzard.Item(zaehler).IsDefaultWert = "J" Then
                        nodeCounter = zaehler
                    End If
                    ' If LabelX6 equals triggerminNeeded and LabelX5 does not, six levels (0 to 5)
                    ' are required at the end.
                    LabelX6.Text = dataWizzard.Item(zaehler).RefObjektTyp
                Next
                If nodeCounter >= 0 Then
                    ComboBoxEx6.SelectedItem = ComboBoxEx6.Items(nodeCounter + 1) ' nodeCounter + 1
                    For zaehler As Integer = 0 To ComboBoxEx16.Items.Count - 1
                        If ComboBoxEx16.Items(zaehler) = dataWizzard.Item(nodeCounter).RefObjektWert Then
                            ComboBoxEx16.SelectedItem = ComboBoxEx16.Items(zaehler)
                        End If
                    Next
                End If
            End If
        ElseIf comboID = 5 Then
            ' The level-4 choice's NodeID keys level 5.
            Dim PunkteObjektGruppeID As Integer = Val(ComboBoxEx6.Text)
            checkStrDrawerIDs(comboID) = "-1"
            Dim tmp0() As String = Split(ComboBoxEx6.Text, "/")
            ' This dispatch records the level-4 choice's RefBottom into the id its type names.
            If tmp0.Length >= 5 Then
                If tmp0(4).Contains(nameTypZargensystem) Then
                    idZargensystem = Val(tmp0(3))
                ElseIf tmp0(4).Contains(nameTypFarbe) Then
                    idFarbe = Val(tmp0(3))
                ElseIf tmp0(4).Contains(nameTypSystemhoehe) Then
                    idSystemhöhe = Val(tmp0(3))
                ElseIf tmp0(4).Contains(nameTypNennlaenge) Then
                    idNennlaenge = Val(tmp0(3))
                ElseIf tmp0(4).Contains(nameTypBelastbarkeit) Then
                    idBelastbarkeit = Val(tmp0(3))
                ElseIf tmp0(4).Contains(nameTypOeffnung) Then
                    idOeffnung = Val(tmp0(3))
                ElseIf tmp0(4).Contains(nameTypAnwendung) Then
                    idAnwendung = Val(tmp0(3))
                ElseIf tmp0(4).Contains(nameTypFrontbefestigung) Then
                    idFrontbefestigung = Val(tmp0(3))
                End If
            End If

            Dim checkObjektTyp As String = ComboBoxEx1.Text.ToUpper
            If checkObjektTyp <> "" And checkObjektTyp <> "ZARGEN" Then
                checkObjektTyp = "MHL"
            End If
            ' These are the children of the level-4 choice, listed in ComboBoxEx7 and
            ' ComboBoxEx17.
            Dim dataWizzard As List(Of BGRObjektKetten) = dataWizzardList.Where(Function(f) f.RefTop = PunkteObjektGruppeID).ToList
            Dim nodeCounter As Integer = -1
            If dataWizzard.Count > 0 And ComboBoxEx6.Text <> "" Then
                ComboBoxEx8.Text = ""
                ComboBoxEx9.Text = ""
                ComboBoxEx10.Text = ""

                ' From this level on, the companion texts of the deeper levels are also blanked,
                ' since the branches for levels 7 and 8 do not all clear their own texts before
                ' refilling.
                ComboBoxEx18.Text = ""
                ComboBoxEx19.Text = ""
                ComboBoxEx20.Text = ""

                ComboBoxEx7.Text = ""
                ComboBoxEx17.Text = ""
                ComboBoxEx7.Visible = True
                ComboBoxEx7.Items.Clear()
                ComboBoxEx7.Items.Add("")
                ComboBoxEx17.Items.Clear()
                ComboBoxEx17.Items.Add("")
                For zaehler As Integer = 0 To dataWizzard.Count - 1
                    ComboBoxEx7.Items.Add(dataWizzard.Item(zaehler).NodeID & "/" & dataWizzard.Item(zaehler).RefObjektWert & "/" & dataWizzard.Item(zaehler).RefTop & "/" & dataWizzard.Item(zaehler).RefBottom & "/" & dataWizzard.Item(zaehler).RefObjektTyp)
                    ComboBoxEx17.Items.Add(dataWizzard.Item(zaehler).RefObjektWert)
                    checkStrDrawerIDs(comboID) = dataWizzard.Item(zaehler).NodeID & "/" & dataWizzard.Item(zaehler).RefTop & "/" & dataWizzard.Item(zaehler).RefBottom
                    ' Only a "J" flag sets the default.
                    If dataWizzard.Item(zaehler).IsDefaultWert = "J" Then
                        nodeCounter = zaehler
                    End If
                    ' LabelX7 is the third label tested against triggerminNeeded. A match there
                    ' requires seven levels (0 to 6).
                    LabelX7.Text = dataWizzard.Item(zaehler).RefObjektTyp
                Next
                If nodeCounter >= 0 Then
                    ComboBoxEx7.SelectedItem = ComboBoxEx7.Items(nodeCounter + 1) ' nodeCounter + 1
                    For zaehler As Integer = 0 To ComboBoxEx17.Items.Count - 1
                        If ComboBoxEx17.Items(zaehler) = dataWizzard.Item(nodeCounter).RefObjektWert Then
                            ComboBoxEx17.SelectedItem = ComboBoxEx17.Items(zaehler)
                        End If
                    Next
                End If
            End If
        ElseIf comboID = 6 Then
            ' The level-5 choice's NodeID keys level 6.
            Dim PunkteObjektGruppeID As Integer = Val(ComboBoxEx7.Text)
            checkStrDrawerIDs(comboID) = "-1"
            Dim tmp0() As String = Split(ComboBoxEx7.Text, "/")
            ' This dispatch is the last chance before the level-6 filter to set idSystemhöhe,
            ' idNennlaenge, idAnwendung or idZargensystem from a chosen entry.
            If tmp0.Length >= 5 Then
                If tmp0(4).Contains(nameTypZargensystem) Then
                    idZargensystem = Val(tmp0(3))
                ElseIf tmp0(4).Contains(nameTypFarbe) Then
                    idFarbe = Val(tmp0(3))
                ElseIf tmp0(4).Contains(nameTypSystemhoehe) Then
                    idSystemhöhe = Val(tmp0(3))
                ElseIf tmp0(4).Contains(nameTypNennlaenge) Then
                    idNennlaenge = Val(tmp0(3))
                ElseIf tmp0(4).Contains(nameTypBelastbarkeit) Then
                    idBelastbarkeit = Val(tmp0(3))
                ElseIf tmp0(4).Contains(nameTypOeffnung) Then
                    idOeffnung = Val(tmp0(3))
                ElseIf tmp0(4).Contains(nameTypAnwendung) Then
                    idAnwendung = Val(tmp0(3))
                ElseIf tmp0(4).Contains(nameTypFrontbefestigung) Then
                    idFrontbefestigung = Val(tmp0(3))
                End If
            End If

            Dim checkObjektTyp As String = ComboBoxEx1.Text.ToUpper
            If checkObjektTyp <> "" And checkObjektTyp <> "ZARGEN" Then
                checkObjektTyp = "MHL"
            End If
            ' These are the children of the level-5 choice. Unlike the levels above, some of them
            ' are filtered again inside the loop below.
            Dim dataWizzard As List(Of BGRObjektKetten) = dataWizzardList.Where(Function(g) g.RefTop = PunkteObjektGruppeID).ToList
            Dim nodeCounter As Integer = -1
            If dataWizzard.Count > 0 And ComboBoxEx7.Text <> "" Then
                ' Blanks levels 7 and 8 with their companions, plus the level-6 pair.
                ComboBoxEx9.Text = ""
                ComboBoxEx10.Text = ""

                ComboBoxEx19.Text = ""
                ComboBoxEx20.Text = ""

                ComboBoxEx8.Text = ""
                ComboBoxEx18.Text = ""
                ComboBoxEx8.Visible = True
                ComboBoxEx8.Items.Clear()
                ComboBoxEx8.Items.Add("")
                ComboBoxEx18.Items.Clear()
                ComboBoxEx18.Items.Add("")
                With dataWizzard
                    For zaehler = 0 To .Count - 1
                        ' Both text boxes are parsed on each pass through cabMath.valFromString.
                        ' Only whether each value is greater than zero matters here.
                        Dim bedingung1 As Double = cabMath.valFromString(TextBox1.Text)
                        Dim bedingung2 As Double = cabMath.valFromString(TextBox2.Text)
                        ' A positive first value takes precedence. While it is positive,
                        ' Systemhöhe rows go through the "$Systemhöhe1" test and the
                        ' "$Systemhöhe2" test is never reached for them.
                        If bedingung1 > 0 And .Item(zaehler).RefObjektTyp = nameTypSystemhoehe Then
                            ' The row is listed only if dataWizzardBedList has an entry with this
                            ' RefValue whose four ids all equal the current id fields. Those ids
                            ' come from the dispatches run at the levels above, and ids not set
                            ' there keep whatever value they last had.
                            If dataWizzardBedList.Where(Function(p) p.RefValue = "$Systemhöhe1" _
                                                        And p.anwendungID = idAnwendung _
                                                        And p.zargensystemID = idZargensystem _
                                                        And p.nennlaengeID = idNennlaenge _
                                                        And p.systemhoeheID = idSystemhöhe).ToList.Count > 0 Then
                                ComboBoxEx8.Items.Add(.Item(zaehler).NodeID & "/" & .Item(zaehler).RefObjektWert & "/" & .Item(zaehler).RefTop & "/" & .Item(zaehler).RefBottom & "/" & .Item(zaehler).RefObjektTyp)
                                ComboBoxEx18.Items.Add(.Item(zaehler).RefObjektWert)
                                checkStrDrawerIDs(comboID) = .Item(zaehler).NodeID & "/" & .Item(zaehler).RefTop & "/" & .Item(zaehler).RefBottom
                                If .Item(zaehler).IsDefaultWert = "J" Then
                                    ' After filtering, a row's position in dataWizzard no longer
                                    ' matches its combo position. Count - 2 is therefore used as
                                    ' the index of the entry just added, minus the blank. For
                                    ' example, blank plus two entries gives Count 3, nodeCounter 1
                                    ' and Items(2).
                                    nodeCounter = ComboBoxEx8.Items.Count - 2
                                End If
                            End If
                        ElseIf bedingung2 > 0 And .Item(zaehler).RefObjektTyp = nameTypSystemhoehe Then
                            If dataWizzardBedList.Where(Function(p) p.RefValue = "$Systemhöhe2" _
                                                        And p.anwendungID = idAnwendung _
                                                        And p.zargensystemID = idZargensystem _
                                                        And p.nennlaengeID = idNennlaenge _
                                                        And p.systemhoeheID = idSystemhöhe).ToList.Count > 0 Then
                                ' Entries added on this path have four fields, without the type.
                                ' When one of them is chosen, the Split in the level-7 branch
                                ' yields fewer than five parts, and no id is dispatched from it.
                                ComboBoxEx8.Items.Add(.Item(zaehler).NodeID & "/" & .Item(zaehler).RefObjektWert & "/" & .Item(zaehler).RefTop & "/" & .Item(zaehler).RefBottom)
                                ComboBoxEx18.Items.Add(.Item(zaehler).RefObjektWert)
                                checkStrDrawerIDs(comboID) = .Item(zaehler).NodeID & "/" & .Item(zaehler).RefTop & "/" & .Item(zaehler).RefBottom
                                If .Item(zaehler).IsDefaultWert = "J" Then
                                    nodeCounter = ComboBoxEx8.Items.Count - 2
                                End If
                            End If
                        Else
                            ' Rows of any other type, and all rows when neither text box is
                            ' positive, are listed without the condition lookup.
                            ComboBoxEx8.Items.Add(.Item(zaehler).NodeID & "/" & .Item(zaehler).RefObjektWert & "/" & .Item(zaehler).RefTop & "/" & .Item(zaehler).RefBottom & "/" & .Item(zaehler).RefObjektTyp)
                            ComboBoxEx18.Items.Add(.Item(zaehler).RefObjektWert)
                            checkStrDrawerIDs(comboID) = .Item(zaehler).NodeID & "/" & .Item(zaehler).RefTop & "/" & .Item(zaehler).RefBottom
                            If .Item(zaehler).IsDefaultWert = "J" Then
                                nodeCounter = ComboBoxEx8.Items.Count - 2
                            End If
                        End If
                        ' LabelX8 ends with the type of the last candidate row, even when that row
                        ' was filtered out of the list.
                        LabelX8.Text = .Item(zaehler).RefObjektTyp
                    Next
                End With
                If nodeCounter >= 0 Then
                    ComboBoxEx8.SelectedItem = ComboBoxEx8.Items(nodeCounter + 1) ' nodeCounter + 1
                    For zaehler As Integer = 0 To ComboBoxEx18.Items.Count - 1
                        ' Because the filtered list shifts positions, the companion is matched by
                        ' field 1 (RefObjektWert) of the chosen entry, not through dataWizzard.
                        If ComboBoxEx18.Items(zaehler) = Split(ComboBoxEx8.Items(nodeCounter + 1), "/")(1) Then
                            ComboBoxEx18.SelectedItem = ComboBoxEx18.Items(zaehler)
                        End If
                    Next
                End If
            End If
        ElseIf comboID = 7 Then
            ' The level-6 choice's NodeID keys level 7.
            Dim PunkteObjektGruppeID As Integer = Val(ComboBoxEx8.Text)
            checkStrDrawerIDs(comboID) = "-1"
            ' This dispatch reads the level-6 choice and may update idNennlaenge or idSystemhöhe
            ' before the level-7 filter compares them.
            Dim tmp0() As String = Split(ComboBoxEx8.Text, "/")
            If tmp0.Length >= 5 Then
                If tmp0(4).Contains(nameTypZargensystem) Then
                    idZargensystem = Val(tmp0(3))
                ElseIf tmp0(4).Contains(nameTypFarbe) Then
                    idFarbe = Val(tmp0(3))
                ElseIf tmp0(4).Contains(nameTypSystemhoehe) Then
                    idSystemhöhe = Val(tmp0(3))
                ElseIf tmp0(4).Contains(nameTypNennlaenge) Then
                    idNennlaenge = Val(tmp0(3))
                ElseIf tmp0(4).Contains(nameTypBelastbarkeit) Then
                    idBelastbarkeit = Val(tmp0(3))
                ElseIf tmp0(4).Contains(nameTypOeffnung) Then
                    idOeffnung = Val(tmp0(3))
                ElseIf tmp0(4).Contains(nameTypAnwendung) Then
                    idAnwendung = Val(tmp0(3))
                ElseIf tmp0(4).Contains(nameTypFrontbefestigung) Then
                    idFrontbefestigung = Val(tmp0(3))
                End If
            End If
            Dim checkObjektTyp As String = ComboBoxEx1.Text.ToUpper
            If checkObjektTyp <> "" And checkObjektTyp <> "ZARGEN" Then
                checkObjektTyp = "MHL"
            End If
            ' These are the children of the level-6 choice. They are filtered inside the loop in
            ' the same way as at level 6.
            Dim dataWizzard As List(Of BGRObjektKetten) = dataWizzardList.Where(Function(h) h.RefTop = PunkteObjektGruppeID).ToList
            Dim nodeCounter As Integer = -1
            If dataWizzard.Count > 0 And ComboBoxEx8.Text <> "" Then
                ' Only the level-8 pair's texts are blanked here. The ComboBoxEx9 and ComboBoxEx19
                ' texts are left as they were while their items are replaced.
                ComboBoxEx10.Text = ""
                ComboBoxEx20.Text = ""
                ComboBoxEx9.Visible = True
                ComboBoxEx9.Items.Clear()
                ComboBoxEx9.Items.Add("")
                ComboBoxEx19.Items.Clear()
                ComboBoxEx19.Items.Add("")
                If dataWizzard.Count = 0 Then
                    ComboBoxEx9.Visible = False
                    LabelX9.Visible = False
                End If
                With dataWizzard
                    For zaehler = 0 To .Count - 1
                        Dim bedingung1 As Double = cabMath.valFromString(TextBox1.Text)
                        Dim bedingung2 As Double = cabMath.valFromString(TextBox2.Text)
                        ' The first test compares the type with the literal "$Nennlänge11", and
                        ' the second with nameTypNennlaenge. A row of type nameTypNennlaenge (if
                        ' that differs from the literal) is therefore checked only when the first
                        ' value is not positive and the second is. Otherwise it is listed
                        ' unfiltered.
                        If bedingung1 > 0 And .Item(zaehler).RefObjektTyp = "$Nennlänge11" Then
                            ' The lookup works as at level 6. It requires an entry keyed by the
                            ' same literal and matching all four current ids.
                            If dataWizzardBedList.Where(Function(p) p.RefValue = "$Nennlänge11" _
                                                        And p.anwendungID = idAnwendung _
                                                        And p.zargensystemID = idZargensystem _
                                                        And p.nennlaengeID = idNennlaenge _
                                                        And p.systemhoeheID = idSystemhöhe).ToList.Count > 0 Then
                                ComboBoxEx9.Items.Add(.Item(zaehler).NodeID & "/" & .Item(zaehler).RefObjektWert & "/" & .Item(zaehler).RefTop & "/" & .Item(zaehler).RefBottom & "/" & .Item(zaehler).RefObjektTyp)
                                ComboBoxEx19.Items.Add(.Item(zaehler).RefObjektWert)
                                checkStrDrawerIDs(comboID) = .Item(zaehler).NodeID & "/" & .Item(zaehler).RefTop & "/" & .Item(zaehler).RefBottom
                                If .Item(zaehler).IsDefaultWert = "J" Then
                                    ' Count - 2 again maps the entry just added back to a
                                    ' zero-based position after the blank.
                                    nodeCounter = ComboBoxEx9.Items.Count - 2
                                End If
                            End If
                        ElseIf bedingung2 > 0 And .Item(zaehler).RefObjektTyp = nameTypNennlaenge Then
                            ' The RefValue looked up here is the nameTypNennlaenge constant
                            ' itself, not a literal.
                            If dataWizzardBedList.Where(Function(p) p.RefValue = nameTypNennlaenge _
                                                        And p.anwendungID = idAnwendung _
                                                        And p.zargensystemID = idZargensystem _
                                                        And p.nennlaengeID = idNennlaenge _
                                                        And p.systemhoeheID = idSystemhöhe).ToList.Count > 0 Then
                                ComboBoxEx9.Items.Add(.Item(zaehler).NodeID & "/" & .Item(zaehler).RefObjektWert & "/" & .Item(zaehler).RefTop & "/" & .Item(zaehler).RefBottom & "/" & .Item(zaehler).RefObjektTyp)
                                ComboBoxEx19.Items.Add(.Item(zaehler).RefObjektWert)
                                checkStrDrawerIDs(comboID) = .Item(zaehler).NodeID & "/" & .Item(zaehler).RefTop & "/" & .Item(zaehler).RefBottom
                                If .Item(zaehler).IsDefaultWert = "J" Then
                                    nodeCounter = ComboBoxEx9.Items.Count - 2
                                End If
                            End If
                        Else
                            ' Unfiltered path: rows of other types, or any row when neither text
                            ' box holds a positive value.
                            ComboBoxEx9.Items.Add(.Item(zaehler).NodeID & "/" & .Item(zaehler).RefObjektWert & "/" & .Item(zaehler).RefTop & "/" & .Item(zaehler).RefBottom & "/" & .Item(zaehler).RefObjektTyp)
                            ComboBoxEx19.Items.Add(.Item(zaehler).RefObjektWert)
                            checkStrDrawerIDs(comboID) = .Item(zaehler).NodeID & "/" & .Item(zaehler).RefTop & "/" & .Item(zaehler).RefBottom
                            If .Item(zaehler).IsDefaultWert = "J" Then
                                nodeCounter = ComboBoxEx9.Items.Count - 2
                            End If
                        End If
                        ' LabelX9 is the last label checked for triggerminNeeded. A match requires
                        ' eight levels (0 to 7).
                        LabelX9.Text = .Item(zaehler).RefObjektTyp
                    Next
                End With
                If nodeCounter >= 0 Then
                    ComboBoxEx9.SelectedItem = ComboBoxEx9.Items(nodeCounter + 1) ' nodeCounter + 1
                    For zaehler As Integer = 0 To ComboBoxEx19.Items.Count - 1
                        ' The companion is matched by the chosen entry's RefObjektWert, for the
                        ' same reason as at level 6.
                        If ComboBoxEx19.Items(zaehler) = Split(ComboBoxEx9.Items(nodeCounter + 1), "/")(1) Then
                            ComboBoxEx19.SelectedItem = ComboBoxEx19.Items(zaehler)
                        End If
                    Next
                End If
            End If
        ElseIf comboID = 8 Then
            ' The level-7 choice's NodeID keys level 8.
            Dim PunkteObjektGruppeID As Integer = Val(ComboBoxEx9.Text)
            ' Slot 9 is set only here, and only to "-1". The summary appends it as its last
            ' segment but never requires it, since minNeededZargen is at most 9 and slot 9 would
            ' only be checked at 10.
            checkStrDrawerIDs(9) = "-1"
            Dim tmp0() As String = Split(ComboBoxEx9.Text, "/")
            ' This dispatch reads the level-7 choice. The ids it sets feed checkStrIDs below.
            If tmp0.Length >= 5 Then
                If tmp0(4).Contains(nameTypZargensystem) Then
                    idZargensystem = Val(tmp0(3))
                ElseIf tmp0(4).Contains(nameTypFarbe) Then
                    idFarbe = Val(tmp0(3))
                ElseIf tmp0(4).Contains(nameTypSystemhoehe) Then
                    idSystemhöhe = Val(tmp0(3))
                ElseIf tmp0(4).Contains(nameTypNennlaenge) Then
                    idNennlaenge = Val(tmp0(3))
                ElseIf tmp0(4).Contains(nameTypBelastbarkeit) Then
                    idBelastbarkeit = Val(tmp0(3))
                ElseIf tmp0(4).Contains(nameTypOeffnung) Then
                    idOeffnung = Val(tmp0(3))
                ElseIf tmp0(4).Contains(nameTypAnwendung) Then
                    idAnwendung = Val(tmp0(3))
                ElseIf tmp0(4).Contains(nameTypFrontbefestigung) Then
                    idFrontbefestigung = Val(tmp0(3))
                End If
            End If

            Dim checkObjektTyp As String = ComboBoxEx1.Text.ToUpper
            If checkObjektTyp <> "" And checkObjektTyp <> "ZARGEN" Then
                checkObjektTyp = "MHL"
            End If
            Dim dataWizzard As List(Of BGRObjektKetten) = dataWizzardList.Where(Function(i) i.RefTop = PunkteObjektGruppeID).ToList
            Dim nodeCounter As Integer = -1
            ' Level 8 is refilled without blanking any texts, because no deeper level exists.
            If dataWizzard.Count > 0 And ComboBoxEx9.Text <> "" Then
                ComboBoxEx10.Visible = True
                ComboBoxEx10.Items.Clear()
                ComboBoxEx10.Items.Add("")
                ComboBoxEx20.Items.Clear()
                ComboBoxEx20.Items.Add("")
                For zaehler As Integer = 0 To dataWizzard.Count - 1
                    ComboBoxEx10.Items.Add(dataWizzard.Item(zaehler).NodeID & "/" & dataWizzard.Item(zaehler).RefObjektWert & "/" & dataWizzard.Item(zaehler).RefTop & "/" & dataWizzard.Item(zaehler).RefBottom & "/" & dataWizzard.Item(zaehler).RefObjektTyp)
                    ComboBoxEx20.Items.Add(dataWizzard.Item(zaehler).RefObjektWert)
                    ' This branch writes slot 8, its comboID, with the last listed child row.
                    checkStrDrawerIDs(comboID) = dataWizzard.Item(zaehler).NodeID & "/" & dataWizzard.Item(zaehler).RefTop & "/" & dataWizzard.Item(zaehler).RefBottom
                    If dataWizzard.Item(zaehler).IsDefaultWert = "J" Then
                        nodeCounter = zaehler
                    End If
                    ' LabelX10 is not part of the minNeededZargen test. It only labels the last
                    ' level.
                    LabelX10.Text = dataWizzard.Item(zaehler).RefObjektTyp
                Next
                If nodeCounter >= 0 Then
                    ComboBoxEx10.SelectedItem = ComboBoxEx10.Items(nodeCounter + 1) ' nodeCounter + 1
                    For zaehler As Integer = 0 To ComboBoxEx20.Items.Count - 1
                        If ComboBoxEx20.Items(zaehler) = dataWizzard.Item(nodeCounter).RefObjektWert Then
                            ComboBoxEx20.SelectedItem = ComboBoxEx20.Items(zaehler)
                        End If
                    Next
                End If
            End If
        End If
        ' The summary is rebuilt from scratch on every call, whichever branch ran above.
        checkStrDrawer = ""
        ' The first of LabelX5 to LabelX9 whose text equals triggerminNeeded decides how many
        ' leading levels must be filled. For example, a match at LabelX6 (with LabelX5 different)
        ' gives 5, so slots 0 to 4 must not be "-1". With no match, 9 levels are required.
        If LabelX5.Text = triggerminNeeded Then
            minNeededZargen = 4
        ElseIf LabelX6.Text = triggerminNeeded Then
            minNeededZargen = 5
        ElseIf LabelX7.Text = triggerminNeeded Then
            minNeededZargen = 6
        ElseIf LabelX8.Text = triggerminNeeded Then
            minNeededZargen = 7
        ElseIf LabelX9.Text = triggerminNeeded Then
            minNeededZargen = 8
        Else
            minNeededZargen = 9

        End If
        ' The string is built as key, then ";slot" for slots 1 to 9, e.g.
        ' "MHL;40/5/9;41/40/11;...". A required slot holding "-1" replaces the whole string with
        ' "-1" and stops.
        For schicht As Integer = 0 To 9
            If schicht = 0 Then
                ' "Zargen" is used both when ComboBoxEx1 is empty and when it reads ZARGEN. Any
                ' other text gives "MHL".
                checkStrDrawer = "Zargen"

                Dim checkObjektID As String = ComboBoxEx1.Text.ToUpper
                If checkObjektID <> "" And checkObjektID <> "ZARGEN" Then
                    checkStrDrawer = "MHL"
                End If
            Else
                checkStrDrawer &= ";" & checkStrDrawerIDs(schicht)

            End If
            ' The test also covers slot 0 at the first pass. The result is exactly "-1" only in
            ' this case, which is what disables Button1 further down.
            If schicht < minNeededZargen And checkStrDrawerIDs(schicht) = "-1" Then
                checkStrDrawer = "-1"
                Exit For
            End If
        Next
        Dim zargenList As List(Of BGRObjektMatReferenz) = dataWizzardMatRefList.Where(Function(a) Val(a.objektID) = idZargensystem).ToList


        ' Default id string: the eight id fields in a fixed order, wrapped in semicolons, e.g.
        ' ";3;0;0;0;5;0;7;8;".
        Dim checkStrIDs As String = ";" & idZargensystem & ";" & idFarbe & ";" & idBelastbarkeit & ";" & idOeffnung & ";" & idAnwendung & ";" & idFrontbefestigung & ";" & idSystemhöhe & ";" & idNennlaenge & ";"
        ' On the MHL path the string is rebuilt from the RefBottom of each three-field segment.
        ' For example, "MHL;40/5/9;41/40/11;-1" gives ";9;11;". The "MHL" and "-1" segments are
        ' skipped because they have one field.
        If checkStrDrawer.StartsWith("MHL") Then
            checkStrIDs = ";"
            Dim tmp0() As String = Split(checkStrDrawer, ";")
            For counter = 0 To tmp0.Length - 1
                Dim tmp1() As String = Split(tmp0(counter), "/")
                If tmp1.Length = 3 Then
                    checkStrIDs &= tmp1(2) & ";"
                End If
            Next
        End If
        ' Pads the grid to at least ten columns, matching the ten values passed by the widest
        ' Rows.Add calls below.
        If DataGridViewX1.Columns.Count < 10 Then
            For i = DataGridViewX1.Columns.Count To 9

                ' The new column is named "id" plus its index, and the index number is its header
                ' text.
                DataGridViewX1.Columns.Add("id" & i, i)
            Next
        End If
        For i = 0 To DataGridViewX1.Columns.Count - 1
            ' Applied to every column, including columns that existed before this call.
            DataGridViewX1.Columns(i).SortMode = DataGridViewColumnSortMode.Automatic
        Next
        Dim zargenID As Double = Val(TextBox3.Text)
        Dim condition1 As Double = Val(TextBox1.Text)
        Dim condition2 As Double = Val(TextBox2.Text)
        ' By default the Breite, Systemhöhe and Nennlänge values come from levels 5, 6 and 7.
        Dim curBreite As String = ComboBoxEx7.Text
        Dim curSystemhoehe As String = ComboBoxEx8.Text
        Dim curNennlänge As String = ComboBoxEx9.Text
        ' When the level-1 entry contains "Innenauszug", the three values are read one level
        ' higher (levels 4, 5 and 6).
        If ComboBoxEx3.Text.Contains("Innenauszug") Then
            curBreite = ComboBoxEx6.Text
            curSystemhoehe = ComboBoxEx7.Text
            curNennlänge = ComboBoxEx8.Text
        End If
        ' If any of levels 0 to 3 is empty, all three values are blanked. Val("") is 0, so every
        ' branch below fails and the grid shows the "Keine Treffer" row.
        If ComboBoxEx2.Text = "" Or ComboBoxEx3.Text = "" Or ComboBoxEx4.Text = "" Or ComboBoxEx5.Text = "" Then
            curBreite = ""
            curSystemhoehe = ""
            curNennlänge = ""
        End If
        ' Val reads the NodeID at the front of the entry, so any chosen Nennlänge entry with a
        ' positive NodeID selects this branch.
        If Val(curNennlänge) > 0 Then
            Dim checkObjektID As String = ComboBoxEx1.Text.ToUpper
            If checkObjektID <> "" And checkObjektID <> "ZARGEN" Then
                checkObjektID = "MHL"
            End If
            Dim curNennlaenge As Integer = Val(curNennlänge)
            ' Only row 0 of this array is used. Column 0 holds the key, and columns 1 to 9 hold
            ' the RefObjektWert of levels 0 to 8.
            Dim data(10, 10) As String
            Dim tmp1() As String
            tmp1 = Split(ComboBoxEx1.Text, "/")
            data(0, 0) = checkObjektID

            tmp1 = Split(ComboBoxEx2.Text, "/")
            ' An entry with three or more fields contributes its field 1. Blank or shorter texts
            ' leave the cell Nothing, which VB string comparison treats as equal to "", so the
            ' later data(0, x) = "" tests are true for it.
            If tmp1.Length > 2 Then
                data(0, 1) = tmp1(1)
            End If
            tmp1 = Split(ComboBoxEx3.Text, "/")
            If tmp1.Length > 2 Then
                data(0, 2) = tmp1(1)
            End If
            tmp1 = Split(ComboBoxEx4.Text, "/")
            If tmp1.Length > 2 Then
                data(0, 3) = tmp1(1)
            End If
            tmp1 = Split(ComboBoxEx5.Text, "/")
            If tmp1.Length > 2 Then
                data(0, 4) = tmp1(1)
            End If
            tmp1 = Split(ComboBoxEx6.Text, "/")
            If tmp1.Length > 2 Then
                data(0, 5) = tmp1(1)
            End If
            tmp1 = Split(ComboBoxEx7.Text, "/")
            If tmp1.Length > 2 Then
                data(0, 6) = tmp1(1)
            End If
            tmp1 = Split(ComboBoxEx8.Text, "/")
            If tmp1.Length > 2 Then
                data(0, 7) = tmp1(1)
            End If
            tmp1 = Split(ComboBoxEx9.Text, "/")
            If tmp1.Length > 2 Then
                data(0, 8) = tmp1(1)
            End If
            tmp1 = Split(ComboBoxEx10.Text, "/")
            If tmp1.Length > 2 Then
                data(0, 9) = tmp1(1)
            End If
            ' These are the rows of the chosen Nennlänge node itself, looked up by its NodeID.
            Dim dataWizzard As List(Of BGRObjektKetten) = dataWizzardList.Where(Function(j) j.NodeID = curNennlaenge).ToList

            DataGridViewX1.Rows.Clear()
            If dataWizzard.Count > 0 Then
                For Each szargen As BGRObjektKetten In dataWizzard
                    ' IsDefaultWert is read here as a node number through Val. A value such as "J"
                    ' gives 0, so such rows look up nodes with NodeID 0.
                    Dim dataWizzardBetätigung As List(Of BGRObjektKetten) = dataWizzardList.Where(Function(c) c.NodeID = Val(szargen.IsDefaultWert)).ToList

                    ' On the MHL path the grid is cleared on each pass, so exactly one row with
                    ' the ten level values remains.
                    If checkObjektID = "MHL" Then
                        DataGridViewX1.Rows.Clear()
                        DataGridViewX1.Rows.Add(data(0, 0), data(0, 1), data(0, 2), data(0, 3), data(0, 4), data(0, 5), data(0, 6), data(0, 7), data(0, 8), data(0, 9))
                    Else
                        If dataWizzardBetätigung.Count > 0 Then
                            For Each betätigung As BGRObjektKetten In dataWizzardBetätigung
                                ' The column where the appended values start depends on whether
                                ' level 5 has a value. Without one they start at column 6; with
                                ' one they start at column 7.
                                If betätigung.RefObjektTyp = "Nennlänge" Then
                                    If data(0, 6) = "" Then

                                        DataGridViewX1.Rows.Add(data(0, 0), data(0, 1), data(0, 2), data(0, 3), data(0, 4), data(0, 5), szargen.RefObjektWert, betätigung.RefObjektWert)
                                    Else
                                        DataGridViewX1.Rows.Add(data(0, 0), data(0, 1), data(0, 2), data(0, 3), data(0, 4), data(0, 5), data(0, 6), szargen.RefObjektWert, betätigung.RefObjektWert)
                                    End If
                                ElseIf betätigung.IsDefaultWert = "J" Then
                                    If dataWizzard.Count > 0 Then
                                        ' This branch runs only when IsDefaultWert is "J", so Val
                                        ' gives 0 and the lookup takes the rows with NodeID 0.
                                        Dim dataWizzardAntrieb As List(Of BGRObjektKetten) = dataWizzardList.Where(Function(c) c.NodeID = Val(betätigung.IsDefaultWert)).ToList
                                        For Each antrieb As BGRObjektKetten In dataWizzardAntrieb


                                            ' Each matching row adds one grid row that ends with
                                            ' its RefObjektWert, positioned as in the Nennlänge
                                            ' case.
                                            If data(0, 6) = "" Then

                                                DataGridViewX1.Rows.Add(data(0, 0), data(0, 1), data(0, 2), data(0, 3), data(0, 4), data(0, 5), szargen.RefObjektWert, betätigung.RefObjektWert, antrieb.RefObjektWert)
                                            Else
                                                DataGridViewX1.Rows.Add(data(0, 0), data(0, 1), data(0, 2), data(0, 3), data(0, 4), data(0, 5), data(0, 6), szargen.RefObjektWert, betätigung.RefObjektWert, antrieb.RefObjektWert)
                                            End If
                                        Next
                                    End If
                                End If
                            Next
                        ElseIf szargen.RefObjektTyp = "Nennlänge" Then
                            ' With no level-7 value, the node's own value fills column 8 and any
                            ' level-8 value stays in column 9.
                            If data(0, 8) = "" Then

                                DataGridViewX1.Rows.Add(data(0, 0), data(0, 1), data(0, 2), data(0, 3), data(0, 4), data(0, 5), data(0, 6), data(0, 7), szargen.RefObjektWert, data(0, 9))
                            Else
                                ' With a level-7 value present, the grid is reset to a single row
                                ' holding just the level values.
                                DataGridViewX1.Rows.Clear()
                                DataGridViewX1.Rows.Add(data(0, 0), data(0, 1), data(0, 2), data(0, 3), data(0, 4), data(0, 5), data(0, 6), data(0, 7), data(0, 8), data(0, 9))
                            End If
                        End If

                    End If
                Next
            Else
                ' If no row carries the chosen NodeID, the grid shows the level values alone.
                DataGridViewX1.Rows.Clear()
                DataGridViewX1.Rows.Add(data(0, 0), data(0, 1), data(0, 2), data(0, 3), data(0, 4), data(0, 5), data(0, 6), data(0, 7), data(0, 8), data(0, 9))
            End If

        ElseIf curSystemhoehe = "" And Val(curBreite) > 0 Then
            ' This branch is reached when the Nennlänge value gives no positive NodeID, the
            ' Systemhöhe text is empty and a Breite entry is chosen.
            Dim checkObjektID As String = ComboBoxEx1.Text.ToUpper
            If checkObjektID <> "" And checkObjektID <> "ZARGEN" Then
                checkObjektID = "MHL"
            End If
            Dim curBreitenvalue As Integer = Val(curBreite)
            Dim data(10, 10) As String
            Dim tmp1() As String
            tmp1 = Split(ComboBoxEx1.Text, "/")
            data(0, 0) = checkObjektID

            tmp1 = Split(ComboBoxEx2.Text, "/")
            If tmp1.Length > 2 Then
                data(0, 1) = tmp1(1)
            End If
            tmp1 = Split(ComboBoxEx3.Text, "/")
            If tmp1.Length > 2 Then
                data(0, 2) = tmp1(1)
            End If
            tmp1 = Split(ComboBoxEx4.Text, "/")
            If tmp1.Length > 2 Then
                data(0, 3) = tmp1(1)
            End If
            tmp1 = Split(ComboBoxEx5.Text, "/")
            If tmp1.Length > 2 Then
                data(0, 4) = tmp1(1)
            End If
            tmp1 = Split(ComboBoxEx6.Text, "/")
            If tmp1.Length > 2 Then
                data(0, 5) = tmp1(1)
            End If
            tmp1 = Split(ComboBoxEx7.Text, "/")
            If tmp1.Length > 2 Then
                data(0, 6) = tmp1(1)
            End If

            DataGridViewX1.Rows.Clear()
            ' These are the rows of the chosen Breite node. Their IsDefaultWert, read through Val,
            ' names the node whose rows are expanded below.
            Dim dataWizzard As List(Of BGRObjektKetten) = dataWizzardList.Where(Function(k) k.NodeID = curBreitenvalue).ToList
            If dataWizzard.Count > 0 Then
                For Each breite As BGRObjektKetten In dataWizzard
                    For Each szargen As BGRObjektKetten In dataWizzardList.Where(Function(c) c.NodeID = Val(breite.IsDefaultWert)).ToList
                        ' A Nennlänge child adds one row: the Breite value, then the child's
                        ' value, starting at column 6 or 7 depending on level 5.
                        If szargen.RefObjektTyp = "Nennlänge" Then
                            If data(0, 6) = "" Then

                                DataGridViewX1.Rows.Add(data(0, 0), data(0, 1), data(0, 2), data(0, 3), data(0, 4), data(0, 5), breite.RefObjektWert, szargen.RefObjektWert)
                            Else
                                DataGridViewX1.Rows.Add(data(0, 0), data(0, 1), data(0, 2), data(0, 3), data(0, 4), data(0, 5), data(0, 6), breite.RefObjektWert, szargen.RefObjektWert)
                            End If
                        ElseIf szargen.IsDefaultWert = "J" Then
                            If dataWizzard.Count > 0 Then
                                ' Here IsDefaultWert is "J", so Val gives 0 and the lookup takes
                                ' the rows with NodeID 0. Each such row adds a grid row ending
                                ' with its value.
                                For Each antrieb As BGRObjektKetten In dataWizzardList.Where(Function(c) c.NodeID = Val(szargen.IsDefaultWert)).ToList


                                    If data(0, 6) = "" Then

                                        DataGridViewX1.Rows.Add(data(0, 0), data(0, 1), data(0, 2), data(0, 3), data(0, 4), data(0, 5), breite.RefObjektWert, szargen.RefObjektWert, antrieb.RefObjektWert)
                                    Else
                                        DataGridViewX1.Rows.Add(data(0, 0), data(0, 1), data(0, 2), data(0, 3), data(0, 4), data(0, 5), data(0, 6), breite.RefObjektWert, szargen.RefObjektWert, antrieb.RefObjektWert)
                                    End If
                                Next
                            End If
                        End If
                    Next
                Next
            End If

        ElseIf curNennlänge = "" And Val(curBreite) > 0 Then
            ' This branch is reached only when the Systemhöhe text is non-empty (the branch before
            ' took the empty case), the Nennlänge text is empty and Breite is positive.
            Dim checkObjektID As String = ComboBoxEx1.Text.ToUpper
            If checkObjektID <> "" And checkObjektID <> "ZARGEN" Then
                checkObjektID = "MHL"
            End If
            ' Val reads the NodeID of the chosen Systemhöhe entry. Only rows carrying that NodeID
            ' are listed below.
            Dim curSystemhoehevalue As Integer = Val(curSystemhoehe)
            Dim data(10, 10) As String
            Dim tmp1() As String
            tmp1 = Split(ComboBoxEx1.Text, "/")
            data(0, 0) = checkObjektID

            tmp1 = Split(ComboBoxEx2.Text, "/")
            If tmp1.Length > 2 Then
                data(0, 1) = tmp1(1)
            End If
            tmp1 = Split(ComboBoxEx3.Text, "/")
            If tmp1.Length > 2 Then
                data(0, 2) = tmp1(1)
            End If
            tmp1 = Split(ComboBoxEx4.Text, "/")
            If tmp1.Length > 2 Then
                data(0, 3) = tmp1(1)
            End If
            tmp1 = Split(ComboBoxEx5.Text, "/")
            If tmp1.Length > 2 Then
                data(0, 4) = tmp1(1)
            End If
            tmp1 = Split(ComboBoxEx6.Text, "/")
            If tmp1.Length > 2 Then
                data(0, 5) = tmp1(1)
            End If
            tmp1 = Split(ComboBoxEx7.Text, "/")
            If tmp1.Length > 2 Then
                data(0, 6) = tmp1(1)
            End If
            tmp1 = Split(ComboBoxEx8.Text, "/")
            If tmp1.Length > 2 Then
                data(0, 7) = tmp1(1)
            End If

            DataGridViewX1.Rows.Clear()
            Dim dataWizzard As List(Of BGRObjektKetten) = dataWizzardList.Where(Function(l) l.NodeID = curSystemhoehevalue).ToList
            If dataWizzard.Count > 0 Then
                ' Rows are sorted by RefObjektWert as text, so "100" sorts before "20". Each row
                ' adds one grid row ending with its value, in column 7 or 8 depending on level 6.
                For Each systemhoehe As BGRObjektKetten In dataWizzard.OrderBy(Function(a) a.RefObjektWert).ToList
                    If data(0, 7) = "" Then
                        DataGridViewX1.Rows.Add(data(0, 0), data(0, 1), data(0, 2), data(0, 3), data(0, 4), data(0, 5), data(0, 6), systemhoehe.RefObjektWert)
                    Else
                        DataGridViewX1.Rows.Add(data(0, 0), data(0, 1), data(0, 2), data(0, 3), data(0, 4), data(0, 5), data(0, 6), data(0, 7), systemhoehe.RefObjektWert)
                    End If
                Next
            End If
        Else
            DataGridViewX1.Rows.Clear()
            ' Fallback when none of the three branches applies: a single row with text only in the
            ' first column.
            DataGridViewX1.Rows.Add("Keine Treffer")
        End If
        ' Button1 stays usable unless a required level was missing in the summary loop above.
        If checkStrDrawer = "-1" Then
            Button1.Enabled = False
        Else
            Button1.Enabled = True
        End If
        ' Each label's visibility follows its combo, so levels that have not been shown keep their
        ' labels hidden.
        LabelX2.Visible = ComboBoxEx2.Visible
        LabelX3.Visible = ComboBoxEx3.Visible
        LabelX4.Visible = ComboBoxEx4.Visible
        LabelX5.Visible = ComboBoxEx5.Visible
        LabelX6.Visible = ComboBoxEx6.Visible
        LabelX7.Visible = ComboBoxEx7.Visible
        LabelX8.Visible = ComboBoxEx8.Visible
        LabelX9.Visible = ComboBoxEx9.Visible
        ' Items.Count is 0 only if level 8 has never been filled, since each refill adds the blank
        ' item first. A filled but empty-choice ComboBoxEx10 stays visible.
        If ComboBoxEx10.Items.Count = 0 Then
            ComboBoxEx10.Visible = False
        End If
        LabelX10.Visible = ComboBoxEx10.Visible
    End Sub
End Class
