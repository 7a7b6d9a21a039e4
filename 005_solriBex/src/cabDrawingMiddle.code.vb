''' <summary>
''' Parts of the main (middle) section that are built the same way as in the side sections: the
''' routines of cabDrawingLeft work on any area of the active cabinet, so the middle section uses
''' them.
''' </summary>
Partial Module cabDrawingMiddle

    ''' <summary>
    ''' A front (door, drawer front, flap ...) of an area; panelHeight is the height already taken
    ''' into heightFront by the caller.
    ''' </summary>
    Public Sub drawcabFrontPartsMiddle(cabAreaIn As cabArea, frontIn As cabAreaParameter.front, ukFront As Double, heightFront As Double,
                                       areaIDStr As String, frontC As Integer, Optional panelHeight As Double = 0)
        cabDrawingLeft.drawcabFrontPartsLeft(cabAreaIn, frontIn, ukFront, heightFront, areaIDStr, frontC)
    End Sub

    Public Sub drawSlidingDoorMiddle(cabAreaIn As cabArea, frontIn As cabAreaParameter.front, ukFront As Double, heightFront As Double, areaIDStr As String, frontC As Integer)
        cabDrawingLeft.drawSlidingDoorLeft(cabAreaIn, frontIn, ukFront, heightFront, areaIDStr, frontC)
    End Sub

    Public Sub drawPlinthMiddle(polygonCrossection As List(Of vec3DTC), panelName As String, xPosIn As Double, yPosIn As Double, zPos As Double,
                                width As Double, depth As Double, height As Double, cabAreaIn As cabArea)
        cabDrawingLeft.drawPlinthLeft(polygonCrossection, panelName, xPosIn, yPosIn, zPos, width, depth, height, cabAreaIn)
    End Sub

    ' ---- areas met by a vertical divider (drawcabVerticalDividerMiddle) ----

    ''' <summary>
    ''' The area whose right-hand divider drawcabVerticalDividerMiddle is drawing; the predicates
    ''' below test other areas against that divider (at posX + width of this area).
    ''' </summary>
    Private dividerArea As cabArea

    Private Function overlapsDividerHeight(a As cabArea) As Boolean
        Return a IsNot dividerArea AndAlso a.idLevelprop >= dividerArea.idLevelprop _
            AndAlso a.posZprop < dividerArea.posZprop + dividerArea.heightprop AndAlso a.posZprop + a.heightprop > dividerArea.posZprop
    End Function

    ''' <summary>Areas that reach across the divider, so the divider is broken where they are.</summary>
    Private Function cabIDPredicate1(a As cabArea) As Boolean
        Dim divX As Double = dividerArea.posXprop + dividerArea.widthprop
        Return overlapsDividerHeight(a) AndAlso a.posXprop < divX - 1 AndAlso a.posXprop + a.widthprop > divX + 1
    End Function

    ''' <summary>Areas right of the divider: their left side is the divider.</summary>
    Private Function cabIDPredicate2(a As cabArea) As Boolean
        Dim divX As Double = dividerArea.posXprop + dividerArea.widthprop
        Dim thick As Double = globalVars.cabParameterList(globalVars.cabParameterActive).partType(cabConstants.nameMittelSeiteID).partTypeThickness
        Return overlapsDividerHeight(a) AndAlso a.posXprop >= divX - 1 AndAlso a.posXprop <= divX + thick + 1
    End Function

    ''' <summary>Areas left of the divider: their right side is the divider.</summary>
    Private Function cabIDPredicate3(a As cabArea) As Boolean
        Dim divX As Double = dividerArea.posXprop + dividerArea.widthprop
        Return overlapsDividerHeight(a) AndAlso Math.Abs(a.posXprop + a.widthprop - divX) <= 1
    End Function

    ''' <summary>
    ''' True when a hole at (positionX + holeX, positionY + holeY) lies on the XY face of part
    ''' idPart of the active cabinet.
    ''' </summary>
    Private Function isHoleInPart(idPart As Integer, holeX As Double, holeY As Double, referencePosX As Double, positionX As Double, positionY As Double, positionZ As Double) As Boolean
        Dim parts As List(Of cabParts) = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList
        If idPart < 0 Or idPart >= parts.Count Then Return False
        Dim p As cabParts = parts(idPart)
        Dim x As Double = positionX + holeX, y As Double = positionY + holeY
        Return x >= p.posXprop And x <= p.posXprop + p.lengthXprop And y >= p.posYprop And y <= p.posYprop + p.lengthYprop
    End Function

    ''' <summary>
    ''' Face frame in front of the carcass at depth posY: two stiles and two rails of the face frame
    ''' width (cabTrimFaceFrameWidth) and the thickness of part type 62 around area 0, moved by
    ''' offsetX.
    ''' </summary>
    Public Sub drawFaceFrame(offsetX As Double, posY As Double)
        Dim cab As cabParameter = globalVars.cabParameterList(globalVars.cabParameterActive)
        If cab.cabAreaList.Count = 0 Then Exit Sub
        Dim a As cabArea = cab.cabAreaList(0)
        Dim w As Double = cab.cabTrimFaceFrameWidth
        Dim t As Double = cab.partType(cabConstants.nameFaceFrameID).partTypeThickness
        Dim x0 As Double = a.posXprop + offsetX, z0 As Double = a.posZprop
        If w <= 0 Or t <= 0 Or a.widthprop <= 2 * w Or a.heightprop <= 2 * w Then Exit Sub
        cabDrawing.drawPart(x0, posY, z0, w, t, a.heightprop, 0, cabConstants.nameFaceFrame, "XZ", a.idCAprop, "f0")
        cabDrawing.drawPart(x0 + a.widthprop - w, posY, z0, w, t, a.heightprop, 0, cabConstants.nameFaceFrame, "XZ", a.idCAprop, "f0")
        cabDrawing.drawPart(x0 + w, posY, z0, a.widthprop - 2 * w, t, w, 0, cabConstants.nameFaceFrame, "XZ", a.idCAprop, "f0")
        cabDrawing.drawPart(x0 + w, posY, z0 + a.heightprop - w, a.widthprop - 2 * w, t, w, 0, cabConstants.nameFaceFrame, "XZ", a.idCAprop, "f0")
    End Sub
End Module
