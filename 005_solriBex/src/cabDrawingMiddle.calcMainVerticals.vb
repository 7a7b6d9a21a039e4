' Splits area 0 of the active cabinet into msC + 1 side-by-side compartments separated by middle
' sides, and registers each compartment as a child area through cabAreaListAdd. A first pass
' gathers the middle-side thicknesses, the gap total and each compartment's saved width rule from
' the backup lists. An optional equal-fronts step then derives a common front width unit. A second
' pass turns these into a width, depth and front offset per compartment while moving an x cursor
' from left to right. Both passes rebuild the same compartment ID (area ID, "_", 1-based index),
' which ties them to the saved data; the shared counter idCAc advances once for every area added.
Imports Eyeshot.Types
Imports TelteDex.LayerManager
Imports INIIO
Imports System.Math
Partial Module cabDrawingMiddle
    Public lastIDPanelDistLeftM3 As Integer
    Public lastIDPanelDistRightM3 As Integer
    Public lastIDPanelSKM3 As Integer

    ''' <summary>
    ''' msC is the number of middle sides, so compartments run from index 0 to msC. zbDivision lists
    ''' front counts per compartment, separated by ";". idCAParentc selects the area whose
    ''' yDiffFront decides whether a rear area is added behind a compartment.
    ''' </summary>
    Public Sub CalccabAreasMainVerticalsMiddle(idCAParentc As Integer, msC As Integer, zbDivision As String)
        Dim vv As String = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).cabAreaParameters.areaIDString
        Dim n As Integer
        Dim idL As Integer

        Dim lCalc As Double
        Dim ar As Double
        Dim breite As Double

        Dim pa As Double
        Dim po As Double
        Dim li As Double
        Dim re As Double
        Dim lAm As Double

        Dim bodmasPO As Double
        Dim bodmasPOAreas As Double

        Dim oZ As Double
        Dim hoe As Double
        Dim hoAM As Double
        Dim arAreas As Double = 0

        Dim list1 As New List(Of Double)
        Dim anzLoecherAktGes As Double = 0
        Dim anzLoecherAktGrund As Double = 0
        Dim fronts As String()

        Dim lkR As Double = 0
        Dim lk As Double = 0
        Dim bTR As Double = 0
        Dim bosZ As Double = 0
        Dim breiteMSOA As Double = 0
        Dim breiteARR As Double = 0
        Dim zwTeilL As Integer = 0
        Dim zwTeilR As Integer = 0
        Dim anzAreas As Integer = 0
        Dim areasR As Integer = 0
        Dim zrl As Double = 0
        Dim zrr As Double = 0

        ' Minimum distance read from the INI file; a missing, non-numeric or non-positive entry
        ' makes Val give 0 or less, and 50 is used instead.
        Dim lu As Integer = CType(Val(INI.Lesen("Design", "FontAtBackMinDist", globalVars.iniTelteDex)), Integer)
        If lu <= 0 Then
            lu = 50
        End If

        ' With no middle side and no back offset, area 0 needs no split or depth change, so
        ' nothing is added.
        If msC = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).cabAreaParameters.offsetBack = 0 Then Exit Sub

        ' One entry per compartment; the second loop maps each entry to that compartment's front
        ' count n.
        fronts = Split(zbDivision, ";")
        Dim plinthHeight As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthHeight
        Dim plinthAuf As Boolean = globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthLegs = False
        Dim trimTopHeight As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopHeight
        Dim trimTopType As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopType

        ' posXpropO and posXpropU are the left and right x edges of area 0; compartment widths are
        ' carved out of this span.
        Dim posXpropO As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posXprop
        Dim posXpropU As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posXprop + cabParameterList(cabParameterActive).cabAreaList(0).widthprop
        Dim widthPropE As Double = posXpropU - posXpropO
        Dim posYpropV As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posYprop
        ' Despite the name, this holds a depth: posYprop + depthprop − posYpropV reduces to
        ' depthprop, and the code below treats it as a depth measured from the front y.
        Dim posYpropH As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posYprop + cabParameterList(cabParameterActive).cabAreaList(0).depthprop - posYpropV
        Dim posZpropO As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posZprop
        Dim posZpropU As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posZprop + cabParameterList(cabParameterActive).cabAreaList(0).heightprop
        Dim heightPropE As Double = posZpropU - posZpropO

        ' New compartments sit one level below area 0.
        Dim levelID As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idLevelprop + 1

        ' oZ collects every horizontal gap: the left gap here, one inside gap per middle side, one
        ' extra inside gap per double-share compartment, then the right gap after the loop.
        ' Example: gaps 2, 3, 2 and two middle sides give 2+3+3+2 = 10.
        oZ = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapLeftprop

        bTR = 0
        Dim anzAreasES As Integer = 0

        For con As Integer = 0 To msC
            vv = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).cabAreaParameters.areaIDString + "_" + CType(con + 1, String)
            ' Default middle-side thickness for when no saved part supplies one; with cabDetailMS
            ' = 2 it is the sum of part types 29 and 30.
            Dim areaThicknessMS As Double = globalVars.cabParameterList(globalVars.cabParameterActive).partType(8).partTypeThicknessGes
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailMS = 2 Then areaThicknessMS = globalVars.cabParameterList(globalVars.cabParameterActive).partType(29).partTypeThickness + globalVars.cabParameterList(globalVars.cabParameterActive).partType(30).partTypeThickness

            Dim vvMittelSeite As String = vv + "_part_" + cabConstants.nameMittelSeite
            ' Only the first saved middle-side part whose ID matches is used.
            Dim backupList As List(Of cabPartsParameter) =
                                    globalVars.cabPartsBackupList.Where(Function(p) p.partIDStr = vvMittelSeite).ToList
            ' Missing veneer and surface objects are created on the saved part itself, so the
            ' thickness sum below can read all four layers without a null reference.
            If backupList.Count > 0 Then
                If backupList(0).partMaterialVeneerOutside Is Nothing Then
                    backupList(0).partMaterialVeneerOutside = New Veneers
                End If
                If backupList(0).partMaterialVeneerInside Is Nothing Then
                    backupList(0).partMaterialVeneerInside = New Veneers
                End If
                If backupList(0).partMaterialSurfaceOutside Is Nothing Then
                    backupList(0).partMaterialSurfaceOutside = New Surfaces
                End If
                If backupList(0).partMaterialSurfaceInside Is Nothing Then
                    backupList(0).partMaterialSurfaceInside = New Surfaces
                End If
                If Not backupList(0).partMaterialPanel Is Nothing Then
                    ' Full thickness of the saved middle side: panel plus veneer and surface on
                    ' both faces.
                    list1.Add(backupList(0).partMaterialPanel.panelThickness + backupList(0).partMaterialVeneerInside.veneerThickness + backupList(0).partMaterialVeneerOutside.veneerThickness + backupList(0).partMaterialSurfaceInside.surfaceThickness + backupList(0).partMaterialSurfaceOutside.surfaceThickness)
                Else
                    list1.Add(areaThicknessMS)
                End If
            Else
                list1.Add(areaThicknessMS)
            End If
            ' The last compartment has no middle side to its right, so only the first msC
            ' thicknesses go into bodmasPO. Example: msC = 2 sums list1(0) and list1(1).
            If con < msC Then
                bodmasPO += list1.Last
                oZ += globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop
            End If

            ' Saved areaWidth sets the compartment's share: no entry or 0 means one share, -1
            ' means none, 1 to 10 means that many shares, and above 10 means a fixed width.
            Dim backupList1 As List(Of cabAreaParameter) =
                                    globalVars.cabAreaParameterBackupList.Where(Function(p) p.areaIDString = vv).ToList
            If backupList1.Count = 0 Then
                bTR = bTR + 1
                anzAreasES = anzAreasES + 1
            ElseIf backupList1(0).areaWidth = -1 Then
                bTR = bTR + 0
            ElseIf backupList1(0).areaWidth = 0 Then
                bTR = bTR + 1
                anzAreasES = anzAreasES + 1
            ElseIf backupList1(0).areaWidth > 10 And con = msC And bTR = 0 Then
                backupList1(0).areaWidth = 1
                bTR = bTR + backupList1(0).areaWidth
                anzAreasES = anzAreasES + 1
            ElseIf backupList1(0).areaWidth > 10 Then
                arAreas = arAreas + backupList1(0).areaWidth
                ' breiteMSOA is non-zero only when some fixed-width compartment exists, and that
                ' disables the equal-fronts step below.
                breiteMSOA = breiteMSOA + backupList1(0).areaWidth + cabParameterList(cabParameterActive).partType(8).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop
                zwTeilL = zwTeilL + 1
            Else
                bTR = bTR + backupList1(0).areaWidth
                If backupList1(0).areaWidth = 1 Then
                    anzAreasES = anzAreasES + 1
                ElseIf backupList1(0).areaWidth = 2 Then
                    areasR = areasR + 1
                    oZ = oZ + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop
                End If
            End If

            ' zwTeilR counts compartments with saved fronts; with none, useAsArea turns off equal
            ' fronts.
            If backupList1.Count > 0 Then
                If backupList1(0).fronts.Count > 0 Then
                    zwTeilR = zwTeilR + 1
                End If
            End If
        Next

        oZ += globalVars.cabParameterList(globalVars.cabParameterActive).cabGapRightprop

        breiteARR = 0
        Dim useAsArea As Boolean = True

        ' A flush-to-front trim of type 2 on either side also switches off the equal-fronts width
        ' calculation.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimFlushToFront = True And (globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightType = 2 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftType = 2) Then
            useAsArea = False
        ElseIf zwTeilR = 0 Then
            useAsArea = False
        End If

        ' Equal fronts are only computed with single middle sides, no fixed-width compartments, at
        ' least one single or double share compartment and cabParaNoVDprop above 0.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabEqualFronts = True And useAsArea = True And anzAreasES + areasR > 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailMS = 1 And breiteMSOA = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoVDprop > 0 Then
            breiteARR = (globalVars.cabParameterList(globalVars.cabParameterActive).cabParaWidthprop - oZ) / (anzAreasES + areasR * 2)
            ' Front unit width: area width plus both outer side thicknesses minus all gaps,
            ' divided by the share count, where a double compartment counts twice. Example: width
            ' 1000, sides 19, gaps total 10, three single compartments: (1000+38−10)/3 = 342.67.
            breiteARR = (globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).widthprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness + globalVars.cabParameterList(globalVars.cabParameterActive).partType(6).partTypeThickness - oZ) / (anzAreasES + areasR * 2)
            ' zrl and zrr stay 0 unless this branch runs, and the width override in the second
            ' loop only happens when one of them is non-zero.
            zrl = globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapLeftprop - (globalVars.cabParameterList(globalVars.cabParameterActive).partType(8).partTypeThickness / 2 - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop)
            zrr = globalVars.cabParameterList(globalVars.cabParameterActive).partType(6).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapRightprop - (globalVars.cabParameterList(globalVars.cabParameterActive).partType(8).partTypeThickness / 2 - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop)
            Dim zrs As Double = (zrl + zrl) / (anzAreasES + areasR * 2 - 2)
        End If

        ' The original front y and depth are kept so each compartment can be offset from them and
        ' restored afterwards.
        Dim ymi As Double = posYpropV
        Dim ymo As Double = posYpropH
        ' fBB marks the first compartment and fTB the last; the equal-fronts widths differ for
        ' these two ends.
        Dim fTB As Boolean = False
        Dim fBB As Boolean = True

        ' breite is the x cursor; each compartment starts where the previous one and its middle
        ' side ended.
        breite = posXpropO

        Dim middleSideThickness As Double = globalVars.cabParameterList(globalVars.cabParameterActive).partType(8).partTypeThickness

        If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailMS = 1 Then
            middleSideThickness = globalVars.cabParameterList(globalVars.cabParameterActive).partType(8).partTypeThickness
        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailMS = 2 Then
            middleSideThickness = globalVars.cabParameterList(globalVars.cabParameterActive).partType(29).partTypeThickness + globalVars.cabParameterList(globalVars.cabParameterActive).partType(30).partTypeThickness
            ' With double middle sides, bodmasPO is recomputed from the common thickness,
            ' replacing the sum built from saved parts.
            bodmasPO = msC * middleSideThickness
        End If

        For con As Integer = 0 To msC
            vv = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).cabAreaParameters.areaIDString + "_" + CType(con + 1, String)
            ' idCAc is shared with the caller and other area builders; it is raised once per added
            ' area so IDs stay consecutive.
            idCAc += 1
            lCalc = (posXpropU - posXpropO - bodmasPO) / (msC + 1)

            'areas
            lCalc = (posXpropU - posXpropO - bodmasPO - arAreas) / bTR
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailMS = 2 And globalVars.cabParameterList(globalVars.cabParameterActive).cabEqualFronts = True Then
                Dim breiteE As Double = cabWidth
                ' With double middle sides and equal fronts, the share is measured from the outer
                ' faces of the outer sides. Each fixed compartment also takes one middle-side
                ' thickness, and each share compartment loses middleSideThickness further down.
                lCalc = (globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).widthprop + cabParameterList(cabParameterActive).partType(5).partTypeThickness + cabParameterList(cabParameterActive).partType(6).partTypeThickness - (arAreas + zwTeilL * middleSideThickness)) / bTR
            End If

            Dim backupList1 As List(Of cabAreaParameter) =
                                    globalVars.cabAreaParameterBackupList.Where(Function(p) p.areaIDString = vv).ToList

            ' Turns the share width into this compartment's width: -1 gives 0, 0 keeps one share,
            ' above 10 uses the saved millimetres, and other values multiply the share width. A
            ' compartment without a saved entry keeps one share.
            If backupList1.Count <> 0 Then
                If backupList1(0).areaWidth = -1 Then
                    lCalc = 0
                ElseIf backupList1(0).areaWidth = 0 Then
                Else
                    If backupList1(0).areaWidth > 10 Then
                        lCalc = backupList1(0).areaWidth
                    Else
                        lCalc = backupList1(0).areaWidth * lCalc
                    End If
                End If
            End If

            If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailMS = 2 And globalVars.cabParameterList(globalVars.cabParameterActive).cabEqualFronts = True Then
                If backupList1.Count = 0 Then
                    lCalc = lCalc - middleSideThickness
                ElseIf backupList1(0).areaWidth > 10 Then
                Else
                    lCalc = lCalc - middleSideThickness
                End If
            End If

            ' Depth per compartment from the saved offsetBack: negative shortens from the back
            ' relative to cabDistanceBack, positive is taken as the depth itself, and 0 keeps the
            ' full depth.
            If backupList1.Count > 0 Then
                lAm = backupList1(0).offsetBack
                If lAm < 0 Then
                    ' Example: depth 560, cabDistanceBack 20, offsetBack −50 gives 560+20−50 =
                    ' 530.
                    posYpropH = ymo + globalVars.cabParameterList(globalVars.cabParameterActive).cabDistanceBack + lAm
                ElseIf lAm > 0 Then
                    posYpropH = lAm
                Else
                    posYpropH = ymo
                End If
            Else
                lAm = 0
                posYpropH = ymo
            End If

            ' Automatic front-edge spacing applies only at full depth and when the top and bottom
            ' divide flags match.
            If lAm = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailEdgeAutomatics = True And cabParameterList(cabParameterActive).cabDivideTop = cabParameterList(cabParameterActive).cabDivideBottom Then
                Dim ctn As Double = cabParameterList(cabParameterActive).partType(1).partTypeEdgeFront.edgeThickness
                Dim mtb As Double = cabParameterList(cabParameterActive).partType(5).partTypeEdgeFront.edgeThickness
                ' A configured automatic edge distance replaces both edge thicknesses.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabDistanceEdgeAutomatics > 0 Then
                    ctn = globalVars.cabParameterList(globalVars.cabParameterActive).cabDistanceEdgeAutomatics
                    mtb = globalVars.cabParameterList(globalVars.cabParameterActive).cabDistanceEdgeAutomatics
                End If
                ' Spacing is only added when the existing parts offset is smaller than the edge
                ' allowance.
                If cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.offsetParts < ctn Then
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabDivideTop = True And cabParameterList(cabParameterActive).cabDivideBottom = True Then
                        ctn = 0
                        mtb = 0
                    End If
                    ' At the top level with no vertical or horizontal divisions, only the part
                    ' type 1 edge is kept.
                    If levelID = 1 And cabParameterList(cabParameterActive).cabParaNoVDprop = 0 And cabParameterList(cabParameterActive).cabParaNoHDprop = 0 Then
                        mtb = 0
                    End If
                    ' Front y moves back by both allowances, less offsetParts, and the depth
                    ' shrinks by the same allowances so the back edge stays put. Example: front 0,
                    ' offsetParts 0, edges 2 and 1 give front 3 and depth reduced by 3.
                    posYpropV = ymi - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).cabAreaParameters.offsetParts + ctn + mtb
                    posYpropH = posYpropH - ctn - mtb
                    If con = 0 Then
                        posZpropO = posZpropO
                        posZpropU = posZpropU
                        heightPropE = posZpropU - posZpropO
                    End If
                End If
            End If

            ' offA records that front y and depth were changed from the stored originals, so they
            ' are restored at the end of this pass.
            Dim offA As Boolean = False
            If posYpropH = ymo Then
                ' Except for an undivided top-level area, an unchanged depth is shifted by
                ' offsetParts: front moves back and depth shrinks equally.
                If Not (levelID = 1 And cabParameterList(cabParameterActive).cabParaNoVDprop = 0 And cabParameterList(cabParameterActive).cabParaNoHDprop = 0) Then
                    posYpropV = ymi + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).cabAreaParameters.offsetParts
                    posYpropH = posYpropH - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).cabAreaParameters.offsetParts
                    offA = True
                End If
            Else
                ' When the depth was already changed, only the front moves by offsetParts and the
                ' depth is left as computed.
                If Not (levelID = 1 And cabParameterList(cabParameterActive).cabParaNoVDprop = 0 And cabParameterList(cabParameterActive).cabParaNoHDprop = 0) Then
                    If Not globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).cabAreaParameters.offsetParts = 0 Then
                        posYpropV = ymi + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).cabAreaParameters.offsetParts
                    End If
                End If
            End If

            ' With fewer entries than compartments, missing counts are 0 unless the first entry
            ' ends in "+", in which case its number is repeated for the rest.
            If UBound(fronts) < con And Not fronts(0).EndsWith("+") Then
                n = 0
            ElseIf UBound(fronts) < con And fronts(0).EndsWith("+") Then
                n = CType(Val(fronts(0)), Integer)
            Else
                n = CType(Val(fronts(con)), Integer)
            End If

            If con = (msC) Then
                fTB = True
            End If

            ' When equal fronts were computed, the share width is replaced so each front has the
            ' same width.
            If zrl = 0 And zrr = 0 Then
            Else
                ' First compartment: the front unit minus the part of the left side not taken by
                ' the left gap, minus half of the middle side not taken by the inside gap.
                ' Example: 342.67 − (19−2) − (19−3)/2 = 317.67.
                If fBB = True Then
                    If backupList1.Count <> 0 Then
                        If backupList1(0).areaWidth = 1 Or backupList1(0).areaWidth = 0 Then
                            lCalc = breiteARR - (cabParameterList(cabParameterActive).partType(5).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapLeftprop) - (cabParameterList(cabParameterActive).partType(8).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop) / 2
                        ElseIf backupList1(0).areaWidth = 2 Then
                            ' A double-share compartment spans two units plus the inside gap
                            ' between them.
                            lCalc = breiteARR * 2 - (cabParameterList(cabParameterActive).partType(5).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapLeftprop) - (globalVars.cabParameterList(globalVars.cabParameterActive).partType(8).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop) / 2 + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop
                        End If
                    End If
                ElseIf fTB = True Then
                    ' Last compartment: same as the first, mirrored with the right side thickness
                    ' and right gap.
                    If backupList1.Count <> 0 Then
                        If backupList1(0).areaWidth = 1 Or backupList1(0).areaWidth = 0 Then
                            lCalc = breiteARR - (cabParameterList(cabParameterActive).partType(6).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapRightprop) - (cabParameterList(cabParameterActive).partType(8).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop) / 2
                        ElseIf backupList1(0).areaWidth = 2 Then
                            lCalc = breiteARR * 2 - (cabParameterList(cabParameterActive).partType(6).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapRightprop) - (cabParameterList(cabParameterActive).partType(8).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop) / 2 + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop
                        End If
                    End If
                Else
                    ' Inner compartments lose half a middle side on each side. Example: 342.67 − 8
                    ' − 8 = 326.67; with the ends at 317.67, the three widths plus two 19 mm
                    ' middle sides add up to 1000.
                    If backupList1.Count > 0 Then
                        If backupList1(0).areaWidth = 1 Or backupList1(0).areaWidth = 0 Then
                            lCalc = breiteARR - (cabParameterList(cabParameterActive).partType(8).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop) / 2 - (cabParameterList(cabParameterActive).partType(8).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop) / 2
                        ElseIf backupList1(0).areaWidth = 2 Then
                            lCalc = breiteARR * 2 - (globalVars.cabParameterList(globalVars.cabParameterActive).partType(8).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop) / 2 - (globalVars.cabParameterList(globalVars.cabParameterActive).partType(8).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop) / 2 + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop
                        End If
                    Else
                        ' An inner compartment without a saved entry is treated as single; at the
                        ' ends such compartments keep the share width.
                        lCalc = breiteARR - (globalVars.cabParameterList(globalVars.cabParameterActive).partType(8).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop) / 2 - (globalVars.cabParameterList(globalVars.cabParameterActive).partType(8).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop) / 2
                    End If
                End If
            End If

            'use areas depth from mittelseite
            cabAreaListAdd(idCAc, 0, levelID, n, 1, fBB, fTB, breite, posYpropV, posZpropO, lCalc, posYpropH, heightPropE, con + 1, 0, 0, 0, 0, vv)
            ' Holds the ID of the compartment most recently added, so after the loop it points to
            ' the rightmost one.
            globalVars.cabParameterList(globalVars.cabParameterActive).lastAreaIDMiddle = idCAc

            ' The front edge thickness, used as the tolerance when comparing front positions
            ' below.
            Dim offE As Double = 0.0
            If cabParameterList(cabParameterActive).cabDetailEdgeAutomatics Then
                offE = cabParameterList(cabParameterActive).partType(5).partTypeEdgeFront.edgeThickness
            End If
            ' A rear area is only added when the space behind the compartment exceeds the minimum
            ' distance lu and the parent's front difference matches this compartment's front
            ' within the edge tolerance plus 0.01.
            If cabDepth - posYpropH > -cabDepth - (posYpropV - cabParameterList(cabParameterActive).cabPosYprop) + lu And Abs(cabParameterList(cabParameterActive).cabAreaList(idCAParentc).cabAreaParameters.yDiffFront - (cabDepth + (posYpropV - cabParameterList(cabParameterActive).cabPosYprop))) < offE + 0.01 Then
                idCAc += 1
                ' The rear area shares x, width, height and index with the compartment, starts
                ' behind it past a part type 9 thickness, and uses its own ID.
                cabAreaListAdd(idCAc, 0, levelID, n, 1, fBB, fTB, breite, -1 * (cabDepth - (posYpropH + cabParameterList(cabParameterActive).partType(9).partTypeThickness)) + cabParameterList(cabParameterActive).cabPosYprop, posZpropO, lCalc, cabDepth - (posYpropH + cabParameterList(cabParameterActive).partType(9).partTypeThickness), heightPropE, con + 1, 0, 10, 0, 0, vv)
            End If

            ' With single middle sides, the cursor moves past this compartment's own middle-side
            ' thickness from the first pass; otherwise past the common thickness.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailMS = 1 Then
                breite = breite + list1(con) + lCalc
            Else
                breite = breite + middleSideThickness + lCalc
            End If

            ' Only the first iteration counts as the left end.
            fBB = False
            ' Restores the original front and depth so the next compartment's offsets start from
            ' the area values, not from this compartment's.
            If offA = True Then
                posYpropV = ymi
                posYpropH = ymo
            End If
        Next
    End Sub

End Module
