' Computes where the hinges of a door in a cabinet area go and passes each position to
' drawDoorHolesMiddle for drawing. drawDoorMiddle first picks a hinge record name and a mounting
' case (onlayKapp) from how far the door edge overhangs the area edge on the hinge side. It then
' derives a usable door height by clipping against neighbouring side parts, the bottom part's
' polygon and the top and bottom limits. When the row of holes uses 32 spacing with a front
' distance between 30 and 40, it shifts the bottom and top hinge distances onto that grid. It then
' splits the height into equal gaps, corrects each hinge Z for hole offsets, per-hinge moves and
' horizontal parts, and draws it. Most inputs come from the active entry of
' globalVars.cabParameterList, and the routine writes back to cabHingeMaxDist when it is zero, to
' cabAreaIn.firstHolePosZ and to frontUsed's internal-drawer distances.
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports System.Reflection
Imports System.Windows
Imports devDept
Imports devDept.Eyeshot.Translators
Imports System.Windows.Forms
Imports devDept.Graphics
Imports devDept.Eyeshot
Imports devDept.Serialization
Partial Module cabDrawingMiddle


    ''' <summary>
    ''' Works out the hinge name, mounting case and usable height for one door, then draws up to ten
    ''' hinges along it. doorHingePos 1 measures against the area's first left part and 2 against
    ''' its first right part, and both exit without drawing when that id list is empty. The pairs
    ''' 3/31, 4/41, 7/71, 8/81 and the values 9 and 91 only take posZLeft from one part's Z length
    ''' and fix the case. Any other value leaves onlayKapp and posZLeft at 0. doorPosX1 and
    ''' doorPosX2 are the left and right door edges; angleFront is passed unchanged to
    ''' drawDoorHolesMiddle.
    ''' </summary>
    Public Sub drawDoorMiddle(cabAreaIn As cabArea, doorHeight As Double, doorPosZ As Double, doorPosY As Double,
                              doorPosX1 As Double, doorPosX2 As Double, doorHingePos As Integer,
                              frontUsed As cabAreaParameter.front,
                              Optional angleFront As Double = 0.0) 'wpDoorHeight, wpDoorPosZ, wpDoorPosY, wpDoorPosX1, wpDoorPosX2

        ' The cabinet-wide onlay hinge name is the default. A non-empty hingeName on the front
        ' replaces it, and the hinge-side branches below may replace it again with the area's
        ' onlay, half-onlay or inlay name when that is non-empty, so the last non-empty match
        ' wins.
        Dim hingeUsedIn As String = globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeOnlayName
        If frontUsed.hingeName <> "" Then
            hingeUsedIn = frontUsed.hingeName
        End If
        ' Signed overhang of the door edge past the area edge on the hinge side; a positive value
        ' means the door covers the side part. Only hinge positions 1 and 2 set it. The
        ' hinge-record filter uses it to choose records made for a minimum overlap.
        Dim halfOverlap As Double = 0.0

        ' Height of the hinge-side part above the door bottom, capped at cabHeight. For
        ' doorHingePos 2 it is filled from the right part despite the name. It limits the usable
        ' door height through minWert and decides whether the bottom-limit correction removes the
        ' lower overhang.
        Dim posZLeft As Double
        ' Mounting case: 1 selects the area onlay hinge, 2 the half-onlay hinge, 3 the inlay
        ' hinge, and 4 is case 1 with a side part whose angleFrontprop is non-zero. 6 covers a
        ' door inside the area with a front typeID above 10 or a trim face frame. 5 and 7 are set
        ' for the remaining hinge positions.
        Dim onlayKapp As Integer
        ' Set only for doorHingePos 1 when the first left part is nameSeiteLinks and ends below
        ' the door top. Only then can a negative cabOverlapTopLeft raise the top hinge distance.
        Dim leftSidePart As Boolean = False

        ' hingeIn, bodySideLeft and bodySideRight are set by the side-part checks below. Each one
        ' enables a single negative-overlap correction: bottom left, top right and bottom right,
        ' in that order.
        Dim hingeIn As Boolean = False 'True, if hinge is at side
        Dim bodySideLeft As Boolean = False 'True, if hinge is at side
        Dim bodySideRight As Boolean = False 'True, if hinge is at side

        ' Overhang limit between the onlay and half-onlay cases. The default is 8.5, and it is
        ' replaced by the Design/HalfOnlayLimit INI value when that parses to a positive number.
        ' Val yields 0 for text that does not start with a number, so a missing or non-numeric
        ' entry keeps 8.5.
        Dim tempHoleValueHalf As Double = 8.5
        If Val(INI.Lesen("Design", "HalfOnlayLimit", iniTelteDex)) > 0.0 Then
            tempHoleValueHalf = Val(INI.Lesen("Design", "HalfOnlayLimit", iniTelteDex))
        End If

        ' When the cabinet references hinges to the area and checkVersionOK(202619) holds, the
        ' passed door Z position and height are discarded. The area's own bottom and height are
        ' used for all hinge spacing below instead.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeRefInArea = True And checkVersionOK(202619) Then
            doorPosZ = cabAreaIn.posZprop
            doorHeight = cabAreaIn.heightprop
        End If

        ' Left hinge side. With no left part ids there is nothing to measure against, so the
        ' routine returns before drawing anything.
        If doorHingePos = 1 Then
            If cabAreaIn.idLeftprop.Count = 0 Then Exit Sub
            Dim routedFront As Boolean = False
            ' A first left id below 0 marks that no real part is there. The part lookups are then
            ' skipped and posZLeft becomes the full cabHeight.
            If cabAreaIn.idLeftprop.Item(0) >= 0 AndAlso globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idLeftprop.Item(0)).angleFrontprop <> 0.0 Then routedFront = True
            If cabAreaIn.idLeftprop.Item(0) >= 0 Then
                ' Top of the left part measured from the door bottom. Example: part posZ 100,
                ' lengthZ 720 and doorPosZ 80 give 740.
                posZLeft = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idLeftprop.Item(0)).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idLeftprop.Item(0)).lengthZprop - doorPosZ
                ' A middle side or inner left side that ends exactly flush with the area top gets
                ' partType(1)'s thickness added to the limit. The comparison is an exact equality
                ' of doubles, so both tops must match to the last digit.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idLeftprop.Item(0)).partName = nameMittelSeite Or
           globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idLeftprop.Item(0)).partName = nameSeiteInnenLinks Then
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idLeftprop.Item(0)).posZprop +
globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idLeftprop.Item(0)).lengthZprop = cabAreaIn.posZprop + cabAreaIn.heightprop Then
                        posZLeft += globalVars.cabParameterList(globalVars.cabParameterActive).partType(1).partTypeThickness
                    End If
                End If
                ' A second left id adds that part's full Z length, stacking two side parts. The
                ' sum is then capped at cabHeight, so a tall stack cannot exceed the cabinet.
                If cabAreaIn.idLeftprop.Count >= 2 Then posZLeft += globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idLeftprop.Item(1)).lengthZprop
                If posZLeft > cabHeight Then posZLeft = cabHeight
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idLeftprop.Item(0)).partName = nameSeiteLinks And
                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idLeftprop.Item(0)).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idLeftprop.Item(0)).lengthZprop < doorPosZ + doorHeight Then
                    leftSidePart = True
                End If
                ' hingeIn: the left outer side starts above the door bottom. Later it allows a
                ' negative cabOverlapBottomLeft to raise the bottom hinge distance.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idLeftprop.Item(0)).partName = nameSeiteLinks And
                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idLeftprop.Item(0)).posZprop > doorPosZ Then
                    hingeIn = True
                End If
            Else
                posZLeft = cabHeight
            End If
            ' Example: area posXprop 600 and doorPosX1 582 give 18. A door that starts inside the
            ' area gives a negative value.
            halfOverlap = cabAreaIn.posXprop - doorPosX1

            ' The cases are tried from top to bottom. With area X 600 and limit 8.5, doorPosX1 582
            ' (at most 591.5) is case 1, or 4 for an angled side. A value of 595, or exactly 600,
            ' is case 2. A value of 610 is case 6 when the front typeID exceeds 10 or the cabinet
            ' uses a trim face frame, and case 3 otherwise.
            If doorPosX1 <= cabAreaIn.posXprop - tempHoleValueHalf Then
                If cabAreaIn.cabAreaParameters.areaHingeOnlayName <> "" Then hingeUsedIn = cabAreaIn.cabAreaParameters.areaHingeOnlayName
                onlayKapp = 1
                If routedFront Then onlayKapp = 4
            ElseIf doorPosX1 <= cabAreaIn.posXprop Then

                If cabAreaIn.cabAreaParameters.areaHingeHalfOnlayName <> "" Then hingeUsedIn = cabAreaIn.cabAreaParameters.areaHingeHalfOnlayName
                onlayKapp = 2
            ElseIf doorPosX1 > cabAreaIn.posXprop And frontUsed.typeID > 10 Then
                If cabAreaIn.cabAreaParameters.areaHingeOnlayName <> "" Then hingeUsedIn = cabAreaIn.cabAreaParameters.areaHingeOnlayName
                onlayKapp = 6
            ElseIf doorPosX1 > cabAreaIn.posXprop And globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimFaceFrame = True Then
                If cabAreaIn.cabAreaParameters.areaHingeOnlayName <> "" Then hingeUsedIn = cabAreaIn.cabAreaParameters.areaHingeOnlayName
                onlayKapp = 6
                ' Face-frame case: the door X and depth come from the cabinet's parts, not from
                ' the arguments. posCalc starts at the last part and steps back one when that part
                ' is nameFilling. doorPosY uses posCalc, while doorPosX1 uses the very last part.
                ' cabAngleZprop 0, 270 and 90 each have their own formula, the latter two using
                ' roomDepth1 and roomWidth, and any other angle leaves both values as passed.
                Dim posCalc As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(posCalc).partName = nameFilling Then
                    posCalc -= 1
                End If
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0.0 Then
                    doorPosX1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1).posXprop
                    doorPosY = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(posCalc).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(posCalc).partThickness
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270.0 Then
                    doorPosX1 = roomDepth1 + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1).posYprop
                    doorPosY = -globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(posCalc).posXprop
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90.0 Then
                    doorPosX1 = -(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1).lengthYprop)
                    doorPosY = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(posCalc).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(posCalc).partThickness - roomWidth
                End If
            ElseIf doorPosX1 >= cabAreaIn.posXprop Then
                If cabAreaIn.cabAreaParameters.areaHingeInlayName <> "" Then hingeUsedIn = cabAreaIn.cabAreaParameters.areaHingeInlayName
                onlayKapp = 3
            End If

        ElseIf doorHingePos = 2 Then
            ' Right hinge side, mirroring the left branch. It returns without drawing when there
            ' are no right part ids.
            If cabAreaIn.idRightprop.Count = 0 Then Exit Sub
            Dim routedFront As Boolean = False
            If cabAreaIn.idRightprop.Count <> 0 Then
                If cabAreaIn.idRightprop.Item(0) >= 0 AndAlso globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idRightprop.Item(0)).angleFrontprop <> 0.0 Then routedFront = True
            End If

            If cabAreaIn.idRightprop.Count = 0 Then
                posZLeft = cabHeight
            Else
                ' posZLeft is measured from the first right part here. The flush-top thickness
                ' bonus still checks the first left part first and only falls back to the right
                ' part when the left part is neither a middle side nor an inner left side. With no
                ' left ids, no bonus is added at all.
                If cabAreaIn.idRightprop.Item(0) >= 0 Then
                    posZLeft = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idRightprop.Item(0)).posZprop +
                       globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idRightprop.Item(0)).lengthZprop - doorPosZ
                    If cabAreaIn.idLeftprop.Count <> 0 Then
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idLeftprop.Item(0)).partName = nameMittelSeite Or globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idLeftprop.Item(0)).partName = nameSeiteInnenLinks Then
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idLeftprop.Item(0)).posZprop +
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idLeftprop.Item(0)).lengthZprop = cabAreaIn.posZprop + cabAreaIn.heightprop Then
                                posZLeft += globalVars.cabParameterList(globalVars.cabParameterActive).partType(1).partTypeThickness
                            End If
                        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idRightprop.Item(0)).partName = nameMittelSeite Or globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idRightprop.Item(0)).partName = nameSeiteInnenLinks Then
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idRightprop.Item(0)).posZprop +
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idRightprop.Item(0)).lengthZprop = cabAreaIn.posZprop + cabAreaIn.heightprop Then
                                posZLeft += globalVars.cabParameterList(globalVars.cabParameterActive).partType(1).partTypeThickness
                            End If
                        End If
                    End If
                    ' Only exactly two right ids add the second part's Z length before the
                    ' cabHeight cap.
                    If cabAreaIn.idRightprop.Count = 2 Then posZLeft += globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idRightprop.Item(1)).lengthZprop
                    If posZLeft > cabHeight Then posZLeft = cabHeight
                Else
                    posZLeft = cabHeight
                End If
            End If

            ' bodySideLeft: the right outer side ends below the door top. bodySideRight: it starts
            ' above the door bottom. They enable the top-right and bottom-right overlap
            ' corrections, in that order.
            If cabAreaIn.idRightprop.Item(0) >= 0 AndAlso globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idRightprop.Item(0)).partName = nameSeiteRechts And
            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idRightprop.Item(0)).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idRightprop.Item(0)).lengthZprop < doorPosZ + doorHeight Then
                bodySideLeft = True
            End If

            If cabAreaIn.idRightprop.Item(0) >= 0 AndAlso globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idRightprop.Item(0)).partName = nameSeiteRechts And
            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idRightprop.Item(0)).posZprop > doorPosZ Then
                bodySideRight = True
            End If


            ' Example: area X 600 with width 400 puts the edge at 1000, and doorPosX2 1018 gives
            ' 18.
            halfOverlap = doorPosX2 - (cabAreaIn.posXprop + cabAreaIn.widthprop)

            ' With the edge at 1000 and limit 8.5, doorPosX2 1018 (above 1008.5) is case 1, or 4
            ' for an angled side, and 1004 is case 2. A value of 990 is case 6 when the front
            ' typeID exceeds 10 and is not 53, or when the cabinet uses a trim face frame, and
            ' case 3 otherwise. Exactly 1000 passes none of the strict tests and ends as case 3.
            If doorPosX2 > cabAreaIn.posXprop + cabAreaIn.widthprop + tempHoleValueHalf Then
                If cabAreaIn.cabAreaParameters.areaHingeOnlayName <> "" Then hingeUsedIn = cabAreaIn.cabAreaParameters.areaHingeOnlayName
                onlayKapp = 1
                If routedFront Then onlayKapp = 4
            ElseIf doorPosX2 > cabAreaIn.posXprop + cabAreaIn.widthprop Then
                If cabAreaIn.cabAreaParameters.areaHingeHalfOnlayName <> "" Then hingeUsedIn = cabAreaIn.cabAreaParameters.areaHingeHalfOnlayName
                onlayKapp = 2
            ElseIf doorPosX2 < cabAreaIn.posXprop + cabAreaIn.widthprop And frontUsed.typeID > 10 And frontUsed.typeID <> 53 Then
                If cabAreaIn.cabAreaParameters.areaHingeOnlayName <> "" Then hingeUsedIn = cabAreaIn.cabAreaParameters.areaHingeOnlayName
                onlayKapp = 6
            ElseIf doorPosX2 < cabAreaIn.posXprop + cabAreaIn.widthprop And globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimFaceFrame = True Then
                If cabAreaIn.cabAreaParameters.areaHingeOnlayName <> "" Then hingeUsedIn = cabAreaIn.cabAreaParameters.areaHingeOnlayName
                onlayKapp = 6
                ' Same face-frame handling as on the left. The right edge here adds the last
                ' part's lengthXprop at angle 0 or its lengthYprop at angle 270.
                Dim posCalc As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(posCalc).partName = nameFilling Then
                    posCalc -= 1
                End If
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0.0 Then
                    doorPosX2 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1).lengthXprop
                    doorPosY = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(posCalc).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(posCalc).partThickness
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270.0 Then
                    doorPosX2 = roomDepth1 + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1).lengthYprop
                    doorPosY = -globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(posCalc).posXprop
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90.0 Then
                    doorPosX2 = -globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1).posYprop
                    doorPosY = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(posCalc).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(posCalc).partThickness - roomWidth
                End If
            ElseIf doorPosX2 <= cabAreaIn.posXprop + cabAreaIn.widthprop Then
                If cabAreaIn.cabAreaParameters.areaHingeInlayName <> "" Then hingeUsedIn = cabAreaIn.cabAreaParameters.areaHingeInlayName
                onlayKapp = 3
            End If


        ElseIf doorHingePos = 3 Or doorHingePos = 31 Then
            ' The remaining positions only take posZLeft from one part's Z length and fix the
            ' case. It is 5 for 3/31, 4/41, 7/71 and 8/81, and 7 for 9 and 91. 3/31 and 91 read
            ' the first left id; the others read the first right id.
            If cabAreaIn.idLeftprop.Count = 0 Then Exit Sub
            posZLeft = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idLeftprop.Item(0)).lengthZprop
            onlayKapp = 5

        ElseIf doorHingePos = 4 Or doorHingePos = 41 Then 'And folding door with two hinges
            posZLeft = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idRightprop.Item(0)).lengthZprop
            onlayKapp = 5

        ElseIf doorHingePos = 7 Or doorHingePos = 71 Then 'And folding door with two hinges
            posZLeft = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idRightprop.Item(0)).lengthZprop
            onlayKapp = 5

        ElseIf doorHingePos = 8 Or doorHingePos = 81 Then 'And folding door with two hinges
            posZLeft = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idRightprop.Item(0)).lengthZprop
            onlayKapp = 5

        ElseIf doorHingePos = 9 Then
            posZLeft = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idRightprop.Item(0)).lengthZprop
            onlayKapp = 7

        ElseIf doorHingePos = 91 Then
            posZLeft = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idLeftprop.Item(0)).lengthZprop
            onlayKapp = 7

        End If

        ' calculation hinge upper and lower part

        Dim doorHeightCalc = doorHeight
        ' in case cabinet & area are only having a filler on the top, then the door should not block this filler or the next shelf
        If frontUsed.gapTop < 0 Or cabAreaIn.cabAreaParameters.overlapFrontTop > 0 Then
            ' The usable height is replaced by minWert(posZLeft, doorHeight) only when the door
            ' top rises above the top of area 0 plus the total thicknesses of partType(1) and
            ' partType(2). Otherwise it stays doorHeight.
            If doorPosZ + doorHeight > cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posZprop + cabParameterList(globalVars.cabParameterActive).cabAreaList(0).heightprop + cabParameterList(globalVars.cabParameterActive).partType(1).partTypeThicknessGes +
            cabParameterList(globalVars.cabParameterActive).partType(2).partTypeThicknessGes Then
                doorHeightCalc = minWert(posZLeft, doorHeight) ' verlängern bis zur StandardS bzw. SLZ
            End If
        ElseIf cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270.0 And cabParameterList(globalVars.cabParameterActive).cabParaHeightprop > slSZ Then
            doorHeightCalc = minWert(posZLeft, doorHeight)
        End If

        ' calculate post front at bottom
        Dim postFrontBottom As Double = 9999.0
        ' 9999 means no limit. Both values stay there unless a fitting polygon is found, and the
        ' clipping checks below then only shorten a door whose top lies above Z 9999.
        Dim bottomAreaPartHeight As Double = 9999.0
        ' Walks back from the end of cabPartList past every trailing part named
        ' calcAnschlagpufferText. The bottom polygon is then read from the last part that has a
        ' different name.
        Dim bottomAreaPartCalculation = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1).partName = calcAnschlagpufferText Then
            Do Until globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(bottomAreaPartCalculation).partName <> calcAnschlagpufferText
                bottomAreaPartCalculation -= 1
            Loop
        End If
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count <= 0 Or globalVars.openFront = True Then
            ' In this branch a five-point polygon with partNonRectangular 0 yields both values
            ' whatever the sub-area and angle are. A polygon of at most six points is skipped when
            ' the part is nameFilling. postFrontBottom is the Z of the second-to-last polygon
            ' point, and bottomAreaPartHeight is the Z of point index 2.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(bottomAreaPartCalculation).partPolygonBottom IsNot Nothing Then
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(bottomAreaPartCalculation).partPolygonBottom.Count = 5 And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(bottomAreaPartCalculation).partNonRectangular = 0 Then
                    If cabAreaIn.idSubAreaprop >= 10 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop <> 0.0 Then
                        postFrontBottom = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(bottomAreaPartCalculation).partPolygonBottom(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(bottomAreaPartCalculation).partPolygonBottom.Count - 2).z
                        bottomAreaPartHeight = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(bottomAreaPartCalculation).partPolygonBottom(2).z
                    Else
                        postFrontBottom = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(bottomAreaPartCalculation).partPolygonBottom(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(bottomAreaPartCalculation).partPolygonBottom.Count - 2).z
                        bottomAreaPartHeight = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(bottomAreaPartCalculation).partPolygonBottom(2).z
                    End If
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(bottomAreaPartCalculation).partPolygonBottom.Count <= 6 Then
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(bottomAreaPartCalculation).partName <> nameFilling Then
                        postFrontBottom = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(bottomAreaPartCalculation).partPolygonBottom(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(bottomAreaPartCalculation).partPolygonBottom.Count - 2).z
                        bottomAreaPartHeight = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(bottomAreaPartCalculation).partPolygonBottom(2).z
                    End If
                End If
            End If
        Else
            ' In the default branch a five-point rectangular polygon only counts when
            ' idSubAreaprop is 10 or more and the cabinet is rotated. Fillings are not excluded
            ' from the up-to-six-point case here.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(bottomAreaPartCalculation).partPolygonBottom IsNot Nothing Then
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(bottomAreaPartCalculation).partPolygonBottom.Count = 5 And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(bottomAreaPartCalculation).partNonRectangular = 0 Then
                    If cabAreaIn.idSubAreaprop >= 10 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop <> 0.0 Then
                        postFrontBottom = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(bottomAreaPartCalculation).partPolygonBottom(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(bottomAreaPartCalculation).partPolygonBottom.Count - 2).z
                        bottomAreaPartHeight = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(bottomAreaPartCalculation).partPolygonBottom(2).z
                    End If
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(bottomAreaPartCalculation).partPolygonBottom.Count <= 6 Then
                    postFrontBottom = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(bottomAreaPartCalculation).partPolygonBottom(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(bottomAreaPartCalculation).partPolygonBottom.Count - 2).z
                    bottomAreaPartHeight = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(bottomAreaPartCalculation).partPolygonBottom(2).z
                End If
            End If
        End If

        ' Left-side kinds (1, 3, 31) are shortened to end at postFrontBottom, and right-side kinds
        ' (2, 4, 41) to end at bottomAreaPartHeight. Example: postFrontBottom 1500, doorPosZ 100
        ' and doorHeight 2000 give 1400, which is below 2000, so doorHeightCalc becomes 1400.
        If postFrontBottom - doorPosZ < doorHeight And (doorHingePos = 1 Or doorHingePos = 3 Or doorHingePos = 31) Then doorHeightCalc = postFrontBottom - doorPosZ
        If bottomAreaPartHeight - doorPosZ < doorHeight And (doorHingePos = 2 Or doorHingePos = 4 Or doorHingePos = 41) Then doorHeightCalc = bottomAreaPartHeight - doorPosZ

        ' Working copies of the cabinet's bottom and top hinge distances. The flap, angled-side
        ' and row-of-holes rules below change only these copies. The cabinet values are read again
        ' later as minimums and fallbacks.
        Dim hingeDistBottomC As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeDistBottom
        Dim hingeDistTopC As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeDistTop

        ' With fewer than two fronts in the area no flap correction applies. Fronts are examined
        ' from the end of the list, so the last entry is the one most recently added.
        If cabAreaIn.cabAreaParameters.fronts.Count < 2 Then

        Else
            If cabAreaIn.cabAreaParameters.fronts.Item(cabAreaIn.cabAreaParameters.fronts.Count - 1).typeID = 90 Then
                ' if last front was a flap, then the door should go higher, so a overlap will be existing, to overlap the front under the flap
                hingeDistTopC = hingeDistTopC + globalVars.cabParameterList(globalVars.cabParameterActive).cabProfileOverlap
            ElseIf cabAreaIn.cabAreaParameters.fronts.Count < 3 Then

            Else
                ' if top front is a deep flap and the last front was a flap, then the door should go higher (like with a flap)
                If cabAreaIn.cabAreaParameters.fronts.Item(cabAreaIn.cabAreaParameters.fronts.Count - 2).typeID = 90 And (cabAreaIn.cabAreaParameters.fronts.Item(cabAreaIn.cabAreaParameters.fronts.Count - 1).typeID = 906 Or
                cabAreaIn.cabAreaParameters.fronts.Item(cabAreaIn.cabAreaParameters.fronts.Count - 1).typeID = 905) Then
                    hingeDistTopC = hingeDistTopC + globalVars.cabParameterList(globalVars.cabParameterActive).cabProfileOverlap
                End If
            End If
        End If

        ' increase top hinge dist if top filler & fillers is 30° routed
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopLeftprop = 3 And globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapTopLeft < 0 And leftSidePart = True And doorHingePos = 1 Then
            hingeDistTopC = hingeDistTopC - globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapTopLeft
        End If

        If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopRightprop = 3 And globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapTopRight < 0 And bodySideLeft = True And doorHingePos = 2 Then
            hingeDistTopC = hingeDistTopC - globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapTopRight
        End If
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBottomLeftprop = 3 And globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomLeft < 0 And hingeIn = True And doorHingePos = 1 Then
            hingeDistBottomC = hingeDistBottomC - globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomLeft
        End If
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBottomRightprop = 3 And globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomRight < 0 And bodySideRight = True And doorHingePos = 2 Then
            hingeDistBottomC = hingeDistBottomC - globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomRight
        End If

        'RoH situation for is hinge outside row of holes area

        Dim drawHolesInnerDrill As Boolean = True

        ' Row-of-holes type 2 in an area with dividers starts with inner-drill alignment off for
        ' the whole door. The hinge loop can switch it back on for single hinges.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesType = 2 And cabAreaIn.cabAreaParameters.noHDivider > 0 Then
            drawHolesInnerDrill = False
        End If

        ' topFrontStep stays 0 unless the area's first top part is a rail. A non-zero value sends
        ' the top hinge to a separate placement rule in the loop.
        Dim topFrontStep As Double = 0.0
        Dim topFrontPosZ As Double
        Dim bottomFrontPosZ As Double

        If cabAreaIn.idTopprop.Count > 0 Then

            ' Top limit for the door: the top of area 0 plus the thickness of the area's first top
            ' part. A rail is lowered by its Z length minus its thickness, and a valid level-1
            ' parent adds its zDiffTop. Example: area 0 top 2000 and a 19 thick top part give
            ' 2019, so a door from 100 with 2000 usable height is cut by 81 to 1919.
            topFrontPosZ = cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posZprop + cabParameterList(globalVars.cabParameterActive).cabAreaList(0).heightprop + cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idTopprop.Item(0)).partThickness

            If cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idTopprop(0)).partName = nameRail Then
                topFrontPosZ -= cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idTopprop.Item(0)).lengthZprop - cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idTopprop.Item(0)).partThickness
                topFrontStep = cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idTopprop.Item(0)).lengthZprop
            End If

            If cabAreaIn.idCAprop > 0 And cabAreaIn.cabAreaParameters.cabIDLevel1 > 0 And cabAreaIn.cabAreaParameters.cabIDLevel1 < cabParameterList(globalVars.cabParameterActive).cabAreaList.Count Then
                topFrontPosZ += cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.cabAreaParameters.cabIDLevel1).cabAreaParameters.zDiffTop
            End If

            If doorPosZ + doorHeightCalc > topFrontPosZ Then doorHeightCalc -= (doorPosZ + doorHeightCalc) - topFrontPosZ

        Else
            ' Without a top part, the limit uses partType(1)'s thickness instead, and the door is
            ' not clipped against it at this point.
            topFrontPosZ = cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posZprop + cabParameterList(globalVars.cabParameterActive).cabAreaList(0).heightprop + cabParameterList(globalVars.cabParameterActive).partType(1).partTypeThickness
        End If

        If cabAreaIn.idBottomprop.Count > 0 Then
            ' Bottom limit: the bottom of area 0 minus the first bottom part's thickness. Only a
            ' door that starts below it is adjusted here.
            bottomFrontPosZ = cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posZprop - cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idBottomprop.Item(0)).partThickness

            If doorPosZ < bottomFrontPosZ Then
                Dim heightSet As Boolean = False
                ' When the usable height exceeds the minWert limit, the overhang below the bottom
                ' limit is removed from it. The door is then kept below topFrontPosZ. A
                ' single-front area whose offset is non-zero and differs from overlapFrontBottom
                ' is also shortened by the offset, unless its height measured from bottomFrontPosZ
                ' already reaches topFrontPosZ.
                If doorHeightCalc > minWert(posZLeft, doorHeight) Then
                    doorHeightCalc -= (bottomFrontPosZ - doorPosZ)
                    heightSet = True
                End If

                If doorPosZ + doorHeightCalc > topFrontPosZ Then

                    doorHeightCalc -= (doorPosZ + doorHeightCalc - topFrontPosZ)

                ElseIf heightSet = False Then

                    If cabAreaIn.cabAreaParameters.fronts.Count = 1 And (bottomFrontPosZ - doorPosZ) <> 0 And (bottomFrontPosZ - doorPosZ - cabAreaIn.cabAreaParameters.overlapFrontBottom) <> 0 Then
                        If bottomFrontPosZ > doorPosZ And bottomFrontPosZ + doorHeightCalc >= topFrontPosZ Then
                        Else
                            doorHeightCalc -= bottomFrontPosZ - doorPosZ
                        End If
                    End If
                End If
            End If
        End If

        ' holeZfirstRoH is the top hole of this area's column and holeZfirstTransfer the column
        ' start. Both stay -1 when no row-of-holes alignment ran, and several checks in the loop
        ' test for that value.
        Dim holeZfirstRoH As Double = -1.0 ' global holes only shorted
        Dim holeZfirstTransfer As Double = -1.0 ' global holes only shorted

        ' holeTopTransfer is only passed on to drawDoorHolesMiddle and is set only when
        ' INInoTBHoleInRoH is 11. posZLeftBottom marks a door that starts below the cabinet bottom
        ' or was moved up to the bottom part.
        Dim holeTopTransfer As Boolean = False ' global holes only shorted
        Dim posZLeftBottom As Boolean = False ' global holes only shorted

        If doorPosZ < globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop Then
            posZLeftBottom = True
        End If

        'If global holes Dist = 32 & shorted 30 Then Holes must by shorted

        If (globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesType = 1 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesType = 2 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesType = 3) And
            globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesDist = 32.0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesDistFront < 40.0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesDistFront > 30.0 Then
            'And cab is not upper cab
            If cabAreaIn.cabAreaParameters.noHoles = False Then
                ' Row-of-holes alignment runs only for hole types 1 to 3 with 32 spacing, a front
                ' distance strictly between 30 and 40, an area with holes and inner drilling still
                ' on. It finds the first and last hole of the area's column, then shifts the
                ' bottom and top hinge distances so the hinges keep a fixed offset to the holes.
                If drawHolesInnerDrill = True Then
                    ' Default column: from area 0's bottom plus the bottom distance up to area 0's
                    ' top minus the top distance. Example: area 0 from 100 with height 720 and
                    ' both distances 37 gives holes from 137 to 783, and Int(646 / 32) + 1 = 21
                    ' holes.
                    Dim startPosHole As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesDistBottom
                    Dim endPosHole As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).heightprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesDistTop
                    Dim roHDist = globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesDist
                    Dim roHAnz As Integer = Int((endPosHole - startPosHole) / roHDist) + 1
                    ' Type 1 starts at area 0's stored firstHolePosZ when that lies above area 0's
                    ' bottom, and ends at this area's top. Type 2 spans this area alone. Type 3
                    ' also ends at this area's top but starts from the parent area's bottom when
                    ' idLevelprop exceeds 1.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesType = 1 Then
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).firstHolePosZ > globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posZprop Then
                            startPosHole = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).firstHolePosZ
                        End If
                        endPosHole = cabAreaIn.posZprop + cabAreaIn.heightprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesDistTop
                        roHAnz = Int((endPosHole - startPosHole) / roHDist) + 1
                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesType = 2 Then
                        startPosHole = cabAreaIn.posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesDistBottom
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).firstHolePosZ > globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posZprop And Not globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesType = 2 Then
                            startPosHole = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).firstHolePosZ
                        End If
                        endPosHole = cabAreaIn.posZprop + cabAreaIn.heightprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesDistTop
                        roHAnz = Int((endPosHole - startPosHole) / roHDist) + 1
                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesType = 3 Then
                        startPosHole = cabAreaIn.posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesDistBottom
                        If cabAreaIn.idLevelprop > 1 Then
                            startPosHole = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesDistBottom
                        End If
                        endPosHole = cabAreaIn.posZprop + cabAreaIn.heightprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesDistTop
                        roHAnz = Int((endPosHole - startPosHole) / roHDist) + 1
                    End If

                    Dim zdiff As Double
                    ' Equal distribution centres the holes by splitting the leftover at the top in
                    ' half. Continuing the example, the last hole at 137 + 20 × 32 = 777 leaves 6,
                    ' so the first hole moves up 3 to 140. The result is stored in
                    ' cabAreaIn.firstHolePosZ, and type 1 then follows the parent area's first
                    ' hole when that is non-zero.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesEqualDist = True And (globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesType = 1 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesType = 2 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesType = 3) Then
                        zdiff = (endPosHole - (startPosHole + (roHAnz - 1) * roHDist)) / 2
                        cabAreaIn.firstHolePosZ = startPosHole + zdiff
                        startPosHole = cabAreaIn.firstHolePosZ
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesType = 1 And Not globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).firstHolePosZ = 0.0 Then
                            startPosHole = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).firstHolePosZ
                        End If
                    ElseIf startPelraTo = True Then
                        ' check for hinge area
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesType = 1 And Not globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).firstHolePosZ = 0.0 Then
                            startPosHole = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).firstHolePosZ
                        End If
                    End If
                    ' Top hole of the column: the start plus (count − 1) spacings.
                    holeZfirstRoH = startPosHole + (roHAnz - 1) * roHDist

                    ' For an area above area 0, with checkVersionOK(202316) and the
                    ' stay-in-distance option, the column start is moved down onto area 0's grid.
                    ' Example: area 0's grid starts at 137 and this start is 300, so Int(163 / 32)
                    ' = 5 gives 137 + 160 = 297. The hole count and top hole are then recomputed
                    ' from the new start.
                    If cabAreaIn.posZprop > globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posZprop And checkVersionOK(202316) And globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesStayInDist = True Then
                        ' transfer hinge down
                        Dim posMinus = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesDistBottom
                        Dim rohDistDelete As Double = Int((startPosHole - posMinus) / 32.0)
                        startPosHole = posMinus + roHDist * rohDistDelete
                        roHAnz = Int((endPosHole - startPosHole) / roHDist) + 1
                        holeZfirstRoH = startPosHole + (roHAnz - 1) * roHDist
                    End If

                    ' A door that starts below the last bottom part of area 0 is cut to start at
                    ' that part's posZ, keeping its top. Example: bottom part at 100 and a door at
                    ' 80 with 2000 become a door at 100 with 1980.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idBottomprop.Count > 0 Then
                        If doorPosZ < globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Item(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idBottomprop.Last()).posZprop Then
                            doorHeightCalc -= globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Item(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idBottomprop.Last()).posZprop - doorPosZ
                            doorPosZ = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Item(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idBottomprop.Last()).posZprop
                            posZLeftBottom = True
                        End If
                    End If

                    ' Example: doorPosZ 100, bottom distance 100 and first hole 137 give (200 −
                    ' 137) Mod 32 = 31. Then 100 − 31 + 16 = 85 puts the bottom hinge at 185,
                    ' which is 48 above the first hole and midway between holes 169 and 201.
                    ' Distances not above the row's bottom distance are left unchanged.
                    Dim checkPosZDiff = (doorPosZ + hingeDistBottomC - startPosHole) Mod 32
                    If hingeDistBottomC > globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesDistBottom Then
                        hingeDistBottomC = hingeDistBottomC - checkPosZDiff + globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesDist / 2
                    End If
                    ' Remainder of the span between the bottom and top hinge, modulo 32. Shifting
                    ' the top distance by remainder − 16 leaves the span at a multiple of 32 plus
                    ' 16. Example: span 1735 gives 7, the top distance changes by −9, and the span
                    ' becomes 1744.
                    checkPosZDiff = (doorPosZ + doorHeightCalc - hingeDistTopC - (doorPosZ + hingeDistBottomC)) Mod 32
                    ' Under startPelraTo the top hinge is tied to holeZfirstRoH. If the top hole
                    ' lies above the planned top hinge, the distance is corrected by the
                    ' remainder, and the cabinet value is used again when it is larger. Otherwise
                    ' the distance becomes door top minus top hole plus 16 and then drops in 32
                    ' steps until one more step would go below the cabinet value. Example: door
                    ' top 2000, top hole 1800 and cabinet value 100 give 216, 184, 152, 120.
                    If startPelraTo = True Then
                        If holeZfirstRoH > doorPosZ + doorHeightCalc - hingeDistTopC Then
                            checkPosZDiff = (doorPosZ + doorHeightCalc - hingeDistTopC - holeZfirstRoH) Mod 32
                            hingeDistTopC = hingeDistTopC + checkPosZDiff - globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesDist / 2
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeDistTop > hingeDistTopC + checkPosZDiff Then
                                hingeDistTopC = globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeDistTop
                            End If
                        Else
                            checkPosZDiff = doorPosZ + doorHeightCalc - holeZfirstRoH
                            hingeDistTopC = checkPosZDiff + globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesDist / 2
                            Do Until hingeDistTopC - 32 < globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeDistTop
                                hingeDistTopC -= globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesDist
                            Loop
                        End If
                    Else
                        ' Without startPelraTo, a top distance above the row's top distance is
                        ' shifted by the span remainder. It falls back to the row's top distance
                        ' when the cabinet's top distance exceeds the shifted value plus the
                        ' remainder. A smaller top distance turns inner drilling off instead.
                        If hingeDistTopC > globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesDistTop Then
                            hingeDistTopC = hingeDistTopC + checkPosZDiff - globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesDist / 2
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeDistTop > hingeDistTopC + checkPosZDiff Then
                                hingeDistTopC = globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesDistTop
                            End If
                        Else
                            drawHolesInnerDrill = False
                        End If
                    End If

                    ' A bottom distance pushed below the cabinet minimum is raised by one hole
                    ' spacing. Otherwise, a bottom hinge that would sit below the first hole turns
                    ' inner drilling off.
                    If hingeDistBottomC < globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeDistBottom Then
                        hingeDistBottomC = hingeDistBottomC + globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesDist
                    ElseIf doorPosZ + hingeDistBottomC < startPosHole Then
                        drawHolesInnerDrill = False
                    End If

                    If INInoTBHoleInRoH = 11 Then holeTopTransfer = True
                    ' The column start is kept for the loop, which can snap a hinge lying just
                    ' below it or push a hinge onto its grid.
                    holeZfirstTransfer = startPosHole

                End If
            End If
        End If

        ' bottomHingePosX carries the door depth to the drawing call. That is doorPosY, possibly
        ' replaced in the face-frame case.
        Dim bottomHingePosX As Double = doorPosY

        ' The original hinge side is kept for the collision volume and drawing calls.
        Dim doorHingePosSave As Integer = doorHingePos

        ' A zero maximum hinge spacing is replaced by 600 and stored back into the active cabinet
        ' parameters, so later calls see 600 as well.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeMaxDist = 0.0 Then
            globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeMaxDist = 600.0
        End If

        ' The front's internal-drawer distance is saved and zeroed. It stays 0 when no hinge
        ' record matches and is otherwise rewritten from the chosen record. A right-hinged typeID
        ' 3 front gets its saved value back when checkVersionOK(202305) holds.
        Dim doorHingeMoveXHorizontal As Double = frontUsed.doorHingeDistInternalDrawer
        frontUsed.doorHingeDistInternalDrawer = 0.0

        Dim onlayKappSave = onlayKapp
        If onlayKapp = 5 And (doorHingePos = 7 Or doorHingePos = 8) Then onlayKapp = 7
        If onlayKapp = 7 And (doorHingePos = 91 Or doorHingePos = 9) Then
            If startPelraTo = True Or checkVersionOK(202619) Then
                If startPelraTo = True Or INI.Lesen("Design", "useFoldingHingeNew", iniTelteDex) = "1" Then
                    onlayKapp = 9
                End If
            End If
        End If

        ' Only hinges with this exact name; an empty list draws nothing.
        Dim hingeUsed = globalVars.cabCNCHingesList.Where(Function(x) x.hingeName = hingeUsedIn).ToList

        onlayKapp = onlayKappSave

        ' if half onlay and two hinges, use only special hinge
        ' if inlay Scharnierbecher

        If halfOverlap > 0 And onlayKapp = 1 And hingeUsed.Count > 1 Then
            ' delete general one hole hinges
            hingeUsed.RemoveAll(Function(b) b.hingeName = "")
            Dim hingeUsedSpecial = hingeUsed.Where(Function(c) c.hingeMinOverlap > 1).ToList
            If hingeUsedSpecial.Count > 0 Then
                hingeUsed = hingeUsedSpecial.OrderByDescending(Function(x) x.hingeMinOverlap).ToList
            Else
                Dim hingeUsedGeneral = hingeUsed.Where(Function(c) c.hingeMinOverlap <= 1).ToList
                If hingeUsedGeneral.Count = 0 Then
                    hingeUsed = hingeUsedGeneral
                End If
            End If
        ElseIf halfOverlap > 0 And (onlayKapp = 1 Or onlayKapp = 2) And hingeUsed.Count = 1 Then
            ' delete special hings for one hole hinges
            Dim hingeUsedGeneral = globalVars.cabCNCHingesList.Where(Function(c) c.hingeMinOverlap <= 1).ToList
            Dim hingeUsedSpecial = hingeUsedGeneral.Where(Function(c) Not c.hingeMinOverlap <= 1).ToList
            If hingeUsedSpecial.Count > 0 And (halfOverlap < hingeUsed.Item(0).hingeMinOverlap) Then
                hingeUsed = hingeUsedSpecial
            End If
        End If

        ' calculation qty of hinges
        Dim qtyHinges As Integer = Int((doorHeightCalc - hingeDistBottomC - hingeDistTopC) / globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeMaxDist)

        Dim doorWidth As Double = doorPosX2 - doorPosX1

        ' typeID 53 fronts count only half their width for the width rule.
        If frontUsed.typeID = 53 Then
            doorWidth = doorWidth / 2
        End If

        ' A door wider than cabHingeMaxWidth gets one extra hinge, unless that setting is 0 or the
        ' mounting case is 5.
        If doorWidth > globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeMaxWidth And globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeMaxWidth <> 0.0 And onlayKapp <> 5 Then
            qtyHinges = qtyHinges + 1
        End If

        If qtyHinges > -1 Then
            ' Even gap between consecutive hinges: the free span divided by the number of gaps.
            ' 1800 free with 3 inner hinges gives 450. With qtyHinges 0, the bottom and top hinges
            ' share a single gap of the whole span.
            Dim distMiddle = (doorHeightCalc - hingeDistBottomC - hingeDistTopC) / (qtyHinges + 1)

            ' calculate distance if door position z is lower than cab pos z
            ' equalDist is not required, because the Dist from Middle door to cab Pos Z would be a magical number
            Dim holeZfirstNew As Double = doorPosZ + hingeDistBottomC
            ' A door that starts more than 50 below area 0 places its first hinge relative to area
            ' 0's bottom, or to the last bottom part's posZ when area 0 has bottom parts, instead
            ' of the door bottom.
            If doorPosZ < globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posZprop - 50.0 Then
                holeZfirstNew = globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop + hingeDistBottomC
                holeZfirstNew = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posZprop + hingeDistBottomC
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idBottomprop.Count > 0 Then
                    holeZfirstNew = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Item(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idBottomprop.Last()).posZprop + hingeDistBottomC
                End If
            End If

            ' Outside startPelraTo and under the same row-of-holes conditions, the gap is rounded
            ' down to a multiple of 32 so every inner hinge keeps the same offset to the holes.
            ' For example 450 Mod 32 = 2 gives 448.
            If startPelraTo = False AndAlso (globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesType = 1 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesType = 2 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesType = 3) And
            globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesDist = 32.0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesDistFront < 40.0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesDistFront > 30.0 Then
                If cabAreaIn.cabAreaParameters.noHoles = False Then
                    If drawHolesInnerDrill = True Then
                        Dim distMiddleCalc As Double = (distMiddle Mod 32)
                        distMiddle -= distMiddleCalc
                    End If
                End If
            End If

            ' get hinge and values for bottom
            If hingeUsed.Count > 0 Then


                ' With checkVersionOK(202305), a right-hinged typeID 3 front keeps its saved left
                ' distance and takes only the right one from the hinge record. In every other case
                ' both come from hingeUsed(0).
                If checkVersionOK(202305) = True Then
                    If doorHingePos = 2 And frontUsed.typeID = 3 Then
                        frontUsed.doorHingeDistInternalDrawerRight = hingeUsed(0).hingeDistForInternalDrawer
                        frontUsed.doorHingeDistInternalDrawer = doorHingeMoveXHorizontal
                    Else
                        frontUsed.doorHingeDistInternalDrawer = hingeUsed(0).hingeDistForInternalDrawer
                        frontUsed.doorHingeDistInternalDrawerRight = hingeUsed(0).hingeDistForInternalDrawer
                    End If
                Else
                    frontUsed.doorHingeDistInternalDrawer = hingeUsed(0).hingeDistForInternalDrawer
                    frontUsed.doorHingeDistInternalDrawerRight = hingeUsed(0).hingeDistForInternalDrawer
                End If


                ' The door-wide inner-drilling flag is saved so each hinge starts from it. The
                ' type-2 divider rules below may switch it on for one hinge without affecting the
                ' next.
                Dim drawHolesInnerDrillHalf As Boolean = drawHolesInnerDrill

                ' Index 0 is the bottom hinge and qtyHinges + 1 the top hinge. Indices of 10 and
                ' above are skipped, so at most ten hinges are drawn.
                For i = 0 To qtyHinges + 1
                    If i < 10 Then
                        ' calculate distance for position to row of holes
                        Dim distHoleToHole As Double = 0.0

                        ' calculate for shelf right position

                        drawHolesInnerDrill = drawHolesInnerDrillHalf

                        ' For type 2 with dividers, inner drilling is switched on for middle
                        ' hinges under startPelraTo. It is also switched on for the bottom hinge
                        ' when the front's bottom overlap reaches further down than the row's
                        ' bottom distance.
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesType = 2 And cabAreaIn.cabAreaParameters.noHDivider > 0 And i > 0 And i < qtyHinges + 1 And startPelraTo = True Then
                            drawHolesInnerDrill = True
                        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesType = 2 And cabAreaIn.cabAreaParameters.noHDivider > 0 And i = 0 And
                       cabAreaIn.cabAreaParameters.overlapFrontBottom * -1 > globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesDistBottom Then
                            drawHolesInnerDrill = True
                        End If

                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesType = 2 And cabAreaIn.cabAreaParameters.noHDivider > 0 And drawHolesInnerDrill = True Then
                            ' The hinge is aligned to the area with holes that contains its Z.
                            ' Example: area at 100 and bottom distance 37 give a reference of 153.
                            ' A hinge at 300 gives (300 − 153) Mod 32 = 19, minus 32 = −13, and
                            ' subtracting that moves it to 313, which is 5 × 32 above the
                            ' reference, midway between two holes.
                            For Each item In globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Where(Function(r) Not r.cabAreaParameters.noHoles)
                                If item.posZprop < holeZfirstNew + distMiddle * i And item.posZprop + item.heightprop > holeZfirstNew + distMiddle * i Then
                                    distHoleToHole = (holeZfirstNew + distMiddle * i - (item.posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesDistBottom + 16.0)) Mod 32.0
                                    If distHoleToHole = 0.0 Then
                                    Else
                                        distHoleToHole = distHoleToHole - 32.0
                                    End If
                                End If
                            Next
                        End If

                        ' Per-hinge Z shift from the front, indexed by hinge number and read
                        ' through its string form with valFromString. The top hinge always takes
                        ' slot 9, whatever its index.
                        Dim hingeMoveZ As Double = valFromString(frontUsed.doorHingeDistMoveZ(i).ToString)
                        If i = qtyHinges + 1 Then
                            hingeMoveZ = valFromString(frontUsed.doorHingeDistMoveZ(9).ToString)
                        End If


                        ' Base position: first hinge Z plus i gaps, plus the front's shift, minus
                        ' the row-of-holes correction.
                        Dim posHold = hingeMoveZ + (holeZfirstNew + distMiddle * i) - distHoleToHole

                        ' increase holingPosZ if door should be at cabinet pos z (optica)
                        If hingeDistTopC <= globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesDistTop And i = qtyHinges + 1 And topFrontStep = 0.0 Then

                            posHold = cabAreaIn.posZprop + cabAreaIn.heightprop - hingeDistTopC
                            posHold = doorPosZ + doorHeightCalc - hingeDistTopC
                            posHold = doorPosZ + doorHeightCalc - globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeDistTop

                            If holeZfirstNew - hingeDistBottomC > doorPosZ Then
                                posHold = holeZfirstNew - hingeDistBottomC + (doorHeightCalc - cabAreaIn.cabAreaParameters.overlapFrontBottom) - globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeDistTop
                            End If

                            If cabAreaIn.posZprop + cabAreaIn.heightprop > (holeZfirstNew + doorHeightCalc + hingeMoveZ) And Not globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesType = 3 Then
                                posHold = holeZfirstNew + distMiddle * i - distHoleToHole
                            ElseIf doorPosZ + hingeDistBottomC < globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posZprop + 10.0 Then
                                posHold = holeZfirstNew + distMiddle * i - distHoleToHole
                            End If

                            ' A top hinge lying within 32 below the top hole moves to 16 below it,
                            ' and then the front's shift is added. Type 1 additionally adds the
                            ' remainder, modulo 32, between that position and the point 16 below
                            ' the top hole.
                            If posHold < holeZfirstRoH And posHold > holeZfirstRoH - 32.0 Then posHold = holeZfirstRoH - globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesDist / 2.0

                            posHold = posHold + hingeMoveZ


                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesType = 1 Then
                                Dim posZMod As Double = (holeZfirstRoH - globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesDist / 2.0 - posHold) Mod 32.0
                                posHold += posZMod
                            End If
                        ElseIf i = qtyHinges + 1 And topFrontStep > 0.0 Then
                            If holeZfirstNew - hingeDistBottomC > doorPosZ Then
                                posHold = ((holeZfirstNew - hingeDistBottomC) + (doorHeightCalc - cabAreaIn.cabAreaParameters.overlapFrontBottom) - globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeDistTop)
                            End If
                        End If

                        ' calculate width 
                        Dim sumThicknessDown = 32.0
                        Dim sumThickness As Double = 0.0
                        Dim sumThicknessUp As Double = 0.0

                        For Each item In hingeUsed(0).hingeHoles
                            ' Vertical extent of the hinge's hole pattern, from the lowest hole
                            ' below 0 minus its diameter to the highest hole above 0 plus its
                            ' diameter. Example: holes at -22.5 and 22.5, diameter 8, give 61.
                            ' With all holes at 0 it stays 32.
                            If item.holePosZ > 0.0 And item.holePosZ + item.holeDiameter > sumThicknessUp Then sumThicknessUp = item.holePosZ + item.holeDiameter
                            If item.holePosZ < 0.0 And item.holePosZ - item.holeDiameter < sumThickness Then sumThickness = item.holePosZ - item.holeDiameter
                        Next

                        ' When no hole lies off the zero line, the default pattern height of 32
                        ' stays.
                        If Not sumThickness = 0.0 Or Not sumThicknessUp = 0.0 Then
                            sumThicknessDown = sumThicknessUp - sumThickness
                        End If

                        ' calculate hinge position if hinge is in adding area
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabMoveZHingeAtHorizontal <> 0 And i < qtyHinges + 1 Then
                            For Each item In globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Where(Function(o) o.idCI = 0)
                                If item.posXprop = cabAreaIn.posXprop Then
                                    If Math.Abs(posHold - (item.posZprop + item.heightprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(3).partTypeThicknessGes / 2.0)) < sumThicknessDown Then
                                        posHold += globalVars.cabParameterList(globalVars.cabParameterActive).cabMoveZHingeAtHorizontal
                                        Exit For
                                    End If
                                End If
                            Next
                        End If

                        ' With startPelraTo and a known top hole, middle hinges shift by the
                        ' remainder onto the grid 16 below the top hole. The top hinge also shifts
                        ' when it is more than 1 off, but ends 32 lower, except for type 3. A top
                        ' hinge more than 16 below posOptica is then raised in 32 steps: 1900 with
                        ' posOptica 2000 becomes 1932, 1964, then 1996.
                        If startPelraTo = True And holeZfirstRoH > 0.0 Then
                            Dim posZMove = (holeZfirstRoH - globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesDist / 2.0 - posHold) Mod 32.0
                            If i = qtyHinges + 1 And Math.Abs(posZMove) > 1 And Not globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesType = 3 Then
                                posHold = posHold + posZMove - 32.0
                            ElseIf (i < qtyHinges + 1 And i > 0) Then
                                posHold = posHold + posZMove
                            End If

                            Dim posOptica = doorPosZ + doorHeightCalc - globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeDistTop
                            If i = qtyHinges + 1 And posHold < posOptica - 16.0 Then
                                Do Until posHold + 32 > posOptica
                                    posHold += 32
                                Loop
                            End If
                        Else
                            ' Otherwise these corrections run only for a door that starts below
                            ' bottomFrontPosZ. A top hinge more than 1 off the grid moves by the
                            ' remainder plus 32. A hinge just below the column start snaps 16
                            ' above it, and other non-bottom hinges shift by the remainder. The
                            ' top hinge is then raised toward posOptica, set below topFrontPosZ
                            ' when it lies above the top hole, or set to posOptica when no
                            ' alignment ran.
                            If doorPosZ < bottomFrontPosZ Then

                                Dim posZMove = (holeZfirstRoH - globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesDist / 2.0 - posHold) Mod 32.0
                                If Not holeZfirstRoH = -1.0 And i = qtyHinges + 1 And Math.Abs(posZMove) > 1 Then
                                    posHold = posHold + posZMove + 32.0
                                ElseIf holeZfirstTransfer < posHold + 32.0 And holeZfirstTransfer > posHold Then
                                    posHold = holeZfirstTransfer + globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesDist / 2.0
                                ElseIf Not holeZfirstRoH = -1.0 And i > 0 Then
                                    posHold += posZMove
                                End If

                                Dim posOptica = doorPosZ + doorHeightCalc - globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeDistTop
                                If i = qtyHinges + 1 And posHold < posOptica - 16.0 Then
                                    Do Until posHold + 32 > posOptica
                                        posHold += 32
                                    Loop
                                    posHold = posHold + hingeMoveZ
                                ElseIf i = qtyHinges + 1 And holeZfirstRoH < posHold And Not holeZfirstRoH = -1.0 Then
                                    posHold = topFrontPosZ - globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeDistTop + hingeMoveZ
                                ElseIf i = qtyHinges + 1 And posOptica < posHold And holeZfirstRoH = -1.0 And (posZLeftBottom = False Or holeZfirstTransfer = -1.0) And Not (hingeDistTopC <= globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesDistTop And i = qtyHinges + 1 And topFrontStep = 0.0) Then
                                    posHold = posOptica + hingeMoveZ
                                End If
                            End If
                        End If

                        ' check font framework
                        If INIFBInvido = "1" And visibleTBCollissionCube = True Then
                            If doorHingePosSave = 1 Then
                                drawVolumeForHW(hingeUsed.Item(0).hingeName, True, doorHingePosSave, doorPosX1, doorPosY, posHold)
                            Else
                                drawVolumeForHW(hingeUsed.Item(0).hingeName, True, doorHingePosSave, doorPosX2, doorPosY, posHold)
                            End If
                        End If

                        ' With the CNC HingeAlwaysInRoH option and checkVersionOK(202619), a hinge
                        ' lying between the column start and the top hole is pushed up onto the
                        ' grid 16 above the column start.
                        If posHold > holeZfirstTransfer And posHold < holeZfirstRoH _
                        AndAlso INI.Lesen("CNC", "HingeAlwaysInRoH", iniTelteDex) = "1" And checkVersionOK(202619) Then
                            distHoleToHole = 32.0 - (holeZfirstNew + distMiddle * i - (holeZfirstTransfer + 16.0)) Mod 32.0
                            posHold += distHoleToHole
                        End If
                        ' A per-hinge shift of exactly −1 suppresses that hinge when
                        ' checkVersionOK(202428) holds. Otherwise the hinge is drawn from the door
                        ' and area edges, depth, Z, hinge index and hinge count.
                        If Not (hingeMoveZ = -1.0 And checkVersionOK(202428)) Then
                            drawDoorHolesMiddle(cabAreaIn, hingeUsed.Item(0), doorPosX1, doorPosX2, cabAreaIn.posXprop, cabAreaIn.posXprop + cabAreaIn.widthprop, bottomHingePosX, posHold, doorHingePosSave, angleFront, i, holeTopTransfer, frontUsed, qtyHinges)
                        End If

                    End If
                Next i
            End If
        End If

    End Sub

End Module
