' Adds measurement dimensions for one cabinet to the Eyeshot model Model1 and records where each
' one landed. The cabinet at cabParameterListID supplies the position, end pieces and areas.
' Overall width, height and depth come from the globalVars cab values, and the net-size texts come
' from the active cabinet. After each drawLinearDim or drawLinearDimRotAndTrans call,
' Model1.Entities.Count() - 1 is stored in a dim field of the cabinet record, so each stored index
' is right only if that call leaves its dimension as the last entity. Room dimensions are recorded
' on entry 0, and a left-snap link that fails its checks is cleared in the cabinet data itself.
Imports devDept.Eyeshot
Imports devDept.Geometry
Imports System.Math

Partial Public Class TelteDex2017
    Inherits DevComponents.DotNetBar.Metro.MetroForm
    ''' <summary>
    ''' cabParameterListID indexes globalVars.cabParameterList and must point at an existing entry.
    ''' Entry 0 is special in two ways: it also holds the room dimension indices, and processing it
    ''' forces both the room dimensions and the absolute, room-based position dimensions to be
    ''' drawn.
    ''' </summary>
    Public Sub drawDimensionsOfCabinet(cabParameterListID As Integer)

        ' All dimensions are skipped for real OBJ export and for 3D export without textures. They
        ' are also skipped for plain OBJ export unless CheckBoxItem62 is ticked. In those modes
        ' the method adds no entity, changes no recorded index and leaves the snap links
        ' untouched.
        If Not (globalVars.exportOBJreal Or globalVars.export3DwithoutTextures Or (globalVars.exportOBJ And Not CheckBoxItem62.Checked)) Then

            Dim cabDepth = globalVars.cabDepth

            Dim posx = globalVars.cabParameterList(cabParameterListID).cabPosXprop
            ' posY stays 0, so the cabinet's Y placement enters only through cabPosYprop and the
            ' area posYprop values. The calls below that add posY are therefore unaffected by it.
            Dim posY = 0.0
            Dim posZ = globalVars.cabParameterList(cabParameterListID).cabPosZprop
            ' The negative shifts set the third point of a dimension away from its line. The
            ' overall width gets its third point at posZ - 350, and the per-area widths in the
            ' second area pass get theirs at Z -200.
            Dim cabDimTopShift As Integer = -350
            Dim cabDimSideShift As Integer = -200
            ' Gates every cabinet dimension below. It turns False when globalVars.drawingDepth is
            ' 0 or negative, and then only the room block above can add entities.
            Dim drawingDepthOK As Boolean = True
            ' Room dimensions are drawn when dimRoomDrawn is still False or when entry 0 is
            ' processed. A 3D room must also be drawn, room dimensions must be visible and
            ' CheckBoxItem60 must be unticked. Their indices always go into entry 0, whichever
            ' cabinet triggered the drawing.
            If (globalVars.dimRoomDrawn = False Or cabParameterListID = 0) And globalVars.drawRoom3D > 0 And globalVars.visibleDimRoom And CheckBoxItem60.Checked = False Then
                'room width
                drawLinearDim(Plane.XY, 0, 0, 0, cabDimensions.roomWidth, 0, 0, cabDimensions.roomWidth / 2, 500, 0, textHeight, False, "dimRoomWidth")
                ' The width line runs along X from the origin to roomWidth at Y 0, with its third
                ' point 500 into +Y at mid-width. Example: roomWidth 4000 gives a 0 to 4000 line
                ' and a third point at (2000, 500). The index is read at once, before anything
                ' else is added.
                globalVars.cabParameterList(0).dimRoomWidth = Model1.Entities.Count() - 1
                'drawRoomDepth
                drawLinearDim(Plane.YX, 0, 0, 0, 0, -cabDimensions.roomDepth1, 0, 500, -cabDimensions.roomDepth1 / 2, 0, textHeight, False, "dimRoomDepth1")
                ' The first depth line stands on X 0 and runs from Y 0 to -roomDepth1. Its third
                ' point is 500 into +X at half that depth.
                globalVars.cabParameterList(0).dimRoomDepth1 = Model1.Entities.Count() - 1

                ' The second depth uses roomDepth2 on the opposite side at X roomWidth, with its
                ' third point 500 back toward the room. The two room depths can differ, so each
                ' side is measured separately.
                drawLinearDim(Plane.YX, cabDimensions.roomWidth, 0, 0, cabDimensions.roomWidth, -cabDimensions.roomDepth2, 0, cabDimensions.roomWidth - 500, -cabDimensions.roomDepth2 / 2, 0, textHeight, False, "dimRoomDepth2")
                globalVars.cabParameterList(0).dimRoomDepth2 = Model1.Entities.Count() - 1

                'drawRoomHeight
                drawLinearDim(Plane.ZX, 0, 0, 0, 0, 0, cabDimensions.roomHeight, 500, 0, cabDimensions.roomHeight / 2, textHeight, False, "dimRoomHeight")
                ' The height is built in the ZX plane at X 0 with its third point at X 500. It is
                ' then rotated by PI about the Z axis through the origin. That maps (500, 0) to
                ' (-500, 0), while the line itself, lying on X 0 and Y 0, stays where it was.
                Model1.Entities(Model1.Entities.Count() - 1).Rotate(PI, Vector3D.AxisZ, New Point3D(0, 0, 0))
                ' Rotate changes the existing entity and adds none, so the last index is still the
                ' height dimension.
                globalVars.cabParameterList(0).dimRoomHeight = Model1.Entities.Count() - 1

                ' Setting the flag makes later calls for other cabinets skip the room block until
                ' entry 0 is processed again.
                globalVars.dimRoomDrawn = True
            Else

                ' With room dimensions switched off by CheckBoxItem60, entry 0's four room indices
                ' are set to 0. Zero serves as the empty value here, unlike the -1 used for the
                ' end dimensions further down.
                If CheckBoxItem60.Checked Then
                    globalVars.cabParameterList(0).dimRoomWidth = 0
                    globalVars.cabParameterList(0).dimRoomDepth1 = 0
                    globalVars.cabParameterList(0).dimRoomDepth2 = 0
                    globalVars.cabParameterList(0).dimRoomHeight = 0

                Else
                    ' Without a 3D room the same four indices are zeroed. When an earlier call
                    ' already drew the room and this is not entry 0, neither branch applies, and
                    ' entry 0 keeps its existing indices.
                    If globalVars.drawRoom3D = 0 Then
                        globalVars.cabParameterList(0).dimRoomWidth = 0
                        globalVars.cabParameterList(0).dimRoomDepth1 = 0
                        globalVars.cabParameterList(0).dimRoomDepth2 = 0
                        globalVars.cabParameterList(0).dimRoomHeight = 0
                    End If
                End If

            End If
            If globalVars.drawingDepth <= 0 Then drawingDepthOK = False

            'CabWidth
            If drawingDepthOK Then
                ' The Display/showWidthNet setting read from the TelteDex INI file decides whether
                ' the overall width carries a net-size text. The depth dimension is drawn the same
                ' way in both branches.
                If INI.Lesen("Display", "showWidthNet", globalVars.iniTelteDex) = "1" Then
                    ' The net width is rebuilt from the active cabinet (cabParameterActive), not
                    ' from cabParameterListID. It is the first area's width plus the thicknesses
                    ' of part types 6 and 5. Example: an area width of 560 with two thicknesses of
                    ' 18 gives 596.
                    Dim widthprop = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).widthprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(6).partTypeThickness + globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness
                    Dim widthNetText As String = ""
                    ' A text appears only when the stated width and the rebuilt one differ by more
                    ' than 0.1, and it is written as stated/rebuilt. Example: cabParaWidthprop 600
                    ' against 596 gives "600/596". Against 600.05 the text stays empty.
                    If Abs(widthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabParaWidthprop) > 0.1 Then
                        widthNetText = globalVars.cabParameterList(globalVars.cabParameterActive).cabParaWidthprop.ToString + "/" + widthprop.ToString
                    End If

                    ' The depth runs from cabPosYprop to cabPosYprop minus globalVars.cabDepth at
                    ' the top height posZ + cabHeight, with its third point 200 to the right. The
                    ' call also passes an angle of 90, the Y axis, a pivot at (posx, 0, top) and
                    ' an offset of (20, 0, 0).
                    drawLinearDimRotAndTrans(Plane.YX, posx + 0, globalVars.cabParameterList(cabParameterListID).cabPosYprop, posZ + globalVars.cabHeight, posx + 0, globalVars.cabParameterList(cabParameterListID).cabPosYprop - globalVars.cabDepth, posZ + globalVars.cabHeight, posx + 200, globalVars.cabParameterList(cabParameterListID).cabPosYprop - globalVars.cabDepth / 2, posZ + globalVars.cabHeight, textHeight, 1, "dimCabDepth", 90, New Vector3D(0, 1, 0), New Point3D(posx, 0, posZ + globalVars.cabHeight), New Vector3D(20, 0, 0), "", False)
                    ' Recorded right after the depth call. The width call that follows becomes the
                    ' newest entity, and the assignment shared by both branches records it as
                    ' dimCabWidth.
                    globalVars.cabParameterList(cabParameterListID).dimCabdepth = Model1.Entities.Count() - 1

                    ' The width lies in the XZ plane at the first area's posYprop minus 50. It
                    ' spans posx to posx + globalVars.cabWidth at the cabinet base, and its third
                    ' point drops to posZ - 350. widthNetText is empty unless the net check above
                    ' found a difference.
                    drawLinearDim(Plane.XZ, posx + 0, posY + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop - 50, posZ + 0, posx + globalVars.cabWidth, posY + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop - 50, posZ + 0, posx + globalVars.cabWidth / 2, posY + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop - 50, posZ + cabDimTopShift, textHeight, 1, "dimCabWidth", widthNetText, False)
                Else
                    ' Without the net-size option, the same depth and width dimensions are drawn,
                    ' and the width gets an empty text.
                    drawLinearDimRotAndTrans(Plane.YX, posx + 0, globalVars.cabParameterList(cabParameterListID).cabPosYprop, posZ + globalVars.cabHeight, posx + 0, globalVars.cabParameterList(cabParameterListID).cabPosYprop - globalVars.cabDepth, posZ + globalVars.cabHeight, posx + 200, globalVars.cabParameterList(cabParameterListID).cabPosYprop - globalVars.cabDepth / 2, posZ + globalVars.cabHeight, textHeight, 1, "dimCabDepth", 90, New Vector3D(0, 1, 0), New Point3D(posx, 0, posZ + globalVars.cabHeight), New Vector3D(20, 0, 0), "", False)
                    globalVars.cabParameterList(cabParameterListID).dimCabdepth = Model1.Entities.Count() - 1
                    drawLinearDim(Plane.XZ, posx + 0, posY + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop - 50, posZ + 0, posx + globalVars.cabWidth, posY + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop - 50, posZ + 0, posx + globalVars.cabWidth / 2, posY + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop - 50, posZ + cabDimTopShift, textHeight, 1, "dimCabWidth", "", False)

                End If
                ' In both branches the width dimension is the last call, so this index points at
                ' it.
                globalVars.cabParameterList(cabParameterListID).dimCabWidth = Model1.Entities.Count() - 1

                'CABheight
                Dim heightprop = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).heightprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(1).partTypeThickness + globalVars.cabParameterList(globalVars.cabParameterActive).partType(2).partTypeThickness

                ' HeightNetText stays empty unless the same showWidthNet switch used for the width
                ' is "1" and the heights differ. The rebuilt height is the active cabinet's
                ' first-area height plus the thicknesses of part types 1 and 2.
                Dim HeightNetText As String = ""
                If INI.Lesen("Display", "showWidthNet", globalVars.iniTelteDex) = "1" Then

                    ' Example: cabParaHeightprop 720 against a rebuilt 700 + 10 + 10 = 720 gives
                    ' no text. A rebuilt 716 gives "720/716".
                    If Abs(heightprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabParaHeightprop) > 0.1 Then
                        HeightNetText = globalVars.cabParameterList(globalVars.cabParameterActive).cabParaHeightprop.ToString + "/" + heightprop.ToString
                    End If

                    ' drawDXFRight chooses between two placements of the same vertical dimension.
                    ' One uses angle 0 with an X offset of posx + globalVars.cabDepth, the other
                    ' angle 180 with an X offset of posx. The line is built at X 0 with its third
                    ' point at X 200, so its final X comes only from that offset.
                    If drawDXFRight Then
                        ' Y is posY minus the first area's posYprop plus 50, the opposite sign of
                        ' the width dimension's offset. The line spans posZ to posZ +
                        ' globalVars.cabHeight.
                        drawLinearDimRotAndTrans(Plane.ZX, 0, posY - globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop + 50, posZ + 0, 0, posY - globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop + 50, posZ + globalVars.cabHeight, 200, posY - globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop + 50, posZ + globalVars.cabHeight / 2, textHeight, 1, "dimCabHeight", 0, New Vector3D(0, 0, 1), New Point3D(0, 0, 0), New Vector3D(posx + globalVars.cabDepth, 0, 0), HeightNetText, False)
                    Else
                        drawLinearDimRotAndTrans(Plane.ZX, 0, posY - globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop + 50, posZ + 0, 0, posY - globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop + 50, posZ + globalVars.cabHeight, 200, posY - globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop + 50, posZ + globalVars.cabHeight / 2, textHeight, 1, "dimCabHeight", 180, New Vector3D(0, 0, 1), New Point3D(0, 0, 0), New Vector3D(posx, 0, 0), HeightNetText, False)
                    End If

                Else
                    ' The same two placements, without a net-height text.
                    If drawDXFRight Then
                        drawLinearDimRotAndTrans(Plane.ZX, 0, posY - globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop + 50, posZ + 0, 0, posY - globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop + 50, posZ + globalVars.cabHeight, 200, posY - globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop + 50, posZ + globalVars.cabHeight / 2, textHeight, 1, "dimCabHeight", 0, New Vector3D(0, 0, 1), New Point3D(0, 0, 0), New Vector3D(posx + globalVars.cabDepth, 0, 0), "", False)
                    Else
                        drawLinearDimRotAndTrans(Plane.ZX, 0, posY - globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop + 50, posZ + 0, 0, posY - globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop + 50, posZ + globalVars.cabHeight, 200, posY - globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop + 50, posZ + globalVars.cabHeight / 2, textHeight, 1, "dimCabHeight", 180, New Vector3D(0, 0, 1), New Point3D(0, 0, 0), New Vector3D(posx, 0, 0), "", False)
                    End If

                End If


                ' Whichever of the four height calls ran was the last one, so this index is the
                ' height dimension.
                globalVars.cabParameterList(cabParameterListID).dimCabHeight = Model1.Entities.Count() - 1

                ' Checks the left-snap link before the position dimensions use it. Any change here
                ' is written into the cabinet record and outlasts this call.
                If globalVars.cabParameterList(cabParameterListID).cabIDAttachedToSnapLeft(0) >= 0 Then
                    ' A neighbor index above globalVars.maxCab is cleared to -1.
                    If globalVars.cabParameterList(cabParameterListID).cabIDAttachedToSnapLeft(0) > globalVars.maxCab Then
                        globalVars.cabParameterList(cabParameterListID).cabIDAttachedToSnapLeft(0) = -1
                    Else
                        ' The link is also cleared when the cabinet is snapped on both sides and
                        ' the left neighbor stands on a different cabWall, unless an exception
                        ' holds. One exception is a left neighbor whose right end type is 5 while
                        ' the second left-snap value exceeds 4. The other is a right neighbor
                        ' whose left end type is 5 while the second right-snap value exceeds 4.
                        ' AndAlso stops before any neighbor is indexed when the right snap is
                        ' negative.
                        If globalVars.cabParameterList(cabParameterListID).cabIDAttachedToSnapRight(0) >= 0 AndAlso globalVars.cabParameterList(globalVars.cabParameterList(cabParameterListID).cabIDAttachedToSnapLeft(0)).cabWall <> globalVars.cabParameterList(cabParameterListID).cabWall AndAlso Not (globalVars.cabParameterList(globalVars.cabParameterList(cabParameterListID).cabIDAttachedToSnapLeft(0)).cabEndRightprop = 5 And globalVars.cabParameterList(cabParameterListID).cabIDAttachedToSnapLeft(1) > 4) AndAlso Not (globalVars.cabParameterList(globalVars.cabParameterList(cabParameterListID).cabIDAttachedToSnapRight(0)).cabEndLeftprop = 5 And globalVars.cabParameterList(cabParameterListID).cabIDAttachedToSnapRight(1) > 4) Then
                            ' Clearing the link here sends this cabinet to the absolute position
                            ' dimensions below.
                            globalVars.cabParameterList(cabParameterListID).cabIDAttachedToSnapLeft(0) = -1
                        End If
                    End If
                End If


                'cabpos X and cabPosY
                If (globalVars.cabParameterList(cabParameterListID).cabIDAttachedToSnapLeft(0) = -1 Or cabParameterListID = 0 Or globalVars.cabParameterList.Count - 1 < globalVars.cabParameterList(cabParameterListID).cabIDAttachedToSnapLeft(0)) Then

                    ' Absolute position dimensions, measured from the room, are used when there is
                    ' no left neighbor, for entry 0, or when the neighbor index lies past the end
                    ' of the list. The layout depends on cabAngleZprop. Only 0, 270 and 90 are
                    ' handled; any other angle draws no position dimensions and leaves their
                    ' indices unchanged.
                    If globalVars.cabParameterList(cabParameterListID).cabAngleZprop = 0 Then
                        ' Angle 0: X runs from the room origin to posx at the cabinet's Y, with
                        ' the third point at posx / 2. Example: posx 1200 gives a 0 to 1200 line
                        ' with its third point at 600.
                        drawLinearDim(Plane.XY, 0, globalVars.cabParameterList(cabParameterListID).cabPosYprop, posZ, posx, globalVars.cabParameterList(cabParameterListID).cabPosYprop, posZ, posx / 2, globalVars.cabParameterList(cabParameterListID).cabPosYprop, 0, textHeight, False, "dimCabPosX")
                        globalVars.cabParameterList(cabParameterListID).dimCabPosX = Model1.Entities.Count() - 1

                        ' Y runs from 0 to cabPosYprop at X posx, with the third point halfway.
                        drawLinearDim(Plane.YX, posx, 0, posZ, posx, globalVars.cabParameterList(cabParameterListID).cabPosYprop, posZ, posx, globalVars.cabParameterList(cabParameterListID).cabPosYprop / 2, 0, textHeight, False, "dimCabPosY")
                        globalVars.cabParameterList(cabParameterListID).dimCabPosY = Model1.Entities.Count() - 1


                        ' Z runs from 0 up to posZ and shows posZ.ToString as its text. It is
                        ' built at the cabinet's X and Y and given angle 180, a pivot at the
                        ' origin and an offset of (posx, cabPosYprop, 0).
                        drawLinearDimRotAndTrans(Plane.ZX, posx, globalVars.cabParameterList(cabParameterListID).cabPosYprop, 0, posx, globalVars.cabParameterList(cabParameterListID).cabPosYprop, posZ, posx, globalVars.cabParameterList(cabParameterListID).cabPosYprop, posZ / 2, textHeight, 1, "dimCabPosZ", 180, New Vector3D(0, 0, 1), New Point3D(0, 0, 0), New Vector3D(posx, globalVars.cabParameterList(cabParameterListID).cabPosYprop, 0), posZ.ToString, False)
                        ' When INIDrawPosZOFF is "1", the Z dimension is still drawn. It is
                        ' neither shifted by (posx, cabPosYprop, 0) nor recorded, so dimCabPosZ
                        ' keeps its previous value.
                        If globalVars.INIDrawPosZOFF <> "1" Then
                            Model1.Entities(Model1.Entities.Count() - 1).Translate(posx, globalVars.cabParameterList(cabParameterListID).cabPosYprop, 0)
                            globalVars.cabParameterList(cabParameterListID).dimCabPosZ = Model1.Entities.Count() - 1
                        End If

                    ElseIf globalVars.cabParameterList(cabParameterListID).cabAngleZprop = 270 Then

                        ' Angle 270: posx is measured along Y starting at -roomDepth1, and
                        ' cabPosYprop, negated, becomes the X coordinate. Example: roomDepth1 3000
                        ' and posx 800 give a line from Y -3000 to Y -2200.
                        drawLinearDim(Plane.YX, -1 * globalVars.cabParameterList(cabParameterListID).cabPosYprop, -cabDimensions.roomDepth1, posZ, -1 * globalVars.cabParameterList(cabParameterListID).cabPosYprop, -cabDimensions.roomDepth1 + posx, posZ, -1 * globalVars.cabParameterList(cabParameterListID).cabPosYprop, -cabDimensions.roomDepth1 + posx / 2, 0, textHeight, False, "dimCabPosX")
                        globalVars.cabParameterList(cabParameterListID).dimCabPosX = Model1.Entities.Count() - 1

                        ' Y runs along X from 0 to -cabPosYprop at Y -roomDepth1 + posx, with the
                        ' third point halfway.
                        drawLinearDim(Plane.XY, 0, -cabDimensions.roomDepth1 + posx, posZ, -1 * globalVars.cabParameterList(cabParameterListID).cabPosYprop, -cabDimensions.roomDepth1 + posx, posZ, -1 * globalVars.cabParameterList(cabParameterListID).cabPosYprop / 2, -cabDimensions.roomDepth1 + posx, 0, textHeight, False, "dimCabPosY")
                        globalVars.cabParameterList(cabParameterListID).dimCabPosY = Model1.Entities.Count() - 1
                        ' The Z dimension is built at that same corner point. Unless
                        ' INIDrawPosZOFF is "1", it is shifted by (-cabPosYprop, posx, 0) and
                        ' recorded.
                        drawLinearDimRotAndTrans(Plane.ZX, -1 * globalVars.cabParameterList(cabParameterListID).cabPosYprop, -cabDimensions.roomDepth1 + posx, 0, -1 * globalVars.cabParameterList(cabParameterListID).cabPosYprop, -cabDimensions.roomDepth1 + posx, posZ, -1 * globalVars.cabParameterList(cabParameterListID).cabPosYprop, -cabDimensions.roomDepth1 + posx, posZ / 2, textHeight, 1, "dimCabPosZ", 180, New Vector3D(0, 0, 1), New Point3D(0, 0, 0), New Vector3D(-1 * globalVars.cabParameterList(cabParameterListID).cabPosYprop, -cabDimensions.roomDepth1 + posx, 0), posZ.ToString, False)
                        If globalVars.INIDrawPosZOFF <> "1" Then
                            Model1.Entities(Model1.Entities.Count() - 1).Translate(-1 * globalVars.cabParameterList(cabParameterListID).cabPosYprop, posx, 0)
                            globalVars.cabParameterList(cabParameterListID).dimCabPosZ = Model1.Entities.Count() - 1
                        End If

                    ElseIf globalVars.cabParameterList(cabParameterListID).cabAngleZprop = 90 Then
                        ' Angle 90: x2 is roomWidth + cabPosYprop, so the cabinet's Y value is
                        ' measured in from X roomWidth. The names do not follow the axes: z2 and
                        ' y3 are passed as Y coordinates in the calls below.
                        Dim x2 = cabDimensions.roomWidth + globalVars.cabParameterList(cabParameterListID).cabPosYprop
                        Dim y2 = cabDimensions.roomWidth + globalVars.cabParameterList(cabParameterListID).cabPosYprop
                        Dim z2 = 0.0
                        Dim y3 = -posx
                        ' X position: the line runs from Y 0 to Y -posx at X x2, with the third
                        ' point at -posx / 2.
                        drawLinearDim(Plane.YX, x2, z2, posZ, x2, y3, posZ, x2, y3 / 2, 0, textHeight, False, "dimCabPosX")
                        globalVars.cabParameterList(cabParameterListID).dimCabPosX = Model1.Entities.Count() - 1

                        ' Y position: y2 now holds roomWidth, and the line runs along X from x2 to
                        ' roomWidth at Y -posx. Example: roomWidth 4000 and cabPosYprop -600 give
                        ' x2 3400, a 3400 to 4000 line and a third point at 3700.
                        x2 = cabDimensions.roomWidth + globalVars.cabParameterList(cabParameterListID).cabPosYprop
                        y2 = cabDimensions.roomWidth
                        z2 = -posx
                        y3 = -posx
                        drawLinearDim(Plane.XY, x2, z2, posZ, y2, y3, posZ, x2 + (y2 - x2) / 2, z2, 0, textHeight, False, "dimCabPosY")
                        globalVars.cabParameterList(cabParameterListID).dimCabPosY = Model1.Entities.Count() - 1
                        ' The Z dimension is built at (x2, -posx). Unless INIDrawPosZOFF is "1",
                        ' it is shifted by (x2 - roomWidth, -posx, 0), which equals (cabPosYprop,
                        ' -posx, 0).
                        drawLinearDimRotAndTrans(Plane.ZX, x2, z2, 0, x2, z2, posZ, x2, z2, posZ / 2, textHeight, 1, "dimCabPosZ", 180, New Vector3D(0, 0, 1), New Point3D(0, 0, 0), New Vector3D(x2, z2, 0), posZ.ToString, False)
                        If globalVars.INIDrawPosZOFF <> "1" Then
                            Model1.Entities(Model1.Entities.Count() - 1).Translate(x2 - cabDimensions.roomWidth, z2, 0)
                            globalVars.cabParameterList(cabParameterListID).dimCabPosZ = Model1.Entities.Count() - 1
                        End If


                    End If

                ElseIf globalVars.cabParameterList(cabParameterListID).cabIDAttachedToSnapLeft(0) >= 0 Then
                    ' Snapped case: the position is measured from the left neighbor, so the
                    ' dimensions show gaps rather than room coordinates. posX1 is the neighbor's X
                    ' plus its cabParaWidthprop. A snap value below -1 matches neither branch and
                    ' draws nothing.
                    Dim cabID = globalVars.cabParameterList(cabParameterListID).cabIDAttachedToSnapLeft(0)
                    Dim posX1 = globalVars.cabParameterList(cabID).cabPosXprop + globalVars.cabParameterList(cabID).cabParaWidthprop
                    Dim posY1 = globalVars.cabParameterList(cabID).cabPosYprop
                    Dim posZ1 = globalVars.cabParameterList(cabID).cabPosZprop
                    Dim cabParaHeight1 = globalVars.cabParameterList(cabID).cabParaHeightprop

                    ' Example: a neighbor at X 0 with width 600 and this cabinet at posx 620 give
                    ' a 600 to 620 line showing 20, with the third point at 610.
                    drawLinearDim(Plane.XY, posX1, globalVars.cabParameterList(cabParameterListID).cabPosYprop, posZ, posx, globalVars.cabParameterList(cabParameterListID).cabPosYprop, posZ, posX1 + (posx - posX1) / 2, globalVars.cabParameterList(cabParameterListID).cabPosYprop, 0, textHeight, True, "dimCabPosX")
                    globalVars.cabParameterList(cabParameterListID).dimCabPosX = Model1.Entities.Count() - 1

                    ' Y runs from the neighbor's cabPosYprop to this cabinet's at X posx. Equal
                    ' values give a zero-length line.
                    drawLinearDim(Plane.YX, posx, posY1, posZ, posx, globalVars.cabParameterList(cabParameterListID).cabPosYprop, posZ, posx, posY1 + (globalVars.cabParameterList(cabParameterListID).cabPosYprop - posY1) / 2, 0, textHeight, True, "dimCabPosY")
                    globalVars.cabParameterList(cabParameterListID).dimCabPosY = Model1.Entities.Count() - 1

                    ' Z is a plain drawLinearDim from 0 to posZ at the cabinet's X and Y. Unlike
                    ' the absolute branches, this one does not consult INIDrawPosZOFF and always
                    ' records the index.
                    drawLinearDim(Plane.YX, posx, globalVars.cabParameterList(cabParameterListID).cabPosYprop, 0, posx, globalVars.cabParameterList(cabParameterListID).cabPosYprop, posZ, posx, globalVars.cabParameterList(cabParameterListID).cabPosYprop, posZ / 2, textHeight, True, "dimCabPosZ")
                    globalVars.cabParameterList(cabParameterListID).dimCabPosZ = Model1.Entities.Count() - 1

                End If


                ' A left end of type 1 or 3 with a positive cabEndLeftAngleDistDepthprop gets two
                ' front angle dimensions. The depth runs in Y from the first area's posYprop by
                ' that distance at X posx, with its third point 200 to the right. The width runs
                ' along X from posx by cabEndLeftAngleDistWidthprop, with its third point 200
                ' lower in Y.
                If (globalVars.cabParameterList(cabParameterListID).cabEndLeftprop = 3 Or globalVars.cabParameterList(cabParameterListID).cabEndLeftprop = 1) And globalVars.cabParameterList(cabParameterListID).cabEndLeftAngleDistDepthprop > 0 And globalVars.cabParameterList(cabParameterListID).cabEndLeftAngleDistDepthprop > 0 Then
                    drawLinearDim(Plane.YX, posx + 0, posY + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop, posZ + 0, posx + 0, posY + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop + globalVars.cabParameterList(cabParameterListID).cabEndLeftAngleDistDepthprop, posZ + 0, posx + 200, posY + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop + globalVars.cabParameterList(cabParameterListID).cabEndLeftAngleDistDepthprop / 2, posZ + 0, textHeight, True, "dimEndLeftAngleDistDepth")
                    globalVars.cabParameterList(cabParameterListID).dimEndLeftAngleDistDepth = Model1.Entities.Count() - 1

                    drawLinearDim(Plane.XY, posx + 0, posY + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop, posZ + 0, posx + globalVars.cabParameterList(cabParameterListID).cabEndLeftAngleDistWidthprop, posY + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop, posZ + 0, posx + globalVars.cabParameterList(cabParameterListID).cabEndLeftAngleDistWidthprop / 2, posY + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop - 200, posZ + 0, textHeight, True, "dimEndLeftAngleDistWidth")
                    globalVars.cabParameterList(cabParameterListID).dimEndLeftAngleDistWidth = Model1.Entities.Count() - 1
                Else
                    ' -1 marks both left front angle dimensions as absent; it is not a valid
                    ' entity index.
                    globalVars.cabParameterList(cabParameterListID).dimEndLeftAngleDistDepth = -1
                    globalVars.cabParameterList(cabParameterListID).dimEndLeftAngleDistWidth = -1
                End If

                'BACK
                If globalVars.cabParameterList(cabParameterListID).cabEndLeftAngleDistDepthBackprop > 0 And globalVars.cabParameterList(cabParameterListID).cabEndLeftAngleDistWidthBackprop > 0 Then
                    ' The back angle distances need both depth and width to be positive. The depth
                    ' runs from posY minus the back depth up to posY, and the width runs along X
                    ' at posY. Because posY is 0, these are placed against Y 0 rather than the
                    ' first area's Y.
                    drawLinearDim(Plane.YX, posx + 0, posY - globalVars.cabParameterList(cabParameterListID).cabEndLeftAngleDistDepthBackprop, posZ + 0, posx + 0, posY, posZ + 0, posx + 200, posY - globalVars.cabParameterList(cabParameterListID).cabEndLeftAngleDistDepthBackprop / 2, posZ + 0, textHeight, True, "dimEndLeftAngleDistDepthBack")
                    globalVars.cabParameterList(cabParameterListID).dimEndLeftAngleDistDepthBack = Model1.Entities.Count() - 1

                    drawLinearDim(Plane.XY, posx + 0, posY, posZ + 0, posx + globalVars.cabParameterList(cabParameterListID).cabEndLeftAngleDistWidthBackprop, posY, posZ + 0, posx + globalVars.cabParameterList(cabParameterListID).cabEndLeftAngleDistWidthBackprop / 2, posY + 200, posZ + 0, textHeight, True, "dimEndLeftAngleDistWidth")
                    globalVars.cabParameterList(cabParameterListID).dimEndLeftAngleDistWidthBack = Model1.Entities.Count() - 1
                Else
                    ' -1 marks both back-left dimensions as absent.
                    globalVars.cabParameterList(cabParameterListID).dimEndLeftAngleDistDepthBack = -1
                    globalVars.cabParameterList(cabParameterListID).dimEndLeftAngleDistWidthBack = -1
                End If


                'right
                If (globalVars.cabParameterList(cabParameterListID).cabEndRightprop = 3 Or globalVars.cabParameterList(cabParameterListID).cabEndRightprop = 1) And globalVars.cabParameterList(cabParameterListID).cabEndRightAngleDistDepthprop > 0 And globalVars.cabParameterList(cabParameterListID).cabEndRightAngleDistDepthprop > 0 Then

                    ' The right front angle distances mirror the left ones at the X where the
                    ' first area ends, its posXprop + widthprop. The depth's third point moves 200
                    ' to the left instead of the right.
                    drawLinearDim(Plane.YX, 0 + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posXprop + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).widthprop, posY + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop, posZ + 0, 0 + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posXprop + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).widthprop, posY + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop + globalVars.cabParameterList(cabParameterListID).cabEndRightAngleDistDepthprop, posZ + 0, 0 + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posXprop + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).widthprop - 200, posY + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop + globalVars.cabParameterList(cabParameterListID).cabEndRightAngleDistDepthprop / 2, posZ + 0, textHeight, True, "dimEndRightAngleDistDepth")
                    globalVars.cabParameterList(cabParameterListID).dimEndRightAngleDistDepth = Model1.Entities.Count() - 1

                    ' The width runs from that X leftward by cabEndRightAngleDistWidthprop, with
                    ' the third point 200 lower in Y.
                    drawLinearDim(Plane.XY, 0 + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posXprop + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).widthprop, posY + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop, posZ + 0, 0 + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posXprop + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).widthprop - globalVars.cabParameterList(cabParameterListID).cabEndRightAngleDistWidthprop, posY + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop, posZ + 0, 0 + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posXprop + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).widthprop - globalVars.cabParameterList(cabParameterListID).cabEndRightAngleDistDepthprop / 2, posY + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop - 200, posZ + 0, textHeight, True, "dimEndRightAngleDistWidth")
                    globalVars.cabParameterList(cabParameterListID).dimEndRightAngleDistWidth = Model1.Entities.Count() - 1
                Else
                    ' -1 marks both right front angle dimensions as absent.
                    globalVars.cabParameterList(cabParameterListID).dimEndRightAngleDistDepth = -1
                    globalVars.cabParameterList(cabParameterListID).dimEndRightAngleDistWidth = -1
                End If


                'backright
                If globalVars.cabParameterList(cabParameterListID).cabEndRightAngleDistDepthBackprop > 0 And globalVars.cabParameterList(cabParameterListID).cabEndRightAngleDistWidthBackprop > 0 Then

                    ' The back-right depth sits 200 to the right of the first area's end X and
                    ' spans posY minus the back depth to posY. The matching width runs leftward
                    ' from the area end along posY.
                    drawLinearDim(Plane.YX, 0 + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posXprop + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).widthprop + 200, posY - globalVars.cabParameterList(cabParameterListID).cabEndRightAngleDistDepthBackprop, posZ + 0, 0 + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posXprop + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).widthprop + 200, posY, posZ + 0, 0 + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posXprop + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).widthprop + 200, posY - globalVars.cabParameterList(cabParameterListID).cabEndRightAngleDistDepthBackprop / 2, posZ + 0, -100, True, "dimEndRightAngleDistDepthBack")
                    globalVars.cabParameterList(cabParameterListID).dimEndRightAngleDistDepthBack = Model1.Entities.Count() - 1

                    drawLinearDim(Plane.XY, 0 + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posXprop + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).widthprop, posY, posZ + 0, 0 + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posXprop + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).widthprop - globalVars.cabParameterList(cabParameterListID).cabEndRightAngleDistWidthBackprop, posY, posZ + 0, 0 + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posXprop + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).widthprop - globalVars.cabParameterList(cabParameterListID).cabEndRightAngleDistWidthBackprop / 2, posY + 200, posZ + 0, textHeight, True, "dimEndRightAngleDistWidthBack")
                    globalVars.cabParameterList(cabParameterListID).dimEndRightAngleDistWidthBack = Model1.Entities.Count() - 1
                Else
                    ' -1 marks both back-right dimensions as absent.
                    globalVars.cabParameterList(cabParameterListID).dimEndRightAngleDistDepthBack = -1
                    globalVars.cabParameterList(cabParameterListID).dimEndRightAngleDistWidthBack = -1
                End If


                ' End types 5 and 6 with a positive length add a length dimension along Y. It runs
                ' from the first area's posYprop + cabDepth to posYprop - (length - cabDepth),
                ' which spans exactly the length. Example: cabDepth 600, length 900 and posYprop 0
                ' give a line from 600 to -300. If this branch is skipped, the related dim fields
                ' are not reset.
                If (globalVars.cabParameterList(cabParameterListID).cabEndLeftprop = 5 Or globalVars.cabParameterList(cabParameterListID).cabEndLeftprop = 6) And globalVars.cabParameterList(cabParameterListID).cabEndLeftLengthprop > 0 Then
                    drawLinearDim(Plane.YX, posx + 0, posY + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop + globalVars.cabDepth, posZ + 0, posx + 0, posY + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop - 1 * (globalVars.cabParameterList(cabParameterListID).cabEndLeftLengthprop - globalVars.cabDepth), posZ + 0, posx + 200, posY + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop - 1 * (globalVars.cabParameterList(cabParameterListID).cabEndLeftLengthprop - globalVars.cabDepth) / 2, posZ + 0, textHeight, True, "cabEndLeftAngleprop")
                    ' Converts the end angle into a Z rotation that is 0 at 90 degrees. Example:
                    ' 135 gives -((135 - 90) / 180) * PI = -PI/4, and 45 gives PI/4.
                    Dim rotation As Double = -1 * ((globalVars.cabParameterList(cabParameterListID).cabEndLeftAngleprop - 90) / 180) * Math.PI
                    ' Angles 0 and 90 leave the dimension unrotated, so 0 is handled like 90.
                    If globalVars.cabParameterList(cabParameterListID).cabEndLeftAngleprop <> 0 And globalVars.cabParameterList(cabParameterListID).cabEndLeftAngleprop <> 90 Then
                        Model1.Entities(Model1.Entities.Count() - 1).Rotate(rotation, Vector3D.AxisZ)
                    End If
                    ' Recorded after the optional rotation, which moves the entity without adding
                    ' one, so the index still points at the length dimension.
                    globalVars.cabParameterList(cabParameterListID).dimEndLeftLength = Model1.Entities.Count() - 1


                    'Corner Cabinet
                    If globalVars.cabParameterList(cabParameterListID).cabEndLeftNoVerticalsprop > 0 And globalVars.cabParameterList(cabParameterListID).cabEndLeftLengthprop > globalVars.cabParameterList(cabParameterListID).cabParaDepthprop + globalVars.cabParameterList(cabParameterListID).cabEndLeftNoVerticalsprop * globalVars.cabParameterList(cabParameterListID).msThicknessGes * 2 Then
                        ' The corner-cabinet length is drawn only when there are left verticals
                        ' and the end length exceeds the cabinet depth plus two msThicknessGes per
                        ' vertical. Example: depth 600, 2 verticals and thickness 19 give a
                        ' threshold of 600 + 2 * 19 * 2 = 676, so a length of 900 qualifies. The
                        ' target area is firstAreaIDLeft advanced by the number of verticals.
                        Dim cornerEndAreaID = globalVars.cabParameterList(cabParameterListID).firstAreaIDLeft + globalVars.cabParameterList(cabParameterListID).cabEndLeftNoVerticalsprop
                        ' If that area index lies past the end of cabAreaList, nothing is drawn
                        ' and dimEndLeftLengthCornerCabinet keeps its value.
                        If globalVars.cabParameterList(cabParameterListID).cabAreaList.Count > cornerEndAreaID Then

                            ' The extension reaches the back of the target area, its posYprop plus
                            ' depthprop. The dimension runs from the first area's posYprop +
                            ' cabDepth to posY + extension, with its third point 350 to the right,
                            ' beyond the plain length's 200.
                            Dim extension As Double = globalVars.cabParameterList(cabParameterListID).cabAreaList(cornerEndAreaID).posYprop + globalVars.cabParameterList(cabParameterListID).cabAreaList(cornerEndAreaID).depthprop
                            drawLinearDim(Plane.YX, posx + 0, posY + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop + globalVars.cabDepth, posZ + 0, posx + 0, posY + extension, posZ + 0, posx + 350, posY + extension / 2, posZ + 0, textHeight, True, "cabEndLeftAngleprop")

                            ' This uses the same rotation as the length dimension, so both stay
                            ' parallel on an angled end.
                            If globalVars.cabParameterList(cabParameterListID).cabEndLeftAngleprop <> 0 And globalVars.cabParameterList(cabParameterListID).cabEndLeftAngleprop <> 90 Then
                                Model1.Entities(Model1.Entities.Count() - 1).Rotate(rotation, Vector3D.AxisZ)
                            End If

                            globalVars.cabParameterList(cabParameterListID).dimEndLeftLengthCornerCabinet = Model1.Entities.Count() - 1
                        End If
                    End If

                    'Dimension depths cornercab
                    drawLinearDim(Plane.XZ, posx + 0, posY + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop - 1 * (globalVars.cabParameterList(cabParameterListID).cabEndLeftLengthprop - globalVars.cabDepth), posZ + globalVars.cabParameterList(cabParameterListID).cabAreaList(globalVars.cabParameterList(cabParameterListID).firstAreaIDLeft).heightprop, posx + globalVars.cabParameterList(cabParameterListID).cabEndLeftDepthprop, posY + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop - 1 * (globalVars.cabParameterList(cabParameterListID).cabEndLeftLengthprop - globalVars.cabDepth), posZ + globalVars.cabParameterList(cabParameterListID).cabAreaList(globalVars.cabParameterList(cabParameterListID).firstAreaIDLeft).heightprop, posx + globalVars.cabParameterList(cabParameterListID).cabEndLeftDepthprop / 2, posY + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop - 1 * (globalVars.cabParameterList(cabParameterListID).cabEndLeftLengthprop - globalVars.cabDepth), posZ + globalVars.cabParameterList(cabParameterListID).cabAreaList(globalVars.cabParameterList(cabParameterListID).firstAreaIDLeft).heightprop + 200, textHeight, True, "cabEndLeftDepthprop")
                    ' The left end depth is drawn inside the type 5 or 6 branch whether or not the
                    ' corner dimension was drawn. It runs along X from posx by
                    ' cabEndLeftDepthprop, at the far end of the length in Y and at the
                    ' firstAreaIDLeft area's height, with its third point 200 higher.
                    globalVars.cabParameterList(cabParameterListID).dimCabLeftDepth = Model1.Entities.Count() - 1

                    Dim alpha = globalVars.cabParameterList(cabParameterListID).cabEndLeftAngleprop
                    rotation = (globalVars.cabParameterList(cabParameterListID).cabEndLeftAngleprop / 180) * Math.PI
                    If rotation = 0 Then rotation = Math.PI / 2
                    Dim x1 As Double = posx + 0
                    Dim x2 As Double = posx + 0
                    Dim x3 As Double = posx + 0 + 500
                    Dim y1 As Double = posY + 0
                    Dim y2 As Double = posY + -500
                    Dim y3 As Double = posY + 0
                    If globalVars.cabParameterList(cabParameterListID).cabEndLeftAngleprop <> 0 And globalVars.cabParameterList(cabParameterListID).cabEndLeftAngleprop <> 90 Then

                        x1 = posx + 0
                        y1 = posY + 0

                        x2 = posx + globalVars.cabDepth
                        y2 = posY + 0
                        rotation = (globalVars.cabParameterList(cabParameterListID).cabEndLeftAngleprop / 180) * Math.PI

                        x3 = posx + ((x2 - x1) * Cos(rotation) + (y2 - y1) * Sin(rotation))
                        y3 = posY + ((x2 - x1) * (-1 * Sin(rotation)) + (y2 - y1) * Cos(rotation))
                        x3 = posx + x3 + x1
                        y3 = posY + y3 + y1

                    End If


                End If

                ' Right end types 5 and 6 mirror the left ones. The length dimension stands at
                ' posx + cabParaWidthprop, spans the same cabDepth-based range in Y, and has its
                ' third point 200 to the left. If this branch is skipped, its dim fields keep
                ' their earlier values.
                If (globalVars.cabParameterList(cabParameterListID).cabEndRightprop = 5 Or globalVars.cabParameterList(cabParameterListID).cabEndRightprop = 6) And globalVars.cabParameterList(cabParameterListID).cabEndRightLengthprop > 0 Then


                    drawLinearDim(Plane.YX, posx + globalVars.cabParameterList(cabParameterListID).cabParaWidthprop, posY + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop + globalVars.cabDepth, posZ + 0, posx + globalVars.cabParameterList(cabParameterListID).cabParaWidthprop, posY + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop - 1 * (globalVars.cabParameterList(cabParameterListID).cabEndRightLengthprop - globalVars.cabDepth), posZ + 0, posx + globalVars.cabParameterList(cabParameterListID).cabParaWidthprop - 200, posY + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop - 1 * (globalVars.cabParameterList(cabParameterListID).cabEndRightLengthprop - globalVars.cabDepth) / 2, posZ + 0, textHeight, True, "cabEndRightAngleprop")
                    ' The rotation uses the right end angle with the same formula, and again
                    ' angles 0 and 90 leave the dimension unrotated.
                    Dim rotation = -1 * ((globalVars.cabParameterList(cabParameterListID).cabEndRightAngleprop - 90) / 180) * Math.PI
                    If globalVars.cabParameterList(cabParameterListID).cabEndRightAngleprop <> 0 And globalVars.cabParameterList(cabParameterListID).cabEndRightAngleprop <> 90 Then
                        Model1.Entities(Model1.Entities.Count() - 1).Rotate(rotation, Vector3D.AxisZ)
                    End If
                    ' Recorded before the depth dimension below, which then becomes the newest
                    ' entity.
                    globalVars.cabParameterList(cabParameterListID).dimEndRightLength = Model1.Entities.Count() - 1


                    ' The depth runs along X from the cabinet's right side back by
                    ' cabEndRightDepthprop, at the far Y end of the right length.
                    drawLinearDim(Plane.XZ, posx + globalVars.cabParameterList(cabParameterListID).cabParaWidthprop - globalVars.cabParameterList(cabParameterListID).cabEndRightDepthprop, posY + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop - 1 * (globalVars.cabParameterList(cabParameterListID).cabEndRightLengthprop - globalVars.cabDepth), posZ + globalVars.cabParameterList(cabParameterListID).cabAreaList(globalVars.cabParameterList(cabParameterListID).firstAreaIDLeft).heightprop, posx + globalVars.cabParameterList(cabParameterListID).cabParaWidthprop, posY + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop - 1 * (globalVars.cabParameterList(cabParameterListID).cabEndRightLengthprop - globalVars.cabDepth), posZ + globalVars.cabParameterList(cabParameterListID).cabAreaList(globalVars.cabParameterList(cabParameterListID).firstAreaIDLeft).heightprop, posx + globalVars.cabParameterList(cabParameterListID).cabParaWidthprop - globalVars.cabParameterList(cabParameterListID).cabEndRightDepthprop / 2, posY + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop - 1 * (globalVars.cabParameterList(cabParameterListID).cabEndRightLengthprop - globalVars.cabDepth), posZ + globalVars.cabParameterList(cabParameterListID).cabAreaList(globalVars.cabParameterList(cabParameterListID).firstAreaIDRight).heightprop + 200, textHeight, True, "cabEndRightDepthprop")

                    globalVars.cabParameterList(cabParameterListID).dimCabRightDepth = Model1.Entities.Count() - 1
                End If
                ' lastZ collects the keys of interior height and width dimensions already drawn.
                ' Each key is closed by ";", and the string starts with ";", so every key is
                ' wrapped in semicolons. Example: a 720-high area at Z 100 on level 1 adds
                ' "720z100l1;", and a later area with the same height, Z and level gets no second
                ' height dimension.
                Dim lastZ As String = ";"
                ' The first pass over the cabinet's areas draws offset and overlap dimensions,
                ' then interior heights and widths. Each result index is stored with CLng in the
                ' array slot area.idCAprop of the matching dim array.
                For Each area In globalVars.cabParameterList(cabParameterListID).cabAreaList
                    ' Sub-area 0 measures its top and bottom Z differences against the first
                    ' area's top and bottom. Any other sub-area measures only the top difference,
                    ' at its own right side.
                    If area.idSubAreaprop = 0 Then
                        'ZLeftTop
                        If area.idLevelprop = 1 And area.cabAreaParameters.zDiffTop <> 0 Then
                            ' A level-1 area with a nonzero zDiffTop gets a vertical dimension at
                            ' its mid X, at the first area's posYprop - 50. It runs from the first
                            ' area's top plus zDiffTop down to that top. Example: a first-area top
                            ' at 720 with zDiffTop 30 gives a line from 750 down to 720.
                            drawLinearDimRotAndTrans(Plane.ZX, area.posXprop + area.widthprop / 2, globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop - 50, globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posZprop + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).heightprop + area.cabAreaParameters.zDiffTop, area.posXprop + area.widthprop / 2, globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop - 50, globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posZprop + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).heightprop, area.posXprop + area.widthprop / 2, globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop + 200, globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posZprop + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).heightprop + area.cabAreaParameters.zDiffTop / 2, textHeight, True, "dimAreaZDiff", 180, New Vector3D(0, 0, 1), New Point3D(area.posXprop + area.widthprop / 2, globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop - 50, globalVars.cabParameterList(cabParameterListID).cabAreaList(0).heightprop + area.cabAreaParameters.zDiffTop), New Vector3D(0, 0, 0), "", False)
                            globalVars.cabParameterList(cabParameterListID).dimAreaZDiff(area.idCAprop) = CLng(Model1.Entities.Count() - 1)
                        End If
                        If area.idLevelprop = 1 And area.cabAreaParameters.zDiffBottom <> 0 Then
                            ' zDiffBottom is measured from the first area's posZprop by the
                            ' difference, at the same X and Y.
                            drawLinearDimRotAndTrans(Plane.ZX, area.posXprop + area.widthprop / 2, globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop - 50, globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posZprop + area.cabAreaParameters.zDiffBottom, area.posXprop + area.widthprop / 2, globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop - 50, globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posZprop + 0, area.posXprop + area.widthprop / 2, globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop + 200, globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posZprop + area.cabAreaParameters.zDiffBottom / 2, textHeight, True, "dimAreaZDiffBottom", 180, New Vector3D(0, 0, 1), New Point3D(area.posXprop + area.widthprop / 2, globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop - 50, globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posZprop + area.cabAreaParameters.zDiffBottom), New Vector3D(0, 0, 0), "", False)
                            globalVars.cabParameterList(cabParameterListID).dimAreaZDiffBottom(area.idCAprop) = CLng(Model1.Entities.Count() - 1)
                        End If
                    Else
                        If area.idLevelprop = 1 And area.cabAreaParameters.zDiffTop <> 0 Then
                            ' Other sub-areas use a plain dimension at their right side and mid
                            ' depth. It runs from the area's heightprop to the first area's
                            ' heightprop, with the third point 200 further right.
                            drawLinearDim(Plane.ZX, area.posXprop + area.widthprop, area.posYprop + area.depthprop / 2, area.heightprop, area.posXprop + area.widthprop, area.posYprop + area.depthprop / 2, globalVars.cabParameterList(cabParameterListID).cabAreaList(0).heightprop, area.posXprop + area.widthprop + 200, area.posYprop + area.depthprop / 2, area.heightprop - area.cabAreaParameters.zDiffTop / 2, textHeight, True, "dimAreaZDiff")
                            globalVars.cabParameterList(cabParameterListID).dimAreaZDiff(area.idCAprop) = CLng(Model1.Entities.Count() - 1)
                        End If
                    End If
                    ' Sub-area 1 draws its front offsets along X beyond its right side. All other
                    ' sub-areas draw them along Y from the first area's Y.
                    If area.idSubAreaprop = 1 Then
                        If area.idLevelprop = 1 And area.cabAreaParameters.yDiffFront <> 0 Then
                            ' yDiffFront runs from the right side plus yDiffFront back to the
                            ' right side at absolute Z -100, with the third point at Z -200.
                            drawLinearDim(Plane.XY, area.posXprop + area.widthprop + area.cabAreaParameters.yDiffFront, area.posYprop + area.depthprop / 2, -100, area.posXprop + area.widthprop, area.posYprop + area.depthprop / 2, -100, area.posXprop + area.widthprop + area.cabAreaParameters.yDiffFront / 2, area.posYprop + area.depthprop / 2, -200, textHeight, True, "dimAreaYDiff")
                            globalVars.cabParameterList(cabParameterListID).dimAreaYDiff(area.idCAprop) = CLng(Model1.Entities.Count() - 1)
                        End If
                        If area.idLevelprop = 1 And area.cabAreaParameters.yDiffTopFront <> 0 Then
                            ' yDiffTopFront uses the same kind of span, 100 above the area top.
                            drawLinearDim(Plane.XY, area.posXprop + area.widthprop + area.cabAreaParameters.yDiffTopFront, area.posYprop + area.depthprop / 2, area.posZprop + area.heightprop + 100, area.posXprop + area.widthprop, area.posYprop + area.depthprop / 2, area.posZprop + area.heightprop + 100, area.posXprop + area.widthprop + area.cabAreaParameters.yDiffTopFront / 2, area.posYprop + area.depthprop / 2, area.posZprop + area.heightprop + 200, textHeight, True, "dimAreaYTopDiff")
                            globalVars.cabParameterList(cabParameterListID).dimAreaYTopDiff(area.idCAprop) = CLng(Model1.Entities.Count() - 1)
                        End If
                        If area.cabAreaParameters.overlapHorizontalFront <> 0 Then
                            ' overlapHorizontalFront is not limited to level 1 and also writes
                            ' into dimAreaYDiff. When yDiffFront drew as well, that slot ends up
                            ' holding this later index.
                            drawLinearDim(Plane.XY, area.posXprop + area.widthprop, area.posYprop + area.depthprop / 2, -100, area.posXprop + area.widthprop + area.cabAreaParameters.overlapHorizontalFront, area.posYprop + area.depthprop / 2, -100, area.posXprop + area.widthprop + area.cabAreaParameters.overlapHorizontalFront / 2, area.posYprop + area.depthprop / 2, -200, textHeight, True, "dimTopYDiffFront")
                            globalVars.cabParameterList(cabParameterListID).dimAreaYDiff(area.idCAprop) = CLng(Model1.Entities.Count() - 1)
                        End If


                    Else
                        ' Other sub-areas measure yDiffFront along Y from the first area's
                        ' posYprop, at X posx plus the area's mid X and at Z posZ - 100.
                        If area.idLevelprop = 1 And area.cabAreaParameters.yDiffFront <> 0 Then
                            drawLinearDim(Plane.YX, posx + area.posXprop + area.widthprop / 2, posY + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop, posZ + -100, posx + area.posXprop + area.widthprop / 2, posY + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop + area.cabAreaParameters.yDiffFront, posZ + -100, posx + area.posXprop + area.widthprop / 2, posY + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop + area.cabAreaParameters.yDiffFront / 2, posZ + -200, textHeight, True, "dimAreaYDiff")
                            globalVars.cabParameterList(cabParameterListID).dimAreaYDiff(area.idCAprop) = CLng(Model1.Entities.Count() - 1)
                        End If

                        If area.idLevelprop = 1 And area.cabAreaParameters.yDiffTopFront <> 0 Then
                            ' yDiffTopFront uses the same Y span, placed 100 above the area top.
                            drawLinearDim(Plane.YX, posx + area.posXprop + area.widthprop / 2, posY + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop, posZ + area.posZprop + area.heightprop + 100, posx + area.posXprop + area.widthprop / 2, posY + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop + area.cabAreaParameters.yDiffTopFront, posZ + area.posZprop + area.heightprop + 100, posx + area.posXprop + area.widthprop / 2, posY + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop + area.cabAreaParameters.yDiffTopFront / 2, posZ + area.posZprop + area.heightprop + 200, textHeight, True, "dimAreaYTopDiff")
                            globalVars.cabParameterList(cabParameterListID).dimAreaYTopDiff(area.idCAprop) = CLng(Model1.Entities.Count() - 1)
                        End If

                        If area.idLevelprop = 1 And area.cabAreaParameters.yDiffBack <> 0 Then
                            ' yDiffBack starts at the back of the first area, its posYprop +
                            ' depthprop, and extends by yDiffBack.
                            drawLinearDim(Plane.YX, 0 + area.posXprop + area.widthprop / 2, posY + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).depthprop, posZ + -100, 0 + area.posXprop + area.widthprop / 2, posY + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).depthprop + area.cabAreaParameters.yDiffBack, posZ + -100, 0 + area.posXprop + area.widthprop / 2, posY + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).depthprop + area.cabAreaParameters.yDiffBack / 2, posZ + -200, textHeight, True, "dimAreaYDiffBack")
                            globalVars.cabParameterList(cabParameterListID).dimAreaYDiffBack(area.idCAprop) = CLng(Model1.Entities.Count() - 1)
                        End If
                        ' overlapHorizontalFront is drawn 30 above the area top. For sub-area 0 it
                        ' runs from posYprop to posYprop minus the overlap. For sub-areas 10 and
                        ' above it runs from the back face plus the overlap to the back face.
                        ' Other sub-area numbers get none.
                        If area.cabAreaParameters.overlapHorizontalFront <> 0 And area.idSubAreaprop = 0 Then
                            drawLinearDim(Plane.YX, area.posXprop + area.widthprop / 2, area.posYprop, area.posZprop + area.heightprop + 30, area.posXprop + area.widthprop / 2, area.posYprop - area.cabAreaParameters.overlapHorizontalFront, area.posZprop + area.heightprop + 30, area.posXprop + area.widthprop / 2, area.posYprop - area.cabAreaParameters.overlapHorizontalFront / 2, area.posZprop + area.heightprop + 200, textHeight, True, "dimAreaHorizontalYDiffFront")
                            globalVars.cabParameterList(cabParameterListID).dimAreaHorizontalYDiffFront(area.idCAprop) = CLng(Model1.Entities.Count() - 1)
                        ElseIf area.cabAreaParameters.overlapHorizontalFront <> 0 And area.idSubAreaprop >= 10 Then
                            drawLinearDim(Plane.YX, area.posXprop + area.widthprop / 2, area.posYprop + area.depthprop + area.cabAreaParameters.overlapHorizontalFront, area.posZprop + area.heightprop + 30, area.posXprop + area.widthprop / 2, area.posYprop + area.depthprop, area.posZprop + area.heightprop + 30, area.posXprop + area.widthprop / 2, area.posYprop + area.depthprop + area.cabAreaParameters.overlapHorizontalFront / 2, area.posZprop + area.heightprop + 200, textHeight, True, "dimAreaHorizontalYDiffFront")
                            globalVars.cabParameterList(cabParameterListID).dimAreaHorizontalYDiffFront(area.idCAprop) = CLng(Model1.Entities.Count() - 1)
                        End If

                        ' overlapHorizontalBack runs from the area's back face plus the overlap to
                        ' the back face, 30 above the top.
                        If area.cabAreaParameters.overlapHorizontalBack <> 0 Then
                            drawLinearDim(Plane.YX, area.posXprop + area.widthprop / 2, area.posYprop + area.depthprop + area.cabAreaParameters.overlapHorizontalBack, area.posZprop + area.heightprop + 30, area.posXprop + area.widthprop / 2, area.posYprop + area.depthprop, area.posZprop + area.heightprop + 30, area.posXprop + area.widthprop / 2, area.posYprop + area.depthprop - area.cabAreaParameters.overlapHorizontalBack / 2, area.posZprop + area.heightprop + 200, textHeight, True, "dimAreaHorizontalYDiffBack")
                            globalVars.cabParameterList(cabParameterListID).dimAreaHorizontalYDiffBack(area.idCAprop) = CLng(Model1.Entities.Count() - 1)
                        End If

                        ' The left and right horizontal overlaps run along X at the area's
                        ' posYprop, 30 above the top. The left one runs from posXprop inward by
                        ' the overlap; the right one runs from the right side minus the overlap to
                        ' the right side.
                        If area.cabAreaParameters.overlapHorizontalLeft <> 0 Then
                            drawLinearDim(Plane.XY, area.posXprop, area.posYprop, area.posZprop + area.heightprop + 30, area.posXprop + area.cabAreaParameters.overlapHorizontalLeft, area.posYprop, area.posZprop + area.heightprop + 30, area.posXprop + area.cabAreaParameters.overlapHorizontalLeft / 2, area.posYprop, area.posZprop + area.heightprop + 200, textHeight, True, "dimAreaHorizontalXDiffLeft")
                            globalVars.cabParameterList(cabParameterListID).dimAreaHorizontalXDiffLeft(area.idCAprop) = CLng(Model1.Entities.Count() - 1)
                        End If

                        If area.cabAreaParameters.overlapHorizontalRight <> 0 Then
                            drawLinearDim(Plane.XY, area.posXprop + area.widthprop - area.cabAreaParameters.overlapHorizontalRight, area.posYprop, area.posZprop + area.heightprop + 30, area.posXprop + area.widthprop, area.posYprop, area.posZprop + area.heightprop + 30, area.posXprop + area.widthprop + area.cabAreaParameters.overlapHorizontalLeft / 2, area.posYprop, area.posZprop + area.heightprop + 200, textHeight, True, "dimAreaHorizontalXDiffRight")
                            globalVars.cabParameterList(cabParameterListID).dimAreaHorizontalXDiffRight(area.idCAprop) = CLng(Model1.Entities.Count() - 1)
                        End If

                        ' A vertical front overlap is placed at half of osbHeight. osbHeight is
                        ' the area height, or cabMath.maxWert of this height and the next area's
                        ' height when this area is not last in its row. The next area is looked up
                        ' by idCAprop + 1 in the active cabinet's list, so that index must exist
                        ' there.
                        If area.cabAreaParameters.overlapVerticalFront <> 0 Then
                            Dim osbHeight = area.heightprop
                            If area.lastInRowprop = False Then
                                osbHeight = cabMath.maxWert(area.heightprop, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(area.idCAprop + 1).heightprop)
                            End If
                            drawLinearDim(Plane.YX, area.posXprop + area.widthprop, area.posYprop, area.posZprop + osbHeight / 2, area.posXprop + area.widthprop, area.posYprop - area.cabAreaParameters.overlapVerticalFront, area.posZprop + osbHeight / 2, area.posXprop + area.widthprop + 30, area.posYprop - area.cabAreaParameters.overlapVerticalFront / 2, area.posZprop + osbHeight / 2, textHeight, True, "dimAreaVerticalYDiffFront")
                            globalVars.cabParameterList(cabParameterListID).dimAreaVerticalYDiffFront(area.idCAprop) = CLng(Model1.Entities.Count() - 1)
                        End If

                        ' A back overlap of 0, 8888 or 9999 draws nothing. Otherwise the same
                        ' height rule applies, and the line runs from the back face outward by the
                        ' overlap.
                        If area.cabAreaParameters.overlapVerticalBack <> 0 And area.cabAreaParameters.overlapVerticalBack <> 8888 And area.cabAreaParameters.overlapVerticalBack <> 9999 Then
                            Dim osbHeight = area.heightprop
                            If area.lastInRowprop = False Then
                                osbHeight = cabMath.maxWert(area.heightprop, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(area.idCAprop + 1).heightprop)
                            End If
                            drawLinearDim(Plane.YX, area.posXprop + area.widthprop, area.posYprop + area.depthprop, area.posZprop + osbHeight / 2, area.posXprop + area.widthprop, area.posYprop + area.depthprop + area.cabAreaParameters.overlapVerticalBack, area.posZprop + osbHeight / 2, area.posXprop + area.widthprop + 30, area.posYprop + area.depthprop + area.cabAreaParameters.overlapVerticalBack / 2, area.posZprop + osbHeight / 2, textHeight, True, "dimAreaVerticalYDiffBack")
                            globalVars.cabParameterList(cabParameterListID).dimAreaVerticalYDiffBack(area.idCAprop) = CLng(Model1.Entities.Count() - 1)
                        End If

                        'verticaloverlapTop
                        If area.cabAreaParameters.overlapVerticalTop <> 0 Then
                            ' overlapVerticalTop starts at posZprop plus topHeight, chosen by the
                            ' same rule as osbHeight, and adds the overlap upward. It is drawn 50
                            ' inside the right side and 50 into the depth.
                            Dim topHeight = area.heightprop
                            If area.lastInRowprop = False Then
                                topHeight = cabMath.maxWert(area.heightprop, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(area.idCAprop + 1).heightprop)
                            End If
                            drawLinearDimRotAndTrans(Plane.ZX, area.posXprop + area.widthprop - 50, area.posYprop + 50, area.posZprop + topHeight + area.cabAreaParameters.overlapVerticalTop, area.posXprop + area.widthprop - 50, area.posYprop + 50, area.posZprop + topHeight, area.posXprop + area.widthprop - 50, area.posYprop + 50, area.posZprop + topHeight + area.cabAreaParameters.overlapVerticalTop / 2, textHeight, True, "dimAreaVerticalYDiffTop", 180, New Vector3D(0, 0, 1), New Point3D(area.posXprop + area.widthprop + 50, area.posYprop + 50, 0), New Vector3D(0, 0, 0), "", False)
                            globalVars.cabParameterList(cabParameterListID).dimAreaVerticalYDiffTop(area.idCAprop) = CLng(Model1.Entities.Count() - 1)
                        End If

                        'verticaloverlapbottom
                        If area.cabAreaParameters.overlapVerticalBottom <> 0 Then
                            ' overlapVerticalBottom runs from posZprop minus the overlap up to
                            ' posZprop at the right side.
                            drawLinearDimRotAndTrans(Plane.ZX, area.posXprop + area.widthprop - 0, area.posYprop + 50, area.posZprop - area.cabAreaParameters.overlapVerticalBottom, area.posXprop + area.widthprop - 0, area.posYprop + 50, area.posZprop, area.posXprop + area.widthprop - 0, area.posYprop + 50, area.posZprop - area.cabAreaParameters.overlapVerticalBottom / 2, textHeight, True, "dimAreaVerticalYDiffBottom", 180, New Vector3D(0, 0, 1), New Point3D(area.posXprop + area.widthprop + 0, area.posYprop + 50, 0), New Vector3D(0, 0, 0), "", False)
                            globalVars.cabParameterList(cabParameterListID).dimAreaVerticalYDiffBottom(area.idCAprop) = CLng(Model1.Entities.Count() - 1)
                        End If

                        'bottomverticalleft
                        If area.cabAreaParameters.overlapHorizontalBottomLeft <> 0 Then

                            ' The bottom horizontal overlaps mirror the top ones but sit 30 above
                            ' the area bottom, with the third point at 200.
                            drawLinearDim(Plane.XY, area.posXprop, area.posYprop, area.posZprop + 30, area.posXprop + area.cabAreaParameters.overlapHorizontalBottomLeft, area.posYprop, area.posZprop + 30, area.posXprop + area.cabAreaParameters.overlapHorizontalBottomLeft / 2, area.posYprop, area.posZprop + 200, textHeight, True, "dimAreaHorizontalXDiffBottomLeft")
                            globalVars.cabParameterList(cabParameterListID).dimAreaHorizontalXDiffBottomLeft(area.idCAprop) = CLng(Model1.Entities.Count() - 1)
                        End If
                        If area.cabAreaParameters.overlapHorizontalBottomRight <> 0 Then
                            drawLinearDim(Plane.XY, area.posXprop + area.widthprop - area.cabAreaParameters.overlapHorizontalBottomRight, area.posYprop, area.posZprop + 30, area.posXprop + area.widthprop, area.posYprop, area.posZprop + 30, area.posXprop + area.widthprop + area.cabAreaParameters.overlapHorizontalBottomRight / 2, area.posYprop, area.posZprop + 200, textHeight, True, "dimAreaHorizontalXDiffBottomRight")
                            globalVars.cabParameterList(cabParameterListID).dimAreaHorizontalXDiffBottomRight(area.idCAprop) = CLng(Model1.Entities.Count() - 1)
                        End If

                        'BackDifferentTop
                        If area.cabAreaParameters.offsetBackTop <> 0 And area.idBackprop.Count > 0 Then
                            ' Back offsets are drawn only when the area has at least one entry in
                            ' idBackprop. The top one runs from the area top down by offsetBackTop
                            ' at the back face, with an offset of (posx, 0, 0).
                            Dim height = area.heightprop
                            drawLinearDimRotAndTrans(Plane.ZX, area.posXprop + area.widthprop - 50, area.posYprop + area.depthprop, area.posZprop + height, area.posXprop + area.widthprop - 50, area.posYprop + area.depthprop, area.posZprop + height - area.cabAreaParameters.offsetBackTop, area.posXprop + area.widthprop - 50, area.posYprop + area.depthprop, area.posZprop + height - area.cabAreaParameters.offsetBackTop / 2, textHeight, True, "dimAreaBackDiffTop", 180, New Vector3D(0, 0, 1), New Point3D(area.posXprop + area.widthprop - 50, area.posYprop + area.depthprop, 0), New Vector3D(posx, 0, 0), "", False)
                            globalVars.cabParameterList(cabParameterListID).dimAreaBackDiffTop(area.idCAprop) = CLng(Model1.Entities.Count() - 1)
                        End If

                        'BackDifferentBottom
                        If area.cabAreaParameters.offsetBackBottom <> 0 And area.idBackprop.Count > 0 Then
                            ' offsetBackBottom runs from posZprop plus the offset down to posZprop
                            ' at the back face.
                            drawLinearDimRotAndTrans(Plane.ZX, area.posXprop + area.widthprop - 50, area.posYprop + area.depthprop, area.posZprop + area.cabAreaParameters.offsetBackBottom, area.posXprop + area.widthprop - 50, area.posYprop + area.depthprop, area.posZprop + 0, area.posXprop + area.widthprop - 50, area.posYprop + area.depthprop, area.posZprop + area.cabAreaParameters.offsetBackBottom / 2, textHeight, True, "dimAreaBackDiffBottom", 180, New Vector3D(0, 0, 1), New Point3D(area.posXprop + area.widthprop - 50, area.posYprop + area.depthprop, 0), New Vector3D(posx, 0, 0), "", False)
                            globalVars.cabParameterList(cabParameterListID).dimAreaBackDiffBottom(area.idCAprop) = CLng(Model1.Entities.Count() - 1)
                        End If


                        'BackDifferentLeft
                        If area.cabAreaParameters.offsetBackLeft <> 0 And area.idBackprop.Count > 0 Then
                            ' offsetBackLeft and offsetBackRight run along X at the back face and
                            ' mid height. The left one runs from posXprop minus the offset to
                            ' posXprop; the right one runs from the right side minus the offset to
                            ' the right side.
                            drawLinearDim(Plane.XY, area.posXprop - area.cabAreaParameters.offsetBackLeft, area.posYprop + area.depthprop, area.posZprop + area.heightprop / 2, area.posXprop + 0, area.posYprop + area.depthprop, area.posZprop + area.heightprop / 2, area.posXprop + area.cabAreaParameters.offsetBackLeft / 2, area.posYprop + area.depthprop, area.posZprop + area.heightprop / 2 + 50, textHeight, True, "dimAreaBackDiffLeft")
                            globalVars.cabParameterList(cabParameterListID).dimAreaBackDiffLeft(area.idCAprop) = CLng(Model1.Entities.Count() - 1)
                        End If
                        'BackDifferentRight
                        If area.cabAreaParameters.offsetBackRight <> 0 And area.idBackprop.Count > 0 Then
                            drawLinearDim(Plane.XY, area.posXprop + area.widthprop - area.cabAreaParameters.offsetBackRight, area.posYprop + area.depthprop, area.posZprop + area.heightprop / 2, area.posXprop + area.widthprop, area.posYprop + area.depthprop, area.posZprop + area.heightprop / 2, area.posXprop + area.widthprop + area.cabAreaParameters.offsetBackRight / 2, area.posYprop + area.depthprop, area.posZprop + area.heightprop / 2 + 50, textHeight, True, "dimAreaBackDiffRight")
                            globalVars.cabParameterList(cabParameterListID).dimAreaBackDiffRight(area.idCAprop) = CLng(Model1.Entities.Count() - 1)
                        End If
                    End If
                    ' Interior height and width dimensions skip level-0 areas whenever the cabinet
                    ' has any horizontal or vertical dividers, meaning cabParaNoHDprop or
                    ' cabParaNoVDprop is above 0.
                    If Not (area.idLevelprop = 0 And (globalVars.cabParameterList(cabParameterListID).cabParaNoHDprop > 0 Or globalVars.cabParameterList(cabParameterListID).cabParaNoVDprop > 0)) Then
                        ' These dimensions also need idCI 0, level 1 or 2, no dividers inside the
                        ' area, and a dimAreaHeight array longer than idCAprop so that the slot
                        ' exists.
                        If area.idCI = 0 And area.idLevelprop <= 2 And globalVars.cabParameterList(cabParameterListID).dimAreaHeight.Count > area.idCAprop And area.cabAreaParameters.noHDivider = 0 And area.cabAreaParameters.noVDivider = 0 Then
                            ' Areas lower or narrower than 240 still get their dimension drawn and
                            ' recorded, but it is hidden, so the stored index stays valid.
                            Dim extensionLength As Double = 240

                            ' Nothing in this block is drawn unless cabMath.checkVersionOK(202305)
                            ' returns True.
                            If cabMath.checkVersionOK(202305) Then

                                Dim noteText As String = ""
                                Dim leadType As Integer = 0
                                ' A fixed areaHeight above 10 becomes the note text with " (f)"
                                ' appended and lead type 1; for example, 350 gives "350 (f)".
                                ' Lower values leave the note empty with lead type 0.
                                If area.cabAreaParameters.areaHeight > 10 Then
                                    noteText = area.cabAreaParameters.areaHeight & " (f)"
                                    leadType = 1
                                Else
                                    noteText = ""
                                    leadType = 0
                                End If

                                ' heightAdd extends the height dimension by the thickness of part
                                ' type 1. This applies to an area with no top part that is last in
                                ' its row, has directionDividersprop 2, and belongs to a cabinet
                                ' whose top is not deleted. Example: a height of 700 with a
                                ' thickness of 19 gives a dimension to 719, keyed as 719.
                                Dim heightAdd = 0.0
                                If area.idTopprop.Count() = 0 And area.lastInRowprop Then
                                    If area.directionDividersprop = 2 Then
                                        If globalVars.cabParameterList(cabParameterListID).topDeleted = False Then
                                            heightAdd = globalVars.cabParameterList(cabParameterListID).partType(1).partTypeThickness

                                        End If
                                    End If
                                End If
                                ' The surrounding ";" make the match whole-key: without them,
                                ' "20z100l1" would be found inside "720z100l1". Areas with equal
                                ' height, Z and level share one dimension, and the later ones
                                ' leave their dimAreaHeight slot as it was.
                                If lastZ.Contains(";" & (area.heightprop + heightAdd).ToString & "z" & area.posZprop & "l" & area.idLevelprop & ";") = False Then
                                    ' Sub-area 0 places the height line at the first area's
                                    ' posYprop - 50, a tenth of the way into the area's width.
                                    ' Other sub-areas place it 50 beyond the area's depth.
                                    If area.idSubAreaprop = 0 Then
                                        drawLinearDimRotAndTrans(Plane.ZX, area.posXprop + area.widthprop / 10, globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop - 50, area.posZprop, area.posXprop + area.widthprop / 10, globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop - 50, area.posZprop + area.heightprop + heightAdd, area.posXprop + area.widthprop / 10, globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop + 200, area.posZprop + area.heightprop / 2, textInteriorHeight, True, "dimAreaHeight", 180, New Vector3D(0, 0, 1), New Point3D(area.posXprop + area.widthprop / 10, globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop - 50, area.posZprop + area.heightprop), New Vector3D(0, 0, 0), noteText, leadType)
                                        globalVars.cabParameterList(cabParameterListID).dimAreaHeight(area.idCAprop) = CLng(Model1.Entities.Count() - 1)
                                        ' The key is appended only after drawing, so the first
                                        ' area of a matching group gets the dimension.
                                        lastZ = lastZ & (area.heightprop + heightAdd).ToString & "z" & area.posZprop & "l" & area.idLevelprop & ";"
                                        If area.heightprop < extensionLength Then
                                            Model1.Entities(Model1.Entities.Count() - 1).Visible = False
                                        End If
                                    Else

                                        drawLinearDimRotAndTrans(Plane.ZX, area.posXprop + area.widthprop / 10, globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop + area.depthprop + 50, area.posZprop, area.posXprop + area.widthprop / 10, globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop + area.depthprop + 50, area.posZprop + area.heightprop + heightAdd, area.posXprop + area.widthprop / 10, globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop + 200, area.posZprop + area.heightprop / 2, textInteriorHeight, True, "dimAreaHeight", 180, New Vector3D(0, 0, 1), New Point3D(area.posXprop + area.widthprop / 10, globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop + area.depthprop + 50, area.posZprop + area.heightprop), New Vector3D(0, 0, 0), noteText, leadType)
                                        globalVars.cabParameterList(cabParameterListID).dimAreaHeight(area.idCAprop) = CLng(Model1.Entities.Count() - 1)
                                        lastZ = lastZ & (area.heightprop + heightAdd).ToString & "z" & area.posZprop & "l" & area.idLevelprop & ";"
                                        If area.heightprop < extensionLength Then
                                            Model1.Entities(Model1.Entities.Count() - 1).Visible = False
                                        End If
                                    End If
                                End If

                                '------------
                                'width
                                '------------

                                If area.cabAreaParameters.areaWidth > 10 Then
                                    ' The width note follows the same rule, using areaWidth.
                                    noteText = area.cabAreaParameters.areaWidth & " (f)"
                                    leadType = 1
                                Else
                                    noteText = ""
                                    leadType = 0
                                End If


                                ' Width keys use "x" and the X position, so they share lastZ with
                                ' the height keys without clashing. Example: an area 500 wide at X
                                ' 19 on level 1 adds "500x19l1;".
                                If lastZ.Contains(";" & area.widthprop.ToString & "x" & area.posXprop & "l" & area.idLevelprop & ";") = False Then
                                    ' Sub-area 0 draws the width line in XZ at its own posYprop -
                                    ' 50, a tenth of the way up its height, with the third point
                                    ' 100 higher.
                                    If area.idSubAreaprop = 0 Then
                                        drawLinearDim(Plane.XZ, area.posXprop, area.posYprop - 50, area.posZprop + area.heightprop / 10, area.posXprop + area.widthprop, area.posYprop - 50, area.posZprop + area.heightprop / 10, area.posXprop + area.widthprop / 2, area.posYprop - 50, area.posZprop + area.heightprop / 10 + 100, textInteriorHeight, True, "dimAreaWidth1", noteText, leadType)
                                        globalVars.cabParameterList(cabParameterListID).dimAreaWidth1(area.idCAprop) = CLng(Model1.Entities.Count() - 1)
                                        lastZ = lastZ & area.widthprop.ToString & "x" & area.posXprop & "l" & area.idLevelprop & ";"
                                        If area.widthprop < extensionLength Then
                                            Model1.Entities(Model1.Entities.Count() - 1).Visible = False
                                        End If
                                    Else
                                        ' Other sub-areas start the line at posYprop - 50 and end
                                        ' it at posYprop + depthprop + 50, with the third point on
                                        ' the far side.
                                        drawLinearDim(Plane.XZ, area.posXprop, area.posYprop - 50, area.posZprop + area.heightprop / 10, area.posXprop + area.widthprop, area.posYprop + area.depthprop + 50, area.posZprop + area.heightprop / 10, area.posXprop + area.widthprop / 2, area.posYprop + area.depthprop + 50, area.posZprop + area.heightprop / 10 + 100, textInteriorHeight, True, "dimAreaWidth1", noteText, leadType)
                                        globalVars.cabParameterList(cabParameterListID).dimAreaWidth1(area.idCAprop) = CLng(Model1.Entities.Count() - 1)
                                        lastZ = lastZ & area.widthprop.ToString & "x" & area.posXprop & "l" & area.idLevelprop & ";"
                                        If area.widthprop < extensionLength Then
                                            Model1.Entities(Model1.Entities.Count() - 1).Visible = False
                                        End If

                                    End If
                                End If
                            End If


                        End If
                    End If
                Next
                'areaWidth
                For Each area In globalVars.cabParameterList(cabParameterListID).cabAreaList
                    ' The second pass draws the overall width of each level-1 area with idCI 0,
                    ' stored in dimAreaWidth when that array has the slot. Sub-areas 1 and 2 that
                    ' are last in their row get none.
                    If area.idLevelprop = 1 And globalVars.cabParameterList(cabParameterListID).dimAreaWidth.Count > area.idCAprop And area.idCI = 0 Then

                        If Not (area.idSubAreaprop = 1 And area.lastInRowprop) Then
                            ' Sub-area 1 is measured along Y in the YZ plane, 50 to the right of
                            ' the area at Z 150, with cabDimSideShift as the third point's last
                            ' coordinate.
                            If area.idSubAreaprop = 1 Then

                                drawLinearDim(Plane.YZ, area.posXprop + area.widthprop + 50, area.posYprop, 150, area.posXprop + area.widthprop + 50, area.posYprop + area.depthprop, 150, area.posXprop + area.widthprop + 50, area.posYprop + area.depthprop / 2, cabDimSideShift, textHeight, True, "dimAreaWidth")

                                globalVars.cabParameterList(cabParameterListID).dimAreaWidth(area.idCAprop) = CLng(Model1.Entities.Count() - 1)
                            ElseIf Not (area.idSubAreaprop = 2 And area.lastInRowprop) Then
                                ' Sub-area 2 is measured from back to front, 50 to the left of the
                                ' area, in a plane through the origin with normal -X.
                                If area.idSubAreaprop = 2 Then

                                    drawLinearDim(New Plane(New Point3D(0, 0, 0), New Vector3D(-1, 0, 0)), area.posXprop - 50, area.posYprop + area.depthprop, 150, area.posXprop - 50, area.posYprop, 150, area.posXprop - 50, area.posYprop + area.depthprop / 2, cabDimSideShift, textHeight, True, "dimAreaWidth")
                                    globalVars.cabParameterList(cabParameterListID).dimAreaWidth(area.idCAprop) = CLng(Model1.Entities.Count() - 1)
                                ElseIf area.idSubAreaprop = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailMS = 2 And globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoVDprop > 0 Then
                                    ' For sub-area 0, when the active cabinet's cabDetailMS is 2
                                    ' and it has vertical dividers, the width includes the
                                    ' adjacent parts. Part type 29 is used on the left and 30 on
                                    ' the right, replaced by 5 at a row's first area and by 6 at
                                    ' its last. Example: an area at X 19, 500 wide, with a left of
                                    ' 19 and a right of 10 gives a line from 0 to 529.
                                    Dim ThicknessRight = globalVars.cabParameterList(cabParameterListID).partType(30).partTypeThicknessGes
                                    Dim ThicknessLeft = globalVars.cabParameterList(cabParameterListID).partType(29).partTypeThicknessGes
                                    If area.firstInRowprop Then
                                        ThicknessLeft = globalVars.cabParameterList(cabParameterListID).partType(5).partTypeThicknessGes
                                    End If
                                    If area.lastInRowprop Then
                                        ThicknessRight = globalVars.cabParameterList(cabParameterListID).partType(6).partTypeThicknessGes
                                    End If
                                    drawLinearDim(Plane.XZ, area.posXprop - ThicknessLeft, globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop - 50, globalVars.cabParameterList(cabParameterListID).cabPosZprop + 150, area.posXprop + area.widthprop + ThicknessRight, globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop - 50, globalVars.cabParameterList(cabParameterListID).cabPosZprop + 150, area.posXprop + area.widthprop / 2, globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop - 200, globalVars.cabParameterList(cabParameterListID).cabPosZprop + cabDimSideShift, textHeight, True, "dimAreaWidth")
                                    globalVars.cabParameterList(cabParameterListID).dimAreaWidth(area.idCAprop) = CLng(Model1.Entities.Count() - 1)

                                Else
                                    ' Otherwise the plain area width is drawn. Sub-areas 10 and
                                    ' above move the line by cabDepth + 100 in Y; for example,
                                    ' cabDepth 600 moves it by 700.
                                    Dim diff As Double = 0.0
                                    If area.idSubAreaprop >= 10 Then
                                        diff = globalVars.cabDepth + 100
                                    End If
                                    drawLinearDim(Plane.XZ, area.posXprop, globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop + diff - 50, globalVars.cabParameterList(cabParameterListID).cabPosZprop + 150, area.posXprop + area.widthprop, globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop + diff - 50, globalVars.cabParameterList(cabParameterListID).cabPosZprop + 150, area.posXprop + area.widthprop / 2, globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop + diff - 200, globalVars.cabParameterList(cabParameterListID).cabPosZprop + cabDimSideShift, textHeight, True, "dimAreaWidth")
                                    globalVars.cabParameterList(cabParameterListID).dimAreaWidth(area.idCAprop) = CLng(Model1.Entities.Count() - 1)
                                End If
                            End If

                        End If
                    End If

                Next

                'left end, left side
                If globalVars.cabParameterList(cabParameterListID).cabEndLeftLeftprop = 4 And globalVars.cabParameterList(cabParameterListID).cabEndLeftAngleDistDepthLeftprop > 0 And globalVars.cabParameterList(cabParameterListID).cabEndLeftAngleDistDepthLeftprop > 0 Then
                    ' A left end of type 4 on its left side, with a positive depth distance, adds
                    ' two dimensions at the firstAreaIDLeft area. One runs along X from the area's
                    ' right end back by cabEndLeftAngleDistDepthLeftprop. The other runs along Y
                    ' from its posYprop by cabEndLeftAngleDistWidthLeftprop. When the condition
                    ' fails, these fields are not reset.
                    drawLinearDim(Plane.XY, posx + globalVars.cabParameterList(cabParameterListID).cabAreaList(globalVars.cabParameterList(cabParameterListID).firstAreaIDLeft).posXprop + globalVars.cabParameterList(cabParameterListID).cabAreaList(globalVars.cabParameterList(cabParameterListID).firstAreaIDLeft).widthprop - globalVars.cabParameterList(cabParameterListID).cabEndLeftAngleDistDepthLeftprop, posY + globalVars.cabParameterList(cabParameterListID).cabAreaList(globalVars.cabParameterList(cabParameterListID).firstAreaIDLeft).posYprop, posZ + 0, posx + globalVars.cabParameterList(cabParameterListID).cabAreaList(globalVars.cabParameterList(cabParameterListID).firstAreaIDLeft).posXprop + globalVars.cabParameterList(cabParameterListID).cabAreaList(globalVars.cabParameterList(cabParameterListID).firstAreaIDLeft).widthprop, posY + globalVars.cabParameterList(cabParameterListID).cabAreaList(globalVars.cabParameterList(cabParameterListID).firstAreaIDLeft).posYprop, posZ + 0, posx + globalVars.cabParameterList(cabParameterListID).cabAreaList(globalVars.cabParameterList(cabParameterListID).firstAreaIDLeft).posXprop + globalVars.cabParameterList(cabParameterListID).cabAreaList(globalVars.cabParameterList(cabParameterListID).firstAreaIDLeft).widthprop - globalVars.cabParameterList(cabParameterListID).cabEndLeftAngleDistDepthLeftprop / 2, posY + globalVars.cabParameterList(cabParameterListID).cabAreaList(globalVars.cabParameterList(cabParameterListID).firstAreaIDLeft).posYprop - 200, posZ + 0, textHeight, True, "dimEndLeftAngleDistDepthLeft")
                    globalVars.cabParameterList(cabParameterListID).dimEndLeftAngleDistDepthLeft = Model1.Entities.Count() - 1

                    drawLinearDim(Plane.YX, posx + globalVars.cabParameterList(cabParameterListID).cabAreaList(globalVars.cabParameterList(cabParameterListID).firstAreaIDLeft).posXprop + globalVars.cabParameterList(cabParameterListID).cabAreaList(globalVars.cabParameterList(cabParameterListID).firstAreaIDLeft).widthprop, posY + globalVars.cabParameterList(cabParameterListID).cabAreaList(globalVars.cabParameterList(cabParameterListID).firstAreaIDLeft).posYprop, posZ + 0, posx + globalVars.cabParameterList(cabParameterListID).cabAreaList(globalVars.cabParameterList(cabParameterListID).firstAreaIDLeft).posXprop + globalVars.cabParameterList(cabParameterListID).cabAreaList(globalVars.cabParameterList(cabParameterListID).firstAreaIDLeft).widthprop, posY + globalVars.cabParameterList(cabParameterListID).cabAreaList(globalVars.cabParameterList(cabParameterListID).firstAreaIDLeft).posYprop + globalVars.cabParameterList(cabParameterListID).cabEndLeftAngleDistWidthLeftprop, posZ + 0, posx + globalVars.cabParameterList(cabParameterListID).cabAreaList(globalVars.cabParameterList(cabParameterListID).firstAreaIDLeft).posXprop + globalVars.cabParameterList(cabParameterListID).cabAreaList(globalVars.cabParameterList(cabParameterListID).firstAreaIDLeft).widthprop + 200, posY + globalVars.cabParameterList(cabParameterListID).cabAreaList(globalVars.cabParameterList(cabParameterListID).firstAreaIDLeft).posYprop + globalVars.cabParameterList(cabParameterListID).cabEndLeftAngleDistWidthLeftprop / 2, posZ + 0, textHeight, True, "dimEndLeftAngleDistWidthLeft")
                    globalVars.cabParameterList(cabParameterListID).dimEndLeftAngleDistWidthLeft = Model1.Entities.Count() - 1
                End If

                'right end, right side
                If globalVars.cabParameterList(cabParameterListID).cabEndRightRightprop = 4 And globalVars.cabParameterList(cabParameterListID).cabEndRightAngleDistDepthRightprop > 0 And globalVars.cabParameterList(cabParameterListID).cabEndRightAngleDistDepthRightprop > 0 Then
                    ' A right end of type 4 on its right side mirrors this at the firstAreaIDRight
                    ' area. It runs along X from that area's posXprop by the depth distance and
                    ' along Y from its posYprop by the width distance. The Y dimension's third
                    ' point sits 200 to the left.
                    drawLinearDim(Plane.XY, posx + globalVars.cabParameterList(cabParameterListID).cabAreaList(globalVars.cabParameterList(cabParameterListID).firstAreaIDRight).posXprop, posY + globalVars.cabParameterList(cabParameterListID).cabAreaList(globalVars.cabParameterList(cabParameterListID).firstAreaIDRight).posYprop, posZ + 0, posx + globalVars.cabParameterList(cabParameterListID).cabAreaList(globalVars.cabParameterList(cabParameterListID).firstAreaIDRight).posXprop + globalVars.cabParameterList(cabParameterListID).cabEndRightAngleDistDepthRightprop, posY + globalVars.cabParameterList(cabParameterListID).cabAreaList(globalVars.cabParameterList(cabParameterListID).firstAreaIDRight).posYprop, posZ + 0, posx + globalVars.cabParameterList(cabParameterListID).cabAreaList(globalVars.cabParameterList(cabParameterListID).firstAreaIDRight).posXprop + globalVars.cabParameterList(cabParameterListID).cabAreaList(globalVars.cabParameterList(cabParameterListID).firstAreaIDRight).widthprop - globalVars.cabParameterList(cabParameterListID).cabEndRightAngleDistDepthRightprop / 2, posY + globalVars.cabParameterList(cabParameterListID).cabAreaList(globalVars.cabParameterList(cabParameterListID).firstAreaIDRight).posYprop - 200, posZ + 0, textHeight, True, "dimEndrightAngleDistDepthright")
                    globalVars.cabParameterList(cabParameterListID).dimEndRightAngleDistDepthRight = Model1.Entities.Count() - 1

                    drawLinearDim(Plane.YX, posx + globalVars.cabParameterList(cabParameterListID).cabAreaList(globalVars.cabParameterList(cabParameterListID).firstAreaIDRight).posXprop, posY + globalVars.cabParameterList(cabParameterListID).cabAreaList(globalVars.cabParameterList(cabParameterListID).firstAreaIDRight).posYprop, posZ + 0, posx + globalVars.cabParameterList(cabParameterListID).cabAreaList(globalVars.cabParameterList(cabParameterListID).firstAreaIDRight).posXprop + globalVars.cabParameterList(cabParameterListID).cabEndRightAngleDistDepthRightprop, posY + globalVars.cabParameterList(cabParameterListID).cabAreaList(globalVars.cabParameterList(cabParameterListID).firstAreaIDRight).posYprop + globalVars.cabParameterList(cabParameterListID).cabEndRightAngleDistWidthRightprop, posZ + 0, posx + globalVars.cabParameterList(cabParameterListID).cabAreaList(globalVars.cabParameterList(cabParameterListID).firstAreaIDRight).posXprop - 200, posY + globalVars.cabParameterList(cabParameterListID).cabAreaList(globalVars.cabParameterList(cabParameterListID).firstAreaIDRight).posYprop + globalVars.cabParameterList(cabParameterListID).cabEndRightAngleDistWidthRightprop / 2, posZ + 0, textHeight, True, "dimEndrightAngleDistWidthright")
                    globalVars.cabParameterList(cabParameterListID).dimEndRightAngleDistWidthRight = Model1.Entities.Count() - 1
                End If

            End If

        End If
    End Sub


End Class
