' Merges the cabinet at index cabParameterActive into an existing cabinet at index
' cabParameterActiveOld. It either overwrites that cabinet's list entry and drops the last entry
' (addCabBibFromDragAndDrop), or grafts its areas and parts under one area of the target
' (addCabBibToAreaDragNDrop). Both keep the form's shared collections in step: cabParameterList
' plus the backup lists cabAreaParameterBackupList and cabPartsBackupList. Entries in those backup
' lists are tied to a cabinet through cabParameterActiveID and must be re-pointed whenever a
' cabinet index changes. Both expect cabParameterActive to name the incoming cabinet on entry, and
' both leave it set to cabParameterActiveOld on exit.
Imports devDept.Graphics
Imports System.Math
Imports DevComponents.DotNetBar
Imports Newtonsoft.Json

Partial Public Class TelteDex2017
    Inherits DevComponents.DotNetBar.Metro.MetroForm

#Region "rc-Calculator"
    ''' <summary>
    ''' Replaces the cabinet at cabParameterActiveOld with the one at cabParameterActive. The old
    ''' cabinet's placement, snap links, text fields, wall and Z angle are kept unless the entry
    ''' boxes override them; the list then shrinks by one and ComboBox1 is rebuilt. Nothing happens
    ''' while isLight is True.
    ''' </summary>
    Public Sub addCabBibFromDragAndDrop(cabParameterActiveOld As Integer)
        If isLight = True Then
            Exit Sub
        End If

        ' Val returns 0 for empty or non-numeric text, so a box overrides only when it holds a
        ' positive number: TextBoxX14 empty keeps the old width, while "600" gives 600.
        Dim cabWidthNew As Double = cabParameterList(cabParameterActiveOld).cabParaWidthprop
        If Val(TextBoxX14.Text) > 0 Then cabWidthNew = Val(TextBoxX14.Text)

        Dim cabHeightNew As Double = cabParameterList(cabParameterActiveOld).cabParaHeightprop
        If Val(TextBoxX15.Text) > 0 Then cabHeightNew = Val(TextBoxX15.Text)

        Dim cabDepthNew As Double = cabParameterList(cabParameterActiveOld).cabParaDepthprop
        If Val(TextBoxX16.Text) > 0 Then cabDepthNew = Val(TextBoxX16.Text)

        Dim cabPosXNew As Double = cabParameterList(cabParameterActiveOld).cabPosXprop
        If Val(TextBoxX17.Text) > 0 Then cabPosXNew = Val(TextBoxX17.Text)

        Dim cabPosYNew As Double = cabParameterList(cabParameterActiveOld).cabPosYprop
        If Val(TextBoxX18.Text) > 0 Then cabPosYNew = Val(TextBoxX18.Text)

        Dim cabPosZNew As Double = cabParameterList(cabParameterActiveOld).cabPosZprop
        If Val(TextBoxX19.Text) > 0 Then cabPosZNew = Val(TextBoxX19.Text)

        ' -1 in TextBoxX14 is a separate signal: all three dimensions then come from the incoming
        ' cabinet, whatever TextBoxX15 and TextBoxX16 hold. The > 0 overrides above never fire for
        ' -1, so this check does not conflict with them.
        If Val(TextBoxX14.Text) = -1 Then
            cabWidthNew = cabParameterList(cabParameterActive).cabParaWidthprop
            cabDepthNew = cabParameterList(cabParameterActive).cabParaDepthprop
            cabHeightNew = cabParameterList(cabParameterActive).cabParaHeightprop
        End If

        ' Likewise, -1 in TextBoxX17 takes all three positions from the incoming cabinet.
        If Val(TextBoxX17.Text) = -1 Then
            cabPosXNew = cabParameterList(cabParameterActive).cabPosXprop
            cabPosYNew = cabParameterList(cabParameterActive).cabPosYprop
            cabPosZNew = cabParameterList(cabParameterActive).cabPosZprop
        End If

        ' Index 0 of cabIDAttachedToSnapLeft holds a cabinet index, with -1 meaning none. When the
        ' old cabinet sits at or past that neighbour's right edge (its X plus width), the edge is
        ' subtracted from the new X: a neighbour at X 100 with width 600 has its edge at 700, so a
        ' new X of 750 becomes 50.
        If cabParameterList(cabParameterActiveOld).cabIDAttachedToSnapLeft(0) <> -1 Then
            If cabParameterList(cabParameterActiveOld).cabPosXprop >= cabParameterList(cabParameterList(cabParameterActiveOld).cabIDAttachedToSnapLeft(0)).cabPosXprop + cabParameterList(cabParameterList(cabParameterActiveOld).cabIDAttachedToSnapLeft(0)).cabParaWidthprop Then
                cabPosXNew = cabPosXNew - (cabParameterList(cabParameterList(cabParameterActiveOld).cabIDAttachedToSnapLeft(0)).cabPosXprop + cabParameterList(cabParameterList(cabParameterActiveOld).cabIDAttachedToSnapLeft(0)).cabParaWidthprop)
            End If
        End If

        ' Snap links are assigned from the old entry to the incoming one so they are still present
        ' once the incoming entry takes over the old index below.
        cabParameterList(cabParameterActive).cabIDAttachedToSnapArea = cabParameterList(cabParameterActiveOld).cabIDAttachedToSnapArea
        cabParameterList(cabParameterActive).cabIDAttachedToSnapLeft = cabParameterList(cabParameterActiveOld).cabIDAttachedToSnapLeft
        cabParameterList(cabParameterActive).cabIDAttachedToSnapAreaLeftTopBack = cabParameterList(cabParameterActiveOld).cabIDAttachedToSnapAreaLeftTopBack
        cabParameterList(cabParameterActive).cabIDAttachedToSnapAreaLeftTopFront = cabParameterList(cabParameterActiveOld).cabIDAttachedToSnapAreaLeftTopFront
        cabParameterList(cabParameterActive).cabIDAttachedToSnapAreaRightTopBack = cabParameterList(cabParameterActiveOld).cabIDAttachedToSnapAreaRightTopBack
        cabParameterList(cabParameterActive).cabIDAttachedToSnapAreaRightTopFront = cabParameterList(cabParameterActiveOld).cabIDAttachedToSnapAreaRightTopFront
        cabParameterList(cabParameterActive).cabIDAttachedToSnapAreaWidthRight = cabParameterList(cabParameterActiveOld).cabIDAttachedToSnapAreaWidthRight
        cabParameterList(cabParameterActive).cabIDAttachedToSnapRight = cabParameterList(cabParameterActiveOld).cabIDAttachedToSnapRight
        cabParameterList(cabParameterActive).cabIDAttachedToSnapRightCenter = cabParameterList(cabParameterActiveOld).cabIDAttachedToSnapRightCenter
        cabParameterList(cabParameterActive).cabIDAttachedToSnapTopCenter = cabParameterList(cabParameterActiveOld).cabIDAttachedToSnapTopCenter
        cabParameterList(cabParameterActive).cabIDAttachedToSnapWidthRight = cabParameterList(cabParameterActiveOld).cabIDAttachedToSnapWidthRight

        ' Dimensions take the resolved values; the text fields, wall and Z angle come unchanged
        ' from the old cabinet.
        cabParameterList(cabParameterActive).cabParaWidthprop = cabWidthNew
        cabParameterList(cabParameterActive).cabParaDepthprop = cabDepthNew
        cabParameterList(cabParameterActive).cabParaHeightprop = cabHeightNew

        cabParameterList(cabParameterActive).cabWidthText = cabParameterList(cabParameterActiveOld).cabWidthText
        cabParameterList(cabParameterActive).cabDepthText = cabParameterList(cabParameterActiveOld).cabDepthText
        cabParameterList(cabParameterActive).cabHeightText = cabParameterList(cabParameterActiveOld).cabHeightText
        cabParameterList(cabParameterActive).cabPosXText = cabParameterList(cabParameterActiveOld).cabPosXText
        cabParameterList(cabParameterActive).cabPosYText = cabParameterList(cabParameterActiveOld).cabPosYText
        cabParameterList(cabParameterActive).cabPosZText = cabParameterList(cabParameterActiveOld).cabPosZText

        cabParameterList(cabParameterActive).cabWall = cabParameterList(cabParameterActiveOld).cabWall
        cabParameterList(cabParameterActive).cabAngleZprop = cabParameterList(cabParameterActiveOld).cabAngleZprop

        ' Positions are set through the cabParameterList_cabPos*Textprop helpers with the resolved
        ' values instead of being assigned directly.
        cabParameterList_cabPosXTextprop(cabParameterActive, cabPosXNew)
        cabParameterList_cabPosYTextprop(cabParameterActive, cabPosYNew)
        cabParameterList_cabPosZTextprop(cabParameterActive, cabPosZNew)

        ' The incoming entry now occupies the old index as well.
        cabParameterList(cabParameterActiveOld) = cabParameterList(cabParameterActive)

        ' Drops the final list entry. The re-keying below, which moves records of
        ' cabParameterActive to cabParameterActiveOld, relies on that final entry being the
        ' incoming cabinet. On an empty list the start index would be -1 and this throws.
        cabParameterList.RemoveRange(cabParameterList.Count - 1, 1)

        ' ToList takes a snapshot so the backup list is not modified while being enumerated. The
        ' replaced cabinet's areas are deleted before the incoming cabinet's areas are re-keyed to
        ' the old index; in the reverse order the re-keyed areas would be deleted too.
        Dim deleteFrontIdxTmp = (From area In cabAreaParameterBackupList Where area.cabParameterActiveID = cabParameterActiveOld).ToList()
        For Each area In deleteFrontIdxTmp
            cabAreaParameterBackupList.Remove(area)
        Next

        For Each area In cabAreaParameterBackupList
            If area.cabParameterActiveID = cabParameterActive Then
                area.cabParameterActiveID = cabParameterActiveOld
            End If
        Next


        ' Parts follow the same delete-then-re-key order as areas.
        Dim deleteCabPartTmp = (From cabpart In cabPartsBackupList Where cabpart.cabParameterActiveID = cabParameterActiveOld).ToList()

        For Each cabpart In deleteCabPartTmp
            cabPartsBackupList.Remove(cabpart)
        Next

        For Each cabpart In cabPartsBackupList
            If cabpart.cabParameterActiveID = cabParameterActive Then
                cabpart.cabParameterActiveID = cabParameterActiveOld
            End If
        Next

        ' useVarMaterial is called with the old index only after the backups point there.
        useVarMaterial(cabParameterActiveOld)

        cabParameterActive = cabParameterActiveOld
        ' maxCab is the last valid index, hence the inclusive loop: with three cabinets left it
        ' runs 0 to 2 and lists them as "1 - name" to "3 - name".
        maxCab = maxCab - 1
        ComboBox1.Items.Clear()
        For i As Integer = 0 To maxCab
            ComboBox1.Items.Add((i + 1).ToString + " - " + cabParameterList(i).cabName)
        Next
    End Sub

    ''' <summary>
    ''' Inserts the incoming cabinet at cabParameterActive into area idCA of the cabinet at
    ''' cabParameterActiveOld, where idCA 0 is the first area. The incoming first area's ID string
    ''' and level go into the form fields areaCopyStr, areaCopyLevel and areaCabID. Its areas and
    ''' parts are re-prefixed with the target area's ID string before the incoming cabinet is passed
    ''' to deleteCabinet.
    ''' </summary>
    Public Sub addCabBibToAreaDragNDrop(cabParameterActiveOld As Integer, idCA As Integer)
        Dim areaCopyStrAct As String
        areaCopyStr = cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.areaIDString
        areaCopyLevel = cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.cabIDLevel
        areaCabID = cabParameterActive
        areaCopyStrAct = cabParameterList(cabParameterActiveOld).cabAreaList(idCA).cabAreaParameters.areaIDString

        ' Level offset applied to every copied area: source level 0 dropped into a target area at
        ' level 2 gives -2, so a copied area at level 1 ends at level 3.
        Dim areaCopyLevelDrag As Integer = areaCopyLevel - cabParameterList(cabParameterActiveOld).cabAreaList(idCA).cabAreaParameters.cabIDLevel

        ' For the first area the cabinet-wide divider counts are set. A positive horizontal count
        ' wins and zeroes the vertical one; otherwise a positive vertical count zeroes the
        ' horizontal one; with both zero nothing changes.
        If idCA = 0 Then
            If cabParameterList(cabParameterActive).cabParaNoHDprop > 0 Then
                cabParameterList(cabParameterActiveOld).cabParaNoHDprop = cabParameterList(cabParameterActive).cabParaNoHDprop
                cabParameterList(cabParameterActiveOld).cabParaNoVDprop = 0
            ElseIf cabParameterList(cabParameterActive).cabParaNoVDprop > 0 Then
                cabParameterList(cabParameterActiveOld).cabParaNoVDprop = cabParameterList(cabParameterActive).cabParaNoVDprop
                cabParameterList(cabParameterActiveOld).cabParaNoHDprop = 0
            End If
        ElseIf idCA > 0 Then
            ' For an inner area the target area gets both counts. cabParameterActive is switched
            ' to the old index only for the cabParameterBackup call and then set to maxCab, so the
            ' incoming cabinet is expected to sit at index maxCab.
            cabParameterList(cabParameterActiveOld).cabAreaList(idCA).cabAreaParameters.noHDivider = cabParameterList(cabParameterActive).cabParaNoHDprop
            cabParameterList(cabParameterActiveOld).cabAreaList(idCA).cabAreaParameters.noVDivider = cabParameterList(cabParameterActive).cabParaNoVDprop
            cabParameterActive = cabParameterActiveOld
            cabParameterBackup(idCA, cabParameterList(cabParameterActiveOld).cabAreaList(idCA).idColumnprop, cabParameterList(cabParameterActiveOld).cabAreaList(idCA).idRowprop, 0, cabParameterList(cabParameterActiveOld).cabAreaList(idCA).idSubAreaprop, cabParameterList(cabParameterActiveOld).cabAreaList(idCA).idLevelprop, cabParameterList(cabParameterActiveOld).cabAreaList(idCA).cabAreaParameters.areaIDString)
            cabParameterActive = maxCab
        End If

        ' Both snapshots are taken before RemoveAll. The first holds the old cabinet's areas whose
        ' ID starts with the target area's ID, and they are cloned back in below; the second
        ' supplies zDiffTop.
        Dim deleteFrontListTmp = (From area In cabAreaParameterBackupList Where area.cabParameterActiveID = cabParameterActiveOld And area.areaIDString.StartsWith(areaCopyStrAct)).ToList()

        Dim deleteFrontListTmp1 = (From area In cabAreaParameterBackupList Where area.cabParameterActiveID = cabParameterActiveOld And area.areaIDString = areaCopyStr).ToList()


        ' And binds tighter than Or, so this removes the old cabinet's areas under the target
        ' prefix plus any area, of any cabinet, whose ID equals areaCopyStr.
        cabAreaParameterBackupList.RemoveAll(Function(cabarea) cabarea.cabParameterActiveID = cabParameterActiveOld And (cabarea.areaIDString.StartsWith(areaCopyStrAct)) Or cabarea.areaIDString = areaCopyStr)

        For Each area In deleteFrontListTmp
            ' Each front is cloned into a new list that replaces the clone's fronts, so the added
            ' entry does not reuse the snapshot area's front list.
            Dim frontedList As New List(Of cabAreaParameter.front)
            For Each front In area.fronts
                frontedList.Add(DirectCast(front.Clone, cabAreaParameter.front))
            Next
            cabAreaParameterBackupList.Add(DirectCast(area.Clone, cabAreaParameter))

            cabAreaParameterBackupList.Last.fronts = frontedList
            ' Drops the first Len(areaCopyStr) characters of the ID and puts areaCopyStrAct in
            ' front.
            cabAreaParameterBackupList.Last.areaIDString = areaCopyStrAct & Mid(cabAreaParameterBackupList.Last.areaIDString, Len(areaCopyStr) + 1)
            ' The area whose ID now equals the target ID gets the incoming cabinet's name. For an
            ' inner area it also gets the divider counts and the zDiffTop of the last snapshot
            ' area with ID areaCopyStr; Last throws if that snapshot is empty. At this point
            ' cabParameterActive names the incoming cabinet in both cases.
            If cabAreaParameterBackupList.Last.areaIDString = areaCopyStrAct And idCA > 0 Then
                cabAreaParameterBackupList.Last.noHDivider = cabParameterList(cabParameterActive).cabParaNoHDprop
                cabAreaParameterBackupList.Last.noVDivider = cabParameterList(cabParameterActive).cabParaNoVDprop
                cabAreaParameterBackupList.Last.zDiffTop = deleteFrontListTmp1.Last.zDiffTop
                cabAreaParameterBackupList.Last.areaNameString = cabParameterList(cabParameterActive).cabName
            ElseIf cabAreaParameterBackupList.Last.areaIDString = areaCopyStrAct And idCA = 0 Then
                cabAreaParameterBackupList.Last.areaNameString = cabParameterList(cabParameterActive).cabName
            End If
            ' Each copied area is shifted by the level offset and re-owned by the target cabinet.
            cabAreaParameterBackupList.Last.cabIDLevel = cabAreaParameterBackupList.Last.cabIDLevel - areaCopyLevelDrag
            cabAreaParameterBackupList.Last.cabParameterActiveID = cabParameterActiveOld
        Next

        ' The old cabinet's parts under the target prefix are removed before the incoming parts
        ' are re-keyed; in the reverse order the re-keyed parts would match this filter and be
        ' removed too.
        Dim deleteCabPartListTmp = (From cabpart In cabPartsBackupList Where cabpart.cabParameterActiveID = cabParameterActiveOld And cabpart.partIDStr.StartsWith(areaCopyStrAct)).ToList()

        For Each cabpart In deleteCabPartListTmp
            cabPartsBackupList.Remove(cabpart)
        Next

        For Each cabpart In cabPartsBackupList
            If cabpart.cabParameterActiveID = cabParameterActive Then
                cabpart.cabParameterActiveID = cabParameterActiveOld
                ' partIDStr is a backslash-separated list, and each segment loses its first
                ' areaCopyStr.Length characters and gains areaCopyStrAct. With areaCopyStr "0" and
                ' areaCopyStrAct "2", "0a\0b" becomes "2a\2b". A segment no longer than
                ' areaCopyStr shrinks to just the prefix, because Mid then returns an empty
                ' string.
                Dim partIdCount = Split(cabpart.partIDStr, "\", -1, CompareMethod.Binary)
                Dim partIDTmp As String = ""
                For Each id In partIdCount
                    id = Mid(id, 1 + areaCopyStr.Length)
                    If partIDTmp = "" Then
                        partIDTmp = areaCopyStrAct & id
                    Else
                        partIDTmp = partIDTmp & "\" & areaCopyStrAct & id
                    End If
                Next
                cabpart.partIDStr = partIDTmp

            End If
        Next

        ' The incoming cabinet takes the old cabinet's snap links just before deleteCabinet is
        ' called on it; afterwards cabParameterActive points at the target.
        cabParameterList(cabParameterActive).cabIDAttachedToSnapLeft = cabParameterList(cabParameterActiveOld).cabIDAttachedToSnapLeft
        cabParameterList(cabParameterActive).cabIDAttachedToSnapRight = cabParameterList(cabParameterActiveOld).cabIDAttachedToSnapRight
        cabParameterList(cabParameterActive).cabIDAttachedToSnapArea = cabParameterList(cabParameterActiveOld).cabIDAttachedToSnapArea
        cabParameterList(cabParameterActive).cabIDAttachedToSnapAreaLeftTopBack = cabParameterList(cabParameterActiveOld).cabIDAttachedToSnapAreaLeftTopBack
        cabParameterList(cabParameterActive).cabIDAttachedToSnapAreaLeftTopFront = cabParameterList(cabParameterActiveOld).cabIDAttachedToSnapAreaLeftTopFront
        cabParameterList(cabParameterActive).cabIDAttachedToSnapAreaRightTopBack = cabParameterList(cabParameterActiveOld).cabIDAttachedToSnapAreaRightTopBack
        cabParameterList(cabParameterActive).cabIDAttachedToSnapAreaRightTopFront = cabParameterList(cabParameterActiveOld).cabIDAttachedToSnapAreaRightTopFront
        cabParameterList(cabParameterActive).cabIDAttachedToSnapRightCenter = cabParameterList(cabParameterActiveOld).cabIDAttachedToSnapRightCenter
        cabParameterList(cabParameterActive).cabIDAttachedToSnapTopCenter = cabParameterList(cabParameterActiveOld).cabIDAttachedToSnapTopCenter
        cabParameterList(cabParameterActive).cabIDAttachedToSnapWidthRight = cabParameterList(cabParameterActiveOld).cabIDAttachedToSnapWidthRight

        deleteCabinet(cabParameterActive)
        cabParameterActive = cabParameterActiveOld
    End Sub
#End Region

    Public Sub fillHelpItems()

    End Sub
End Class
