' Builds material sets from the combo box choices on a cabinet part form and applies them to the
' selected parts. createMaterialSet looks each choice up in the shared catalog lists, replaces any
' set named MatSetNameText and registers the new set with both viewports. addMaterialSetToPart
' then gives the last set in cabMaterialsetList to the current part and refreshes the detail view,
' so it must run after a createMaterialSet that added a set. ButtonX3_Click walks the selection in
' partActiveIDs and either stores an individual-part record or calls addMaterialSetPartType per
' cabinet. It changes cabParameterActive along the way and restores it before redrawing.
Imports System.Drawing.Color
Imports devDept.Eyeshot.Entities
Imports devDept.Graphics
Imports devDept.Eyeshot.Translators
Imports devDept.Geometry
Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb

Partial Public Class partDisplay
    Inherits System.Windows.Forms.Form

    Private Sub ButtonX3_Click(sender As Object, e As EventArgs) Handles ButtonX3.Click
        Dim idPart As Integer
        Dim idSubPart As Integer

        ' partActiveIDs holds ";"-separated "cabinet_part" entries with 1-based numbers, for
        ' example "2_3;2_5".
        Dim listStr As String() = Split(partActiveIDs, ";")


        ' Each value is stored wrapped in semicolons, as in ";A;B;", so the Contains test matches
        ' whole values only and "1" is not found inside "12".
        Dim partsAktivIDsFilterType As String = ";" 'nach PartType Unterscheiden
        Dim partsAktivIDsFilterName As String = ";"
        Dim partsNameCount As Integer = 0
        For ia As Integer = 0 To listStr.Length - 1
            Dim sub_listStr As String() = Split(listStr(ia), "_")
            If sub_listStr.Length > 1 Then

                ' Converts the 1-based IDs to 0-based indexes, so "2_3" gives idPart 1 and
                ' idSubPart 2. Val returns 0 for non-numeric text, which gives -1. After the loop
                ' both variables hold the last parsed entry.
                idPart = Val(sub_listStr(0)) - 1
                idSubPart = Val(sub_listStr(1)) - 1

                If Not partsAktivIDsFilterType.Contains(";" & cabParameterList(idPart).partType(cabParameterList(idPart).cabPartList(idSubPart).partType).partTypeGroupID & ";") Then
                    partsAktivIDsFilterType = partsAktivIDsFilterType & cabParameterList(idPart).partType(cabParameterList(idPart).cabPartList(idSubPart).partType).partTypeGroupID & ";"
                End If
                If Not partsAktivIDsFilterName.Contains(";" & cabParameterList(idPart).cabPartList(idSubPart).partName & ";") Then
                    partsAktivIDsFilterName = partsAktivIDsFilterName & cabParameterList(idPart).cabPartList(idSubPart).partName & ";"
                    ' partsNameCount counts distinct part names and later decides whether the set
                    ' is applied by part-type group.
                    partsNameCount = partsNameCount + 1
                End If
            End If
        Next

        ' The branches below move cabParameterActive to each selected cabinet, so the caller's
        ' value is saved here and put back at the end.
        Dim cabParameterActiveBackup As Integer = cabParameterActive

        ' VB Split returns at least one element, so this holds even for an empty partActiveIDs.
        ' That gives {""}, and the single-entry branch then runs with idPart and idSubPart still
        ' 0.
        If listStr.Length <> 0 Then

            If listStr.Length = 1 Then
                ' Parts marked as individual parts don't get a material set. Instead, a record
                ' keyed by TextBoxX38.Text is stored in the active cabinet's
                ' cabIndividualPartsList.
                If cabParameterList(idPart).cabPartList(idSubPart).partName.StartsWith(strEinzelteilMarker) Then
                    Dim iaGefunden As Boolean = False
                    For ia = 0 To cabParameterList(cabParameterActive).cabIndividualPartsList.Count - 1
                        ' The key is matched together with its trailing ";" so that "A1" does not
                        ' match "A10;...". The first match is overwritten with a 17-field
                        ' ";"-joined record of the form's fields.
                        If cabParameterList(cabParameterActive).cabIndividualPartsList(ia).StartsWith(TextBoxX38.Text & ";") And iaGefunden = False Then
                            cabParameterList(cabParameterActive).cabIndividualPartsList(ia) = TextBoxX38.Text & ";" & TextBoxX35.Text & ";" & TextBoxX36.Text & ";" & ComboBoxEx2.Text & ";" & ComboBoxEx3.Text & ";" & ComboBoxEx4.Text & ";" & ComboBoxEx6.Text & ";" & ComboBoxEx5.Text & ";" & ComboBoxEx8.Text & ";" & ComboBoxEx7.Text & ";" & ComboBoxEx9.Text & ";" & ComboBoxEx10.Text & ";" & TextBoxX14.Text & ";" & TextBoxX16.Text & ";" & TextBoxX15.Text & ";" & TextBoxX17.Text & ";" & TextBoxX37.Text

                            iaGefunden = True
                        ElseIf cabParameterList(cabParameterActive).cabIndividualPartsList(ia).StartsWith(TextBoxX38.Text & ";") And iaGefunden = True Then
                            ' Later records with the same key are only flagged inside the loop.
                            ' Removing them here would shift the indexes of the running For loop.
                            cabParameterList(cabParameterActive).cabIndividualPartsList(ia) = "Delete"
                        End If
                    Next
                    ' If no record had the key, the new record is appended. Flagged duplicates can
                    ' only exist when a match was found, so they are purged only in that case.
                    If iaGefunden = False Then
                        cabParameterList(cabParameterActive).cabIndividualPartsList.Add(TextBoxX38.Text & ";" & TextBoxX35.Text & ";" & TextBoxX36.Text & ";" & ComboBoxEx2.Text & ";" & ComboBoxEx3.Text & ";" & ComboBoxEx4.Text & ";" & ComboBoxEx6.Text & ";" & ComboBoxEx5.Text & ";" & ComboBoxEx8.Text & ";" & ComboBoxEx7.Text & ";" & ComboBoxEx9.Text & ";" & ComboBoxEx10.Text & ";" & TextBoxX14.Text & ";" & TextBoxX16.Text & ";" & TextBoxX15.Text & ";" & TextBoxX17.Text & ";" & TextBoxX37.Text)
                    Else
                        cabParameterList(cabParameterActive).cabIndividualPartsList.RemoveAll(Function(a) a = "Delete")
                    End If
                Else
                    Dim sub_listStr As String() = Split(listStr(0), "_")
                    If sub_listStr.Length > 1 Then

                        idPart = Val(sub_listStr(0)) - 1
                        idSubPart = Val(sub_listStr(1)) - 1

                        ' cabParameterActive points at the entry's cabinet during the call and is
                        ' restored after the branch.
                        cabParameterActive = idPart
                        addMaterialSetPartType(cabParameterList(idPart).cabPartList(idSubPart).partType)
                    End If
                End If
            ElseIf listStr.Length = 2 And listStr(1) = "" Then
                ' A selection ending in ";", such as "2_3;", splits into {"2_3",""} and is handled
                ' exactly like a single entry. idPart and idSubPart from the first loop already
                ' describe that entry.
                Dim sub_listStr As String() = Split(listStr(0), "_")
                If cabParameterList(idPart).cabPartList(idSubPart).partName.StartsWith(strEinzelteilMarker) Then
                    Dim iaGefunden As Boolean = False
                    For ia = 0 To cabParameterList(cabParameterActive).cabIndividualPartsList.Count - 1
                        If cabParameterList(cabParameterActive).cabIndividualPartsList(ia).StartsWith(TextBoxX38.Text & ";") And iaGefunden = False Then
                            cabParameterList(cabParameterActive).cabIndividualPartsList(ia) = TextBoxX38.Text & ";" & TextBoxX35.Text & ";" & TextBoxX36.Text & ";" & ComboBoxEx2.Text & ";" & ComboBoxEx3.Text & ";" & ComboBoxEx4.Text & ";" & ComboBoxEx6.Text & ";" & ComboBoxEx5.Text & ";" & ComboBoxEx8.Text & ";" & ComboBoxEx7.Text & ";" & ComboBoxEx9.Text & ";" & ComboBoxEx10.Text & ";" & TextBoxX14.Text & ";" & TextBoxX16.Text & ";" & TextBoxX15.Text & ";" & TextBoxX17.Text & ";" & TextBoxX37.Text

                            iaGefunden = True
                        ElseIf cabParameterList(cabParameterActive).cabIndividualPartsList(ia).StartsWith(TextBoxX38.Text & ";") And iaGefunden = True Then
                            cabParameterList(cabParameterActive).cabIndividualPartsList(ia) = "Delete"
                        End If
                    Next
                    If iaGefunden = False Then
                        cabParameterList(cabParameterActive).cabIndividualPartsList.Add(TextBoxX38.Text & ";" & TextBoxX35.Text & ";" & TextBoxX36.Text & ";" & ComboBoxEx2.Text & ";" & ComboBoxEx3.Text & ";" & ComboBoxEx4.Text & ";" & ComboBoxEx6.Text & ";" & ComboBoxEx5.Text & ";" & ComboBoxEx8.Text & ";" & ComboBoxEx7.Text & ";" & ComboBoxEx9.Text & ";" & ComboBoxEx10.Text & ";" & TextBoxX14.Text & ";" & TextBoxX16.Text & ";" & TextBoxX15.Text & ";" & TextBoxX17.Text & ";" & TextBoxX37.Text)
                    Else
                        cabParameterList(cabParameterActive).cabIndividualPartsList.RemoveAll(Function(a) a = "Delete")
                    End If
                Else
                    If sub_listStr.Length > 1 Then

                        idPart = Val(sub_listStr(0)) - 1
                        idSubPart = Val(sub_listStr(1)) - 1

                        cabParameterActive = idPart
                        addMaterialSetPartType(cabParameterList(idPart).cabPartList(idSubPart).partType)
                    End If
                End If

            Else
                ' Several entries are selected. Each entry either gets its own part type's set or
                ' triggers group-wide application for its cabinet.
                For ia As Integer = 0 To listStr.Length - 1
                    Dim sub_listStr As String() = Split(listStr(ia), "_")
                    ' Splitting ";A;B;" gives {"","A","B",""}, so one collected group yields
                    ' length 3 and two groups yield length 4.
                    Dim partsAktivIDs_List As String() = Split(partsAktivIDsFilterType, ";")
                    ' With fewer than two distinct part names, each entry gets the set for its own
                    ' part type.
                    If partsAktivIDs_List.Length <= 1 Or partsNameCount < 2 Then
                        If sub_listStr.Length > 1 Then

                            idPart = Val(sub_listStr(0)) - 1
                            idSubPart = Val(sub_listStr(1)) - 1


                            cabParameterActive = idPart
                            addMaterialSetPartType(cabParameterList(idPart).cabPartList(idSubPart).partType)
                        End If
                    ElseIf partsAktivIDs_List.Length > 2 Then
                        ' idPart here is the cabinet of the current entry.
                        If sub_listStr.Length > 1 Then
                            ' Only the cabinet index is needed here, because every part type of
                            ' that cabinet is checked against the collected groups.
                            idPart = Val(sub_listStr(0)) - 1
                            cabParameterActive = idPart
                            ' Every part type of the cabinet whose group ID is among the selected
                            ' groups gets the set. A cabinet named by several entries repeats
                            ' these calls once per entry.
                            For Each pt As PartTypes In cabParameterList(idPart).partType
                                If partsAktivIDs_List.Contains(pt.partTypeGroupID) Then
                                    addMaterialSetPartType(pt.partTypeID)
                                End If
                            Next
                        End If
                    End If
                Next
            End If
        End If

        cabParameterActive = cabParameterActiveBackup

        ' Redraws after all changes, with cabParameterActive already restored.
        reDrawAll(partCNC)

    End Sub

    ''' <summary>
    ''' Resolves the ten combo box selections to catalog objects and stores them as one Materialsets
    ''' entry named MatSetNameText.
    ''' </summary>
    Private Sub createMaterialSet()
        Dim beschreibungBatchID() As String
        Dim beschreibungDecorSurfaceFrontID() As String
        Dim beschreibungSurfaceFrontID() As String
        Dim beschreibungVeneerFrontID() As String
        Dim beschreibungVeneerBackID() As String
        Dim beschreibungSurfaceBackID() As String
        Dim beschreibungEdgeFrontID() As String
        Dim beschreibungEdgeBackID() As String
        Dim beschreibungEdgeLeftID() As String
        Dim beschreibungEdgeRightID() As String


        ' Only the text before trennerDescription is used as the lookup key. Split yields at least
        ' one element, so index 0 exists even for empty combo text.
        beschreibungBatchID = Split(ComboBoxEx2.Text, trennerDescription)
        beschreibungBatchID(0).Trim()

        beschreibungDecorSurfaceFrontID = Split(ComboBoxEx6.Text, trennerDescription)
        beschreibungDecorSurfaceFrontID(0).Trim()

        beschreibungSurfaceFrontID = Split(ComboBoxEx5.Text, trennerDescription)
        beschreibungSurfaceFrontID(0).Trim()

        beschreibungVeneerFrontID = Split(ComboBoxEx3.Text, trennerDescription)
        beschreibungVeneerFrontID(0).Trim()

        beschreibungVeneerBackID = Split(ComboBoxEx4.Text, trennerDescription)
        beschreibungVeneerBackID(0).Trim()

        beschreibungSurfaceBackID = Split(ComboBoxEx8.Text, trennerDescription)
        beschreibungSurfaceBackID(0).Trim()

        beschreibungEdgeFrontID = Split(ComboBoxEx8.Text, trennerDescription)
        beschreibungEdgeFrontID(0).Trim()

        beschreibungEdgeBackID = Split(ComboBoxEx7.Text, trennerDescription)
        beschreibungEdgeBackID(0).Trim()

        beschreibungEdgeLeftID = Split(ComboBoxEx9.Text, trennerDescription)
        beschreibungEdgeLeftID(0).Trim()

        beschreibungEdgeRightID = Split(ComboBoxEx10.Text, trennerDescription)
        beschreibungEdgeRightID(0).Trim()

        ' Keys are trimmed inside each lambda, and every lookup keeps all catalog entries with
        ' that name.
        Dim newPanel As List(Of Panels) = cabPanelList.Where(Function(a) a.panelName = beschreibungBatchID(0).Trim).ToList
        ' The front surface must match both the name from ComboBoxEx6 and the ID from ComboBoxEx5.
        ' The back surface uses the same name with the ID from ComboBoxEx8.
        Dim newSurfacesFront As List(Of Surfaces) = cabSurfaceList.Where(Function(a) a.surfaceName = beschreibungDecorSurfaceFrontID(0).Trim And a.surfaceID = beschreibungSurfaceFrontID(0).Trim).ToList
        Dim newSurfacesBack As List(Of Surfaces) = cabSurfaceList.Where(Function(a) a.surfaceName = beschreibungDecorSurfaceFrontID(0).Trim And a.surfaceID = beschreibungSurfaceBackID(0).Trim).ToList
        Dim newVeneersFront As List(Of Veneers) = cabVeneerList.Where(Function(a) a.veneerName = beschreibungVeneerFrontID(0).Trim).ToList
        Dim newVeneersBack As List(Of Veneers) = cabVeneerList.Where(Function(a) a.veneerName = beschreibungVeneerBackID(0).Trim).ToList
        Dim newEdgesFront As List(Of Edges) = cabEdgeList.Where(Function(a) a.edgeName = beschreibungEdgeFrontID(0).Trim).ToList
        Dim newEdgesBack As List(Of Edges) = cabEdgeList.Where(Function(a) a.edgeName = beschreibungEdgeBackID(0).Trim).ToList
        Dim newEdgesLeft As List(Of Edges) = cabEdgeList.Where(Function(a) a.edgeName = beschreibungEdgeLeftID(0).Trim).ToList
        Dim newEdgesRight As List(Of Edges) = cabEdgeList.Where(Function(a) a.edgeName = beschreibungEdgeRightID(0).Trim).ToList

        ' A blank selection appends a default object so the count check below passes. It is
        ' appended after any real matches, so Item(0) still prefers a catalog entry.
        If ComboBoxEx6.Text = "" Then
            newSurfacesFront.Add(New Surfaces)
        End If

        If ComboBoxEx5.Text = "" Then
            newSurfacesFront.Add(New Surfaces)
        End If

        If ComboBoxEx3.Text = "" Then
            newVeneersFront.Add(New Veneers)
        End If

        If ComboBoxEx4.Text = "" Then
            newVeneersBack.Add(New Veneers)
        End If

        If ComboBoxEx8.Text = "" Then
            newEdgesFront.Add(New Edges)
        End If

        If ComboBoxEx7.Text = "" Then
            newEdgesBack.Add(New Edges)
        End If

        If ComboBoxEx9.Text = "" Then
            newEdgesLeft.Add(New Edges)
        End If

        If ComboBoxEx10.Text = "" Then
            newEdgesRight.Add(New Edges)
        End If

        ' Any set with this name is removed before the check below, so it is gone even when the
        ' new set cannot be built.
        If cabMaterialsetList.Where(Function(a) a.materialName = MatSetNameText).ToList.Count > 0 Then
            cabMaterialsetList.RemoveAll(Function(a) a.materialName = MatSetNameText)
        End If

        ' All nine lookups need at least one entry, otherwise no set is added and Item(0) is never
        ' reached on an empty list.
        If newPanel.Count > 0 And newSurfacesFront.Count > 0 And newSurfacesBack.Count > 0 And newVeneersFront.Count > 0 And newVeneersBack.Count > 0 And newEdgesFront.Count > 0 And newEdgesBack.Count > 0 And newEdgesLeft.Count > 0 And newEdgesRight.Count > 0 Then

            ' The constructor takes the back veneer and surface before the front ones, then the
            ' edges in the order front, back, left, right.
            cabMaterialsetList.Add(New Materialsets(MatSetNameText, newPanel.Item(0), newVeneersBack.Item(0), newVeneersFront.Item(0), newSurfacesBack.Item(0), newSurfacesFront.Item(0), newEdgesFront.Item(0), newEdgesBack.Item(0), newEdgesLeft.Item(0), newEdgesRight.Item(0)))

            ' Last is the set just added. Both the main model and the detail
            ' viewport get the material so each can render it.
            TelteDex2017.addNewMaterial(TelteDex2017.Model1, cabMaterialsetList.Last, True)
            TelteDex2017.addNewMaterial(ViewportLayout1Detail, cabMaterialsetList.Last, False)
        End If
    End Sub

    ''' <summary>
    ''' Applies whatever set is last in cabMaterialsetList, which is the one createMaterialSet just
    ''' added only if its check passed. Last throws on an empty list.
    ''' </summary>
    Private Sub addMaterialSetToPart()
        cabDrawing.addMaterialSetToPart(partCNC.idPartStr, cabMaterialsetList.Last, partCNC.partCabinetActive, "")

        reDrawAll(partCNC)

        ' The detail view's material and edge labels show the raw combo texts, descriptions
        ' included.
        CType(ViewportLayout1Detail.Entities.Item(idMatrialText), Text).TextString = ComboBoxEx2.Text

        CType(ViewportLayout1Detail.Entities.Item(idEdgeFrontText), Text).TextString = ComboBoxEx8.Text
        CType(ViewportLayout1Detail.Entities.Item(idEdgeBackText), Text).TextString = ComboBoxEx7.Text
        CType(ViewportLayout1Detail.Entities.Item(idEdgeLeftText), Text).TextString = ComboBoxEx9.Text
        CType(ViewportLayout1Detail.Entities.Item(idEdgeRightText), Text).TextString = ComboBoxEx10.Text

        Dim ent As Solid
        ent = CType(ViewportLayout1Detail.Entities.Item(idTopView), Solid)
        ' The top and bottom solids take the material and name from the newest entry in
        ' cabPartsBackupList, so that list must be non-empty.
        TelteDex2017.psApplyMaterialNow(ent, cabPartsBackupList.Last.partMaterialCADName, cabPartsBackupList.Last.newPartListName, 1, 1)

        ent = CType(ViewportLayout1Detail.Entities.Item(idBottomView), Solid)
        TelteDex2017.psApplyMaterialNow(ent, cabPartsBackupList.Last.partMaterialCADName, cabPartsBackupList.Last.newPartListName, 1, 1)

        ' Regen rebuilds the entities' graphics after the text and material changes, and
        ' Invalidate makes the viewport repaint them.
        ViewportLayout1Detail.Entities.Regen(Nothing)
        ViewportLayout1Detail.Invalidate()

    End Sub

End Class
