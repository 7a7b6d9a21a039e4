' Builds one cabinet front and records it in the shared lists under globalVars. The front is first
' shrunk inside a trim face frame when one is on. It then takes one of three paths: nameSpuele or
' nameHerd fronts become a placed part plus extra boxes, "Dunstabzug" becomes three parts and a
' hardware entry, and any other front gets rebates in its neighbour parts, materials from its part
' type or a backup part, optional handle profiles and either a frame build or one panel. Right
' after each drawPart call, cabPartList.Count - 1 is read as the newest part's index. The last
' path stores an id on the front entry and hands the final sizes to drawFrontCubes.
Imports System.Linq
Imports devDept.Eyeshot
Imports devDept.Geometry
Imports devDept.Graphics
Imports Newtonsoft.Json
Imports System.Math
Imports RestSharp

Partial Module cabDrawingMiddle


    ''' <summary>
    ''' Only heightFront is ByRef, so a height cut by the trim face frame or by handle edges reaches
    ''' the caller, while changes to posXSFront, posYSFront, ukFront and posWidthFront stay inside
    ''' this call. cabAreaidCAprop indexes cabAreaList of the active parameter set and frontC
    ''' indexes that area's fronts list; both must be in range, and frontC - 1 and frontC + 1 are
    ''' also read when they exist. namefront selects the path and is searched for markers such as
    ''' "DOL\", "DOR\", "blind" and "frontLID".
    ''' </summary>
    Sub drawFrontPartMiddle(posXSFront As Double, posYSFront As Double, ukFront As Double, posWidthFront As Double, frontThickness As Double, ByRef heightFront As Double, cabAreaidCAprop As Integer, namefront As String, orientationFront As String, frontC As Integer, partType As Integer)
        ' The trim face frame step runs only when cabTrimFaceFrame is on and
        ' cabMath.checkVersionOK(202142) returns True. It computes four insets, but the front
        ' shrinks by them only when the area's Fronttype is 2; the Y shift on the next line
        ' applies either way.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimFaceFrame And cabMath.checkVersionOK(202142) Then
            ' Subtracts part type 62's thickness from the Y start before any inset is worked out.
            posYSFront = posYSFront - globalVars.cabParameterList(globalVars.cabParameterActive).partType(62).partTypeThickness
            ' Scaled by cabDetailMS; when cabDetailMS is 0 the offset is 0 and the default left
            ' and right insets become half the frame width.
            Dim offsetCabinetFrame = globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailMS * globalVars.cabParameterList(globalVars.cabParameterActive).partType(8).partTypeThickness
            Dim widthOverlapFaceFrame = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimFaceFrameWidth
            ' Default insets split the frame width with the neighbour: left and right lose half of
            ' offsetCabinetFrame, top and bottom lose half of part type 3's thickness. For example
            ' a frame width of 40, an offset of 0 and part type 3 at 19 give 20 for the sides and
            ' 10.5 for top and bottom.
            Dim cabLeft As Double = widthOverlapFaceFrame / 2 - offsetCabinetFrame / 2
            Dim cabRight As Double = widthOverlapFaceFrame / 2 - offsetCabinetFrame / 2
            Dim cabBottom As Double = widthOverlapFaceFrame / 2 - globalVars.cabParameterList(globalVars.cabParameterActive).partType(3).partTypeThickness / 2
            Dim cabTop As Double = widthOverlapFaceFrame / 2 - globalVars.cabParameterList(globalVars.cabParameterActive).partType(3).partTypeThickness / 2

            ' When this area's left edge lies within 0.01 of the left edge of the area at index 0,
            ' the inset becomes the full frame width less part type 5's thickness, e.g. 40 - 19 =
            ' 21.
            If Math.Abs(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posXprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).posXprop) < 0.01 Then
                cabLeft = widthOverlapFaceFrame - globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness
            End If
            ' Same test on the right edge, comparing posXprop + widthprop of the area at index 0
            ' and of this area; a match uses part type 6's thickness.
            If Math.Abs(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).widthprop - (globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).widthprop)) < 0.01 Then
                cabRight = widthOverlapFaceFrame - globalVars.cabParameterList(globalVars.cabParameterActive).partType(6).partTypeThickness
            End If
            ' An aligned bottom edge with a frame type other than 3 gives the full width less part
            ' type 2's thickness. Frame type 3 takes the ElseIf in every area, aligned or not.
            If Math.Abs(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posZprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).posZprop) < 0.01 And globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameType <> 3 Then
                cabBottom = widthOverlapFaceFrame - globalVars.cabParameterList(globalVars.cabParameterActive).partType(2).partTypeThickness
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameType = 3 Then
                cabBottom = -globalVars.cabParameterList(globalVars.cabParameterActive).partType(2).partTypeThickness
            End If
            ' The top edge test compares posZprop + heightprop; frame type 3 again forces a
            ' negative inset, here from part type 1.
            If Math.Abs(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).heightprop - (globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).heightprop)) < 0.01 And globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameType <> 3 Then
                cabTop = widthOverlapFaceFrame - globalVars.cabParameterList(globalVars.cabParameterActive).partType(1).partTypeThickness
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameType = 3 Then
                cabTop = -globalVars.cabParameterList(globalVars.cabParameterActive).partType(1).partTypeThickness
            End If
            ' Fronts of typeID 3 are split by name: a "DOL\" front keeps no right inset, and a
            ' "DOR\" front keeps no left and no top inset. These are substring tests, so the
            ' backslash must appear in namefront.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).cabAreaParameters.fronts(frontC).typeID = 3 Then
                If namefront.Contains("DOL\") Then
                    cabRight = 0
                ElseIf namefront.Contains("DOR\") Then
                    cabLeft = 0
                    cabTop = 0
                End If
            End If

            ' Applies the insets only for Fronttype 2. Example: posX 100, width 600, cabLeft 21
            ' and cabRight 20 give x 121 and width 559. The height change goes back to the caller
            ' through ByRef.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).cabAreaParameters.Fronttype = 2 Then
                posXSFront = posXSFront + cabLeft
                posWidthFront = posWidthFront - cabLeft - cabRight
                ukFront = ukFront + cabBottom
                heightFront = heightFront - cabBottom - cabTop
            End If
        End If
        ' nameSpuele and nameHerd fronts take this path alone. No rebates, materials, handles,
        ' frame or drawFrontCubes call follow, and idFrontPartList is not set for them.
        If namefront = cabConstants.nameSpuele Or namefront = cabConstants.nameHerd Then
            ' The default offsets centre the part in the area: ukBacktiefe is half of the width
            ' left over and ukBackhoehe half of the depth left over. Area width 600, front width
            ' 560, depth 560 and thickness 20 give 20 and 270.
            Dim ukBacktiefe = (globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).widthprop - posWidthFront) / 2
            Dim ukBackhoehe = (globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).depthprop - frontThickness) / 2

            ' A nonzero drawerHeight on the front replaces the X offset, and a nonzero drawerDepth
            ' replaces the depth offset; 0 keeps the centred default.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).cabAreaParameters.fronts(frontC).drawerHeight <> 0 Then ukBacktiefe = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).cabAreaParameters.fronts(frontC).drawerHeight
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).cabAreaParameters.fronts(frontC).drawerDepth <> 0 Then ukBackhoehe = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).cabAreaParameters.fronts(frontC).drawerDepth
            ' cabPosYprop of the parameter set is taken off the depth offset before the Y position
            ' is formed.
            ukBackhoehe = ukBackhoehe - globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop
            ' Y is negative: the part starts at -ukBackhoehe - frontThickness, so with 270 and 20
            ' it runs from -290 to -270. The area index is passed twice and frontC as a string, as
            ' in every drawPart call in this method.
            Call drawPart(posXSFront + ukBacktiefe, -ukBackhoehe - frontThickness, ukFront, posWidthFront, frontThickness, heightFront, cabAreaidCAprop, namefront, orientationFront, cabAreaidCAprop, frontC.ToString, partType, 0, 0, 0, 0, 0)
            ' Only nameSpuele adds four "Wasserhahn" boxes with fixed sizes. They are centred on
            ' the part's width through posWidthFront / 2 - 15, placed from ukFront upward, and all
            ' use part type 999. The second box has a depth of -150, passed as it is.
            If namefront = cabConstants.nameSpuele Then
                Call drawPart(posXSFront + ukBacktiefe + posWidthFront / 2 - 15, -ukBackhoehe - 15, ukFront, 30, 30, 200, cabAreaidCAprop, "Wasserhahn", orientationFront, cabAreaidCAprop, frontC.ToString, 999, 0, 0, 0, 0, 0)
                Call drawPart(posXSFront + ukBacktiefe + posWidthFront / 2 - 15, -ukBackhoehe - 15, ukFront + 200 - 30, 30, -150, 30, cabAreaidCAprop, "Wasserhahn", orientationFront, cabAreaidCAprop, frontC.ToString, 999, 0, 0, 0, 0, 0)
                Call drawPart(posXSFront + ukBacktiefe + posWidthFront / 2 - 15, -ukBackhoehe - 15 - 140, ukFront + 200 - 60, 30, 30, 30, cabAreaidCAprop, "Wasserhahn", orientationFront, cabAreaidCAprop, frontC.ToString, 999, 0, 0, 0, 0, 0)
                Call drawPart(posXSFront + ukBacktiefe + posWidthFront / 2 - 15 - 50, -ukBackhoehe - 25, ukFront + 50, 130, 50, 50, cabAreaidCAprop, "Wasserhahn", orientationFront, cabAreaidCAprop, frontC.ToString, 999, 0, 0, 0, 0, 0)
            End If
            'Griff anzeigen
            My.Forms.TelteDex2017.drawCubeTCFront(posXSFront + posWidthFront - 150, -ukBackhoehe - 50, ukFront + 20, 100, 0, PI / 2, 0, "cubeFront_" & cabAreaidCAprop & "_" & frontC & "_u", cabAreaidCAprop, 0, 0)
        ElseIf namefront = "Dunstabzug" Then
            ' This path ignores heightFront and frontThickness: X comes from posXSFront, every
            ' other position and size from the area itself, and all parts use type 999. First
            ' comes a 20-high "DunstabzugGlas" plate over the full area width and depth at the
            ' area's posZprop.
            Call drawPart(posXSFront, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).posYprop, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).posZprop, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).widthprop, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).depthprop, 20, cabAreaidCAprop, "DunstabzugGlas", orientationFront, cabAreaidCAprop, frontC.ToString, 999, 0, 0, 0, 0, 0)
            ' A column 300 wide and 200 deep is centred on the area width (width / 2 - 150), set
            ' at posYprop + depthprop - 200, and is as tall as the area, starting on top of the
            ' 20-high plate.
            Call drawPart(posXSFront + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).widthprop / 2 - 150, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).depthprop - 200, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).posZprop + 20, 300, 200, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).heightprop, cabAreaidCAprop, "Dunstabzug", orientationFront, cabAreaidCAprop, frontC.ToString, 999, 0, 0, 0, 0, 0)
            ' A 50-high block is inset 80 from the left, right and front, reaches to posYprop +
            ' depthprop, and also starts at posZprop + 20.
            Call drawPart(posXSFront + 80, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).posYprop + 80, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).posZprop + 20, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).widthprop - 80 - 80, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).depthprop - 80, 50, cabAreaidCAprop, "Dunstabzug", orientationFront, cabAreaidCAprop, frontC.ToString, 999, 0, 0, 0, 0, 0)

            ' Adds "Dunstabzug" to the hardware list with "0" as the second argument.
            Call addHWtoPartList("Dunstabzug", "0", "", 0, "", False)
        Else
            ' Rebates in the surrounding parts are cut only when cabGapLeftprop is negative,
            ' cabOverlapLeftSideFront is positive and cabMath.checkVersionOK(202316) returns True.
            ' cabGapLeftprop sets the rebate extent on all four sides below.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabGapLeftprop < 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapLeftSideFront > 0 And cabMath.checkVersionOK(202316) Then
                ' cabGapInsideprop widens each rebate by this amount beyond the front's edge.
                Dim auszugOffsetFront As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop
                ' Left neighbour: only the first id in idLeftprop is used, and that part in
                ' cabPartList receives the groove.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idLeftprop.Count > 0 Then
                    ' At angle 0 the rebate spans X from the front's left edge less the offset to
                    ' the area's posXprop. Example: posXSFront 84, offset 2 and area posX 100 give
                    ' 82 to 100, a depth of 18.
                    Dim xPosOld As Double = posXSFront - auszugOffsetFront
                    Dim xPosNeu As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).posXprop
                    Dim ypos1 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idLeftprop(0)).posYprop
                    Dim ypos2 As Double = ypos1 + frontThickness
                    ' Z spans the area height, grown at both ends by -cabGapLeftprop plus the
                    ' offset. With posZ 0, height 700, gap -16 and offset 2 that is -18 to 718.
                    Dim z1 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapLeftprop - auszugOffsetFront
                    Dim z2 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).heightprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapLeftprop + auszugOffsetFront

                    ' Without a bottom neighbour the rebate runs along the neighbour's full Z
                    ' length instead.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idBottomprop.Count = 0 Then
                        z1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idLeftprop(0)).posZprop
                        z2 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idLeftprop(0)).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idLeftprop(0)).lengthZprop
                    End If

                    ' nutenHohe is the left neighbour's partThickness and bounds how deep the
                    ' rebate may be.
                    Dim nutenHohe As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idLeftprop(0)).partThickness
                    Dim nutNotPossible As Boolean = True
                    ' nutNotPossible starts True and turns False when the X depth exceeds the
                    ' thickness or the neighbour already holds grooves; it gates the groove only
                    ' at angle 0. With depth 18 and thickness 19 a groove is added if the part has
                    ' none yet.
                    If Math.Abs(xPosNeu - xPosOld) > nutenHohe Or globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idLeftprop(0)).partGrooves.Count > 0 Then
                        nutNotPossible = False
                    End If
                    ' cabAngleZprop selects the axes. At 0 the values above are used; at 270 and
                    ' 90 they are recomputed from the neighbour's own position and lengths; any
                    ' other angle adds nothing.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                        If nutNotPossible Then
                            'Risse bis nach rechts skalieren
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idLeftprop(0)).partGrooves.Add(New cabParts.Groove(xPosNeu, ypos1, z1, xPosNeu, ypos2, z2, xPosNeu - xPosOld, ypos2 - ypos1, z2 - z1, "rebate", New vec3DTC(-1, 0, 0)))
                        End If
                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                        ' At 270, X covers the last frontThickness of the neighbour's X length,
                        ' and Y runs from posYprop + lengthYprop to that value plus the negative
                        ' gap, so ypos1 lies below ypos2.
                        xPosOld = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idLeftprop(0)).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idLeftprop(0)).lengthXprop - frontThickness
                        xPosNeu = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idLeftprop(0)).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idLeftprop(0)).lengthXprop
                        ypos2 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idLeftprop(0)).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idLeftprop(0)).lengthYprop
                        ypos1 = ypos2 + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapLeftprop
                        ' This test uses the gap itself. A groove is added when the gap's absolute
                        ' value is below the thickness, whatever nutNotPossible says, so grooves
                        ' already on the part do not stop it. Direction is (0, -1, 0).
                        If Math.Abs(ypos2 - ypos1) < nutenHohe Then
                            'Risse bis nach rechts skalieren
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idLeftprop(0)).partGrooves.Add(New cabParts.Groove(xPosOld, ypos2, z1, xPosNeu, ypos2, z2, ypos2 - ypos1, xPosNeu - xPosOld, z2 - z1, "rebate", New vec3DTC(0, -1, 0)))
                        End If
                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                        ' At 90, X covers the first frontThickness from the neighbour's posXprop,
                        ' and Y runs from posYprop to posYprop - gap, with direction (0, 1, 0).
                        xPosOld = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idLeftprop(0)).posXprop
                        xPosNeu = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idLeftprop(0)).posXprop + frontThickness
                        ypos1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idLeftprop(0)).posYprop
                        ypos2 = ypos1 - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapLeftprop
                        If Math.Abs(ypos2 - ypos1) < nutenHohe Then
                            'Risse bis nach rechts skalieren
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idLeftprop(0)).partGrooves.Add(New cabParts.Groove(xPosOld, ypos1, z1, xPosNeu, ypos1, z2, ypos2 - ypos1, xPosNeu - xPosOld, z2 - z1, "rebate", New vec3DTC(0, 1, 0)))
                        End If
                    End If
                End If
                ' The right neighbour mirrors the left side: the first id in idRightprop is used
                ' and the groove goes on that part.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idRightprop.Count > 0 Then
                    Dim xPosOld As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idRightprop(0)).posXprop
                    ' xPosNeu lies right of the neighbour's posXprop by -gap plus the offset; gap
                    ' -16 and offset 2 give a depth of 18.
                    Dim xPosNeu As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idRightprop(0)).posXprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapLeftprop + auszugOffsetFront
                    Dim ypos1 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idRightprop(0)).posYprop
                    Dim ypos2 As Double = ypos1 + frontThickness
                    Dim z1 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapLeftprop - auszugOffsetFront
                    Dim z2 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).heightprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapLeftprop + auszugOffsetFront
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idBottomprop.Count = 0 Then
                        z1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idRightprop(0)).posZprop
                        z2 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idRightprop(0)).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idRightprop(0)).lengthZprop
                    End If

                    Dim nutenHohe As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idRightprop(0)).partThickness
                    Dim nutNotPossible As Boolean = True
                    ' Same gate as on the left side: a depth above the thickness, or grooves
                    ' already on the part, suppress the groove at angle 0.
                    If Math.Abs(xPosNeu - xPosOld) > nutenHohe Or globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idRightprop(0)).partGrooves.Count > 0 Then
                        nutNotPossible = False
                    End If
                    ' Both points of the angle 0 groove share xPosOld, the depth is passed
                    ' separately, and the direction is (1, 0, 0).
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                        If nutNotPossible Then
                            'Risse bis nach rechts skalieren
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idRightprop(0)).partGrooves.Add(New cabParts.Groove(xPosOld, ypos1, z1, xPosOld, ypos2, z2, xPosNeu - xPosOld, ypos2 - ypos1, z2 - z1, "rebate", New vec3DTC(1, 0, 0)))
                        End If
                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                        ' At 270 the right side takes Y from posYprop to posYprop - gap, with
                        ' direction (0, 1, 0), and X from the last frontThickness of the
                        ' neighbour.
                        xPosOld = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idRightprop(0)).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idRightprop(0)).lengthXprop - frontThickness
                        xPosNeu = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idRightprop(0)).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idRightprop(0)).lengthXprop
                        ypos1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idRightprop(0)).posYprop
                        ypos2 = ypos1 - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapLeftprop
                        If Math.Abs(ypos2 - ypos1) < nutenHohe Then
                            'Risse bis nach rechts skalieren
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idRightprop(0)).partGrooves.Add(New cabParts.Groove(xPosOld, ypos1, z1, xPosNeu, ypos1, z2, ypos2 - ypos1, xPosNeu - xPosOld, z2 - z1, "rebate", New vec3DTC(0, 1, 0)))
                        End If
                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                        ' At 90 the right side takes Y from posYprop + lengthYprop to that value
                        ' plus the gap, with direction (0, -1, 0).
                        xPosOld = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idRightprop(0)).posXprop
                        xPosNeu = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idRightprop(0)).posXprop + frontThickness
                        ypos2 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idRightprop(0)).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idRightprop(0)).lengthYprop
                        ypos1 = ypos2 + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapLeftprop
                        If Math.Abs(ypos2 - ypos1) < nutenHohe Then
                            'Risse bis nach rechts skalieren
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idRightprop(0)).partGrooves.Add(New cabParts.Groove(xPosOld, ypos2, z1, xPosNeu, ypos2, z2, ypos2 - ypos1, xPosNeu - xPosOld, z2 - z1, "rebate", New vec3DTC(0, -1, 0)))
                        End If
                    End If
                End If
                ' Top neighbour: here ypos1 and ypos2 hold X values (the neighbour's X span), and
                ' xPosOld and xPosNeu hold Y values (frontThickness from its posYprop), so the
                ' names do not match the axes.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idTopprop.Count > 0 Then
                    Dim ypos1 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idTopprop(0)).posXprop
                    Dim ypos2 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idTopprop(0)).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idTopprop(0)).lengthXprop
                    Dim xPosOld As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idTopprop(0)).posYprop
                    Dim xPosNeu As Double = xPosOld + frontThickness
                    Dim z1 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idTopprop(0)).posZprop
                    ' The rebate height runs from the neighbour's posZprop up by -gap plus the
                    ' offset; gap -16 and offset 2 give 18.
                    Dim z2 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idTopprop(0)).posZprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapLeftprop + auszugOffsetFront
                    Dim nutenHohe As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idTopprop(0)).partThickness
                    Dim nutNotPossible As Boolean = True
                    ' This gate compares the Z height with the neighbour's thickness, adds the
                    ' existing-groove test, and applies at all three angles on this side.
                    If Math.Abs(z2 - z1) > nutenHohe Or globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idTopprop(0)).partGrooves.Count > 0 Then
                        nutNotPossible = False
                    End If
                    ' The corrections shorten the groove at either end and are used only at angle
                    ' 0.
                    Dim cabDetailCorrectionLeft As Double = 0
                    Dim cabDetailCorrectionRight As Double = 0
                    ' cabDetailTopLeftprop 2 shortens the left end by the thickness plus (gap -
                    ' offset); thickness 19, gap -16 and offset 2 give 19 - 18 = 1.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopLeftprop = 2 Then
                        cabDetailCorrectionLeft = nutenHohe + (globalVars.cabParameterList(globalVars.cabParameterActive).cabGapLeftprop - auszugOffsetFront)
                    End If
                    ' The right end uses cabGapRightprop in place of cabGapLeftprop.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopRightprop = 2 Then
                        cabDetailCorrectionRight = nutenHohe + (globalVars.cabParameterList(globalVars.cabParameterActive).cabGapRightprop - auszugOffsetFront)
                    End If
                    ' At angle 0 the groove runs along X from ypos1 plus the left correction to
                    ' ypos2 less the right correction, at z1, with direction (0, 0, 1).
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                        If nutNotPossible Then
                            'Risse bis nach rechts skalieren
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idTopprop(0)).partGrooves.Add(New cabParts.Groove(ypos1 + cabDetailCorrectionLeft, xPosOld, z1, ypos2 - cabDetailCorrectionRight, xPosNeu, z1, z2 - z1, xPosNeu - xPosOld, ypos2 - ypos1, "rebate", New vec3DTC(0, 0, 1)))
                        End If
                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                        ' At 270 the X span is the last frontThickness of the neighbour and Y
                        ' covers its whole lengthYprop; no corrections are applied.
                        ypos1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idTopprop(0)).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idTopprop(0)).lengthXprop - frontThickness
                        ypos2 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idTopprop(0)).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idTopprop(0)).lengthXprop
                        xPosOld = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idTopprop(0)).posYprop
                        xPosNeu = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idTopprop(0)).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idTopprop(0)).lengthYprop
                        If nutNotPossible Then
                            'Risse bis nach rechts skalieren
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idTopprop(0)).partGrooves.Add(New cabParts.Groove(ypos1, xPosOld, z1, ypos2, xPosNeu, z1, z2 - z1, ypos2 - ypos1, xPosNeu - xPosOld, "rebate", New vec3DTC(0, 0, 1)))
                        End If
                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                        ' At 90 the X span is the first frontThickness from posXprop, and Y again
                        ' covers the whole lengthYprop.
                        ypos1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idTopprop(0)).posXprop
                        ypos2 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idTopprop(0)).posXprop + frontThickness
                        xPosOld = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idTopprop(0)).posYprop
                        xPosNeu = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idTopprop(0)).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idTopprop(0)).lengthYprop
                        If nutNotPossible Then
                            'Risse bis nach rechts skalieren
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idTopprop(0)).partGrooves.Add(New cabParts.Groove(ypos1, xPosOld, z1, ypos2, xPosNeu, z1, z2 - z1, ypos2 - ypos1, xPosNeu - xPosOld, "rebate", New vec3DTC(0, 0, 1)))
                        End If
                    End If
                End If
                ' The bottom neighbour follows the top side, but the groove is placed at z2 with
                ' direction (0, 0, -1).
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idBottomprop.Count > 0 Then
                    Dim ypos1 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idBottomprop(0)).posXprop
                    Dim ypos2 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idBottomprop(0)).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idBottomprop(0)).lengthXprop
                    Dim xPosOld As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idBottomprop(0)).posYprop
                    Dim xPosNeu As Double = xPosOld + frontThickness
                    Dim z1 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idBottomprop(0)).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapLeftprop - auszugOffsetFront
                    Dim z2 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idBottomprop(0)).posZprop
                    ' The rebate height here comes from the area: from posZprop + gap up to
                    ' posZprop, so z2 - z1 equals -gap, e.g. 16 for a gap of -16, and no offset is
                    ' added.
                    z1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapLeftprop
                    z2 = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).posZprop
                    Dim nutenHohe As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idBottomprop(0)).partThickness
                    Dim nutNotPossible As Boolean = True
                    ' Same gate as on the top side, with z2 - z1 compared to the neighbour's
                    ' thickness.
                    If Math.Abs(z2 - z1) > nutenHohe Or globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idBottomprop(0)).partGrooves.Count > 0 Then
                        nutNotPossible = False
                    End If
                    Dim cabDetailCorrectionLeft As Double = 0
                    Dim cabDetailCorrectionRight As Double = 0
                    ' cabDetailBottomLeftprop and cabDetailBottomRightprop of 2 shorten the ends
                    ' as on the top side.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBottomLeftprop = 2 Then
                        cabDetailCorrectionLeft = nutenHohe + (globalVars.cabParameterList(globalVars.cabParameterActive).cabGapLeftprop - auszugOffsetFront)
                    End If
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBottomRightprop = 2 Then
                        cabDetailCorrectionRight = nutenHohe + (globalVars.cabParameterList(globalVars.cabParameterActive).cabGapLeftprop - auszugOffsetFront)
                    End If
                    ' At angle 0 the groove lies at z2, the area's posZprop, with the corrected X
                    ' span.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                        If nutNotPossible Then
                            'Risse bis nach rechts skalieren
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idBottomprop(0)).partGrooves.Add(New cabParts.Groove(ypos1 + cabDetailCorrectionLeft, xPosOld, z2, ypos2 - cabDetailCorrectionRight, xPosNeu, z2, z2 - z1, xPosNeu - xPosOld, ypos2 - ypos1, "rebate", New vec3DTC(0, 0, -1)))
                        End If
                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                        ' At 270, and likewise at 90, the spans match the top side's, at z2 and
                        ' without corrections.
                        ypos1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idBottomprop(0)).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idBottomprop(0)).lengthXprop - frontThickness
                        ypos2 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idBottomprop(0)).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idBottomprop(0)).lengthXprop
                        xPosOld = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idBottomprop(0)).posYprop
                        xPosNeu = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idBottomprop(0)).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idBottomprop(0)).lengthYprop
                        If nutNotPossible Then
                            'Risse bis nach rechts skalieren
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idBottomprop(0)).partGrooves.Add(New cabParts.Groove(ypos1, xPosOld, z2, ypos2, xPosNeu, z2, z2 - z1, ypos2 - ypos1, xPosNeu - xPosOld, "rebate", New vec3DTC(0, 0, -1)))
                        End If
                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                        ypos1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idBottomprop(0)).posXprop
                        ypos2 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idBottomprop(0)).posXprop + frontThickness
                        xPosOld = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idBottomprop(0)).posYprop
                        xPosNeu = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idBottomprop(0)).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idBottomprop(0)).lengthYprop
                        If nutNotPossible Then
                            'Risse bis nach rechts skalieren
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idBottomprop(0)).partGrooves.Add(New cabParts.Groove(ypos1, xPosOld, z2, ypos2, xPosNeu, z2, z2 - z1, ypos2 - ypos1, xPosNeu - xPosOld, "rebate", New vec3DTC(0, 0, -1)))
                        End If
                    End If
                End If
            End If

            ' For areas with idSubAreaprop of 10 or more, part types 12 and 13 are swapped when
            ' materials are read. The unswapped partType is still passed to drawPart and
            ' drawPufferMiddle.
            Dim partTypeII As Integer = partType
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idSubAreaprop >= 10 Then
                If partType = 12 Then
                    partTypeII = 13
                ElseIf partType = 13 Then
                    partTypeII = 12
                End If
            End If
            ' Each edge's name, thickness and texture start from the part type. A backup part
            ' below can replace them edge by edge. A part type without a panel or edge (no
            ' material library) gives an empty name and 0.
            Dim drawNameMid As String = If(globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTypeII).partTypePanel?.panelName, "")
            Dim drawThicknessMid As Double = globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTypeII).partTypeThicknessGes
            Dim drawNameMat As String = If(globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTypeII).partTypeEdgeRight?.edgeName, "")
            Dim drawThicknessMat As Double = If(globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTypeII).partTypeEdgeRight?.edgeThickness, 0)
            Dim drawTextureMat As String = If(globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTypeII).partTypeEdgeRight?.edgeTexture, "")

            Dim drawNameHand As String = If(globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTypeII).partTypeEdgeLeft?.edgeName, "")
            Dim drawThicknessHand As Double = If(globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTypeII).partTypeEdgeLeft?.edgeThickness, 0)
            Dim drawTextureHand As String = If(globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTypeII).partTypeEdgeLeft?.edgeTexture, "")

            Dim drawNameBlen As String = If(globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTypeII).partTypeEdgeFront?.edgeName, "")
            Dim drawThicknessBlen As Double = If(globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTypeII).partTypeEdgeFront?.edgeThickness, 0)
            Dim drawTextureBlen As String = If(globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTypeII).partTypeEdgeFront?.edgeTexture, "")

            Dim drawNameEinb As String = If(globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTypeII).partTypeEdgeBack?.edgeName, "")
            Dim drawThicknessEinb As Double = If(globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTypeII).partTypeEdgeBack?.edgeThickness, 0)
            Dim drawTextureEinb As String = If(globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTypeII).partTypeEdgeBack?.edgeTexture, "")

            ' A backup part matches on areaIDString & "_part_" & namefront; when several match,
            ' only the first in globalVars.cabPartsBackupList is used.
            Dim sucheNachID2 = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).cabAreaParameters.areaIDString & "_part_" & namefront
            Dim partList2 = (From pp In globalVars.cabPartsBackupList Where pp.partIDStr = sucheNachID2).ToList()
            If partList2.Count > 0 Then
                If partList2(0).partMaterialPanel IsNot Nothing Then
                    ' A backup panel replaces the thickness only when its panelThickness is above
                    ' 0; otherwise partTypeThicknessGes stays as the base.
                    If partList2(0).partMaterialPanel.panelThickness > 0 Then
                        drawThicknessMid = partList2(0).partMaterialPanel.panelThickness
                    End If
                    ' Veneer and surface layers on either face add to the base, and only when the
                    ' backup panel exists. Example: panel 19 plus an outside surface of 0.8 gives
                    ' 19.8.
                    If partList2(0).partMaterialVeneerInside IsNot Nothing Then drawThicknessMid += partList2(0).partMaterialVeneerInside.veneerThickness
                    If partList2(0).partMaterialVeneerOutside IsNot Nothing Then drawThicknessMid += partList2(0).partMaterialVeneerOutside.veneerThickness
                    If partList2(0).partMaterialSurfaceInside IsNot Nothing Then drawThicknessMid += partList2(0).partMaterialSurfaceInside.surfaceThickness
                    If partList2(0).partMaterialSurfaceOutside IsNot Nothing Then drawThicknessMid += partList2(0).partMaterialSurfaceOutside.surfaceThickness
                    ' drawNameMid takes the backup panel's name even when its thickness was 0.
                    drawNameMid = partList2(0).partMaterialPanel.panelName
                End If
                ' Each backup edge replaces name, thickness and texture together; a missing edge
                ' keeps the part type's values.
                If partList2(0).partMaterialEdgeLeft IsNot Nothing Then
                    drawNameHand = partList2(0).partMaterialEdgeLeft.edgeName
                    drawThicknessHand = partList2(0).partMaterialEdgeLeft.edgeThickness
                    drawTextureHand = partList2(0).partMaterialEdgeLeft.edgeTexture
                End If
                If partList2(0).partMaterialEdgeRight IsNot Nothing Then
                    drawNameMat = partList2(0).partMaterialEdgeRight.edgeName
                    drawThicknessMat = partList2(0).partMaterialEdgeRight.edgeThickness
                    drawTextureMat = partList2(0).partMaterialEdgeRight.edgeTexture
                End If
                If partList2(0).partMaterialEdgeFront IsNot Nothing Then
                    drawNameBlen = partList2(0).partMaterialEdgeFront.edgeName
                    drawThicknessBlen = partList2(0).partMaterialEdgeFront.edgeThickness
                    drawTextureBlen = partList2(0).partMaterialEdgeFront.edgeTexture
                End If
                If partList2(0).partMaterialEdgeBack IsNot Nothing Then
                    drawNameEinb = partList2(0).partMaterialEdgeBack.edgeName
                    drawThicknessEinb = partList2(0).partMaterialEdgeBack.edgeThickness
                    drawTextureEinb = partList2(0).partMaterialEdgeBack.edgeTexture
                End If
            End If

            ' Writes the resolved thickness and panel name onto the front entry, so the area
            ' parameters hold what this call uses before any handle or frame step.
            globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).cabAreaParameters.fronts(frontC).useFrontThickness = drawThicknessMid
            globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).cabAreaParameters.fronts(frontC).useFrontPanelName = drawNameMid

            ' areHandle is the right edge, drawn above the front; areHandle2 is the left edge,
            ' drawn below it. areHandle3 and areHandle4 are drawn at the left and right side. They
            ' come from the front and back edges, which swap sides when idSubAreaprop is 10 or
            ' more.
            Dim areHandle As Boolean = False
            Dim areHandle2 As Boolean = False
            Dim areHandle3 As Boolean = False
            Dim areHandle4 As Boolean = False


            ' Handle edges are checked only when cabMath.checkVersionOK(202130) returns True and
            ' isProVersion is set. An edge counts as a handle when its name contains
            ' cabConstants.nameHandle, in any letter case.
            If cabMath.checkVersionOK(202130) And isProVersion Then
                'Steuern ob Schubladenfront und ob Material Griff
                If drawNameMat IsNot Nothing Then
                    ' A right-edge handle 10 or thicker takes its thickness off the height so the
                    ' profile drawn later fits on top. Example: heightFront 300 and an edge of 20
                    ' leave 280.
                    If drawNameMat.ToUpper.Contains(cabConstants.nameHandle.ToUpper()) And drawThicknessMat >= 10 Then
                        Dim reduceHeightByMat As Boolean = False
                        ' And binds tighter than Or. The height is therefore cut when typeID is
                        ' not 3, or the name starts with "frontDOL", or typeID is 3 and the name
                        ' starts with "frontDOR".
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).cabAreaParameters.fronts(frontC).typeID <> 3 Or namefront.StartsWith("frontDOL") Or globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).cabAreaParameters.fronts(frontC).typeID = 3 And namefront.StartsWith("frontDOR") Then
                            heightFront = heightFront - drawThicknessMat
                            reduceHeightByMat = True
                        End If
                        areHandle = True
                        ' There is no handle on this front when it is not the first one,
                        ' cabGapInsideZ is 0 and the previous front has the same typeID. The
                        ' height cut is then undone, back to 300 in the example.
                        If frontC > 0 AndAlso (globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideZ = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).cabAreaParameters.fronts(frontC).typeID = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).cabAreaParameters.fronts(frontC - 1).typeID) Then
                            areHandle = False
                            If reduceHeightByMat Then heightFront = heightFront + drawThicknessMat
                        End If
                    ElseIf drawNameMat.ToUpper.Contains(cabConstants.nameHandle.ToUpper()) And drawThicknessMat < 10 Then
                        Dim reduceHeightByMat As Boolean = False
                        ' A thinner right-edge handle follows the same rules, written as an If and
                        ' an ElseIf with the same outcome.
                        If Not globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).cabAreaParameters.fronts(frontC).typeID = 3 Or namefront.StartsWith("frontDOL") Then
                            heightFront = heightFront - drawThicknessMat
                            reduceHeightByMat = True
                        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).cabAreaParameters.fronts(frontC).typeID = 3 And namefront.StartsWith("frontDOR") Then
                            heightFront = heightFront - drawThicknessMat
                            reduceHeightByMat = True
                        End If
                        areHandle = True
                        If frontC > 0 AndAlso (globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideZ = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).cabAreaParameters.fronts(frontC).typeID = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).cabAreaParameters.fronts(frontC - 1).typeID) Then
                            areHandle = False
                            If reduceHeightByMat Then heightFront = heightFront + drawThicknessMat
                        End If
                    End If
                End If
                If drawNameHand IsNot Nothing Then
                    ' A left-edge handle moves the front up: heightFront loses the thickness and
                    ' ukFront gains it, so the top edge stays in place. For example uk 100, height
                    ' 300 and an edge of 20 give 120 and 280.
                    If drawNameHand.ToUpper.Contains(cabConstants.nameHandle.ToUpper()) And drawThicknessHand >= 10 Then
                        ' Together the If and ElseIf conditions cover every typeID and name, so
                        ' the height is cut in all cases.
                        If Not globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).cabAreaParameters.fronts(frontC).typeID = 3 Or namefront.StartsWith("frontDOL") Then
                            heightFront = heightFront - drawThicknessHand
                        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).cabAreaParameters.fronts(frontC).typeID = 3 Or namefront.StartsWith("frontDOR") Then
                            heightFront = heightFront - drawThicknessHand
                        End If
                        ukFront = ukFront + drawThicknessHand
                        areHandle2 = True
                    ElseIf drawNameHand.ToUpper.Contains(cabConstants.nameHandle.ToUpper()) And drawThicknessHand < 10 Then
                        If Not globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).cabAreaParameters.fronts(frontC).typeID = 3 Or namefront.StartsWith("frontDOL") Then
                            heightFront = heightFront - drawThicknessHand
                        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).cabAreaParameters.fronts(frontC).typeID = 3 Or namefront.StartsWith("frontDOR") Then
                            heightFront = heightFront - drawThicknessHand
                        End If
                        ukFront = ukFront + drawThicknessHand
                        areHandle2 = True
                    End If
                End If


                ' When idSubAreaprop is below 10, a back-edge handle narrows the front from the
                ' right. A front-edge handle narrows it from the left by also moving posXSFront.
                ' From 10 upward the two edges swap roles.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idSubAreaprop < 10 Then
                    If drawNameEinb IsNot Nothing Then
                        If drawNameEinb.ToUpper.Contains(cabConstants.nameHandle.ToUpper()) And drawThicknessEinb >= 10 Then
                            ' Both thickness ranges narrow the front the same way; the 10
                            ' threshold matters only when the profile is drawn.
                            posWidthFront -= drawThicknessEinb
                            areHandle4 = True
                        ElseIf drawNameEinb.ToUpper.Contains(cabConstants.nameHandle.ToUpper()) And drawThicknessEinb < 10 Then
                            posWidthFront -= drawThicknessEinb
                            areHandle4 = True
                        End If
                    End If
                    If drawNameBlen IsNot Nothing Then
                        ' Moving X by the same amount keeps the right edge fixed: width 560 with a
                        ' 20 edge becomes 540, starting 20 further right.
                        If drawNameBlen.ToUpper.Contains(cabConstants.nameHandle.ToUpper()) And drawThicknessBlen >= 10 Then
                            posWidthFront -= drawThicknessBlen
                            posXSFront += drawThicknessBlen
                            areHandle3 = True
                        ElseIf drawNameBlen.ToUpper.Contains(cabConstants.nameHandle.ToUpper()) And drawThicknessBlen < 10 Then
                            posWidthFront -= drawThicknessBlen
                            posXSFront += drawThicknessBlen
                            areHandle3 = True
                        End If
                    End If
                Else
                    ' With idSubAreaprop of 10 or more, the front edge narrows from the right and
                    ' sets areHandle4, and the back edge narrows from the left and sets
                    ' areHandle3.
                    If drawNameBlen IsNot Nothing Then
                        If drawNameBlen.ToUpper.Contains(cabConstants.nameHandle.ToUpper()) And drawThicknessBlen >= 10 Then
                            posWidthFront -= drawThicknessBlen
                            areHandle4 = True
                        ElseIf drawNameBlen.ToUpper.Contains(cabConstants.nameHandle.ToUpper()) And drawThicknessBlen < 10 Then
                            posWidthFront -= drawThicknessBlen
                            areHandle4 = True
                        End If
                    End If
                    If drawNameEinb IsNot Nothing Then
                        If drawNameEinb.ToUpper.Contains(cabConstants.nameHandle.ToUpper()) And drawThicknessEinb >= 10 Then
                            posWidthFront -= drawThicknessEinb
                            posXSFront += drawThicknessEinb
                            areHandle3 = True
                        ElseIf drawNameEinb.ToUpper.Contains(cabConstants.nameHandle.ToUpper()) And drawThicknessEinb < 10 Then
                            posWidthFront -= drawThicknessEinb
                            posXSFront += drawThicknessEinb
                            areHandle3 = True
                        End If
                    End If
                End If

                If Not partType = 31 Then
                    If partList2.Count > 0 Then
                        If Not globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).cabAreaParameters.Fronttype = 2 Then
                            If partList2(0).cutoutsList.Count = 0 Then
                                posYSFront = posYSFront
                            End If
                        End If
                    End If
                End If

            End If

            ' partID ends up as the index of the last part drawn for this front and feeds the
            ' stored id and drawFrontCubes.
            Dim partID As Integer
            Dim nachFrontKomplett As Boolean = False
            Dim vorherFrontdrawAsProfile As Boolean = False
            ' nachFrontKomplett is set when a next front exists, cabGapInsideZ is 0, and that
            ' front has typeID 4 or the same typeID as this one. It closes the top handle profile
            ' further down.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).cabAreaParameters.fronts.Count - 1 > frontC Then
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideZ = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).cabAreaParameters.fronts(frontC + 1).typeID = 4 Then
                    nachFrontKomplett = True
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideZ = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).cabAreaParameters.fronts(frontC + 1).typeID = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).cabAreaParameters.fronts(frontC).typeID Then
                    nachFrontKomplett = True
                End If
            End If
            ' vorherFrontdrawAsProfile is set when the previous front has typeID 4, and it adds
            ' closing pieces to the bottom handle profile.
            If frontC > 0 AndAlso globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).cabAreaParameters.fronts(frontC - 1).typeID = 4 Then
                vorherFrontdrawAsProfile = True
            End If
            'Wenn gewünscht Rahmen für Frontblende
            If (globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrame Or globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).cabAreaParameters.fronts(frontC).drawFrontAsFrame = 1) And heightFront >= globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameMinSize And globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameType <= 5 And namefront <> cabConstants.nameOfen And namefront <> cabConstants.nameMikrowelle Then
                ' frontFrameY1 is the stile height, frontFrameX1 the rail length and frontFrameX2
                ' the rail's X offset; Y2 and Y3 are used only by type 5.
                Dim frontFrameY1 As Double = heightFront
                Dim frontFrameY2 As Double = heightFront
                Dim frontFrameY3 As Double = heightFront
                Dim overlapFrontFrame As Double = 0
                ' Default: full-height stiles with rails between them. Width 600 and frame width
                ' 60 give rails 480 long that start 60 in.
                Dim frontFrameX1 As Double = posWidthFront - 2 * globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameWidth
                Dim frontFrameX2 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameWidth
                ' Type 2 reverses this: rails run the full width and the stiles sit between them,
                ' shorter by twice the frame width and raised by overlapFrontFrame. Height 700
                ' gives stiles of 580 that start 60 up.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameType = 2 Then
                    frontFrameY1 = heightFront - globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameWidth - globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameWidth
                    frontFrameX1 = frontFrameX1 + globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameWidth + globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameWidth
                    frontFrameX2 = 0
                    overlapFrontFrame = globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameWidth
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameType = 4 Then
                    ' Type 4 has full-width rails and full-height stiles, so the pieces overlap at
                    ' the corners.
                    frontFrameX1 = frontFrameX1 + globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameWidth + globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameWidth
                    frontFrameX2 = 0
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameType = 3 Then
                    ' Type 3 draws the rails with a length of 0, so the stiles and the filling
                    ' carry the front.
                    frontFrameX1 = 0
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameType = 5 Then
                    ' Type 5 splits the height into a bottom piece, a middle strip of frame width
                    ' and a top piece: height 700 and width 60 give 320, 60 and 320.
                    frontFrameY2 = globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameWidth
                    frontFrameY1 = (frontFrameY1 - frontFrameY2) / 2
                    frontFrameY3 = frontFrameY1
                    frontFrameX2 = 0
                End If
                ' For Fronttype 1 the frame moves in Y by part type 60's thickness less part type
                ' 12's.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).cabAreaParameters.Fronttype = 1 Then
                    posYSFront = posYSFront - (globalVars.cabParameterList(globalVars.cabParameterActive).partType(60).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness)
                End If
                ' Part names come from namefront by replacing "front" or "blind" with
                ' cabConstants.nameFrame plus O, L, R or U; a name with neither keeps its text.
                Dim nameFrontO = Replace(Replace(namefront, "front", cabConstants.nameFrame & "O"), "blind", cabConstants.nameFrame & "O")
                Dim nameFrontL = Replace(Replace(namefront, "front", cabConstants.nameFrame & "L"), "blind", cabConstants.nameFrame & "L")
                Dim nameFrontR = Replace(Replace(namefront, "front", cabConstants.nameFrame & "R"), "blind", cabConstants.nameFrame & "R")
                Dim nameFrontU = Replace(Replace(namefront, "front", cabConstants.nameFrame & "U"), "blind", cabConstants.nameFrame & "U")
                ' Types below 5 draw two stiles and two rails; type 5 takes the Else, with two
                ' horizontal pieces.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameType < 5 Then
                    ' A "DOR\" front draws the right stile first and other fronts the left one
                    ' first, so the stile order in cabPartList and idFrontprop depends on the
                    ' name.
                    If namefront.Contains("DOR\") Then
                        Call drawPart(posXSFront + posWidthFront - globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameWidth, posYSFront, ukFront + overlapFrontFrame, globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameWidth, globalVars.cabParameterList(globalVars.cabParameterActive).partType(60).partTypeThickness, frontFrameY1, cabAreaidCAprop, nameFrontR, orientationFront, cabAreaidCAprop, frontC.ToString, 0, 0, 0, 0, 0, 0)
                        ' Stile indices go into idFrontprop unless the name contains "frontLID".
                        ' For such names only the top rail is added instead, and the bottom rail
                        ' never is.
                        If Not namefront.Contains("frontLID") Then globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idFrontprop.Add(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1)
                        Call drawPart(posXSFront, posYSFront, ukFront + overlapFrontFrame, globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameWidth, globalVars.cabParameterList(globalVars.cabParameterActive).partType(60).partTypeThickness, frontFrameY1, cabAreaidCAprop, nameFrontL, orientationFront, cabAreaidCAprop, frontC.ToString, 0, 0, 0, 0, 0, 0)
                        If Not namefront.Contains("frontLID") Then globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idFrontprop.Add(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1)
                    Else
                        Call drawPart(posXSFront, posYSFront, ukFront + overlapFrontFrame, globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameWidth, globalVars.cabParameterList(globalVars.cabParameterActive).partType(60).partTypeThickness, frontFrameY1, cabAreaidCAprop, nameFrontL, orientationFront, cabAreaidCAprop, frontC.ToString, 0, 0, 0, 0, 0, 0)
                        If Not namefront.Contains("frontLID") Then globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idFrontprop.Add(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1)
                        Call drawPart(posXSFront + posWidthFront - globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameWidth, posYSFront, ukFront + overlapFrontFrame, globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameWidth, globalVars.cabParameterList(globalVars.cabParameterActive).partType(60).partTypeThickness, frontFrameY1, cabAreaidCAprop, nameFrontR, orientationFront, cabAreaidCAprop, frontC.ToString, 0, 0, 0, 0, 0, 0)
                        If Not namefront.Contains("frontLID") Then globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idFrontprop.Add(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1)
                    End If
                    ' The top rail sits at ukFront + heightFront - frame width, with frontFrameX1
                    ' as its length.
                    Call drawPart(posXSFront + frontFrameX2, posYSFront, ukFront + heightFront - globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameWidth, frontFrameX1, globalVars.cabParameterList(globalVars.cabParameterActive).partType(60).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameWidth, cabAreaidCAprop, nameFrontO, orientationFront, cabAreaidCAprop, frontC.ToString, 0, 0, 0, 0, 0, 0)
                    If namefront.Contains("frontLID") Then globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idFrontprop.Add(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1)
                    ' The bottom rail starts at ukFront and is the last part drawn before the
                    ' connections, so its index is cabPartList.Count - 1.
                    Call drawPart(posXSFront + frontFrameX2, posYSFront, ukFront, frontFrameX1, globalVars.cabParameterList(globalVars.cabParameterActive).partType(60).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameWidth, cabAreaidCAprop, nameFrontU, orientationFront, cabAreaidCAprop, frontC.ToString, 0, 0, 0, 0, 0, 0)
                    ' With cabMath.checkVersionOK(202952), type 1 links parts by offset from the
                    ' newest index: -3 and -2 are the stiles, -1 the top rail and 0 the bottom
                    ' rail. Each stile is joined to both rails in YZ at angles 0 and 270, using
                    ' the top rail's lengthZprop and part type 60's thickness.
                    If cabMath.checkVersionOK(202952) And globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameType = 1 Then
                        Dim addPlus As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                        Call changeVarsUI.addConnectionAreaTwoParts(addPlus - 3, addPlus - 1, 0, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(addPlus - 1).lengthZprop, globalVars.cabParameterList(globalVars.cabParameterActive).partType(60).partTypeThickness, "YZ")
                        Call changeVarsUI.addConnectionAreaTwoParts(addPlus - 2, addPlus - 1, 270, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(addPlus - 1).lengthZprop, globalVars.cabParameterList(globalVars.cabParameterActive).partType(60).partTypeThickness, "YZ")
                        Call changeVarsUI.addConnectionAreaTwoParts(addPlus - 3, addPlus - 0, 0, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(addPlus - 1).lengthZprop, globalVars.cabParameterList(globalVars.cabParameterActive).partType(60).partTypeThickness, "YZ")
                        Call changeVarsUI.addConnectionAreaTwoParts(addPlus - 2, addPlus - 0, 270, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(addPlus - 1).lengthZprop, globalVars.cabParameterList(globalVars.cabParameterActive).partType(60).partTypeThickness, "YZ")
                    ElseIf cabMath.checkVersionOK(202952) And globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameType = 2 Then
                        Dim addPlus As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                        Call changeVarsUI.addConnectionAreaTwoParts(addPlus - 1, addPlus - 3, 180, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(addPlus - 3).lengthXprop, globalVars.cabParameterList(globalVars.cabParameterActive).partType(60).partTypeThickness, "XY")
                        Call changeVarsUI.addConnectionAreaTwoParts(addPlus - 0, addPlus - 3, 0, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(addPlus - 3).lengthXprop, globalVars.cabParameterList(globalVars.cabParameterActive).partType(60).partTypeThickness, "XY")
                        Call changeVarsUI.addConnectionAreaTwoParts(addPlus - 1, addPlus - 2, 180, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(addPlus - 2).lengthXprop, globalVars.cabParameterList(globalVars.cabParameterActive).partType(60).partTypeThickness, "XY")
                        Call changeVarsUI.addConnectionAreaTwoParts(addPlus - 0, addPlus - 2, 0, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(addPlus - 2).lengthXprop, globalVars.cabParameterList(globalVars.cabParameterActive).partType(60).partTypeThickness, "XY")
                    End If
                Else
                    'Rahmen oberes Profil anpassen, 5 soll reduziert sein und O voll anzeigen
                    nameFrontO = Replace(Replace(namefront, "front", cabConstants.nameFrame & "5O"), "blind", cabConstants.nameFrame & "O")
                    nameFrontU = Replace(Replace(namefront, "front", cabConstants.nameFrame & "5U"), "blind", cabConstants.nameFrame & "U")
                    ' For type 5, a numeric cabFrontFrameDivider above 10 fixes the bottom piece
                    ' height. A value up to 10 that contains "/" takes the top piece height from
                    ' the part after the slash. Val reads only the leading number, so "2/150"
                    ' gives 2 here.
                    If Val(globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameDivider) > 0 Then
                        If Val(globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameDivider) > 10 Then
                            ' Y3 is updated before Y1 so it uses the old Y1 and the sum stays the
                            ' same: 320 and 320 with divider 200 become 200 below and 440 above.
                            frontFrameY3 = frontFrameY3 - Val(globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameDivider) + frontFrameY1
                            frontFrameY1 = Val(globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameDivider)
                        Else
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameDivider.Contains("/") Then
                                Dim frameParts As String() = Split(globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameDivider, "/")
                                ' With "2/150" the top piece becomes 150 and the bottom one 320 -
                                ' 150 + 320 = 490.
                                If Val(frameParts(1)) > 10 Then
                                    frontFrameY1 = frontFrameY1 - Val(frameParts(1)) + frontFrameY3
                                    frontFrameY3 = Val(frameParts(1))
                                End If
                            End If
                        End If
                    End If
                    ' The top piece spans the full front width at the top with height
                    ' frontFrameY3, and its index goes into idFrontprop whatever the name.
                    Call drawPart(posXSFront + frontFrameX2, posYSFront, ukFront + heightFront - frontFrameY3, posWidthFront, globalVars.cabParameterList(globalVars.cabParameterActive).partType(60).partTypeThickness, frontFrameY3, cabAreaidCAprop, nameFrontO, orientationFront, cabAreaidCAprop, frontC.ToString, 0, 0, 0, 0, 0, 0)
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idFrontprop.Add(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1)
                    ' The bottom piece starts at ukFront with height frontFrameY1; the middle
                    ' strip is the filling drawn further down.
                    Call drawPart(posXSFront + frontFrameX2, posYSFront, ukFront, posWidthFront, globalVars.cabParameterList(globalVars.cabParameterActive).partType(60).partTypeThickness, frontFrameY1, cabAreaidCAprop, nameFrontU, orientationFront, cabAreaidCAprop, frontC.ToString, 0, 0, 0, 0, 0, 0)
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idFrontprop.Add(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1)
                End If

                'Rahmen Griffmulde oder neue Unterteilung
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameType = 1 And Val(globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameDivider) > 0 Then

                    ' Type 1 with a divider splits the filling into sections with extra rails, but
                    ' only when cabMath.checkVersionOK(202147) returns True.
                    If Val(globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameDivider) > 0 And cabMath.checkVersionOK(202147) Then
                        Dim newFrameDiv As String() = Split(globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameDivider, "/")
                        If newFrameDiv.Length = 1 Then
                            ' A single value up to 10 is a section count, and each section is
                            ' (heightFront - frame width) / n - frame width. Height 700, width 60
                            ' and n = 2 give 260, so the list becomes "260/260".
                            If Val(newFrameDiv(0)) <= 10 Then
                                Dim faktorHeiFr = (heightFront - globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameWidth) / Val(newFrameDiv(0))
                                faktorHeiFr = faktorHeiFr - globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameWidth
                                Dim newFrameStr As String = ""
                                For m As Integer = 0 To CInt(Val(newFrameDiv(0)) - 1)
                                    ' Numbers are rounded to 3 places and any comma becomes a dot,
                                    ' so Val, which reads a dot as the decimal sign, gets them
                                    ' back whatever the culture.
                                    newFrameStr = newFrameStr & "/" & Replace(Math.Round(faktorHeiFr, 3).ToString, ",", ".")
                                Next
                                ' Mid from position 2 drops the leading "/" before the split.
                                newFrameDiv = Split(Mid(newFrameStr, 2), "/")
                            End If
                        End If
                        ' heightStart begins above the bottom rail. Each value adds a filling of
                        ' that height, overlapped by cabFrontFrameFillingOverlap at both ends,
                        ' plus a rail above it. The loop stops when the next section would leave
                        ' less than cabFrontFrameMinSize to the top.
                        If newFrameDiv.Length > 1 Then
                            Dim heightStart As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameWidth
                            Dim filerName = Replace(namefront, "front", cabConstants.nameFilling)
                            For Each number In newFrameDiv
                                ' Trace with height 700, width 60, minimum size 200 and "260/260":
                                ' 500 > 320 draws a filling from 60 to 320 and a rail at 320,
                                ' leaving heightStart at 380. Then 500 > 640 fails and the loop
                                ' ends.
                                If (heightFront - globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameMinSize) > Val(number) + heightStart Then
                                    Call drawPart(posXSFront + globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameWidth - globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameFillingOverlap, posYSFront + (globalVars.cabParameterList(globalVars.cabParameterActive).partType(60).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).partType(17).partTypeThickness) / 2, ukFront + heightStart - globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameFillingOverlap, posWidthFront - 2 * globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameWidth + 2 * globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameFillingOverlap, globalVars.cabParameterList(globalVars.cabParameterActive).partType(17).partTypeThickness, Val(number) + 2 * globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameFillingOverlap, cabAreaidCAprop, filerName, orientationFront, cabAreaidCAprop, frontC.ToString, 0, 0, 0, 0, 0, 0)
                                    Call drawPart(posXSFront + frontFrameX2, posYSFront, ukFront + Val(number) + heightStart, frontFrameX1, globalVars.cabParameterList(globalVars.cabParameterActive).partType(60).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameWidth, cabAreaidCAprop, nameFrontO, orientationFront, cabAreaidCAprop, frontC.ToString, 0, 0, 0, 0, 0, 0)
                                    heightStart = heightStart + Val(number) + globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameWidth
                                Else
                                    Exit For

                                End If
                            Next
                            ' The remaining filling runs from heightStart to below the top rail:
                            ' 700 - 380 - 60 = 260 in the example, plus twice the overlap.
                            Call drawPart(posXSFront + globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameWidth - globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameFillingOverlap, posYSFront + (globalVars.cabParameterList(globalVars.cabParameterActive).partType(60).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).partType(17).partTypeThickness) / 2, ukFront + heightStart - globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameFillingOverlap, posWidthFront - 2 * globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameWidth + 2 * globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameFillingOverlap, globalVars.cabParameterList(globalVars.cabParameterActive).partType(17).partTypeThickness, heightFront - heightStart + 2 * globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameFillingOverlap - globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameWidth, cabAreaidCAprop, filerName, orientationFront, cabAreaidCAprop, frontC.ToString, 0, 0, 0, 0, 0, 0)
                        ElseIf newFrameDiv.Length = 1 Then
                            ' A single value above 10 is one section height and goes through the
                            ' same loop and final filling.
                            Dim heightStart As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameWidth
                            Dim filerName = Replace(namefront, "front", cabConstants.nameFilling)
                            For Each number In newFrameDiv
                                If (heightFront - globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameMinSize) > Val(number) + heightStart Then
                                    Call drawPart(posXSFront + globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameWidth - globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameFillingOverlap, posYSFront + (globalVars.cabParameterList(globalVars.cabParameterActive).partType(60).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).partType(17).partTypeThickness) / 2, ukFront + heightStart - globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameFillingOverlap, posWidthFront - 2 * globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameWidth + 2 * globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameFillingOverlap, globalVars.cabParameterList(globalVars.cabParameterActive).partType(17).partTypeThickness, Val(number) + 2 * globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameFillingOverlap, cabAreaidCAprop, filerName, orientationFront, cabAreaidCAprop, frontC.ToString, 0, 0, 0, 0, 0, 0)
                                    Call drawPart(posXSFront + frontFrameX2, posYSFront, ukFront + Val(number) + heightStart, frontFrameX1, globalVars.cabParameterList(globalVars.cabParameterActive).partType(60).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameWidth, cabAreaidCAprop, nameFrontO, orientationFront, cabAreaidCAprop, frontC.ToString, 0, 0, 0, 0, 0, 0)
                                    heightStart = heightStart + Val(number) + globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameWidth
                                Else
                                    Exit For

                                End If
                            Next
                            Call drawPart(posXSFront + globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameWidth - globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameFillingOverlap, posYSFront + (globalVars.cabParameterList(globalVars.cabParameterActive).partType(60).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).partType(17).partTypeThickness) / 2, ukFront + heightStart - globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameFillingOverlap, posWidthFront - 2 * globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameWidth + 2 * globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameFillingOverlap, globalVars.cabParameterList(globalVars.cabParameterActive).partType(17).partTypeThickness, heightFront - heightStart + 2 * globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameFillingOverlap - globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameWidth, cabAreaidCAprop, filerName, orientationFront, cabAreaidCAprop, frontC.ToString, 0, 0, 0, 0, 0, 0)

                        End If
                    End If
                Else
                    ' Filling parts replace "front" in namefront with cabConstants.nameFilling.
                    ' Their thickness comes from part type 17 and is centred in part type 60's
                    ' thickness, e.g. (22 - 6) / 2 = 8.
                    Dim filerName = Replace(namefront, "front", cabConstants.nameFilling)
                    ' The type 3 filling runs the full height from ukFront between the stiles,
                    ' because overlapFrontFrame is 0 and frontFrameY1 is heightFront for this
                    ' type.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameType = 3 Then
                        Call drawPart(posXSFront + globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameWidth - globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameFillingOverlap, posYSFront + (globalVars.cabParameterList(globalVars.cabParameterActive).partType(60).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).partType(17).partTypeThickness) / 2, ukFront + overlapFrontFrame, posWidthFront - 2 * globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameWidth + 2 * globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameFillingOverlap, globalVars.cabParameterList(globalVars.cabParameterActive).partType(17).partTypeThickness, frontFrameY1, cabAreaidCAprop, filerName, orientationFront, cabAreaidCAprop, frontC.ToString, 0, 0, 0, 0, 0, 0)

                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameType = 5 Then
                        ' The type 5 filling is the middle strip across the full width. It starts
                        ' at frontFrameY1 less the overlap, and its height is the frame width plus
                        ' both overlaps.
                        Call drawPart(posXSFront + frontFrameX2, posYSFront + (globalVars.cabParameterList(globalVars.cabParameterActive).partType(60).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).partType(17).partTypeThickness) / 2, ukFront + frontFrameY1 - globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameFillingOverlap, posWidthFront, globalVars.cabParameterList(globalVars.cabParameterActive).partType(17).partTypeThickness, frontFrameY2 + globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameFillingOverlap + globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameFillingOverlap, cabAreaidCAprop, filerName, orientationFront, cabAreaidCAprop, frontC.ToString, 0, 0, 0, 0, 0, 0)
                        ' The filling, at the newest index, is joined in XY to the bottom piece at
                        ' 180 and the top piece at 0, with True as the last argument.
                        Dim addPlus As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                        Call changeVarsUI.addConnectionAreaTwoParts(addPlus - 0, addPlus - 1, 180, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(addPlus - 0).lengthXprop, globalVars.cabParameterList(globalVars.cabParameterActive).partType(60).partTypeThickness, "XY", True)
                        Call changeVarsUI.addConnectionAreaTwoParts(addPlus - 0, addPlus - 2, 0, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(addPlus - 0).lengthXprop, globalVars.cabParameterList(globalVars.cabParameterActive).partType(60).partTypeThickness, "XY", True)
                    Else
                        ' Other types fill between the rails: width 600 and height 700 with frame
                        ' width 60 and overlap 5 give a filling of 490 by 590.
                        Call drawPart(posXSFront + globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameWidth - globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameFillingOverlap, posYSFront + (globalVars.cabParameterList(globalVars.cabParameterActive).partType(60).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).partType(17).partTypeThickness) / 2, ukFront + globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameWidth - globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameFillingOverlap, posWidthFront - 2 * globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameWidth + 2 * globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameFillingOverlap, globalVars.cabParameterList(globalVars.cabParameterActive).partType(17).partTypeThickness, heightFront - 2 * globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameWidth + 2 * globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameFillingOverlap, cabAreaidCAprop, filerName, orientationFront, cabAreaidCAprop, frontC.ToString, 0, 0, 0, 0, 0, 0)

                    End If
                End If
                ' partID takes the last part drawn in the frame build.
                partID = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                ' With cabPufferDrill on, drawPufferMiddle gets the front's X span, ukFront as its
                ' bottom, and a Y of posYSFront plus partType's thickness.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabPufferDrill Then
                    Dim xValueLeft As Double = posXSFront
                    Dim xValueRight As Double = posXSFront + posWidthFront
                    Dim zValue As Double = ukFront
                    Call drawPufferMiddle(partType, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1, xValueLeft, xValueRight, zValue, posYSFront + globalVars.cabParameterList(globalVars.cabParameterActive).partType(partType).partTypeThickness, 0, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop))
                End If
            Else
                'Front wird einzeln betrachtet, wenn kein Durchgriff nach rechts Rest oder mittel
                If posXSFront + posWidthFront > globalVars.cabWidth - globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightAngleDistWidthprop And False Then
                    Call drawPart(posWidthFront - globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightAngleDistWidthprop, posYSFront, ukFront, globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightAngleDistWidthprop, drawThicknessMid, heightFront, cabAreaidCAprop, namefront & "$275$", orientationFront, cabAreaidCAprop, frontC.ToString, partType, 0, 0, 0, 0, 0)
                    Call drawPart(posXSFront, posYSFront, ukFront, posWidthFront - globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightAngleDistWidthprop, drawThicknessMid, heightFront, cabAreaidCAprop, namefront, orientationFront, cabAreaidCAprop, frontC.ToString, partType, 0, 0, 0, 0, 0)
                ElseIf posWidthFront < 150 And cabMath.checkVersionOK(202349) And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).cabAreaParameters.fronts(frontC).typeID = 90 Then
                    'Profil als Füllung
                    Dim partTypeProfileThicknessX As Double = globalVars.cabParameterList(globalVars.cabParameterActive).partType(2).partTypeThickness
                    ' With cabMath.checkVersionOK(202349), a typeID 90 front narrower than 150
                    ' ignores ukFront and heightFront. It runs from the area's posZprop less part
                    ' type 2's thickness to the area top plus part type 1's thickness.
                    Dim partTypeProfileThicknessY As Double = globalVars.cabParameterList(globalVars.cabParameterActive).partType(1).partTypeThickness
                    Call drawPart(posXSFront, posYSFront, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).posZprop - partTypeProfileThicknessX, posWidthFront, drawThicknessMid, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).heightprop + partTypeProfileThicknessX + partTypeProfileThicknessY, cabAreaidCAprop, namefront, orientationFront, cabAreaidCAprop, frontC.ToString, partType, 0, 0, 0, 0, 0)
                Else
                    ' The normal case is one panel drawn with the resolved thickness
                    ' drawThicknessMid.
                    Call drawPart(posXSFront, posYSFront, ukFront, posWidthFront, drawThicknessMid, heightFront, cabAreaidCAprop, namefront, orientationFront, cabAreaidCAprop, frontC.ToString, partType, 0, 0, 0, 0, 0)
                    'Nuten für Blenden
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).cabAreaParameters.Fronttype = 1 And namefront.Contains("blind") Then

                        ' For a Fronttype 1 blind, connector areas are worked out in XY and XZ
                        ' from the box of the part just drawn.
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count > 0 Then
                            Dim tpartVorne As cabParts = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last
                            Dim partID3 As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                            Dim blind1 As Double
                            Dim blind2 As Double
                            Dim blind3 As Double
                            Dim blind4 As Double
                            Dim blind5 As Double
                            Dim blind6 As Double
                            Call calcConnectorAreasXYShort(tpartVorne, cabConstants.nameFrontBlende, partID3, posXSFront, posXSFront + posWidthFront, posYSFront, posYSFront + drawThicknessMid, ukFront, ukFront + heightFront, blind1, blind2, blind3, blind4, blind5, blind6)
                            Call calcConnectorAreasXZShort(tpartVorne, cabConstants.nameFrontBlende, partID3, posXSFront, posXSFront + posWidthFront, posYSFront, posYSFront + drawThicknessMid, ukFront, ukFront + heightFront, blind1, blind2, blind3, blind4, blind5, blind6)
                        End If
                    End If
                End If
                ' Index of the panel just drawn; puffer drilling then follows as in the frame
                ' build.
                partID = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabPufferDrill Then
                    Dim xValueLeft As Double = posXSFront
                    Dim xValueRight As Double = posXSFront + posWidthFront
                    Dim zValue As Double = ukFront
                    Call drawPufferMiddle(partType, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1, xValueLeft, xValueRight, zValue, posYSFront + globalVars.cabParameterList(globalVars.cabParameterActive).partType(partType).partTypeThickness, 0, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop))
                End If
                ' faktorM is the profile wall thickness, 3 by default. A thin-edge block sets it
                ' to that edge's thickness and it is not reset, so a later block sees that value.
                ' faktorPosM is the end inset of the second thin-edge strip.
                Dim faktorM As Double = 3 'Für Profil einstellen und auch für Abstand bei Dekor
                Dim faktorPosM As Double = 25
                ' & binds looser than +, so frontC + 1 is added first and frontC 0 gives "_f1".
                ' profileID names every profile piece of this front.
                Dim profileID As String = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).cabAreaParameters.areaIDString & "_f" & frontC + 1
                Dim profileType As String = "profileE"
                'Griff als Profil dazu
                If areHandle And drawThicknessMat >= 10 Then
                    ' The profile price is part type 31's panelPriceSQM times posWidthFront /
                    ' 1000, and the hardware entry name carries the length.
                    Dim profilePrice As Double = Val(globalVars.cabParameterList(globalVars.cabParameterActive).partType(31).partTypePanel.panelPriceSQM * posWidthFront / 1000)
                    'Profil 31 für Frontblenden
                    Call addHWtoPartList(cabConstants.nameProfile & "_" & posWidthFront.ToString, profilePrice, "", 0, "", False)
                    ' A thick top handle is three boxes across the width above the front's top.
                    ' The first is at posYSFront, faktorM deep and a third of the edge high; the
                    ' second is a cap of the panel thickness, faktorM high; the third sits at the
                    ' far side of the panel thickness, faktorM deep and the full edge high. An
                    ' edge of 30 gives 10 and 30.
                    Call drawPart(posXSFront, posYSFront, ukFront + heightFront, posWidthFront, faktorM, drawThicknessMat / 3, cabAreaidCAprop, profileType & "\" & profileID, orientationFront, cabAreaidCAprop, frontC.ToString, 31, 0, 0, 0, 0, 0)
                    Call drawPart(posXSFront, posYSFront, ukFront + heightFront, posWidthFront, drawThicknessMid, faktorM, cabAreaidCAprop, profileType & "\" & profileID, orientationFront, cabAreaidCAprop, frontC.ToString, 31, 0, 0, 0, 0, 0)
                    Call drawPart(posXSFront, posYSFront + drawThicknessMid - faktorM, ukFront + heightFront, posWidthFront, faktorM, drawThicknessMat, cabAreaidCAprop, profileType & "\" & profileID, orientationFront, cabAreaidCAprop, frontC.ToString, 31, 0, 0, 0, 0, 0)
                    ' When the next front follows without a gap, a matching lip and cap close the
                    ' profile at the top of the handle gap, at ukFront + heightFront + edge
                    ' thickness.
                    If nachFrontKomplett Then
                        Call drawPart(posXSFront, posYSFront, ukFront + heightFront + drawThicknessMat - drawThicknessMat / 3, posWidthFront, faktorM, drawThicknessMat / 3, cabAreaidCAprop, profileType & "\" & profileID, orientationFront, cabAreaidCAprop, frontC.ToString, 31, 0, 0, 0, 0, 0)
                        Call drawPart(posXSFront, posYSFront, ukFront + heightFront + drawThicknessMat - faktorM, posWidthFront, drawThicknessMid, faktorM, cabAreaidCAprop, profileType & "\" & profileID, orientationFront, cabAreaidCAprop, frontC.ToString, 31, 0, 0, 0, 0, 0)
                    End If
                ElseIf areHandle And drawThicknessMat < 10 Then
                    ' A thin top handle uses its own thickness as faktorM and draws a slab plus a
                    ' strip inset by faktorPosM at each end.
                    faktorM = drawThicknessMat
                    ' Sets part type 31's material name in the shared parameter set to this edge's
                    ' texture, and it stays so for every later use of part type 31 in that set.
                    globalVars.cabParameterList(globalVars.cabParameterActive).partType(31).partTypeMaterialName = drawTextureMat
                    '31 für Profilfront
                    Call addHWtoPartList(cabConstants.nameProfile & "_" & posWidthFront.ToString, 0, "", 0, "", False)
                    Call drawPart(posXSFront, posYSFront, ukFront + heightFront, posWidthFront, drawThicknessMid, faktorM, cabAreaidCAprop, profileType & "\" & profileID, orientationFront, cabAreaidCAprop, frontC.ToString, 31, 0, 0, 0, 0, 0)
                    ' The inset strip sits at posYSFront - drawThicknessMid when idSubAreaprop is
                    ' below 10, and at posYSFront + drawThicknessMid otherwise. With width 600 it
                    ' is 550 long.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idSubAreaprop < 10 Then
                        Call drawPart(posXSFront + faktorPosM, posYSFront - drawThicknessMid, ukFront + heightFront, posWidthFront - faktorPosM - faktorPosM, drawThicknessMid, faktorM, cabAreaidCAprop, profileType & "\" & profileID, orientationFront, cabAreaidCAprop, frontC.ToString, 31, 0, 0, 0, 0, 0)
                    Else
                        Call drawPart(posXSFront + faktorPosM, posYSFront + drawThicknessMid, ukFront + heightFront, posWidthFront - faktorPosM - faktorPosM, drawThicknessMid, faktorM, cabAreaidCAprop, profileType & "\" & profileID, orientationFront, cabAreaidCAprop, frontC.ToString, 31, 0, 0, 0, 0, 0)
                    End If
                End If
                ' The bottom handle mirrors the top one below ukFront, which was raised by the
                ' edge thickness earlier, so the profile fills that space.
                If areHandle2 And drawThicknessHand >= 10 Then
                    Dim profilePrice As Double = Val(globalVars.cabParameterList(globalVars.cabParameterActive).partType(31).partTypePanel.panelPriceSQM * posWidthFront / 1000)
                    'Profil 31 für Frontblenden
                    Call addHWtoPartList(cabConstants.nameProfile & "_" & posWidthFront.ToString, profilePrice, "", 0, "", False)
                    Call drawPart(posXSFront, posYSFront, ukFront - drawThicknessHand / 3, posWidthFront, faktorM, drawThicknessHand / 3, cabAreaidCAprop, profileType & "\" & profileID, orientationFront, cabAreaidCAprop, frontC.ToString, 31, 0, 0, 0, 0, 0)
                    Call drawPart(posXSFront, posYSFront, ukFront - faktorM, posWidthFront, drawThicknessMid, faktorM, cabAreaidCAprop, profileType & "\" & profileID, orientationFront, cabAreaidCAprop, frontC.ToString, 31, 0, 0, 0, 0, 0)
                    Call drawPart(posXSFront, posYSFront + drawThicknessMid - faktorM, ukFront - drawThicknessHand, posWidthFront, faktorM, drawThicknessHand, cabAreaidCAprop, profileType & "\" & profileID, orientationFront, cabAreaidCAprop, frontC.ToString, 31, 0, 0, 0, 0, 0)
                    ' A previous typeID 4 front adds a closing lip and cap at the bottom of the
                    ' gap, at ukFront - edge thickness.
                    If vorherFrontdrawAsProfile Then
                        Call drawPart(posXSFront, posYSFront, ukFront - drawThicknessHand, posWidthFront, faktorM, drawThicknessHand / 3, cabAreaidCAprop, profileType & "\" & profileID, orientationFront, cabAreaidCAprop, frontC.ToString, 31, 0, 0, 0, 0, 0)
                        Call drawPart(posXSFront, posYSFront, ukFront - drawThicknessHand, posWidthFront, drawThicknessMid, faktorM, cabAreaidCAprop, profileType & "\" & profileID, orientationFront, cabAreaidCAprop, frontC.ToString, 31, 0, 0, 0, 0, 0)
                    End If
                ElseIf areHandle2 And drawThicknessHand < 10 Then
                    ' A thin bottom handle draws its slab and inset strip just below ukFront and
                    ' sets the material name as for the top.
                    faktorM = drawThicknessHand
                    globalVars.cabParameterList(globalVars.cabParameterActive).partType(31).partTypeMaterialName = drawTextureHand
                    '31 für Profilfront
                    Call addHWtoPartList(cabConstants.nameProfile & "_" & posWidthFront.ToString, 0, "", 0, "", False)
                    Call drawPart(posXSFront, posYSFront, ukFront - drawThicknessHand, posWidthFront, drawThicknessMid, faktorM, cabAreaidCAprop, profileType & "\" & profileID, orientationFront, cabAreaidCAprop, frontC.ToString, 31, 0, 0, 0, 0, 0)
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idSubAreaprop < 10 Then
                        Call drawPart(posXSFront + faktorPosM, posYSFront - drawThicknessMid, ukFront - drawThicknessHand, posWidthFront - faktorPosM - faktorPosM, drawThicknessMid, faktorM, cabAreaidCAprop, profileType & "\" & profileID, orientationFront, cabAreaidCAprop, frontC.ToString, 31, 0, 0, 0, 0, 0)
                    Else
                        Call drawPart(posXSFront + faktorPosM, posYSFront + drawThicknessMid, ukFront - drawThicknessHand, posWidthFront - faktorPosM - faktorPosM, drawThicknessMid, faktorM, cabAreaidCAprop, profileType & "\" & profileID, orientationFront, cabAreaidCAprop, frontC.ToString, 31, 0, 0, 0, 0, 0)
                    End If
                End If
                ' Side handles run the front's height. This profile sits left of posXSFront, which
                ' was moved right by the edge thickness, and its price uses heightFront / 1000.
                If areHandle3 And drawThicknessBlen >= 10 Then
                    Dim profilePrice As Double = Val(globalVars.cabParameterList(globalVars.cabParameterActive).partType(31).partTypePanel.panelPriceSQM * heightFront / 1000)
                    'Profil 31 für Frontblenden
                    Call addHWtoPartList(cabConstants.nameProfile & "_" & heightFront.ToString, profilePrice, "", 0, "", False)
                    Call drawPart(posXSFront - drawThicknessBlen / 3, posYSFront, ukFront, drawThicknessBlen / 3, faktorM, heightFront, cabAreaidCAprop, profileType & "\" & profileID, orientationFront, cabAreaidCAprop, frontC.ToString, 31, 0, 0, 0, 0, 0)
                    Call drawPart(posXSFront - faktorM, posYSFront, ukFront, faktorM, drawThicknessMid, heightFront, cabAreaidCAprop, profileType & "\" & profileID, orientationFront, cabAreaidCAprop, frontC.ToString, 31, 0, 0, 0, 0, 0)
                    Call drawPart(posXSFront - drawThicknessBlen, posYSFront + drawThicknessMid - faktorM, ukFront, drawThicknessBlen, faktorM, heightFront, cabAreaidCAprop, profileType & "\" & profileID, orientationFront, cabAreaidCAprop, frontC.ToString, 31, 0, 0, 0, 0, 0)
                ElseIf areHandle3 And drawThicknessBlen < 10 Then
                    ' A thin left handle is a full-height slab plus a strip inset by faktorPosM at
                    ' top and bottom.
                    faktorM = drawThicknessBlen
                    globalVars.cabParameterList(globalVars.cabParameterActive).partType(31).partTypeMaterialName = drawTextureBlen
                    '31 für Profilfront
                    Call addHWtoPartList(cabConstants.nameProfile & "_" & heightFront.ToString, 0, "", 0, "", False)
                    Call drawPart(posXSFront - drawThicknessBlen, posYSFront, ukFront, drawThicknessBlen, drawThicknessMid, heightFront, cabAreaidCAprop, profileType & "\" & profileID, orientationFront, cabAreaidCAprop, frontC.ToString, 31, 0, 0, 0, 0, 0)
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idSubAreaprop < 10 Then
                        Call drawPart(posXSFront - drawThicknessBlen, posYSFront - drawThicknessMid, ukFront + faktorPosM, faktorM, drawThicknessMid, heightFront - faktorPosM - faktorPosM, cabAreaidCAprop, profileType & "\" & profileID, orientationFront, cabAreaidCAprop, frontC.ToString, 31, 0, 0, 0, 0, 0)
                    Else
                        Call drawPart(posXSFront - drawThicknessBlen, posYSFront + drawThicknessMid, ukFront + faktorPosM, faktorM, drawThicknessMid, heightFront - faktorPosM - faktorPosM, cabAreaidCAprop, profileType & "\" & profileID, orientationFront, cabAreaidCAprop, frontC.ToString, 31, 0, 0, 0, 0, 0)
                    End If
                End If
                ' The right-side profile starts at posXSFront + posWidthFront, the width having
                ' been cut by that edge's thickness.
                If areHandle4 And drawThicknessEinb >= 10 Then
                    Dim profilePrice As Double = Val(globalVars.cabParameterList(globalVars.cabParameterActive).partType(31).partTypePanel.panelPriceSQM * heightFront / 1000)
                    'Profil 31 für Frontblenden
                    Call addHWtoPartList(cabConstants.nameProfile & "_" & heightFront.ToString, profilePrice, "", 0, "", False)
                    Call drawPart(posXSFront + posWidthFront, posYSFront, ukFront, drawThicknessEinb / 3, faktorM, heightFront, cabAreaidCAprop, profileType & "\" & profileID, orientationFront, cabAreaidCAprop, frontC.ToString, 31, 0, 0, 0, 0, 0)
                    Call drawPart(posXSFront + posWidthFront, posYSFront, ukFront, faktorM, drawThicknessMid, heightFront, cabAreaidCAprop, profileType & "\" & profileID, orientationFront, cabAreaidCAprop, frontC.ToString, 31, 0, 0, 0, 0, 0)
                    Call drawPart(posXSFront + posWidthFront, posYSFront + drawThicknessMid - faktorM, ukFront, drawThicknessEinb, faktorM, heightFront, cabAreaidCAprop, profileType & "\" & profileID, orientationFront, cabAreaidCAprop, frontC.ToString, 31, 0, 0, 0, 0, 0)
                ElseIf areHandle4 And drawThicknessEinb < 10 Then
                    ' A thin right handle is built like the left one.
                    faktorM = drawThicknessEinb
                    globalVars.cabParameterList(globalVars.cabParameterActive).partType(31).partTypeMaterialName = drawTextureEinb
                    '31 für Profilfront
                    Call addHWtoPartList(cabConstants.nameProfile & "_" & heightFront.ToString, 0, "", 0, "", False)
                    Call drawPart(posXSFront + posWidthFront, posYSFront, ukFront, drawThicknessEinb, drawThicknessMid, heightFront, cabAreaidCAprop, profileType & "\" & profileID, orientationFront, cabAreaidCAprop, frontC.ToString, 31, 0, 0, 0, 0, 0)
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idSubAreaprop < 10 Then
                        Call drawPart(posXSFront + posWidthFront, posYSFront - drawThicknessMid, ukFront + faktorPosM, faktorM, drawThicknessMid, heightFront - faktorPosM - faktorPosM, cabAreaidCAprop, profileType & "\" & profileID, orientationFront, cabAreaidCAprop, frontC.ToString, 31, 0, 0, 0, 0, 0)
                    Else
                        Call drawPart(posXSFront + posWidthFront, posYSFront + drawThicknessMid, ukFront + faktorPosM, faktorM, drawThicknessMid, heightFront - faktorPosM - faktorPosM, cabAreaidCAprop, profileType & "\" & profileID, orientationFront, cabAreaidCAprop, frontC.ToString, 31, 0, 0, 0, 0, 0)
                    End If
                End If
            End If
            ' Areas with idSubAreaprop of 10 or more move their Y start by twice (partType
            ' thickness + 10) before drawFrontCubes; a thickness of 19 gives 58.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idSubAreaprop >= 10 Then
                posYSFront = posYSFront + 2 * (globalVars.cabParameterList(globalVars.cabParameterActive).partType(partType).partTypeThickness + 10)
                ' The id includes the sub-area number: area "A2", sub-area 11 and part 57 give
                ' "A211_57p".
                Dim zusatzID As String = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).cabAreaParameters.areaIDString & globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idSubAreaprop & "_" & partID & "p"
                globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).cabAreaParameters.fronts(frontC).idFrontPartList = zusatzID
            Else
                ' Other areas store areaIDString & "_" & partID & "p", so area "A2" and part 57
                ' give "A2_57p".
                Dim zusatzID As String = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).cabAreaParameters.areaIDString & "_" & partID & "p"
                globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).cabAreaParameters.fronts(frontC).idFrontPartList = zusatzID
            End If
            ' drawFrontCubes receives the trimmed and handle-adjusted sizes, the Y start, and
            ' partID as the front's last part.
            drawFrontCubes(namefront, posXSFront, posWidthFront, posYSFront, ukFront, heightFront, partID, partType, cabAreaidCAprop, frontC)
        End If

    End Sub

End Module
