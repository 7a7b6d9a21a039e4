' Draws the left trim strip of the active cabinet in cabParameterList and, depending on its
' settings, a connection panel, a back trim and the joints between them. It first adjusts the
' bottom offset and extra length from the plinth and top trim settings, then draws the trim, then
' adds at most one of three joint variants as grooves or connectionAreas entries, and finally an
' optional back trim with its own panel and joint. Parts are created through drawPart, and the
' code finds the ones just made by saving the cabPartList count beforehand or by taking the last
' indices. This means the drawPart calls must keep their order. Each variant passes the most
' recently added connection area, by index, to rotateConnectionAreaToWall.
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry

Partial Module cabDrawingMiddle


#Region "Trims"

    ''' <summary>
    ''' Draws the left Trim
    ''' </summary>
    Private Sub drawLeftTrim(ByVal diffYPos As Double, ByVal useOffsetBottom As Double, ByVal addLength As Double, ByVal posYTrim As Double, ByVal widthTrim As Double)
        Dim x, y, z As Double
        Dim x1, x2 As Double

        ' A widthTrim of exactly 1 is replaced by the cabinet's configured left trim height. Every
        ' other value, including 0, is used as given.
        If widthTrim = 1 Then widthTrim = cabParameterList(cabParameterActive).cabTrimLeftHeight

        ' End type 5 draws only one strip, part type 45 thick and as tall as the cabinet, at the
        ' left end's depth minus the front offset and starting at Z 0. None of the offset, joint
        ' or back-trim logic below runs for it.
        If cabParameterList(cabParameterActive).cabEndLeftprop = 5 Then
            drawPart(cabParameterList(cabParameterActive).cabPosXprop + cabParameterList(cabParameterActive).cabEndLeftDepthprop - cabParameterList(cabParameterActive).cabTrimLeftOffsetFront - cabParameterList(cabParameterActive).partType(45).partTypeThickness, cabParameterList(cabParameterActive).cabPosYprop - cabParameterList(cabParameterActive).cabEndLeftLengthprop, 0, cabParameterList(cabParameterActive).partType(45).partTypeThickness, widthTrim, cabParameterList(cabParameterActive).cabParaHeightprop, 0, nameBlendeLinks, "XZ", 0, "f0", 0, 0, 0, 0, 0, 0)
        Else
            Dim additionalWidth As Double = 0

            ' The parameters are ByVal, so the changes below only shape this call's geometry. A
            ' flush trim discards the caller's posYTrim.
            If cabParameterList(cabParameterActive).cabTrimFlushToFront = True Then
                ' Puts the trim's back face at cabPosYprop - cabDepth. For example, posY 0, depth
                ' 560 and thickness 19 give posYTrim -579.
                posYTrim = -1 * cabDepth - cabParameterList(cabParameterActive).partType(45).partTypeThickness + cabParameterList(cabParameterActive).cabPosYprop
                ' The offset is raised only when the trim stands on the plinth and the offset does
                ' not exceed the plinth height. Bottom type 0 adds the bottom gap; any other type
                ' adds half the part type 2 thickness plus half the inside gap, so 19 and 3 add
                ' 11.
                If cabParameterList(cabParameterActive).cabTrimLeftOnPlinth = True And useOffsetBottom <= cabParameterList(cabParameterActive).cabPlinthHeight Then
                    If cabParameterList(cabParameterActive).cabTrimBottomType = 0 Then
                        useOffsetBottom += cabParameterList(cabParameterActive).cabGapBottomprop
                    Else
                        useOffsetBottom += cabParameterList(cabParameterActive).partType(2).partTypeThickness / 2 + cabParameterList(cabParameterActive).cabGapInsideprop / 2
                    End If
                End If
            Else
                If cabParameterList(cabParameterActive).cabTrimLeftOnPlinth = True And useOffsetBottom <= cabParameterList(cabParameterActive).cabPlinthHeight Then
                    useOffsetBottom = useOffsetBottom
                End If
                ' Plinth type 4 drops the incoming offset here; the plinth type 4 block further
                ' down then adds back the part type 48 thickness.
                If cabParameterList(cabParameterActive).cabPlinthType = 4 Then
                    useOffsetBottom = 0
                End If
            End If
            ' Shortens the trim at the top according to the top trim type. This branch covers
            ' every type except 0 and 3, and type 2 counts only when the trim stands on the
            ' plinth. For example, top height 50 with a flush front, part type 1 thickness 19 and
            ' inside gap 3 removes 61.
            If (cabParameterList(cabParameterActive).cabTrimTopType <> 0) And (cabParameterList(cabParameterActive).cabTrimTopType <> 3) And (cabParameterList(cabParameterActive).cabTrimLeftOnPlinth = True Or cabParameterList(cabParameterActive).cabTrimTopType <> 2) Then
                addLength -= cabParameterList(cabParameterActive).cabTrimTopHeight
                If cabParameterList(cabParameterActive).cabTrimFlushToFront = True Then
                    addLength = addLength - cabParameterList(cabParameterActive).partType(1).partTypeThickness / 2 - cabParameterList(cabParameterActive).cabGapInsideprop / 2
                End If
            ElseIf cabParameterList(cabParameterActive).cabTrimLeftOnPlinth = True And cabParameterList(cabParameterActive).cabTrimTopType = 3 Then
                ' Top type 3 removes the part type 16 thickness. A plinth trim always gets this;
                ' otherwise only a left top overlap of zero or more does.
                addLength -= cabParameterList(cabParameterActive).partType(16).partTypeThickness
            ElseIf cabParameterList(cabParameterActive).cabTrimTopType = 3 And cabParameterList(cabParameterActive).cabTrimPanelTopOverlapLeft >= 0 Then
                addLength -= cabParameterList(cabParameterActive).partType(16).partTypeThickness
            ElseIf cabParameterList(cabParameterActive).cabTrimFlushToFront = True And cabParameterList(cabParameterActive).cabTrimTopType = 0 Then
                ' With no top trim, a flush trim only keeps clear of the top by the top gap.
                addLength -= cabParameterList(cabParameterActive).cabGapTopprop
            End If
            ' The raise applies only when the left plinth offset is smaller than the trim width,
            ' and the plinth height is added only for a trim on the plinth.
            If cabParameterList(cabParameterActive).cabPlinthType = 4 And cabParameterList(cabParameterActive).cabPlinthOffsetLeft < widthTrim Then
                useOffsetBottom += cabParameterList(cabParameterActive).partType(48).partTypeThickness
                If cabParameterList(cabParameterActive).cabTrimLeftOnPlinth = True Then
                    useOffsetBottom += cabParameterList(cabParameterActive).cabPlinthHeight
                End If
            End If
            ' The parts added for the trim occupy indices lenBeforeTrim up to the new count minus
            ' one, so the later joints can address them.
            Dim lenBeforeTrim As Integer = cabParameterList(cabParameterActive).cabPartList.Count
            ' For example, height 720, offset 100 and addLength -61 give a trim 559 long.
            Dim trimLength As Double = cabParameterList(cabParameterActive).cabParaHeightprop - useOffsetBottom + addLength
            drawPart(cabParameterList(cabParameterActive).cabPosXprop, posYTrim, cabParameterList(cabParameterActive).cabPosZprop + useOffsetBottom, widthTrim + additionalWidth, cabParameterList(cabParameterActive).partType(45).partTypeThickness, trimLength, 0, nameBlendeLinks, "XZ", 0, "f00", 0, 0, 0, 0, 0, 0)
            ' The overlaps are added after drawing, so they leave the trim unchanged and only set
            ' the default connection panel length below.
            trimLength += cabParameterList(cabParameterActive).cabTrimLeftOverlapBottom + cabParameterList(cabParameterActive).cabTrimLeftOverlapTop

            Dim lenTrim As Integer = cabParameterList(cabParameterActive).cabPartList.Count - lenBeforeTrim
            Dim conRect As Boolean = False

            Dim startID As Integer = lenBeforeTrim
            Dim endID As Integer = lenBeforeTrim + lenTrim
            ' x to x1 spans one part type 45 thickness ending at the trim's inner edge,
            ' cabPosXprop + cabTrimLeftHeight. y is the trim's back face and z is the first trim
            ' part's Z; together they form the default joint rectangle.
            x = cabParameterList(cabParameterActive).cabPosXprop + cabParameterList(cabParameterActive).cabTrimLeftHeight - cabParameterList(cabParameterActive).partType(45).partTypeThickness
            y = posYTrim + cabParameterList(cabParameterActive).partType(45).partTypeThickness
            z = cabParameterList(cabParameterActive).cabPartList(startID).posZprop
            x1 = x + cabParameterList(cabParameterActive).partType(45).partTypeThickness
            ' x2 is the top of the trim without overlaps.
            x2 = z + cabParameterList(cabParameterActive).cabParaHeightprop - useOffsetBottom + addLength

            Dim rotVal As Integer = 0
            Dim rotTrim As Boolean = False
            Dim conAngle As Integer = 0

            ' Only Z angles of exactly 270 or 90 change the joint rotation. 270 gives rotVal 270
            ' and 90 keeps rotVal 0, and both set rotTrim; any other angle keeps the defaults.
            If cabParameterList(cabParameterActive).cabAngleZprop <> 0 Then
                If (cabParameterList(cabParameterActive).cabAngleZprop = 270) Then
                    rotVal = 270
                    rotTrim = True
                ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                    rotVal = 0
                    rotTrim = True
                End If
            End If

            ' x2Trim holds the top used by the back-trim joint at the end.
            Dim x2Trim As Double = x2
            ' By default the connection panel starts at the last drawn part's Z, which already holds
            ' the bottom offset, and is as long as the trim including overlaps.
            Dim zTrim As Double = cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabPartList.Count - 1).posZprop
            Dim lenZTrim As Double = trimLength
            ' The three variants are mutually exclusive. A positive panel width draws a panel at a
            ' right angle to the trim, and a negative width draws one in the trim's plane. Without
            ' a panel, a connection containing KEKU joins the trim to the first area's left side.
            If checkVersionOK(202147L) And cabParameterList(cabParameterActive).cabTrimConnectionPanelWidth > 0 _
                And cabParameterList(cabParameterActive).cabTrimConnectionPanel = True Then
                ' For a trim on the plinth, the panel takes the last part's own Z height instead
                ' of the trim length plus overlaps.
                If cabParameterList(cabParameterActive).cabTrimLeftOnPlinth = True Then
                    zTrim = cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabPartList.Count - 1).posZprop
                    lenZTrim = cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabPartList.Count - 1).lengthZprop
                End If
                ' A zero length from either source falls back to the trim height without overlaps,
                ' starting at the cabinet Z plus the bottom offset.
                If (lenZTrim = 0) Or (cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabPartList.Count - 1).lengthZprop = 0) Then
                    lenZTrim = cabParameterList(cabParameterActive).cabParaHeightprop - useOffsetBottom + addLength
                    zTrim = cabParameterList(cabParameterActive).cabPosZprop + useOffsetBottom
                End If
                ' The panel is drawn in the YZ plane just behind the trim at its inner edge. It is
                ' part type 45 thick and cabTrimConnectionPanelWidth deep, standing at a right
                ' angle to the trim.
                drawPart(cabParameterList(cabParameterActive).cabPosXprop + cabParameterList(cabParameterActive).cabTrimLeftHeight - cabParameterList(cabParameterActive).partType(45).partTypeThickness, posYTrim + cabParameterList(cabParameterActive).partType(45).partTypeThickness, zTrim,
                cabParameterList(cabParameterActive).partType(45).partTypeThickness,
                cabParameterList(cabParameterActive).cabTrimConnectionPanelWidth,
                lenZTrim, 0, nameBlendeLinks, "YZ", 0, "f0", 0, 0, 0, 0, 0, 0)
                conRect = True
                ' z is still the first trim part's Z here, so the back-trim joint ends where the
                ' panel ends.
                x2Trim = z + lenZTrim
                ' This index is used below to tell whether this block added any area.
                Dim conID0 As Integer = cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1

                ' Runs only when a part follows the trim parts and the first trim part's type is
                ' below 900. z and x2 then come from the Z span of that following part.
                If cabParameterList(cabParameterActive).cabPartList.Count > endID AndAlso cabParameterList(cabParameterActive).cabPartList(startID).partType < 900 Then
                    z = cabParameterList(cabParameterActive).cabPartList(endID).posZprop
                    x2 = cabParameterList(cabParameterActive).cabPartList(endID).posZprop + cabParameterList(cabParameterActive).cabPartList(endID).partLength
                    ' endID now points to the part right after the first trim part; with a single
                    ' trim part, that part is the panel.
                    endID = lenBeforeTrim + 1

                    ' On this path tongue and groove use fixed sizes: a 6 wide groove with 0.2
                    ' clearance, 9 deep, and an 8 deep rebate. The groove goes on part
                    ' lenBeforeTrim and the rebate on part startID.
                    If globalVars.startPelraTo = True And cabParameterList(cabParameterActive).cabConnectionTrim = "Nut/Feder" Then

                        Dim GRWidth As Double = 6
                        Dim GRAdd As Double = 0.2
                        Dim GRDepth As Double = 9
                        Dim GRDepth1 As Double = 8

                        ' Moves startID off the trim, so the rebate is cut in the next part rather
                        ' than in the trim.
                        If startID = lenBeforeTrim Then startID = lenBeforeTrim + 1

                        ' At 270 degrees the groove runs along Y at the far X end of that part,
                        ' from y - 0.1 to y + 6.1, which makes it 6.2 wide.
                        If cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                            x = cabParameterList(cabParameterActive).cabPartList(endID).posXprop + cabParameterList(cabParameterActive).cabPartList(endID).lengthXprop
                            y = cabParameterList(cabParameterActive).cabPartList(endID).posYprop

                            Dim y1 As Double = cabParameterList(cabParameterActive).cabPartList(endID).posYprop + cabParameterList(cabParameterActive).cabPartList(endID).lengthYprop
                            changeVarsUI.cabParameterList_cabPartList_partGrooves_Add(cabParameterActive, lenBeforeTrim, New cabParts.Groove(x, y - GRAdd / 2, z, x, y + GRWidth + GRAdd / 2, x2, GRDepth, GRWidth + GRAdd, x2 - z, "groove", New vec3DTC(1, 0, 0)))
                            ' The rebate starts one groove depth back in X and covers y + 6 to y1,
                            ' so its width is y1 - y - 6.
                            changeVarsUI.cabParameterList_cabPartList_partGrooves_Add(cabParameterActive, startID, New cabParts.Groove(x - GRDepth, y + GRWidth, z, x, y1, x2, y1 - y - GRWidth, GRDepth1, x2 - z, "rebate", New vec3DTC(0, 0, -1)))

                        ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                            ' At 90 degrees the groove sits at the far Y end, from y1 - 6.1 to y1
                            ' + 0.1.
                            x = cabParameterList(cabParameterActive).cabPartList(endID).posXprop
                            y = cabParameterList(cabParameterActive).cabPartList(endID).posYprop

                            Dim y1 As Double = cabParameterList(cabParameterActive).cabPartList(endID).posYprop + cabParameterList(cabParameterActive).cabPartList(endID).lengthYprop
                            changeVarsUI.cabParameterList_cabPartList_partGrooves_Add(cabParameterActive, lenBeforeTrim, New cabParts.Groove(x, y1 - GRWidth - GRAdd / 2, z, x, y1 + GRAdd / 2, x2, GRDepth, GRWidth + GRAdd, x2 - z, "groove", New vec3DTC(0, -1, 0)))
                            changeVarsUI.cabParameterList_cabPartList_partGrooves_Add(cabParameterActive, startID, New cabParts.Groove(x, y, z, x, y1 - GRWidth, x2, y1 - y - GRWidth, GRDepth1, x2 - z, "rebate", New vec3DTC(0, 0, 1)))
                        Else
                            ' Unrotated, the groove runs along X from x, and the rebate fills x +
                            ' 6 to x1. For example, thickness 19 leaves a rebate 13 wide.
                            changeVarsUI.cabParameterList_cabPartList_partGrooves_Add(cabParameterActive, lenBeforeTrim, New cabParts.Groove(x - GRAdd / 2, y, z, x + GRWidth + GRAdd / 2, y, x2, GRDepth, GRWidth + GRAdd, x2 - z, "groove", New vec3DTC(0, -1, 0)))
                            changeVarsUI.cabParameterList_cabPartList_partGrooves_Add(cabParameterActive, startID, New cabParts.Groove(x + GRWidth, y, z, x1, y, x2, x1 - x - GRWidth, GRDepth1, x2 - z, "rebate", New vec3DTC(0, 1, 0)))
                        End If

                    ElseIf cabParameterList(cabParameterActive).cabConnectionTrim = "Nut/Feder" Then
                        ' Here the sizes come from the INI Design section, and only the unrotated
                        ' layout is produced, whatever the Z angle.
                        Dim GRWidth As Double = Val(INI.Lesen("Design", "NutFederGRWidth", iniTelteDex))
                        Dim GRWidthAdd As Double = Val(INI.Lesen("Design", "NutFederGRWidthAdd", iniTelteDex))

                        Dim GRDepth As Double = Val(INI.Lesen("Design", "NutFederGRDepth", iniTelteDex))
                        Dim GRDepth1 As Double = Val(INI.Lesen("Design", "NutFederGRDepth1", iniTelteDex))
                        If startID = lenBeforeTrim Then startID = lenBeforeTrim + 1

                        ' GRWidthAdd is split evenly on both sides of the band from x to x +
                        ' GRWidth.
                        changeVarsUI.cabParameterList_cabPartList_partGrooves_Add(cabParameterActive, lenBeforeTrim, New cabParts.Groove(x - GRWidthAdd / 2, y, z, x + GRWidth + GRWidthAdd / 2, y, x2, GRDepth, GRWidth + GRWidthAdd, x2 - z, "groove", New vec3DTC(0, -1, 0)))
                        changeVarsUI.cabParameterList_cabPartList_partGrooves_Add(cabParameterActive, startID, New cabParts.Groove(x + GRWidth, y, z, x1, y, x2, x1 - x - GRWidth, GRDepth1, x2 - z, "rebate", New vec3DTC(0, 1, 0)))
                    Else

                        ' One connection area records the rectangle and both parts with their type
                        ' thickness and Y rotation. It also stores the rotation values, a length
                        ' of x2 - z and a width of x1 - x.
                        changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(x, y, z, x1, y, x2, endID, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(endID).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(endID).rotateYprop, startID, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(startID).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(startID).rotateYprop, rotVal, 0, rotTrim, "XZ", x2 - z, x1 - x, 0, conAngle))
                    End If

                    ' When the trim produced two or more parts, a second joint links the first
                    ' trim part to part lenBeforeTrim + lenTrim + 1. That index is clamped to the
                    ' last index in the list.
                    If lenTrim >= 2 Then
                        startID = lenBeforeTrim
                        endID = lenBeforeTrim + lenTrim + 1
                        If cabParameterList(cabParameterActive).cabPartList.Count <= endID Then
                            endID = cabParameterList(cabParameterActive).cabPartList.Count - 1
                        End If
                        z = cabParameterList(cabParameterActive).cabPartList(endID).posZprop
                        x2 = cabParameterList(cabParameterActive).cabPartList(endID).posZprop + cabParameterList(cabParameterActive).cabPartList(endID).partLength

                        ' At 270 degrees x comes from the room depth plus the end part's Y
                        ' position, and the width from its partLength.
                        If cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                            x = cabDimensions.roomDepth1 + cabParameterList(cabParameterActive).cabPartList(endID).posYprop
                            x1 = x + cabParameterList(cabParameterActive).cabPartList(endID).partLength
                        End If

                        changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(x, y, z, x1, y, x2, endID, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(endID).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(endID).rotateYprop, startID, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(startID).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(startID).rotateYprop, rotVal, 0, rotTrim, "XZ", x2 - z, x1 - x, 0, conAngle))
                    End If
                    ' Only the last added area is turned to the wall, even when two were added,
                    ' and none is turned if nothing was added.
                    If cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1 > conID0 Then
                        rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)
                    End If
                End If
            ElseIf checkVersionOK(202428L) And cabParameterList(cabParameterActive).cabTrimConnectionPanelWidth < 0 _
                And cabParameterList(cabParameterActive).cabTrimConnectionPanel = True Then
                ' The panel lies in the trim's own XZ plane and ends at the trim's inner edge. For
                ' example, trim height 60 and width -20 give a panel from cabPosXprop + 40 to +
                ' 60.
                drawPart(cabParameterList(cabParameterActive).cabPosXprop + cabParameterList(cabParameterActive).cabTrimLeftHeight + cabParameterList(cabParameterActive).cabTrimConnectionPanelWidth, posYTrim + cabParameterList(cabParameterActive).partType(45).partTypeThickness, cabParameterList(cabParameterActive).cabPosZprop + useOffsetBottom,
               -1 * cabParameterList(cabParameterActive).cabTrimConnectionPanelWidth,
               cabParameterList(cabParameterActive).partType(45).partTypeThickness,
               cabParameterList(cabParameterActive).cabParaHeightprop - useOffsetBottom + addLength, 0, nameBlendeLinks, "XZ", 0, "f0", 0, 0, 0, 0, 0, 0)
                conRect = True
                ' The rectangle is rebuilt as after the trim, but z comes from the cabinet Z plus
                ' the bottom offset instead of from a part.
                x = cabParameterList(cabParameterActive).cabPosXprop + cabParameterList(cabParameterActive).cabTrimLeftHeight - cabParameterList(cabParameterActive).partType(45).partTypeThickness
                y = posYTrim + cabParameterList(cabParameterActive).partType(45).partTypeThickness
                z = cabParameterList(cabParameterActive).cabPosZprop + useOffsetBottom
                x1 = x + cabParameterList(cabParameterActive).partType(45).partTypeThickness
                x2 = z + cabParameterList(cabParameterActive).cabParaHeightprop - useOffsetBottom + addLength
                ' These are the two most recently added parts, the trim and this panel when each
                ' drawPart call adds one part.
                startID = cabParameterList(cabParameterActive).cabPartList.Count - 2
                endID = cabParameterList(cabParameterActive).cabPartList.Count - 1
                rotVal = 0
                ' This variant overrides the earlier rotation: rotTrim is false, and rotVal is 270
                ' only at 270 degrees.
                If cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                    rotVal = 270
                End If
                rotTrim = False
                conAngle = 0
                changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(x, y, z, x1, y, x2, endID, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(endID).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(endID).rotateYprop, startID, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(startID).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(startID).rotateYprop, rotVal, 0, rotTrim, "XZ", x2 - z, x1 - x, 0, conAngle))

                rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)

            ElseIf cabParameterList(cabParameterActive).cabTrimConnection IsNot Nothing AndAlso (checkVersionOK(202511L) And cabParameterList(cabParameterActive).cabTrimConnectionPanel = False And cabParameterList(cabParameterActive).cabTrimConnection.ToUpper.Contains("KEKU")) Then
                ' The joint spans the part type 5 thickness from the cabinet X. When the first
                ' area lists a left part, that part's X is used instead.
                x = cabParameterList(cabParameterActive).cabPosXprop
                y = posYTrim + cabParameterList(cabParameterActive).partType(45).partTypeThickness
                z = cabParameterList(cabParameterActive).cabPosZprop + useOffsetBottom
                x1 = x + cabParameterList(cabParameterActive).partType(5).partTypeThickness
                x2 = z + cabParameterList(cabParameterActive).cabParaHeightprop - useOffsetBottom + addLength
                ' startID falls back to part 0 when no left part is listed. endID is the last
                ' part, the trim just drawn.
                startID = 0
                endID = cabParameterList(cabParameterActive).cabPartList.Count - 1
                If cabParameterList(cabParameterActive).cabAreaList(0).idLeftprop.Count > 0 Then
                    startID = cabParameterList(cabParameterActive).cabAreaList(0).idLeftprop(0)
                    x = cabParameterList(cabParameterActive).cabPartList(startID).posXprop
                    x1 = x + cabParameterList(cabParameterActive).partType(5).partTypeThickness
                End If
                rotVal = 0
                rotTrim = False
                conAngle = 0
                ' Rotated cabinets map the side's Y extent onto the joint's X. At 90 degrees the
                ' span is negated, so posY 100 and lengthY 19 give x -119 and x1 -100.
                If cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                    rotVal = 270
                    x = cabDimensions.roomDepth1 + cabParameterList(cabParameterActive).cabPartList(startID).posYprop
                    x1 = x + cabParameterList(cabParameterActive).partType(5).partTypeThickness
                ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                    rotVal = 270
                    rotTrim = True
                    x = -1 * (cabParameterList(cabParameterActive).cabPartList(startID).posYprop + cabParameterList(cabParameterActive).cabPartList(startID).lengthYprop)
                    x1 = -1 * cabParameterList(cabParameterActive).cabPartList(startID).posYprop
                End If
                ' Unlike the other variants, the side part is passed first and the trim second.
                changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(x, y, z, x1, y, x2, startID, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(startID).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(startID).rotateYprop, endID, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(endID).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(endID).rotateYprop, rotVal, 0, rotTrim, "XZ", x2 - z, x1 - x, 0, conAngle))

                rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)
            End If
            ' The back trim is always cabTrimLeftHeight wide, whatever width was passed. It sits
            ' at cabPosYprop minus diffYPos, the front offset and the part type 45 thickness, with
            ' the front trim's bottom and length.
            If cabParameterList(cabParameterActive).cabTrimLeftPanelBack = True Then
                widthTrim = cabParameterList(cabParameterActive).cabTrimLeftHeight
                drawPart(cabParameterList(cabParameterActive).cabPosXprop, cabParameterList(cabParameterActive).cabPosYprop - diffYPos - cabParameterList(cabParameterActive).cabTrimLeftOffsetFront - cabParameterList(cabParameterActive).partType(45).partTypeThickness, cabParameterList(cabParameterActive).cabPosZprop + useOffsetBottom,
                    widthTrim,
                    cabParameterList(cabParameterActive).partType(45).partTypeThickness,
                    cabParameterList(cabParameterActive).cabParaHeightprop - useOffsetBottom + addLength, 0, nameBlendeLinks, "XZ", 0, "f00", 0, 0, 0, 0, 0, 0)

                ' conRect is set only by the two panel variants, so the back trim gets a panel and
                ' joint only when the front trim got one.
                If conRect = True Then
                    ' The back panel starts one panel width before the back trim's Y, so it ends
                    ' at the back trim, and y becomes that shared Y.
                    posYTrim = cabParameterList(cabParameterActive).cabPosYprop - diffYPos - cabParameterList(cabParameterActive).cabTrimLeftOffsetFront _
                        - cabParameterList(cabParameterActive).partType(45).partTypeThickness - cabParameterList(cabParameterActive).cabTrimConnectionPanelWidth

                    y = posYTrim + cabParameterList(cabParameterActive).cabTrimConnectionPanelWidth
                    ' Reuses zTrim and lenZTrim, so the back panel matches the front panel's
                    ' height.
                    drawPart(cabParameterList(cabParameterActive).cabPosXprop + cabParameterList(cabParameterActive).cabTrimLeftHeight - cabParameterList(cabParameterActive).partType(45).partTypeThickness, posYTrim, zTrim,
                                 cabParameterList(cabParameterActive).partType(45).partTypeThickness,
                                 cabParameterList(cabParameterActive).cabTrimConnectionPanelWidth,
                                 lenZTrim, 0, nameBlendeLinks, "YZ", 0, "f0", 0, 0, 0, 0, 0, 0)
                    ' Pairs the last two parts, the back trim and its panel when each drawPart
                    ' adds one part.
                    startID = cabParameterList(cabParameterActive).cabPartList.Count - 2
                    endID = cabParameterList(cabParameterActive).cabPartList.Count - 1

                    ' rotVal is forced to 270 here, while x, x1, z and rotTrim carry over from the
                    ' variant chosen above.
                    rotVal = 270
                    changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(x, y, z, x1, y, x2Trim, endID, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(endID).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(endID).rotateYprop, startID, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(startID).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(startID).rotateYprop, rotVal, 0, rotTrim, "XZ", lenZTrim, x1 - x, 0, conAngle))

                    rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)
                End If
            End If
        End If
    End Sub

#End Region
End Module
