' Divides a cabinet area into child areas and registers them through cabDrawing. The first routine
' splits a parent side by side into columns separated by middle verticals. The second stacks
' interior areas separated by shelves. Both make two passes over the msC+1 slots. The first pass
' gathers the divider thicknesses and each slot's size spec from the backup lists: a fixed size
' above 10, a relative weight up to 10, or 0 for one share. The second pass splits the free space,
' works out position and depth, and adds the area. Both read cabParameterList(cabParameterActive)
' and advance the shared idCAc counter before each add.
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports devDept.Geometry
Imports devDept.Serialization
Imports devDept.Eyeshot.Labels
Imports devDept.Graphics
Imports TelteDex.DevComponents.DotNetBar.TabStrip
Imports TelteDex.ClipperLib
Imports System.Windows.Forms
Imports devDept.CommonDialogs
Imports TelteDex.DevComponents.DotNetBar
Imports TelteDex.DevComponents.DotNetBar.Controls
Imports System.Drawing.Drawing2D
Imports RestSharp

Partial Module cabDrawingMiddle
    ''' <summary>
    ''' Splits area idCAParentc into msC+1 columns at level idLevelprop+1, with msC middle verticals
    ''' (partType(8)) between them. When msC is 0 nothing is added. Column positions start at the
    ''' parent's posXprop and move right by the column width plus the divider thickness.
    ''' </summary>
    Sub CalccabAreasMainVerticals1Middle(ByVal idCAParentc As Integer, ByVal msC As Integer)
        Dim areaX As Double
        Dim areaXEnd As Double
        Dim areaY As Double
        Dim areaZ As Double
        Dim areaWidth As Double
        Dim areaDepth As Double
        Dim areaHeight As Double
        Dim levelArea As Integer
        Dim cntr As Integer
        Dim areaID As String
        areaID = cabParameterList(cabParameterActive).cabAreaList(idCAParentc).cabAreaParameters.areaIDString
        Dim sectionWidths As New List(Of Double)
        Dim cabThicknessGesA2MH As Double
        ' Default divider thickness for levels above 1. When the total thickness is about twice
        ' the single thickness (within 0.01), half is used, e.g. 38 against 19 gives 19.
        cabThicknessGesA2MH = cabParameterList(cabParameterActive).partType(8).partTypeThicknessGes
        If Math.Abs(cabParameterList(cabParameterActive).partType(8).partTypeThicknessGes - 2 * cabParameterList(cabParameterActive).partType(8).partTypeThickness) < 0.01 Then
            cabThicknessGesA2MH = cabParameterList(cabParameterActive).partType(8).partTypeThicknessGes / 2
        End If
        Dim minDist As Integer
        ' Minimum clearance read from the INI file. A missing or non-positive value becomes 50
        ' once columns are actually built.
        minDist = Val(INI.Lesen("Design", "FontAtBackMinDist", globalVars.iniTelteDex))
        Dim cntSum As Double
        Dim areaWidthNr1 As Double
        Dim idCAParentSub As Integer
        Dim idCASub As Integer
        If msC <> 0 Then
            If minDist <= 0 Then minDist = 50
            areaX = cabParameterList(cabParameterActive).cabAreaList(idCAParentc).posXprop
            areaXEnd = cabParameterList(cabParameterActive).cabAreaList(idCAParentc).posXprop + cabParameterList(cabParameterActive).cabAreaList(idCAParentc).widthprop
            areaWidth = areaXEnd - areaX
            areaY = cabParameterList(cabParameterActive).cabAreaList(idCAParentc).posYprop
            areaDepth = cabParameterList(cabParameterActive).cabAreaList(idCAParentc).posYprop + cabParameterList(cabParameterActive).cabAreaList(idCAParentc).depthprop - areaY
            areaZ = cabParameterList(cabParameterActive).cabAreaList(idCAParentc).posZprop
            areaHeight = cabParameterList(cabParameterActive).cabAreaList(idCAParentc).posZprop + cabParameterList(cabParameterActive).cabAreaList(idCAParentc).heightprop - areaZ
            levelArea = cabParameterList(cabParameterActive).cabAreaList(idCAParentc).idLevelprop + 1
            If cabParameterList(cabParameterActive).cabAreaList(idCAParentc).idSubAreaprop >= 10 Then cabParameterList(cabParameterActive).cabAreaList(idCAParentc).idSubAreaprop = cabParameterList(cabParameterActive).cabAreaList(idCAParentc).idSubAreaprop
            Dim idCASubc As Integer
            Dim cntSumSub As Double 'Summe der Bereiche sub
            cntSum = 0
            cntSumSub = 0
            ' First pass over all msC+1 slots. It collects one thickness per slot in
            ' sectionWidths, but cntSum only gets the first msC of them, because no divider
            ' follows the last column.
            For cntSub = 0 To msC
                areaID = cabParameterList(cabParameterActive).cabAreaList(idCAParentc).cabAreaParameters.areaIDString & "_" & cntSub + 1
                ' Sub-areas (idSubAreaprop of 10 or more) look up their stored data under the ID
                ' with "10" appended.
                If cabParameterList(cabParameterActive).cabAreaList(idCAParentc).idSubAreaprop >= 10 Then areaID = cabParameterList(cabParameterActive).cabAreaList(idCAParentc).cabAreaParameters.areaIDString & "_" & cntSub + 1 & "10"
                Dim partLabel As String = areaID & "_" & "part" & "_" & cabConstants.nameMittelSeite
                ' A stored middle-side part for this slot takes priority. Its real thickness is
                ' the panel plus both veneer layers and both surface layers.
                Dim partCollection = (From pC In cabPartsBackupList Where pC.partIDStr = partLabel).ToList
                If partCollection.Count > 0 Then
                    Try
                        sectionWidths.Add(partCollection(0).partMaterialPanel.panelThickness + partCollection(0).partMaterialVeneerInside.veneerThickness + partCollection(0).partMaterialVeneerOutside.veneerThickness + partCollection(0).partMaterialSurfaceInside.surfaceThickness + partCollection(0).partMaterialSurfaceOutside.surfaceThickness)
                    Catch ex As Exception
                        ' Any failure while reading the part's layers, such as a missing material,
                        ' falls back to the part type's nominal thickness.
                        sectionWidths.Add(cabParameterList(cabParameterActive).partType(8).partTypeThickness)
                    End Try
                Else
                    ' With no stored part, level 1 uses the full total thickness, and deeper
                    ' levels use the possibly halved value from above.
                    If levelArea < 2 Then sectionWidths.Add(cabParameterList(cabParameterActive).partType(8).partTypeThicknessGes) Else sectionWidths.Add(cabThicknessGesA2MH)
                End If
                If cntSub < msC Then
                    cntSum = cntSum + sectionWidths.Last()
                End If
                idCASubc = cabParameterList(cabParameterActive).cabAreaList(idCAParentc).idSubAreaprop
                Dim cabAreaParameterCollection = From pC In cabAreaParameterBackupList Where pC.areaIDString = areaID
                Dim cabAreaParameterList As List(Of cabAreaParameter)
                cabAreaParameterList = cabAreaParameterCollection.ToList
                ' Width spec per slot. No record or 0 counts as one share, -1 removes the column
                ' (zero shares), above 10 is a fixed width added to areaWidthNr1, and anything
                ' else is a fractional share added to cntSumSub.
                If cabAreaParameterList.Count = 0 Then
                    cntSumSub = cntSumSub + 1
                ElseIf cabAreaParameterList(0).areaWidth = -1 Then
                    cntSumSub = cntSumSub + 0
                ElseIf cabAreaParameterList(0).areaWidth = 0 Then
                    cntSumSub = cntSumSub + 1
                ElseIf cabAreaParameterList(0).areaWidth > 10 And cntSub = msC And cntSumSub = 0 Then
                    cabAreaParameterList(0).areaWidth = 1
                    cntSumSub = cntSumSub + cabAreaParameterList(0).areaWidth
                ElseIf cabAreaParameterList(0).areaWidth > 10 Then
                    areaWidthNr1 = areaWidthNr1 + cabAreaParameterList(0).areaWidth
                Else
                    cntSumSub = cntSumSub + cabAreaParameterList(0).areaWidth
                End If
            Next cntSub

            ' Depth corrections applied before the columns are built. The back offset is added
            ' unless it equals the whole depth. The front is then moved back by offsetParts, and
            ' the depth shrinks by the same amount.
            Dim areaDepthBack As Double = cabParameterList(cabParameterActive).cabAreaList(idCAParentc).cabAreaParameters.offsetBack
            If areaDepth <> areaDepthBack Then areaDepth = areaDepth + areaDepthBack
            areaY = areaY + cabParameterList(cabParameterActive).cabAreaList(idCAParentc).cabAreaParameters.offsetParts
            areaDepth = areaDepth - cabParameterList(cabParameterActive).cabAreaList(idCAParentc).cabAreaParameters.offsetParts
            ' Sub-areas keep their Y position and take only the depth reduction.
            If cabParameterList(cabParameterActive).cabAreaList(idCAParentc).idSubAreaprop >= 10 Then
                areaY = areaY - cabParameterList(cabParameterActive).cabAreaList(idCAParentc).cabAreaParameters.offsetParts
            End If
            ' While the front is unchanged, the depth may not exceed the parent's own depth.
            If areaY = cabParameterList(cabParameterActive).cabAreaList(idCAParentc).posYprop And areaDepth > cabParameterList(cabParameterActive).cabAreaList(idCAParentc).depthprop Then
                areaDepth = cabParameterList(cabParameterActive).cabAreaList(idCAParentc).depthprop
            End If
            Dim areaOffsetPartsMiddle As Double
            ' With automatic edging and no back offset, the front inset is at least the front edge
            ' thickness of partType(3), or cabDistanceEdgeAutomatics when that is positive. For
            ' example, offsetParts 0 and an inset of 2 move areaY forward by 2 and reduce the
            ' depth by 2.
            If areaDepthBack = 0 And cabParameterList(cabParameterActive).cabDetailEdgeAutomatics = True Then
                areaOffsetPartsMiddle = cabParameterList(cabParameterActive).partType(3).partTypeEdgeFront.edgeThickness
                If cabParameterList(cabParameterActive).cabDistanceEdgeAutomatics > 0 Then areaOffsetPartsMiddle = cabParameterList(cabParameterActive).cabDistanceEdgeAutomatics
                If cabParameterList(cabParameterActive).cabAreaList(idCAParentc).cabAreaParameters.offsetParts < areaOffsetPartsMiddle Then
                    areaY = areaY - cabParameterList(cabParameterActive).cabAreaList(idCAParentc).cabAreaParameters.offsetParts + areaOffsetPartsMiddle
                    areaDepth = areaDepth + cabParameterList(cabParameterActive).cabAreaList(idCAParentc).cabAreaParameters.offsetParts - areaOffsetPartsMiddle
                End If
            End If
            ' areaDepthB keeps the shared depth, so each column can reset to it after applying its
            ' own back offset.
            Dim areaDepthB As Double
            areaDepthB = areaDepth
            Dim sideVertBase As Boolean
            Dim sideVertLast As Boolean
            ' sideVertBase is set only for the first column, and sideVertLast only for the last.
            ' cabAreaListAdd receives both flags.
            sideVertBase = True : sideVertLast = False
            Dim posCA As Double
            posCA = areaX
            For cntCol = 0 To msC
                areaID = cabParameterList(cabParameterActive).cabAreaList(idCAParentc).cabAreaParameters.areaIDString & "_" & cntCol + 1
                idCAc = idCAc + 1
                areaWidth = (areaXEnd - areaX - cntSum) / (msC + 1)
                ' One share equals the free width (parent width minus dividers minus fixed widths)
                ' divided by the share count. Example: width 1000, msC 2, dividers 19 each (cntSum
                ' 38), specs none, 300 and 0.5 give (1000-38-300)/1.5 = 441.33, so the columns are
                ' 441.33, 300 and 220.67.
                If levelArea > 1 Then
                    areaWidth = (areaXEnd - areaX - cntSum - areaWidthNr1) / (cntSumSub)
                Else
                    areaWidth = (areaXEnd - areaX - cntSum - areaWidthNr1) / (cntSumSub)
                End If
                If cabParameterList(cabParameterActive).cabAreaList(idCAParentc).idSubAreaprop >= 10 Then areaID = areaID & cabParameterList(cabParameterActive).cabAreaList(idCAParentc).idSubAreaprop.ToString
                Dim cabAreaParameterCollection = From pC In cabAreaParameterBackupList Where pC.areaIDString = areaID
                Dim cabAreaParameterList As List(Of cabAreaParameter)
                cabAreaParameterList = cabAreaParameterCollection.ToList
                ' Applies this column's own spec to the single share: -1 gives zero width, above
                ' 10 is used as the width itself, and a value between 0 and 10 scales the share.
                If cabAreaParameterList.Count <> 0 Then
                    If cabAreaParameterList(0).areaWidth = -1 Then
                        areaWidth = 0
                    ElseIf cabAreaParameterList(0).areaWidth <> 0 Then
                        If cabAreaParameterList(0).areaWidth > 10 Then
                            areaWidth = cabAreaParameterList(0).areaWidth
                        Else
                            areaWidth = cabAreaParameterList(0).areaWidth * areaWidth
                        End If
                    End If
                End If
                If cabAreaParameterList.Count > 0 Then
                    areaDepthBack = cabAreaParameterList(0).offsetBack
                    ' Only levels up to cabDivideBackLevel take a per-column depth. A negative
                    ' offsetBack shortens the shared depth plus cabDistanceBack, a positive one is
                    ' the absolute depth, and zero keeps the shared depth.
                    If levelArea <= cabParameterList(cabParameterActive).cabDivideBackLevel Then
                        If areaDepthBack < 0 Then
                            areaDepth = areaDepthB + cabParameterList(cabParameterActive).cabDistanceBack + areaDepthBack
                        ElseIf areaDepthBack > 0 Then
                            areaDepth = areaDepthBack
                        Else
                            areaDepth = areaDepthB
                        End If
                    End If
                Else
                    areaDepth = areaDepthB
                End If
                If cntCol = msC Then sideVertLast = True
                ' For sub-areas, the ID passed on is the plain parent ID plus the column number,
                ' and the parent's sub-area number is kept.
                If cabParameterList(cabParameterActive).cabAreaList(idCAParentc).idSubAreaprop >= 10 Then
                    areaID = cabParameterList(cabParameterActive).cabAreaList(idCAParentc).cabAreaParameters.areaIDString & "_" & cntCol + 1
                    cabDrawing.cabAreaListAdd(globalVars.idCAc, idCAParentc, levelArea, 0, 1, sideVertBase, sideVertLast, posCA, areaY, areaZ, areaWidth, areaDepth, areaHeight, cabParameterList(cabParameterActive).cabAreaList(idCAParentc).idColumnprop, cntCol + 1, cabParameterList(cabParameterActive).cabAreaList(idCAParentc).idSubAreaprop, idCAParentSub, idCASub, areaID)
                Else
                    cabDrawing.cabAreaListAdd(globalVars.idCAc, idCAParentc, levelArea, 0, 1, sideVertBase, sideVertLast, posCA, areaY, areaZ, areaWidth, areaDepth, areaHeight, cabParameterList(cabParameterActive).cabAreaList(idCAParentc).idColumnprop, cntCol + 1, 0, idCAParentSub, idCASub, areaID)
                    Dim areaYnoKO As Double
                    areaYnoKO = cabParameterList(cabParameterActive).cabAreaList(idCAParentc).posYprop - cabParameterList(cabParameterActive).cabAreaList(0).posYprop
                    ' An extra area (sub-area 10) is added behind the column when three things
                    ' hold: the column is shallower than the parent, the remaining cabinet depth
                    ' beats the minDist test, and the parent's front offset plus its Y offset from
                    ' area 0 matches cabDepth plus the column's Y offset within 0.01.
                    If cabParameterList(cabParameterActive).cabAreaList(idCAParentc).depthprop > areaDepth And cabDepth - areaDepth > -cabDepth - (areaY - cabParameterList(cabParameterActive).cabPosYprop) + minDist And Math.Abs(cabParameterList(cabParameterActive).cabAreaList(idCAParentc).cabAreaParameters.yDiffFront + areaYnoKO - (cabDepth + (areaY - cabParameterList(cabParameterActive).cabPosYprop))) < 0.01 Then
                        idCAc = idCAc + 1
                        ' The extra area fills whatever lies behind the column and its back panel
                        ' (partType(9) thickness). Its depth is cabDepth minus (areaDepth plus
                        ' that thickness), and its Y is set to that negative length measured from
                        ' cabPosYprop. idCAc is advanced once more so it gets its own number.
                        cabDrawing.cabAreaListAdd(globalVars.idCAc, idCAParentc, levelArea, 0, 1, sideVertBase, sideVertLast, posCA, -1 * (cabDepth - (areaDepth + cabParameterList(cabParameterActive).partType(9).partTypeThickness)) + cabParameterList(cabParameterActive).cabPosYprop, areaZ, areaWidth, cabDepth - (areaDepth + cabParameterList(cabParameterActive).partType(9).partTypeThickness), areaHeight, cabParameterList(cabParameterActive).cabAreaList(idCAParentc).idColumnprop, cntCol + 1, 10, idCAParentSub, idCASub, areaID)
                    End If
                End If
                ' The next column starts after this width plus the divider. Deeper levels use each
                ' slot's own thickness, while level 1 uses the same default thickness for every
                ' divider.
                If levelArea > 1 Then
                    posCA = posCA + sectionWidths(cntCol) + areaWidth
                Else
                    posCA = posCA + cabThicknessGesA2MH + areaWidth
                End If

                sideVertBase = False
            Next cntCol
        End If
    End Sub
    ''' <summary>
    ''' Stacks msC+1 interior areas on top of each other inside area idCAParentc, with msC shelves
    ''' (partType(4)) between them. Z starts at the parent's posZprop. IDs end in "i", or in "ri"
    ''' for sub-areas, and every area spans the parent's full width.
    ''' </summary>
    Sub CalccabInteriorAreasMiddle(ByVal idCAParentc As Integer, ByVal msC As Integer)
        Dim levelArea As Integer
        Dim cntr As Integer
        Dim cntInt As Double
        Dim idColumn As Integer
        Dim idRow As Integer
        Dim areaX As Double
        Dim areaWidth As Double
        Dim areaY As Double
        Dim areaDepth As Double
        Dim areaZ As Double
        Dim areaHeight As Double
        Dim areaID As String
        areaID = cabParameterList(cabParameterActive).cabAreaList(idCAParentc).cabAreaParameters.areaIDString
        Dim areaHeightLevel As Double
        Dim sectionHeights As New List(Of Double)
        Dim cntSum As Double
        Dim areaHeightSub As Double
        ' Skipped when a vertical-division setting is active and the next area's back overlap,
        ' negated, is below 100. The same skip applies below when the previous area's back overlap
        ' is below -100.
        If idCAParentc = 0 And cabParameterList(cabParameterActive).cabAreaList.Count > 1 Then
            If cabParameterList(cabParameterActive).cabParaNoVDprop > 0 And -1 * cabParameterList(cabParameterActive).cabAreaList(idCAParentc + 1).cabAreaParameters.overlapVerticalBack < 100 Then
                Exit Sub
            End If
        End If
        If idCAParentc > 0 Then If cabParameterList(cabParameterActive).cabAreaList(idCAParentc - 1).cabAreaParameters.overlapVerticalBack < -100 Then Exit Sub
        idColumn = cabParameterList(cabParameterActive).cabAreaList(idCAParentc).idColumnprop
        idRow = cabParameterList(cabParameterActive).cabAreaList(idCAParentc).idRowprop
        areaX = cabParameterList(cabParameterActive).cabAreaList(idCAParentc).posXprop
        areaWidth = cabParameterList(cabParameterActive).cabAreaList(idCAParentc).posXprop + cabParameterList(cabParameterActive).cabAreaList(idCAParentc).widthprop - areaX
        areaY = cabParameterList(cabParameterActive).cabAreaList(idCAParentc).posYprop
        areaDepth = cabParameterList(cabParameterActive).cabAreaList(idCAParentc).posYprop + cabParameterList(cabParameterActive).cabAreaList(idCAParentc).depthprop - areaY
        areaZ = cabParameterList(cabParameterActive).cabAreaList(idCAParentc).posZprop
        areaHeightLevel = cabParameterList(cabParameterActive).cabAreaList(idCAParentc).posZprop + cabParameterList(cabParameterActive).cabAreaList(idCAParentc).heightprop
        areaHeight = areaHeightLevel - areaZ
        levelArea = cabParameterList(cabParameterActive).cabAreaList(idCAParentc).idLevelprop
        cntSum = 0
        areaHeightSub = 0
        Dim posCA As Double
        posCA = areaZ
        ' First pass. Shelf thicknesses are taken only for the first msC slots, since no shelf
        ' sits above the top area.
        For cntSub = 0 To msC
            If cabParameterList(cabParameterActive).cabAreaList(idCAParentc).idSubAreaprop >= 10 Then
                areaID = cabParameterList(cabParameterActive).cabAreaList(idCAParentc).cabAreaParameters.areaIDString & "_" & cntSub + 1 & "ri"
            Else
                areaID = cabParameterList(cabParameterActive).cabAreaList(idCAParentc).cabAreaParameters.areaIDString & "_" & cntSub + 1 & "i"
            End If
            Dim partLabel As String = areaID & "_" & "part" & "_" & cabConstants.nameFachBoden
            Dim partCollection = (From pC In cabPartsBackupList Where pC.partIDStr = partLabel).ToList
            If cntSub <> msC Then
                If partCollection.Count > 0 Then
                    If partCollection(0).partMaterialPanel IsNot Nothing Then
                        Dim cabThicknessesVeneerIn As Double = 0
                        Dim cabThicknessesVeneerOut As Double = 0
                        Dim cabThicknessesSurfaceIn As Double = 0
                        Dim cabThicknessesSurfaceOut As Double = 0
                        ' Each layer counts only if it is present. A part without a panel falls
                        ' back to the nominal shelf thickness.
                        If partCollection(0).partMaterialVeneerInside IsNot Nothing Then cabThicknessesVeneerIn = partCollection(0).partMaterialVeneerInside.veneerThickness
                        If partCollection(0).partMaterialVeneerOutside IsNot Nothing Then cabThicknessesVeneerOut = partCollection(0).partMaterialVeneerOutside.veneerThickness
                        If partCollection(0).partMaterialSurfaceInside IsNot Nothing Then cabThicknessesSurfaceIn = partCollection(0).partMaterialSurfaceInside.surfaceThickness
                        If partCollection(0).partMaterialSurfaceOutside IsNot Nothing Then cabThicknessesSurfaceOut = partCollection(0).partMaterialSurfaceOutside.surfaceThickness
                        sectionHeights.Add(partCollection(0).partMaterialPanel.panelThickness + cabThicknessesVeneerIn + cabThicknessesVeneerOut + cabThicknessesSurfaceIn + cabThicknessesSurfaceOut)
                    Else
                        sectionHeights.Add(cabParameterList(cabParameterActive).partType(4).partTypeThickness)
                    End If
                Else
                    sectionHeights.Add(cabParameterList(cabParameterActive).partType(4).partTypeThickness)
                End If
                cntSum = cntSum + sectionHeights.Last
            End If
            Dim cabAreaParameterCollection = From pC In cabAreaParameterBackupList Where pC.areaIDString = areaID
            Dim cabAreaParameterList As List(Of cabAreaParameter)
            cabAreaParameterList = cabAreaParameterCollection.ToList
            ' Height spec per slot. No record or 0 counts as one share, above 10 is a fixed height
            ' summed in areaHeightSub, and a value up to 10 is a share.
            If cabAreaParameterList.Count = 0 Then
                cntInt = cntInt + 1
            ElseIf cabAreaParameterList(0).areaHeight = 0 Then
                cntInt = cntInt + 1
            ElseIf cabAreaParameterList(0).areaHeight > cabParameterList(cabParameterActive).cabAreaList(idCAParentc).heightprop Then
                cntInt = cntInt + 1
                cabAreaParameterList(0).areaHeight = 1
            ElseIf cabAreaParameterList(0).areaHeight > 10 Then
                areaHeightSub = areaHeightSub + cabAreaParameterList(0).areaHeight
            Else
                cntInt = cntInt + cabAreaParameterList(0).areaHeight
            End If
        Next cntSub
        Dim sideVertBase As Boolean
        Dim sideVertLast As Boolean
        sideVertBase = True : sideVertLast = False 'more Material Parts
        Dim areaYFront As Double
        Dim areaDepthB As Double
        Dim areaDepthOffset As Double
        Dim areaYDiffTop As Double
        areaYFront = areaY
        areaDepthB = areaDepth
        If msC = 0 Then cntSum = 0
        For cntCol = 0 To msC
            If cabParameterList(cabParameterActive).cabAreaList(idCAParentc).idSubAreaprop >= 10 Then
                areaID = cabParameterList(cabParameterActive).cabAreaList(idCAParentc).cabAreaParameters.areaIDString & "_" & cntCol + 1 & "ri"
            Else
                areaID = cabParameterList(cabParameterActive).cabAreaList(idCAParentc).cabAreaParameters.areaIDString & "_" & cntCol + 1 & "i"
            End If
            idCAc = idCAc + 1
            areaHeight = (areaHeightLevel - areaZ - cntSum) / (msC + 1)
            ' One share equals (parent height minus shelves minus fixed heights) divided by
            ' cntInt. Example: height 800, msC 1, an 18 shelf, no specs gives (800-18)/2 = 391 for
            ' each area.
            areaHeight = (areaHeightLevel - areaZ - cntSum - areaHeightSub) / cntInt
            Dim cabAreaParameterCollection = From pC In cabAreaParameterBackupList Where pC.areaIDString = areaID
            Dim cabAreaParameterList As List(Of cabAreaParameter)
            cabAreaParameterList = cabAreaParameterCollection.ToList
            ' 0 keeps one share, above 10 is an absolute height, and up to 10 scales the share,
            ' e.g. 0.5 of 391 gives 195.5.
            If cabAreaParameterList.Count <> 0 Then
                If cabAreaParameterList(0).areaHeight = 0 Then
                    areaHeight = 1 * areaHeight
                ElseIf cabAreaParameterList(0).areaHeight > 10 Then
                    areaHeight = cabAreaParameterList(0).areaHeight
                ElseIf cabAreaParameterList(0).areaHeight <= 10 Then
                    areaHeight = cabAreaParameterList(0).areaHeight * areaHeight
                End If
            End If
            ' Unlike the column split, the interior back offset is simply added to the shared
            ' depth.
            If cabAreaParameterList.Count > 0 Then
                areaDepthOffset = cabAreaParameterList(0).offsetBack
                areaDepth = areaDepthB + areaDepthOffset
            Else
                areaDepth = areaDepthB
            End If
            If cntCol = msC Then sideVertLast = True 'more Material Parts
            ' A single interior area always takes the full parent height, whatever its spec says.
            If msC = 0 Then areaHeight = areaHeightLevel - areaZ
            ' Sloped front handling applies when the top front offset is set, differs from the
            ' bottom one, and is smaller in magnitude than the depth. The Y shift grows linearly
            ' with the height of the area's top above the parent's base.
            If cabParameterList(cabParameterActive).cabAreaList(idCAParentc).cabAreaParameters.yDiffTopFront <> 0 And cabParameterList(cabParameterActive).cabAreaList(idCAParentc).cabAreaParameters.yDiffFront <> cabParameterList(cabParameterActive).cabAreaList(idCAParentc).cabAreaParameters.yDiffTopFront And cabParameterList(cabParameterActive).cabAreaList(idCAParentc).cabAreaParameters.yDiffTopFront * -1 < cabParameterList(cabParameterActive).cabAreaList(idCAParentc).depthprop Then
                ' Example: front offset 0, top offset -100, parent height 800, area top at 400
                ' gives -100*400/800 = -50. That moves areaY 50 forward and adds 50 to the depth.
                areaYDiffTop = (cabParameterList(cabParameterActive).cabAreaList(idCAParentc).cabAreaParameters.yDiffTopFront - cabParameterList(cabParameterActive).cabAreaList(idCAParentc).cabAreaParameters.yDiffFront) * (areaHeight + posCA - cabParameterList(cabParameterActive).cabAreaList(idCAParentc).posZprop) / cabParameterList(cabParameterActive).cabAreaList(idCAParentc).heightprop
                areaY = areaYFront + areaYDiffTop
                areaDepth = areaDepthB - areaYDiffTop
            End If
            If cabParameterList(cabParameterActive).cabAreaList(idCAParentc).idSubAreaprop >= 10 Then
                areaID = cabParameterList(cabParameterActive).cabAreaList(idCAParentc).cabAreaParameters.areaIDString & "_" & cntCol + 1 & "ri"
                cabDrawing.cabInteriorAreaListAdd(cntCol + 1, globalVars.idCAc, idCAParentc, levelArea, 0, 2, sideVertBase, sideVertLast, areaX, areaY, posCA, areaWidth, areaDepth, areaHeight, idColumn, idRow, cabParameterList(cabParameterActive).cabAreaList(idCAParentc).idSubAreaprop, areaID)
            Else
                cabDrawing.cabInteriorAreaListAdd(cntCol + 1, globalVars.idCAc, idCAParentc, levelArea, 0, 2, sideVertBase, sideVertLast, areaX, areaY, posCA, areaWidth, areaDepth, areaHeight, idColumn, idRow, 0, areaID)
            End If

            ' The next area starts above this one and its shelf. The last area has no shelf entry
            ' and needs no advance.
            If cntCol < msC Then
                posCA = posCA + sectionHeights(cntCol) + areaHeight
            End If
            sideVertBase = False
        Next cntCol
    End Sub

End Module
