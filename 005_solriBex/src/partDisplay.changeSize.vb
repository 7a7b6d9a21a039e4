' Turns a size edit on the selected CNC part into a change of the active cabinet's parameters.
' changeValInCab matches the edited entry's text against the combo box labels and uses the label's
' position and the part's orientation to choose one of six arrow directions, which it hands to
' changeSize. changeSize picks a changeVarsUI setter from that direction, the part name and, for
' several parts, whether the parent area is at level 0. Both methods then call
' findChangesForArrow. Every lookup goes through partCNC and the active entry of
' globalVars.cabParameterList, so both must be set before either method runs.
Imports System.Math
Imports System.Windows.Forms
Imports devDept.Graphics
Imports solriBex.Rendering
Partial Public Class partDisplay
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The direction string chooses the edge: Ymin and Ymax set front and back overlaps, Xmin and
    ''' Xmax set left and right, and Zmin and Zmax set bottom and top. If the direction or the part
    ''' name matches no branch, nothing is changed, but findChangesForArrow still runs at the end.
    ''' </summary>
    Private Sub changeSize(ByVal cabChangeStr As String, ByVal valChange As Double)
        If cabChangeStr = "ArrowPartYmin" Then
            If partCNC.partName = cabConstants.nameBenchtop Then
                ' The benchtop writes the cabinet-level benchtop overlap, not an area value, so no
                ' area index is passed.
                changeVarsUI.cabParameterList_cabTrimPanelTopOverlapFront(valChange)
            ElseIf partCNC.partName = cabConstants.nameSeiteLinks And globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabAreaList.Item(partCNC.idParentAreaprop).idLevelprop = 0 Then
                ' Side panels only change the cabinet-wide overlap when their parent area has
                ' idLevelprop 0. At any other level no branch here matches them, so their front
                ' edge stays as it is.
                changeVarsUI.cabParameterList_cabOverlapLeftSideFront(valChange)
            ElseIf partCNC.partName = cabConstants.nameSeiteRechts And globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabAreaList.Item(partCNC.idParentAreaprop).idLevelprop = 0 Then
                changeVarsUI.cabParameterList_cabOverlapRightSideFront(valChange)
            ElseIf partCNC.partName = cabConstants.nameBodenOben And globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabAreaList.Item(partCNC.idParentAreaprop).idLevelprop = 0 Then
                ' A top panel at level 0 writes the cabinet-level overlap. At any other level, the
                ' next branch writes the area parameters of the area given by idParentAreaprop.
                changeVarsUI.cabParameterList_cabOverlapTopFront(valChange)
            ElseIf partCNC.partName = cabConstants.nameBodenOben Then
                changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_overlapHorizontalTopFront(partCNC.idParentAreaprop, valChange, partCNC.idParentAreaprop, partCNC.idParentAreaprop)
            End If
            ' The bottom-panel and shelf checks are separate If blocks, not further ElseIf
            ' branches of the chain above. Each block is therefore tested on its own, even after a
            ' setter in the first chain has run.
            If partCNC.partName = cabConstants.nameBodenUnten And globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabAreaList.Item(partCNC.idParentAreaprop).idLevelprop = 0 Then
                changeVarsUI.cabParameterList_cabOverlapBottomFront(valChange)
            ElseIf partCNC.partName = cabConstants.nameBodenUnten Then
                changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_offsetBottomFront(partCNC.idParentAreaprop, valChange, partCNC.idParentAreaprop, partCNC.idParentAreaprop)
            End If
            ' Both shelf kinds share the horizontal front-overlap setter, and no level check
            ' applies to them on this edge.
            If partCNC.partName = cabConstants.nameZwischenBoden Or partCNC.partName = cabConstants.nameFachBoden Then
                changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_overlapHorizontalFront(partCNC.idParentAreaprop, valChange, partCNC.idParentAreaprop, partCNC.idParentAreaprop)
            End If
            If partCNC.partName = cabConstants.nameMittelSeite Then
                changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_overlapVerticalFront(partCNC.idParentAreaprop, valChange, partCNC.idParentAreaprop, partCNC.idParentAreaprop)
            End If
        ElseIf cabChangeStr = "ArrowPartYmax" Then
            ' The benchtop goes to the cabinet-level back overlap through the trim-panel setter,
            ' the same way its front edge does.
            If partCNC.partName = cabConstants.nameBenchtop And globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabPartList.Item(partCNC.idPartprop).idPartStr = globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabPartList.Item(partCNC.idPartprop).idPartStr Then
                changeVarsUI.cabParameterList_cabTrimPanelTopOverlapBack(valChange)
            ElseIf partCNC.partName = cabConstants.nameSeiteLinks And globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabAreaList.Item(partCNC.idParentAreaprop).idLevelprop = 0 Then
                changeVarsUI.cabParameterList_cabOverlapLeftSideBack(valChange)
            ElseIf partCNC.partName = cabConstants.nameSeiteRechts And globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabAreaList.Item(partCNC.idParentAreaprop).idLevelprop = 0 Then
                changeVarsUI.cabParameterList_cabOverlapRightSideBack(valChange)
            ElseIf partCNC.partName = cabConstants.nameBodenOben And globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabAreaList.Item(partCNC.idParentAreaprop).idLevelprop = 0 Then
                changeVarsUI.cabParameterList_cabOverlapTopBack(valChange)
            ElseIf partCNC.partName = cabConstants.nameBodenOben Then
                changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_overlapHorizontalTopBack(partCNC.idParentAreaprop, valChange, partCNC.idPartprop, partCNC.idParentAreaprop)
            ElseIf partCNC.partName = cabConstants.nameBodenUnten And globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabAreaList.Item(partCNC.idParentAreaprop).idLevelprop = 0 Then
                changeVarsUI.cabParameterList_cabOverlapBottomBack(valChange)
            ElseIf partCNC.partName = cabConstants.nameBodenUnten Then
                changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_offsetBottomBack(partCNC.idParentAreaprop, valChange, partCNC.idParentAreaprop, partCNC.idParentAreaprop)
            ElseIf (partCNC.partName = cabConstants.nameZwischenBoden Or partCNC.partName = cabConstants.nameFachBoden) And globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabAreaList.Item(partCNC.idParentAreaprop).idSubAreaprop = 0 Then
                ' For shelves the back edge depends on the parent area's idSubAreaprop. A value of
                ' 0 sets the horizontal back overlap. A value of 10 or more goes to the horizontal
                ' front-overlap setter in the next branch. Values 1 to 9 match no branch, so
                ' nothing changes.
                changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_overlapHorizontalBack(partCNC.idParentAreaprop, valChange, partCNC.idParentAreaprop, partCNC.idParentAreaprop)
            ElseIf (partCNC.partName = cabConstants.nameZwischenBoden Or partCNC.partName = cabConstants.nameFachBoden) And globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabAreaList.Item(partCNC.idParentAreaprop).idSubAreaprop >= 10 Then
                changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_overlapHorizontalFront(partCNC.idParentAreaprop, valChange, partCNC.idParentAreaprop, partCNC.idParentAreaprop)
            ElseIf partCNC.partName = cabConstants.nameMittelSeite Then
                ' The vertical back overlap of nameMittelSeite is set for every level, with no
                ' idLevelprop test.
                changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_overlapVerticalBack(partCNC.idParentAreaprop, valChange, partCNC.idParentAreaprop, partCNC.idParentAreaprop)
            End If

        ElseIf cabChangeStr = "ArrowPartXmin" Then

            ' On the X edges, only the benchtop and nameZwischenBoden respond. nameFachBoden, side
            ' panels and all other parts fall through unchanged.
            If partCNC.partName = cabConstants.nameBenchtop Then
                changeVarsUI.cabParameterList_cabTrimPanelTopOverlapLeft(valChange)
            ElseIf partCNC.partName = cabConstants.nameZwischenBoden Then
                changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_overlapHorizontalLeft(partCNC.idParentAreaprop, valChange, partCNC.idParentAreaprop, partCNC.idParentAreaprop)
            End If
        ElseIf cabChangeStr = "ArrowPartXmax" Then

            If partCNC.partName = cabConstants.nameBenchtop Then
                changeVarsUI.cabParameterList_cabTrimPanelTopOverlapRight(valChange)
            ElseIf partCNC.partName = cabConstants.nameZwischenBoden Then
                changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_overlapHorizontalRight(partCNC.idParentAreaprop, valChange, partCNC.idParentAreaprop, partCNC.idParentAreaprop)
            End If
        ElseIf cabChangeStr = "ArrowPartZmin" Then
            ' Z edits reach four kinds of part: the bottom offset of nameRW, the vertical overlap
            ' of nameMittelSeite, the front overlap of doors, and, only at level 0, the bottom
            ' overlaps of the side panels.
            If partCNC.partName = cabConstants.nameRW Then
                changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_offsetBackBottom(partCNC.idParentAreaprop, valChange, partCNC.idParentAreaprop, partCNC.idParentAreaprop)
            ElseIf partCNC.partName = cabConstants.nameMittelSeite Then
                changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_overlapVerticalBottom(partCNC.idParentAreaprop, valChange, partCNC.idParentAreaprop, partCNC.idParentAreaprop)
            ElseIf partCNC.partName.Contains(cabConstants.nameDoorLeft) Or (partCNC.partName.Contains(cabConstants.nameDoorRight)) Then
                ' Doors are matched with Contains rather than equality, so any part name that
                ' includes the left or right door name qualifies.
                changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_overlapFrontBottom(partCNC.idParentAreaprop, valChange, partCNC.idParentAreaprop, partCNC.idParentAreaprop, 0)
            ElseIf partCNC.partName = cabConstants.nameSeiteLinks And globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabAreaList.Item(partCNC.idParentAreaprop).idLevelprop = 0 Then
                changeVarsUI.cabParameterList_cabOverlapBottomLeft(valChange)
            ElseIf partCNC.partName = cabConstants.nameSeiteRechts And globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabAreaList.Item(partCNC.idParentAreaprop).idLevelprop = 0 Then
                changeVarsUI.cabParameterList_cabOverlapBottomRight(valChange)
            End If
        ElseIf cabChangeStr = "ArrowPartZmax" Then
            If partCNC.partName = cabConstants.nameRW Then
                changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_offsetBackTop(partCNC.idParentAreaprop, valChange, partCNC.idParentAreaprop, partCNC.idParentAreaprop)
            ElseIf partCNC.partName = cabConstants.nameMittelSeite Then
                changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_overlapVerticalTop(partCNC.idParentAreaprop, valChange, partCNC.idParentAreaprop, partCNC.idParentAreaprop)
            ElseIf partCNC.partName.Contains(cabConstants.nameDoorLeft) Or (partCNC.partName.Contains(cabConstants.nameDoorRight)) Then
                changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_overlapFrontTop(partCNC.idParentAreaprop, valChange, partCNC.idParentAreaprop, partCNC.idParentAreaprop, 0)
            ElseIf partCNC.partName = cabConstants.nameSeiteLinks And globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabAreaList.Item(partCNC.idParentAreaprop).idLevelprop = 0 Then
                ' As on the bottom edge, a side panel whose parent area is not at level 0 matches
                ' nothing here.
                changeVarsUI.cabParameterList_cabOverlapTopLeft(valChange)
            ElseIf partCNC.partName = cabConstants.nameSeiteRechts And globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabAreaList.Item(partCNC.idParentAreaprop).idLevelprop = 0 Then
                changeVarsUI.cabParameterList_cabOverlapTopRight(valChange)
            End If
        End If
        ' This call follows every direction, including one whose part matched no branch.
        findChangesForArrow()
    End Sub

    Private Sub changeValInCab(ByVal listStrIN As String, ByVal valIN As Double)
        ' When the combo holds more than six entries, the labels read below shift by
        ' addIDComboTasche. With six or fewer entries, they are read at positions 2 to 5.
        Dim addID As Integer = 0
        If ComboBoxEx1.Items.Count > 6 Then
            addID = addIDComboTasche
        End If
        ' The entry only has to begin with the label text, because StartsWith is used. Label 2 is
        ' the lower end of the part's first axis: Y for XY/YX and for YZ/ZY, and X for XZ/ZX.
        If listStrIN.StartsWith(ComboBoxEx1.Items(2 + addID).ToString) Then
            ' Both letter orders of an orientation map to the same direction. An orientation
            ' outside these six strings changes nothing.
            If partCNC.partOrientation = "XY" Or partCNC.partOrientation = "YX" Then
                changeSize("ArrowPartYmin", valIN)
            ElseIf partCNC.partOrientation = "XZ" Or partCNC.partOrientation = "ZX" Then
                changeSize("ArrowPartXmin", valIN)
            ElseIf partCNC.partOrientation = "YZ" Or partCNC.partOrientation = "ZY" Then
                changeSize("ArrowPartYmin", valIN)
            End If
        ElseIf ComboBoxEx1.Items.Count >= 4 Then
            ' Label 3 is the upper end of the same first axis that label 2 covers.
            If listStrIN.StartsWith(ComboBoxEx1.Items(3 + addID).ToString) Then
                If partCNC.partOrientation = "XY" Or partCNC.partOrientation = "YX" Then
                    changeSize("ArrowPartYmax", valIN)
                ElseIf partCNC.partOrientation = "XZ" Or partCNC.partOrientation = "ZX" Then
                    changeSize("ArrowPartXmax", valIN)
                ElseIf partCNC.partOrientation = "YZ" Or partCNC.partOrientation = "ZY" Then
                    changeSize("ArrowPartYmax", valIN)
                End If
            ElseIf listStrIN.StartsWith(ComboBoxEx1.Items(4 + addID).ToString) Then
                ' Label 4 is the upper end of the second axis: X for XY/YX, and Z for the other
                ' two orientations. For example, with orientation "ZX" and an entry starting with
                ' label 4, this calls changeSize with "ArrowPartZmax".
                If partCNC.partOrientation = "XY" Or partCNC.partOrientation = "YX" Then
                    changeSize("ArrowPartXmax", valIN)
                ElseIf partCNC.partOrientation = "XZ" Or partCNC.partOrientation = "ZX" Then
                    changeSize("ArrowPartZmax", valIN)
                ElseIf partCNC.partOrientation = "YZ" Or partCNC.partOrientation = "ZY" Then
                    changeSize("ArrowPartZmax", valIN)
                End If
            ElseIf listStrIN.StartsWith(ComboBoxEx1.Items(5 + addID).ToString) Then
                ' Label 5 is the lower end of the second axis, the counterpart of label 4. With
                ' orientation "XY" it becomes "ArrowPartXmin".
                If partCNC.partOrientation = "XY" Or partCNC.partOrientation = "YX" Then
                    changeSize("ArrowPartXmin", valIN)
                ElseIf partCNC.partOrientation = "XZ" Or partCNC.partOrientation = "ZX" Then
                    changeSize("ArrowPartZmin", valIN)
                ElseIf partCNC.partOrientation = "YZ" Or partCNC.partOrientation = "ZY" Then
                    changeSize("ArrowPartZmin", valIN)
                End If
            End If
        End If
        ' This call runs even when no label matched. When a label did match, changeSize has
        ' already called it, so it runs twice for that edit.
        findChangesForArrow()
    End Sub
End Class
