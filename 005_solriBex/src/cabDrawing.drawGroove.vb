' Works out one groove or rebate that the first part of a connection area cuts into the second
' part, and stores it on that second part through
' changeVarsUI.cabParameterList_cabPartList_partGrooves_Add. All geometry is read from the active
' cabinet in globalVars: the part list, the part types and the area list. The first stage picks a
' cut direction vector and a groove length from the second part's orientation and from where its
' faces sit relative to the area's start point. The second stage picks an effective Z angle from
' the first part's sub-area. It then computes a depth coordinate and a colour for that angle (0,
' 270 or 90) and adds a single Groove. Nothing is stored when the sub-procedure exits early or
' when the length does not come out positive.
Option Strict Off
Option Explicit On
Imports System.Windows.Forms
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Graphics
Imports devDept.Geometry

Partial Module cabDrawing
    ''' <summary>
    ''' Builds and stores the groove for the connection area ca on its second part, with its first
    ''' part as the cutting part; the result exists only as the Groove added at the end.
    ''' </summary>
    Public Sub drawGroove(ByVal connectorName As String, ByVal ca As connectionAreas)

        ' The part type index of each part selects the thickness entry in the active cabinet's
        ' partType table.
        Dim recPP11 As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID1).partType
        Dim recPP12 As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID2).partType
        Dim groovePartThickness1 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).partType(recPP11).partTypeThickness
        Dim groovePartThickness2 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).partType(recPP12).partTypeThickness
        ' When the cabinet's Z angle is 90 or 270, a part stored as XZ is routed into the YZ
        ' branches below instead of the XZ ones.
        Dim partOrientation As String = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID2).partOrientation
        If partOrientation = "XZ" And (globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90) Then
            partOrientation = "YZ"
        End If
        ' Local copies of the area's start and end points, so the steps below can shift them
        ' without changing ca itself.
        Dim ccPSX As Double = ca.connectionAreaPSX
        Dim ccPSY As Double = ca.connectionAreaPSY
        Dim ccPSZ As Double = ca.connectionAreaPSZ
        Dim ccPEX As Double = ca.connectionAreaPEX
        Dim ccPEY As Double = ca.connectionAreaPEY
        Dim ccPEZ As Double = ca.connectionAreaPEZ
        ' If none of the orientation branches matches, this stays Nothing and grooveLength keeps
        ' its default of 0, so the grooveLength > 0 test later stores nothing.
        Dim grooveRB3D As vec3DTC
        Dim grooveRBdepth As Double
        Dim grooveLength As Double
        Dim grooveColor As String
        Dim angleZ As Integer
        ' For a second part tilted around Y with the nameRW part as the first part, the X span is
        ' projected onto the tilted board. The start is the first part's X offset from the board's
        ' first bottom polygon vertex divided by cos(rotateY), measured from that vertex; for
        ' example an offset of 100 at 60 degrees becomes 200. The end is the start plus lengthX /
        ' cos.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID2).rotateYprop <> 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID1).partName = cabConstants.nameRW Then
            Dim ccTempx As Double
            ccTempx = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID1).posXprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID2).partPolygonBottom(0).x
            ccPSX = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID2).partPolygonBottom(0).x + ccTempx / Math.Cos(cabMath.calcDegToRad(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID2).rotateYprop))
            ccPEX = ccPSX + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID1).lengthXprop / Math.Cos(cabMath.calcDegToRad(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID2).rotateYprop))

            ' With startPelraTo set, only the start X moves by 13; the end X computed above is
            ' left as it is.
            If globalVars.startPelraTo = True Then
                ccPSX += 13
            End If
        End If

        ' A flat part whose bottom lies exactly at the start Z. The direction (-sin, 0, cos) of
        ' rotateY is the tilted board's normal and gives (0, 0, 1) at 0 degrees. The length is the
        ' X span over cos, so a span of 300 at 30 degrees gives about 346.4.
        If partOrientation = "XY" And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID2).posZprop = ccPSZ Then
            grooveRB3D = New vec3DTC(-Math.Sin(cabMath.calcDegToRad(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID2).rotateYprop)), 0, Math.Cos(cabMath.calcDegToRad(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID2).rotateYprop)))
            grooveLength = (ccPEX - ccPSX) / Math.Cos(cabMath.calcDegToRad(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID2).rotateYprop))

            '-------------------------------------------4 Punkte der Nut definieren-------------------------------
            If Math.Round(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID2).rotateYprop, 2) < 0 Then
                ' For angles below or above zero once rounded to two decimals, the end Z rises by
                ' span times |tan|: tan is negative in this branch and is subtracted, and positive
                ' in the next branch and is added. A span of 100 at plus or minus 30 degrees lifts
                ' the end by about 57.7. Near-zero angles leave ccPEZ as it is.
                ccPEZ = ccPSZ - (ccPEX - ccPSX) * Math.Tan(cabMath.calcDegToRad(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID2).rotateYprop))

            ElseIf Math.Round(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID2).rotateYprop, 2) > 0 Then
                ccPEZ = ccPSZ + (ccPEX - ccPSX) * Math.Tan(cabMath.calcDegToRad(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID2).rotateYprop))
            End If

            ' No groove when the part's far Y edge (posY + lengthY) lies at or before the start Y.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID2).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID2).lengthYprop <= ccPSY Then
                Exit Sub
            End If

        ElseIf partOrientation = "XY" And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID2).rotateYprop < 0 Then
            ' A tilted flat part whose bottom is not at the start Z. The length stays as the plain
            ' X span, and the end point is rotated into the tilt instead.
            grooveRB3D = New vec3DTC(-Math.Sin(cabMath.calcDegToRad(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID2).rotateYprop)), 0, Math.Cos(cabMath.calcDegToRad(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID2).rotateYprop)))
            grooveLength = ccPEX - ccPSX

            ' This must run before ccPEX is overwritten, because both lines use the original span.
            ' For a span of 200 at -30 degrees, the end Z drops by 100 and the end X becomes start
            ' + 173.2.
            ccPEZ = ccPSZ + (ccPEX - ccPSX) * Math.Sin(cabMath.calcDegToRad(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID2).rotateYprop))
            ccPEX = ccPSX + (ccPEX - ccPSX) * Math.Cos(cabMath.calcDegToRad(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID2).rotateYprop))

        ElseIf partOrientation = "XY" And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID2).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID2).lengthZprop = ccPSZ Then
            ' The start lies on the top face (posZ + lengthZ) of an untilted flat part, so the cut
            ' points straight down and its length is the X span.
            grooveRB3D = New vec3DTC(0, 0, -1, "")
            grooveLength = ccPEX - ccPSX

            ' As in the bottom-face case, an area starting at or beyond the part's far Y edge
            ' produces no groove.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID2).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID2).lengthYprop <= ccPSY Then
                Exit Sub
            End If
        ElseIf partOrientation = "YZ" And Math.Abs(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID2).posYprop - ccPSY) < 0.01 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
            ' Vertical YZ parts: the cut points +Y when the start Y matches the part's front face
            ' and -Y when it matches the back face (posY + lengthY). The match uses a 0.01
            ' tolerance, except in the 90-degree front-face case, which needs exact equality. The
            ' length is the Z span in each case.
            grooveRB3D = New vec3DTC(0, 1, 0, "")

            grooveLength = (ccPEZ - ccPSZ)

        ElseIf partOrientation = "YZ" And Math.Abs(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID2).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID2).lengthYprop - ccPSY) < 0.01 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then

            grooveRB3D = New vec3DTC(0, -1, 0, "")

            grooveLength = (ccPEZ - ccPSZ)

        ElseIf partOrientation = "YZ" And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID2).posYprop = ccPSY And globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
            grooveRB3D = New vec3DTC(0, 1, 0, "")

            grooveLength = (ccPEZ - ccPSZ)

        ElseIf partOrientation = "YZ" And Math.Abs(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID2).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID2).lengthYprop - ccPSY) < 0.01 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then

            grooveRB3D = New vec3DTC(0, -1, 0, "")

            grooveLength = (ccPEZ - ccPSZ)
        ElseIf partOrientation = "YZ" And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID2).posXprop = ccPSX Then
            ' Without a matching Y face, the part's X faces decide instead, by exact equality: +X
            ' at posX and -X at posX + lengthX.
            grooveRB3D = New vec3DTC(1, 0, 0, "")

            grooveLength = (ccPEZ - ccPSZ)

        ElseIf partOrientation = "YZ" And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID2).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID2).lengthXprop = ccPSX Then
            grooveRB3D = New vec3DTC(-1, 0, 0, "")

            grooveLength = (ccPEZ - ccPSZ)

        ElseIf partOrientation = "XZ" And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID2).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID2).lengthYprop = ccPSY Then
            ' XZ parts whose Y faces meet the start Y exactly: -Y at the back face and +Y at the
            ' front face, with the Z span as length.
            grooveRB3D = New vec3DTC(0, -1, 0, "")

            grooveLength = (ccPEZ - ccPSZ)

        ElseIf partOrientation = "XZ" And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID2).posYprop = ccPSY Then
            grooveRB3D = New vec3DTC(0, 1, 0, "")

            grooveLength = (ccPEZ - ccPSZ)

        ElseIf partOrientation = "XZ" And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID2).partName = cabConstants.nameRail And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID2).posZprop < ccPSZ And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID2).posYprop < ccPSY And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID2).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID2).lengthYprop > ccPSY Then  '---> Rail bottom Groove Line
            ' An XZ nameRail part that starts below the start Z and whose Y range strictly
            ' contains the start Y is cut from the top downward along the X span.
            grooveRB3D = New vec3DTC(0, 0, -1, "")

            grooveLength = (ccPEX - ccPSX)


        End If
        ' Defaults before the angle-specific steps: the depth coordinate is the end Y and the
        ' colour is groove.
        grooveRBdepth = ccPEY
        grooveColor = "groove"
        angleZ = globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop

        ' The first part's parent area overrides the cabinet angle: sub-area 1 forces 270 and
        ' sub-area 2 forces 90. Any other value keeps cabAngleZprop.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID1).idParentAreaprop).idSubAreaprop = 1 Then
            angleZ = 270
        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID1).idParentAreaprop).idSubAreaprop = 2 Then
            angleZ = 90
        End If

        ' Zero or negative lengths, including the no-branch case, store nothing.
        If grooveLength > 0 Then
            '------------------------NUT Last 0----------------------------------
            If angleZ = 0 Then
                ' At angle 0 the depth is a Y coordinate, and the stored width is its distance
                ' from the start Y.
                grooveRBdepth = ccPEY
                ' For the nameRW part with cabDetailBack 2, the cut becomes a rebate reaching to
                ' the cabinet's Y position.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID1).partName = cabConstants.nameRW And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 2 Then
                    grooveRBdepth = 0 + globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop
                    grooveColor = "rebate"
                    ' When the second part ends at or before the start Y, the depth collapses onto
                    ' the start Y, giving a width of 0.
                    If (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID2).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID2).lengthYprop <= ccPSY) Then
                        grooveRBdepth = ccPSY

                    End If
                    ' The deep-rebate check applies only while cabBackRebateDist is at least the
                    ' thickness of part type 9.
                    If Not globalVars.cabParameterList(globalVars.cabParameterActive).cabBackRebateDist - globalVars.cabParameterList(globalVars.cabParameterActive).partType(9).partTypeThickness < 0 Then
                        ' Past cabBackRebateDist + 2 (12 for a distance of 10), the depth becomes
                        ' the end Y plus the first part's thickness. The colour returns to groove
                        ' only if the second part also reaches beyond that same limit.
                        If grooveRBdepth - ccPSY > globalVars.cabParameterList(globalVars.cabParameterActive).cabBackRebateDist + 2 Then
                            grooveRBdepth = ccPEY + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID1).partThickness
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID2).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID2).lengthYprop > ccPSY + globalVars.cabParameterList(globalVars.cabParameterActive).cabBackRebateDist + 2 Then
                                grooveColor = "groove"
                            End If

                        End If
                    End If
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID1).partName = cabConstants.nameRW And (globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 1 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 5) Then
                    ' For back details 1 and 5, a positive cabBackMaxGrooveWidth caps the width.
                    ' The capped depth is always placed on the +Y side of the start: with a
                    ' maximum of 8, a start Y of 500 and a depth of 519, the depth becomes 508.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabBackMaxGrooveWidth > 0 Then
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabBackMaxGrooveWidth < Math.Abs(grooveRBdepth - ccPSY) Then
                            grooveRBdepth = ccPSY + globalVars.cabParameterList(globalVars.cabParameterActive).cabBackMaxGrooveWidth
                        End If
                    End If
                End If

                ' With cabDetailBack 4, the groove is stored only when the nameRW part meets the
                ' nameMittelSeite part and the back part's right end (posX + lengthX) passes the
                ' middle side's posX. Every other back detail stores it.
                Dim checkGroove As Boolean = False
                If Not globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 4 Then
                    checkGroove = True
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID1).partName = cabConstants.nameRW And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID2).partName = cabConstants.nameMittelSeite And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID1).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID1).lengthXprop > globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID2).posXprop Then
                    checkGroove = True
                End If
                If checkGroove = True Then
                    ' The groove runs from the start point to (end X, depth, end Z), with width
                    ' |depth - start Y|.
                    changeVarsUI.cabParameterList_cabPartList_partGrooves_Add(globalVars.cabParameterActive, ca.connectionAreaPartID2, New cabParts.Groove(ccPSX, ccPSY, ccPSZ, ccPEX, grooveRBdepth, ccPEZ, ca.connectionAreaDepth, Math.Abs(grooveRBdepth - ccPSY), grooveLength, grooveColor, grooveRB3D))
                End If
            End If


            '------------------------NUT Last 270----------------------------------
            If angleZ = 270 Then
                ' At angle 270 the depth is an X coordinate, starting from the start X.
                grooveRBdepth = ccPSX
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID1).partName = cabConstants.nameRW And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 2 Then
                    ' The rebate depth comes from the cabinet's Y position text. When a cabinet is
                    ' snapped on the right (first index not negative), that cabinet's Y position
                    ' is subtracted; otherwise the left neighbour's is used, and with neither the
                    ' value is unchanged.
                    grooveRBdepth = cabMath.valFromString(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYText)
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapRight(0) >= 0 Then
                        grooveRBdepth = grooveRBdepth - globalVars.cabParameterList(globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapRight(0)).cabPosYprop
                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapLeft(0) >= 0 Then
                        grooveRBdepth = grooveRBdepth - globalVars.cabParameterList(globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapLeft(0)).cabPosYprop
                    End If
                    grooveColor = "rebate"
                    ' If the second part starts no more than 2 to the left of the start X, or
                    ' anywhere to its right, the rebate depth is that part's posX.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID2).posXprop >= ccPSX - 2 Then
                        grooveRBdepth = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID2).posXprop
                    End If
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID1).partName = cabConstants.nameRW And (globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 1 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 5) Then
                    ' Here the width cap is measured back from the end X, so the capped depth lies
                    ' at end X minus the maximum.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabBackMaxGrooveWidth > 0 Then
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabBackMaxGrooveWidth < Math.Abs(grooveRBdepth - ccPEX) Then
                            grooveRBdepth = ccPEX - globalVars.cabParameterList(globalVars.cabParameterActive).cabBackMaxGrooveWidth
                        End If
                    End If
                End If

                ' The width at 270 is the distance between the depth and the end X.
                Dim sideGrooveWidth As Double = Math.Abs(grooveRBdepth - ccPEX)
                ' For flat parts the length is re-measured along Y, replacing any value from the
                ' orientation branches.
                If partOrientation = "XY" Then
                    grooveLength = ccPEY - ccPSY
                End If
                ' The depth replaces the start X, so the stored box spans from the depth to the
                ' end point.
                changeVarsUI.cabParameterList_cabPartList_partGrooves_Add(globalVars.cabParameterActive, ca.connectionAreaPartID2, New cabParts.Groove(grooveRBdepth, ccPSY, ccPSZ, ccPEX, ccPEY, ccPEZ, ca.connectionAreaDepth, sideGrooveWidth, grooveLength, grooveColor, grooveRB3D))
            ElseIf angleZ = 90 Then
                ' At angle 90 the depth starts from the end X and is measured against the start X.
                grooveRBdepth = ccPEX
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID1).partName = cabConstants.nameRW And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 2 Then
                    ' The rebate depth is the room width minus the cabinet's Y position.
                    grooveRBdepth = cabDimensions.roomWidth - globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop
                    grooveColor = "rebate"
                    ' A second part that ends at or before the start X collapses the depth onto
                    ' the start X (width 0). A depth past the end X is pulled back to the part's
                    ' right edge (posX + lengthX).
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID2).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID2).lengthXprop <= ccPSX Then
                        grooveRBdepth = ccPSX
                    ElseIf grooveRBdepth > ccPEX Then
                        grooveRBdepth = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID2).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID2).lengthXprop
                    End If

                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID1).partName = cabConstants.nameRW And (globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 1 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 5) Then
                    ' The cap here is measured forward from the start X.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabBackMaxGrooveWidth > 0 Then
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabBackMaxGrooveWidth < Math.Abs(grooveRBdepth - ccPSX) Then
                            grooveRBdepth = ccPSX + globalVars.cabParameterList(globalVars.cabParameterActive).cabBackMaxGrooveWidth
                        End If
                    End If
                End If
                If partOrientation = "XY" Then
                    grooveLength = ccPEY - ccPSY
                End If
                ' Regardless of back detail, a depth more than cabBackRebateDist + 2 beyond the
                ' start X turns into a groove as wide as the first part's thickness. With a
                ' distance of 10, a start X of 0 and a depth of 20, the check 20 > 12 holds, and a
                ' thickness of 8 gives a depth of 8.
                If grooveRBdepth - ccPSX > globalVars.cabParameterList(globalVars.cabParameterActive).cabBackRebateDist + 2 Then
                    grooveColor = "groove"
                    grooveRBdepth = ccPSX + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID1).partThickness
                End If
                ' The depth replaces the end X, so the stored box spans from the start X to the
                ' depth.
                changeVarsUI.cabParameterList_cabPartList_partGrooves_Add(globalVars.cabParameterActive, ca.connectionAreaPartID2, New cabParts.Groove(ccPSX, ccPSY, ccPSZ, grooveRBdepth, ccPEY, ccPEZ, ca.connectionAreaDepth, Math.Abs(grooveRBdepth - ccPSX), grooveLength, grooveColor, grooveRB3D))
            End If
        End If
    End Sub 'drawGroove

End Module
