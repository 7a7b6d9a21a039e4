' Lays out the fronts of one cabinet area from bottom to top and draws each one.
' calcFrontPartsMiddle reads gap, trim, overlap and profile settings of the active cabinet from
' globalVars.cabParameterList and derives a bottom edge posZ1 and a top edge posZ2. It turns these
' into a usable panelHeight, splits that height between fixed-height and ratio-height fronts, and
' passes each front to drawcabFrontPartsMiddle while panelPositionZ moves upward. While it runs,
' it writes cabProfileOverlap and cabProfileOverlapMiddle of the shared parameter set and restores
' them at the end, and it may overwrite globalVars.allowedOverlapFront for later calls.
' drawcabInteriorShelvesMiddle places one shelf part at a multiple of a division step.
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Graphics
Imports devDept.Geometry

Partial Module cabDrawingMiddle
    ''' <summary>
    ''' Module-level value that calcFrontPartsMiddle resets to zero before each front layout.
    ''' </summary>
    Dim lastHeightDrawer As Double

    ''' <summary>
    ''' Requires at least one entry in cabAreaParameters.fronts, because fronts(0) and the last
    ''' front are read without a count check.
    ''' </summary>
    Sub calcFrontPartsMiddle(ByVal cabArea As cabArea)

        ' Starts as the bare area ID and is replaced per front with an "_f" suffix; the
        ' sliding-door path and an empty front stack keep the bare ID.
        Dim partName As String = cabArea.cabAreaParameters.areaIDString
        Dim panelPositionZ As Double
        Dim panelHeight As Double
        'Calculate right offset between fronts
        Dim numOfFronts As Double
        Dim hGes As Double
        Dim hFixGes As Double
        Dim hRatioGes As Double
        Dim ratioHeight As Double
        ' The four outer gaps come from the active parameter set, and the inner gaps all start at
        ' cabGapInsideprop.
        Dim gapOutsideLeft As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapLeftprop
        Dim gapOutsideRight As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapRightprop
        Dim gapOutsideTop As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapTopprop
        Dim gapOutsideBottom As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapBottomprop
        Dim gapInsideLeft As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop
        Dim gapInsideRight As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop
        Dim gapInsideTop As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop
        Dim gapInsideBottom As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop
        Dim gapInsideZ As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop
        Dim gapInsideZSetting As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideZ
        Dim gapInsideOnlyLeft As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapLeftprop
        Dim gapInsideOnlyRight As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapRightprop
        ' The inner top and bottom gaps are replaced by the outer top and bottom gaps, so only
        ' gapInsideZ and the left/right inner gaps keep cabGapInsideprop.
        gapInsideTop = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapTopprop
        gapInsideBottom = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapBottomprop

        ' With top trim type 2 and a positive bottom overlap (and the version check passing), the
        ' top gap grows by that overlap, e.g. gap 2 plus overlap 5 gives 7, which lowers the top
        ' of the stack.
        If (globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopType = 2 And globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopOverlapBottom > 0 And cabMath.checkVersionOK(202533)) Then gapOutsideTop = gapOutsideTop + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopOverlapBottom
        ' With bottom trim type 2 on the plinth, the outer bottom gap shrinks by the left trim's
        ' bottom overlap, so the stack can start lower.
        If (globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimBottomType = 2 And globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftOnPlinth And cabMath.checkVersionOK(202533)) Then gapOutsideBottom = gapOutsideBottom - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftOverlapBottom

        ' The area parameters receive the raw gaps, not the trim-adjusted local values computed
        ' just above.
        cabArea.cabAreaParameters.gapBottom = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapBottomprop
        cabArea.cabAreaParameters.gapTop = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapTopprop
        cabArea.cabAreaParameters.gapLeft = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapLeftprop
        cabArea.cabAreaParameters.gapRight = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapRightprop

        ' A first front of type 100 hands the whole area to drawSlidingDoorMiddle, and none of the
        ' stacking below runs.
        If cabArea.cabAreaParameters.fronts(0).typeID = 100 Then
            drawSlidingDoorMiddle(cabArea, cabArea.cabAreaParameters.fronts(0), 0, 0, partName, 0)
            Exit Sub
        End If

        numOfFronts = cabArea.cabAreaParameters.fronts.Count
        ' Total of the gaps between stacked fronts, e.g. 3 fronts with gap 3 gives 6; only the
        ' Fronttype 2 height uses it.
        hGes = (numOfFronts - 1) * gapInsideZ
        Dim posZ1 As Double
        ' Guards the cabIDLevel1 lookups; if the index is out of range, posZ1 keeps its default of
        ' 0.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count > cabArea.cabAreaParameters.cabIDLevel1 Then
            ' When the bottom overlap exceeds the allowed value and the area's bottom matches its
            ' level-1 area within 0.01, the front clears the full partType(2) thickness plus the
            ' bottom gap, but only at the cabinet's lowest area; otherwise it takes half an inner
            ' gap.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomFront > globalVars.allowedOverlapFront And globalVars.allowedOverlapFront > 0 And Math.Abs(cabArea.posZprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabArea.cabAreaParameters.cabIDLevel1).posZprop) < 0.01 Then
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabArea.cabAreaParameters.cabIDLevel1).posZprop = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posZprop Then
                    posZ1 = cabArea.cabAreaParameters.FrontAreaZMinOn + globalVars.cabParameterList(globalVars.cabParameterActive).partType(2).partTypeThicknessGes + gapInsideBottom
                Else
                    ' Half an inner gap here and at the matching top edges means two neighbouring
                    ' stacks together leave one full gapInsideZ between them.
                    posZ1 = cabArea.cabAreaParameters.FrontAreaZMinOn + gapInsideZ / 2
                End If
            ElseIf (globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimFlushToFront) And (globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimBottomType = 2) Then
                posZ1 = cabArea.cabAreaParameters.FrontAreaZMinOn + gapInsideZ / 2
                If Math.Abs(cabArea.posZprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabArea.cabAreaParameters.cabIDLevel1).posZprop) > 0.01 Then
                    posZ1 = cabArea.cabAreaParameters.FrontAreaZMinOn + gapInsideZ / 2
                End If
            ElseIf (globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimFlushToFront) And (globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 1) Then

                ' A flush plinth-type-1 layout for the first level-1 area in a row with direction
                ' 2 starts at half the partType(2) thickness plus half the bottom gap, e.g. 19/2 +
                ' 2/2 = 10.5 above FrontAreaZMinOn.
                If cabArea.idLevelprop = 1 And cabArea.firstInRowprop And cabArea.directionDividersprop = 2 Then

                    posZ1 = cabArea.cabAreaParameters.FrontAreaZMinOn + globalVars.cabParameterList(globalVars.cabParameterActive).partType(2).partTypeThicknessGes / 2 + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapBottomprop / 2

                ElseIf Not globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthLegsTrim Then
                    ' Without plinth leg trim, the front starts exactly at FrontAreaZMinOn, with
                    ' no gap.
                    posZ1 = cabArea.cabAreaParameters.FrontAreaZMinOn
                Else
                    posZ1 = cabArea.cabAreaParameters.FrontAreaZMinOn + gapInsideZ / 2
                End If


            ElseIf cabArea.idLevelprop = 1 And cabArea.firstInRowprop = False And cabArea.directionDividersprop = 2 Then
                posZ1 = cabArea.cabAreaParameters.FrontAreaZMinOn + gapInsideZ / 2
            Else
                ' An area whose bottom matches its level-1 area starts at the outer bottom gap;
                ' the checks that follow can replace this value, and a later match wins.
                If Math.Abs(cabArea.posZprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabArea.cabAreaParameters.cabIDLevel1).posZprop) < 0.01 Then 'If the area is on the first level go with bottom gap outside
                    posZ1 = cabArea.cabAreaParameters.FrontAreaZMinOn + gapOutsideBottom
                    ' With horizontal dividers only, when the level-1 area is not first in its row
                    ' and has direction 2, the bottom shrinks back to half an inner gap.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoHDprop > 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoVDprop = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabArea.cabAreaParameters.cabIDLevel1).firstInRowprop = False And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabArea.cabAreaParameters.cabIDLevel1).directionDividersprop = 2 Then posZ1 = cabArea.cabAreaParameters.FrontAreaZMinOn + gapInsideZ / 2
                    ' An oversized bottom overlap at the cabinet's very bottom takes precedence
                    ' over the nested-area rule in the ElseIf.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomFront > globalVars.allowedOverlapFront And Math.Abs(cabArea.posZprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posZprop) < 0.01 Then
                        posZ1 = cabArea.cabAreaParameters.FrontAreaZMinOn + globalVars.cabParameterList(globalVars.cabParameterActive).partType(2).partTypeThicknessGes + gapInsideBottom
                    ElseIf cabArea.idParentCAprop <> 0 AndAlso (cabArea.idLevelprop > 1 And cabArea.directionDividersprop = 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabArea.idParentCAprop - 1).cabAreaParameters.overlapHorizontalFront > 0) Then
                        ' A nested area under a parent that has a horizontal front overlap clears
                        ' half the partType(3) thickness plus the bottom gap.
                        posZ1 = cabArea.cabAreaParameters.FrontAreaZMinOn + globalVars.cabParameterList(globalVars.cabParameterActive).partType(3).partTypeThicknessGes / 2 + gapInsideBottom
                    End If
                ElseIf Math.Abs(cabArea.posZprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posZprop) < 0.01 And cabArea.idCAprop = 0 Then
                    posZ1 = cabArea.cabAreaParameters.FrontAreaZMinOn + gapOutsideBottom
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoHDprop > 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoVDprop = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabArea.cabAreaParameters.cabIDLevel1).firstInRowprop = False And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabArea.cabAreaParameters.cabIDLevel1).directionDividersprop = 2 Then posZ1 = cabArea.cabAreaParameters.FrontAreaZMinOn + gapInsideZ / 2
                Else
                    posZ1 = cabArea.cabAreaParameters.FrontAreaZMinOn + gapInsideZ / 2
                End If
            End If

        End If

        ' Overwrites the shared allowedOverlapFront, which also affects later areas. CInt rounds,
        ' so an overlap of 3.6 becomes 4, and the test below (3.6 > 4) then fails.
        If cabArea.cabAreaParameters.typeOfTop = 2 And globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapTopFront < 5 Then
            globalVars.allowedOverlapFront = CInt(globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapTopFront)
        End If

        Dim posZ2 As Double
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count > cabArea.cabAreaParameters.cabIDLevel1 Then
            ' A top edge that matches the level-1 area's top within 0.01 and has an oversized top
            ' overlap picks its clearance by level, last-in-row and divider direction.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapTopFront > globalVars.allowedOverlapFront And Math.Abs(cabArea.posZprop + cabArea.heightprop - (globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabArea.cabAreaParameters.cabIDLevel1).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabArea.cabAreaParameters.cabIDLevel1).heightprop)) < 0.01 Then
                'when overlap top is bigger and area is first in row or not the first and divider direction vertical 
                If cabArea.idLevelprop = 0 Or (cabArea.idLevelprop = 1 And (((cabArea.lastInRowprop) And cabArea.directionDividersprop = 2) Or (cabArea.directionDividersprop = 1))) Then
                    ' The front stays below the full partType(1) thickness plus the inner top gap.
                    posZ2 = cabArea.cabAreaParameters.FrontAreaZMaxOn - globalVars.cabParameterList(globalVars.cabParameterActive).partType(1).partTypeThicknessGes - gapInsideTop
                ElseIf (cabArea.idLevelprop > 1) And ((cabArea.lastInRowprop) And (cabArea.directionDividersprop = 2)) Then
                    posZ2 = cabArea.cabAreaParameters.FrontAreaZMaxOn - globalVars.cabParameterList(globalVars.cabParameterActive).partType(1).partTypeThicknessGes - gapInsideTop
                ElseIf (cabArea.idLevelprop > 1) And (cabArea.directionDividersprop = 1) And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabArea.idParentCAprop).cabAreaParameters.overlapHorizontalFront > 0 Then
                    ' Here the parent is looked up at idParentCAprop, while the bottom-edge check
                    ' uses idParentCAprop - 1.
                    posZ2 = cabArea.cabAreaParameters.FrontAreaZMaxOn - globalVars.cabParameterList(globalVars.cabParameterActive).partType(3).partTypeThicknessGes / 2 - gapInsideTop
                Else
                    posZ2 = cabArea.cabAreaParameters.FrontAreaZMaxOn - gapInsideZ / 2
                End If
            ElseIf (globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimFlushToFront) And (globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopType = 2) Then
                ' With a flush type-2 top trim, the top drops by half an inner gap plus the trim's
                ' bottom overlap.
                posZ2 = cabArea.cabAreaParameters.FrontAreaZMaxOn - gapInsideZ / 2 - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopOverlapBottom
            ElseIf (globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimFlushToFront) And (globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopType = 1) Then
                ' With a flush type-1 top trim, the top drops by half the partType(1) thickness
                ' plus half the raw inner gap, e.g. 19/2 + 2/2 = 10.5.
                posZ2 = cabArea.cabAreaParameters.FrontAreaZMaxOn - globalVars.cabParameterList(globalVars.cabParameterActive).partType(1).partTypeThicknessGes / 2 - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2
            ElseIf cabArea.idLevelprop = 1 And cabArea.lastInRowprop = False And cabArea.directionDividersprop = 2 Then
                posZ2 = cabArea.cabAreaParameters.FrontAreaZMaxOn - gapInsideZ / 2
            ElseIf cabArea.idCAprop = 0 And Math.Abs(cabArea.posZprop + cabArea.heightprop - (globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).heightprop)) < 0.01 And globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoVDprop = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoHDprop = 0 Then
                posZ2 = cabArea.cabAreaParameters.FrontAreaZMaxOn - gapOutsideTop
                ' A top part named nameZwischenBoden on a main area (idSubAreaprop below 10) is
                ' treated like an inner divider, with half a gap.
                If cabArea.idTopprop.Count > 0 AndAlso globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idTopprop(0)).partName = cabConstants.nameZwischenBoden And cabArea.idSubAreaprop < 10 Then posZ2 = cabArea.cabAreaParameters.FrontAreaZMaxOn - gapInsideZ / 2
                ' Sub-areas (ID 10 and above) with an oversized back top overlap clear the full
                ' partType(1) thickness plus the top gap.
                If cabArea.idSubAreaprop >= 10 And globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapTopBack > globalVars.allowedOverlapFront Then posZ2 = cabArea.cabAreaParameters.FrontAreaZMaxOn - globalVars.cabParameterList(globalVars.cabParameterActive).partType(1).partTypeThicknessGes - gapInsideTop
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopType = 3 And globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapFront > 0 Then
                    ' The panel-trim rule only fires when the gap chosen so far is exactly zero;
                    ' in that case the front drops by one inner gap.
                    If posZ2 = cabArea.cabAreaParameters.FrontAreaZMaxOn Then
                        posZ2 = cabArea.cabAreaParameters.FrontAreaZMaxOn - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop
                    End If
                End If

            ElseIf Math.Abs(cabArea.posZprop + cabArea.heightprop - (globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabArea.cabAreaParameters.cabIDLevel1).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabArea.cabAreaParameters.cabIDLevel1).heightprop)) < 0.01 Then
                posZ2 = cabArea.cabAreaParameters.FrontAreaZMaxOn - gapOutsideTop
                If cabArea.idTopprop.Count > 0 AndAlso globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idTopprop(0)).partName = cabConstants.nameZwischenBoden And cabArea.idSubAreaprop < 10 Then posZ2 = cabArea.cabAreaParameters.FrontAreaZMaxOn - gapInsideZ / 2
                If cabArea.idSubAreaprop >= 10 And globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapTopBack > globalVars.allowedOverlapFront Then posZ2 = cabArea.cabAreaParameters.FrontAreaZMaxOn - globalVars.cabParameterList(globalVars.cabParameterActive).partType(1).partTypeThicknessGes - gapInsideTop
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopType = 3 And globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapFront > 0 Then
                    If posZ2 = cabArea.cabAreaParameters.FrontAreaZMaxOn Then
                        posZ2 = cabArea.cabAreaParameters.FrontAreaZMaxOn - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop
                    End If
                End If
            Else
                ' Interior top edge: half an inner gap, matching the half gap on the next stack's
                ' bottom.
                posZ2 = cabArea.cabAreaParameters.FrontAreaZMaxOn - gapInsideZ / 2
            End If

        End If

        ' The area's own front overlaps stretch the range outward, e.g. posZ1 100 with a bottom
        ' overlap of 5 gives 95.
        posZ1 = posZ1 - cabArea.cabAreaParameters.overlapFrontBottom
        posZ2 = posZ2 + cabArea.cabAreaParameters.overlapFrontTop

        ' Applied after posZ1 and posZ2, so the outer edges still use the default half gaps while
        ' the spacing between fronts uses the setting; only stacks with two or more fronts get it.
        ' hGes was already computed with the old value.
        If Not gapInsideZSetting = -1 And cabArea.cabAreaParameters.fronts.Count > 1 And cabMath.checkVersionOK(202130) Then
            gapInsideZ = gapInsideZSetting
        End If

        ' The outer span of the stack; gap corrections follow before it is split among fronts.
        panelHeight = posZ2 - posZ1

        ' Fronttype 2 ignores posZ1/posZ2 and measures from the area's own Z and height, minus the
        ' inner top and bottom gaps and all gaps between fronts.
        If cabArea.cabAreaParameters.Fronttype = 2 Then
            panelPositionZ = cabArea.posZprop + gapInsideBottom
            panelHeight = cabArea.heightprop - gapInsideTop - gapInsideBottom - hGes
            If cabArea.idSubAreaprop < 10 Then 'on the main area?
                ' With no bottom part, the front extends down by the partType(2) thickness to
                ' cover where a bottom would sit.
                If cabArea.idBottomprop.Count = 0 Then
                    panelPositionZ = panelPositionZ - globalVars.cabParameterList(globalVars.cabParameterActive).partType(2).partTypeThicknessGes
                    panelHeight = panelHeight + globalVars.cabParameterList(globalVars.cabParameterActive).partType(2).partTypeThicknessGes
                End If
                If cabArea.idBottomprop.Count <> 0 Then
                    Dim diffY As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idBottomprop(0)).posYprop - cabArea.posYprop
                    Dim partD = diffY - globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThicknessGes
                End If
                If cabArea.idTopprop.Count = 0 Then
                    ' The top-thickness extension is skipped when a nested area ends at the
                    ' cabinet top and the cabinet has a top, and also when the level-1 area has
                    ' its own top.
                    If Not (cabArea.idCAprop > 0 And Math.Abs(cabArea.posZprop + cabArea.heightprop - (globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).heightprop)) < 0.01 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idTopprop.Count > 0) AndAlso globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabArea.cabAreaParameters.cabIDLevel1).idTopprop.Count = 0 Then
                        panelHeight = panelHeight + globalVars.cabParameterList(globalVars.cabParameterActive).partType(1).partTypeThicknessGes
                    End If
                Else
                    Dim diffY As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idTopprop(0)).posYprop - cabArea.posYprop
                End If

            Else
                If cabArea.idTopprop.Count = 0 Then
                    panelHeight = panelHeight + cabArea.cabAreaParameters.overlapFrontTop
                Else
                    Dim diffY = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idTopprop(0)).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idTopprop(0)).lengthYprop - (cabArea.posYprop + cabArea.depthprop)
                    ' When the top part's far Y edge ends more than 20 short of the area's far Y
                    ' edge (e.g. diffY -25), the front also takes the top overlap.
                    If diffY < -20 Then panelHeight = panelHeight + cabArea.cabAreaParameters.overlapFrontTop
                End If
            End If
        Else
            ' A first front of type 90 starts at FrontAreaZMinOn and absorbs the outer bottom gap
            ' into its height.
            If cabArea.cabAreaParameters.fronts(0).typeID = 90 Then
                panelPositionZ = cabArea.cabAreaParameters.FrontAreaZMinOn
                panelHeight = panelHeight + gapOutsideBottom
            Else
                panelPositionZ = posZ1
            End If
        End If
        ' Records whether the type-90 gap correction after the loop still has to be applied; the
        ' branches that add the outer top gap leave it False.
        Dim flagnorm As Boolean = False
        ' A type-90 front at the top, or one just below a trailing 905/906 front, absorbs the
        ' outer top gap.
        If cabArea.cabAreaParameters.fronts(cabArea.cabAreaParameters.fronts.Count - 1).typeID = 90 Then
            panelHeight = panelHeight + gapOutsideTop
        ElseIf cabArea.cabAreaParameters.fronts.Count > 2 Then
            If cabArea.cabAreaParameters.fronts(cabArea.cabAreaParameters.fronts.Count - 1).typeID = 906 Or cabArea.cabAreaParameters.fronts(cabArea.cabAreaParameters.fronts.Count - 1).typeID = 905 Then
                If cabArea.cabAreaParameters.fronts(cabArea.cabAreaParameters.fronts.Count - 2).typeID = 90 Then

                    panelHeight = panelHeight + gapOutsideTop
                Else
                    flagnorm = True
                End If
            Else
                flagnorm = True
            End If
        Else
            flagnorm = True

        End If
        If cabArea.cabAreaParameters.Fronttype = 1 Then
            ' Fronttype 1 subtracts the gaps between fronts here, e.g. 4 fronts with gap 3 removes
            ' 9; Fronttype 2 already subtracted hGes.
            panelHeight = panelHeight - (cabArea.cabAreaParameters.fronts.Count - 1) * gapInsideZ
        End If
        ' 9999 means no 905/906 front was found, so every index stays below it and fpx is never
        ' shifted.
        Dim stRedFrontIndex As Integer = 9999
        Dim stIndex As Integer = 0
        Dim stDoorCount As Integer = 0
        ' frontListModif holds the fronts stacked in the loop; frontList collects 905/906 fronts,
        ' of which only the last is drawn at the end.
        Dim frontListModif As List(Of cabAreaParameter.front) = New List(Of cabAreaParameter.front)
        Dim frontList As List(Of cabAreaParameter.front) = New List(Of cabAreaParameter.front)
        Dim profileWidth As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabProfileWidth
        Dim profileOverlap As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabProfileOverlap

        ' The last front, or the one just below a trailing 905/906, uses the outer profile values,
        ' and other inner fronts use the middle values. The middle overlap is doubled because both
        ' edges overlap. Index 0 keeps the outer values set before the loop.
        For Each front In cabArea.cabAreaParameters.fronts
            If stIndex = cabArea.cabAreaParameters.fronts.Count - 1 Then
                profileWidth = globalVars.cabParameterList(globalVars.cabParameterActive).cabProfileWidth
                profileOverlap = globalVars.cabParameterList(globalVars.cabParameterActive).cabProfileOverlap
            ElseIf stIndex = cabArea.cabAreaParameters.fronts.Count - 2 And (cabArea.cabAreaParameters.fronts.Last.typeID = 905 Or cabArea.cabAreaParameters.fronts.Last.typeID = 906) Then
                profileWidth = globalVars.cabParameterList(globalVars.cabParameterActive).cabProfileWidth
                profileOverlap = globalVars.cabParameterList(globalVars.cabParameterActive).cabProfileOverlap
            ElseIf stIndex > 0 Then
                profileWidth = globalVars.cabParameterList(globalVars.cabParameterActive).cabProfileWidthMiddle
                profileOverlap = globalVars.cabParameterList(globalVars.cabParameterActive).cabProfileOverlapMiddle * 2
            End If
            If front.typeID = 90 Then
                stDoorCount = stDoorCount + 1
                ' A type-90 front gets a fixed height of profile width minus overlap, e.g. 40 - 10
                ' = 30, and no ratio share.
                hFixGes = hFixGes + profileWidth - profileOverlap
                front.heightFix = profileWidth - profileOverlap
                front.heightRatio = 0
                If stIndex = cabArea.cabAreaParameters.fronts.Count - 1 Then
                    ' At the top of the stack, the gaps of all type-90 fronts seen so far are
                    ' returned to the height; elsewhere only one gap is returned.
                    panelHeight = panelHeight + stDoorCount * gapInsideZ
                ElseIf stIndex = cabArea.cabAreaParameters.fronts.Count - 2 And (cabArea.cabAreaParameters.fronts.Last.typeID = 905 Or cabArea.cabAreaParameters.fronts.Last.typeID = 906) Then
                    panelHeight = panelHeight + stDoorCount * gapInsideZ
                Else
                    panelHeight = panelHeight + 1 * gapInsideZ
                End If

                frontListModif.Add(front)
            ElseIf (front.typeID = 905 Or front.typeID = 906) Then
                ' A 905/906 front leaves the stack count, gives one gap back to the height and is
                ' remembered by index so later fronts keep their original position numbers.
                hGes = hGes - 1
                numOfFronts = numOfFronts - 1
                panelHeight = panelHeight + gapInsideZ
                frontList.Add(front)
                stRedFrontIndex = stIndex
            Else
                If front.heightFix = 0 Then
                    ' A front with neither a fixed height nor a ratio counts as ratio 1. Absolute
                    ' values keep negative entries from reducing the totals.
                    If front.heightRatio = 0 Then front.heightRatio = 1
                    hRatioGes = hRatioGes + Math.Abs(front.heightRatio)
                    frontListModif.Add(front)
                Else
                    hFixGes = hFixGes + Math.Abs(front.heightFix)
                    frontListModif.Add(front)
                End If
            End If
            stIndex = stIndex + 1
        Next
        If flagnorm Then
            panelHeight = panelHeight + stDoorCount * gapInsideZ
        End If
        ratioHeight = (panelHeight - hFixGes) / hRatioGes
        lastHeightDrawer = 0
        Dim tmpProfileOverlapMiddle As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabProfileOverlapMiddle
        Dim tmpProfileOverlap As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabProfileOverlap
        For index = 0 To frontListModif.Count - 1
            ' fpx is the front's index in the original list; fronts after a removed 905/906 shift
            ' up by one, e.g. [A, 905, B] gives B an fpx of 2.
            Dim fpx As Integer = index
            Dim offsetTop As Double = 0
            Dim offsetBottom As Double = 0
            If index >= stRedFrontIndex Then
                fpx = fpx + 1
            End If
            ' Part names are 1-based, e.g. area ID plus "_f1" for the first front.
            partName = cabArea.cabAreaParameters.areaIDString & "_f" & index + 1
            offsetTop = 0
            offsetBottom = 0
            Dim gapInsideOverlap As Boolean = False

            If frontListModif(index).typeID = 90 Then 'if it is a overlapp door
                ' Outer type-90 fronts only extend downward by the outer overlap; middle ones
                ' extend both ways by the middle overlap.
                If index = 0 Or index = frontListModif.Count - 1 Then
                    offsetBottom = tmpProfileOverlap
                Else
                    offsetTop = tmpProfileOverlapMiddle
                    offsetBottom = tmpProfileOverlapMiddle
                End If
                ' Moving down by one gap plus the bottom offset makes the front overlap the front
                ' below instead of leaving a gap.
                panelPositionZ = panelPositionZ - gapInsideZ - offsetBottom
            ElseIf index < frontListModif.Count - 1 AndAlso frontListModif(index + 1).typeID = 90 And globalVars.cabParameterList(globalVars.cabParameterActive).cabProfileOverlapMiddle = 0 Then
                gapInsideOverlap = True
                If Not frontListModif(index + 1).distHandleVertical = -1 Then globalVars.cabParameterList(globalVars.cabParameterActive).cabProfileOverlap = (frontListModif(index + 1).distHandleVertical) 'when the following is a overlap door the gap between handle of current front to the following
                If Not frontListModif(index + 1).distHandleVertical = -1 Then globalVars.cabParameterList(globalVars.cabParameterActive).cabProfileOverlapMiddle = (frontListModif(index + 1).distHandleVertical) 'when the following is a overlap door the gap between handle of current front to the following
                If Not frontListModif(index + 1).distHandleVertical = -1 Then offsetTop = frontListModif(index + 1).distHandleVertical

                'Check if there is a overlap from type 90 before
                If index > 0 AndAlso frontListModif(index - 1).typeID = 90 Then
                    If Not frontListModif(index - 1).distHandleVertical = -1 Then offsetBottom = frontListModif(index - 1).distHandleVertical
                    ' When a type-90 front also sits below, the start moves down so this front
                    ' reaches into it as well.
                    panelPositionZ = panelPositionZ - offsetBottom
                End If

            End If
            ' Fixed-height fronts, and any front when no ratios exist, are drawn at heightFix; the
            ' rest get their ratio share. Both paths advance by height, offsets and one gap.
            If frontListModif(index).heightRatio = 0 Or hRatioGes = 0 Or frontListModif(index).heightFix > 0 Then
                drawcabFrontPartsMiddle(cabArea, frontListModif(index), panelPositionZ, frontListModif(index).heightFix + offsetTop + offsetBottom, partName, fpx, panelHeight)
                panelPositionZ = panelPositionZ + frontListModif(index).heightFix + offsetTop + offsetBottom + gapInsideZ
            Else
                drawcabFrontPartsMiddle(cabArea, frontListModif(index), panelPositionZ, frontListModif(index).heightRatio * ratioHeight + offsetTop + offsetBottom, partName, fpx, panelHeight)
                panelPositionZ = panelPositionZ + frontListModif(index).heightRatio * ratioHeight + offsetTop + offsetBottom + gapInsideZ
            End If
            If gapInsideOverlap Then
                globalVars.cabParameterList(globalVars.cabParameterActive).cabProfileOverlap = 0
                globalVars.cabParameterList(globalVars.cabParameterActive).cabProfileOverlapMiddle = 0
            End If
            If frontListModif(index).typeID = 90 Then
                ' Stepping back by the gap and the top offset makes the next front start inside
                ' this type-90 front's upper overlap.
                panelPositionZ = panelPositionZ - gapInsideZ - offsetTop
            ElseIf index < frontListModif.Count - 1 AndAlso frontListModif(index + 1).typeID = 90 And globalVars.cabParameterList(globalVars.cabParameterActive).cabProfileOverlapMiddle = 0 Then
                panelPositionZ = panelPositionZ - offsetTop
            End If
        Next
        ' Restores the shared profile settings changed inside the loop, so the parameter set ends
        ' as it began.
        globalVars.cabParameterList(globalVars.cabParameterActive).cabProfileOverlapMiddle = tmpProfileOverlapMiddle
        globalVars.cabParameterList(globalVars.cabParameterActive).cabProfileOverlap = tmpProfileOverlap
        If frontList.Count > 0 Then
            ' The last 905/906 front is drawn on top at the final position with its fixed height,
            ' under its original index and the last part name assigned in the loop.
            drawcabFrontPartsMiddle(cabArea, frontList.Last, panelPositionZ, frontList.Last.heightFix, partName, stRedFrontIndex, panelHeight)
        End If
    End Sub

    ''' <summary>
    ''' Places one shelf at posC division steps above the area's bottom, e.g. division 300 and posC
    ''' 2 give 600. The shelf is inset in Y by offsetInterior, with its depth reduced by the same
    ''' amount so its back edge stays aligned, and it uses the partType(3) thickness with posC as
    ''' its label.
    ''' </summary>
    Sub drawcabInteriorShelvesMiddle(ByVal cabAreaIn As cabArea, ByVal cabAreaDivisionMM As Double, ByVal posC As Integer)
        cabDrawing.drawPart(cabAreaIn.posXprop,
                 cabAreaIn.posYprop + cabAreaIn.cabAreaParameters.offsetInterior,
                 cabAreaIn.posZprop + posC * cabAreaDivisionMM,
                 cabAreaIn.widthprop,
                 cabAreaIn.depthprop - cabAreaIn.cabAreaParameters.offsetInterior,
                 globalVars.cabParameterList(globalVars.cabParameterActive).partType(3).partTypeThickness,
                 cabAreaIn.idCAprop,
                 "FB",
                 "XY",
                 cabAreaIn.idCAprop,
                 posC.ToString,
                 0,
                 0,
                 0,
                 0,
                 0,
                 0)
    End Sub

End Module
