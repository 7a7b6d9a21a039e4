Imports devDept.Eyeshot.Entities
Imports devDept.Geometry

Partial Module cabDrawing

    ''' <summary>
    ''' Builds the active cabinet from its own parameters: outer size, verticals, horizontal
    ''' division, horizontal-first flag and the slope of the left side.
    ''' </summary>
    Public Sub calcCabinetCall()
        Dim cab As cabParameter = cabParameterList(cabParameterActive)
        ' The areas are built anew (calcCabinet numbers them from 0); their settings come back
        ' from cabAreaParameterBackupList. The cabinet's horizontal division holds for every column
        ' (a count ending in "+" repeats for all of them).
        cab.cabAreaList.Clear()
        ' Its top, bottom and side boards are listed again by row as they are drawn (fillAreaPartIDs).
        cab.cabIDsTopPanel.Clear() : cab.cabIDsBottomPanel.Clear() : cab.cabIDsSideLeftPanel.Clear() : cab.cabIDsSideRightPanel.Clear()
        calcCabinet(cab.cabParaWidthprop, cab.cabParaHeightprop, cab.cabParaDepthprop, cab.cabParaNoVDprop, CStr(cab.cabParaNoHDprop) & "+",
                    cab.cabParaHFirstprop, cabDimensions.slSZ, cabDimensions.slA)
    End Sub

    ''' <summary>
    ''' Keeps the settings of one area of the active cabinet in cabAreaParameterBackupList, so the
    ''' next build of the cabinet (cabAreaListAdd) finds them again under the area's CI id. An older
    ''' entry of the same cabinet and area string is replaced.
    ''' </summary>
    Public Sub cabParameterBackup(idCA As Integer, idColumn As Integer, idRow As Integer, idCI As Integer, idSubArea As Integer, idLevel As Integer, areaIDString As String)
        Dim areaList As List(Of cabArea) = cabParameterList(cabParameterActive).cabAreaList
        If idCA < 0 Or idCA >= areaList.Count Then Exit Sub
        Dim saved As cabAreaParameter = CType(areaList(idCA).cabAreaParameters.Clone(), cabAreaParameter)
        saved.cabParameterActiveID = cabParameterActive
        saved.cabAreaID = idCA
        saved.cabIDColumn = idColumn
        saved.cabIDRow = idRow
        saved.cabIDCI = idCI
        saved.cabIDSubArea = idSubArea
        saved.cabIDLevel = idLevel
        saved.areaIDString = areaIDString
        cabAreaParameterBackupList.RemoveAll(Function(b) b.cabParameterActiveID = cabParameterActive AndAlso b.areaIDString = areaIDString)
        cabAreaParameterBackupList.Add(saved)
    End Sub

    ''' <summary>
    ''' Drops saved area and part settings of cabinets that no longer exist.
    ''' </summary>
    Public Sub cabParameterBackupRemoveUnused()
        Dim cabCount As Integer = cabParameterList.Count
        cabAreaParameterBackupList.RemoveAll(Function(b) b.cabParameterActiveID >= cabCount)
        cabPartsBackupList.RemoveAll(Function(b) b.cabParameterActiveID >= cabCount)
    End Sub

    ''' <summary>
    ''' Appends the changed values of one part to cabPartsBackupList; callers then fill in Last.
    ''' </summary>
    Public Sub cabPartsBackup(partParameter As cabPartsParameter)
        cabPartsBackupList.Add(partParameter)
    End Sub

    ''' <summary>
    ''' Removes part records that change nothing: no offset, size, connector or name text, no
    ''' material, no shape and no cutouts.
    ''' </summary>
    Public Sub removeEmptyItemscabPartsBackupList()
        cabPartsBackupList.RemoveAll(Function(p) String.IsNullOrEmpty(p.offsetPosX) And String.IsNullOrEmpty(p.offsetPosY) And String.IsNullOrEmpty(p.offsetPosZ) _
            And String.IsNullOrEmpty(p.newSizeX) And String.IsNullOrEmpty(p.newSizeY) And String.IsNullOrEmpty(p.newSizeZ) _
            And String.IsNullOrEmpty(p.newConnectors) And String.IsNullOrEmpty(p.newConnectorsLeft) And String.IsNullOrEmpty(p.newConnectorsRight) _
            And String.IsNullOrEmpty(p.newPartListName) And String.IsNullOrEmpty(p.newPartListFullName) And Not p.newConnectorsRotated _
            And p.shapeID = 0 And p.shapePolygonDXFFront.Count = 0 And p.cutoutsList.Count = 0 _
            And p.partMaterialPanel Is Nothing And p.partMaterialVeneerInside Is Nothing And p.partMaterialVeneerOutside Is Nothing _
            And p.partMaterialSurfaceInside Is Nothing And p.partMaterialSurfaceOutside Is Nothing _
            And p.partMaterialEdgeFront Is Nothing And p.partMaterialEdgeBack Is Nothing And p.partMaterialEdgeLeft Is Nothing And p.partMaterialEdgeRight Is Nothing _
            And String.IsNullOrEmpty(p.partMaterialCADName))
    End Sub

    ''' <summary>
    ''' Adds a piece of hardware (hinge, drawer runner, connector, rail, LED ...) of the active
    ''' cabinet to its part list as a hardware row (part type 990): name, price, description; a
    ''' length and an info text (such as a weight) go into the row when withInfo is set.
    ''' </summary>
    Public Sub addHWtoPartList(hwName As String, Optional hwPrice As Double = 0, Optional hwDescription As String = "", Optional hwLength As Double = 0,
                               Optional hwInfo As String = "", Optional withInfo As Boolean = False)
        If hwName Is Nothing OrElse hwName = "" Then Exit Sub
        Dim cab As cabParameter = cabParameterList(cabParameterActive)
        Dim hw As New cabParts(New List(Of vec3DTC), New List(Of vec3DTC), cab.cabPartList.Count, 0, hwLength, 0, 0, 0, 0, 0, 0, 0, 0,
                               "", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, 0, 0, 0, "", hwName, 990, 0, -1, 0, hwLength, 0)
        hw.partNameFull = hwDescription
        hw.pricePart = hwPrice
        hw.partListArray(23) = Math.Round(hwPrice, 2).ToString
        If withInfo Then
            hw.partRemark = hwInfo
            If hwLength > 0 Then hw.partListArray(2) = Math.Round(hwLength, 1).ToString
        End If
        cab.cabPartList.Add(hw)
    End Sub

    ''' <summary>
    ''' Draws a board of the given size as a box outline through drawPart3DMergeMesh (part type by
    ''' name, texture, tag, model, part list) and turns it by rotAngle (degrees) about the axis
    ''' (rotAxisX, rotAxisY, rotAxisZ) through its corner.
    ''' </summary>
    Public Sub drawPanelRegion(posX As Double, posY As Double, posZ As Double, panelLX As Double, panelLY As Double, panelLZ As Double, panelID As Integer,
                               panelName As String, partOrientation As String, partTyp As Integer, partSubType As Integer, panelAreaID As Integer,
                               rotAngle As Double, rotAxisX As Double, rotAxisY As Double, rotAxisZ As Double)
        Dim countBefore As Integer = TelteDex2017.Model1.Entities.Count
        ' Length, width and thickness of the board by the plane it lies in.
        Dim sizes As Double() = If(partOrientation = "YZ", {panelLZ, panelLY, panelLX}, If(partOrientation = "XZ", {panelLX, panelLZ, panelLY}, {panelLX, panelLY, panelLZ}))
        drawPart3DMergeMesh(boxFace(posX, posY, posZ, panelLX, panelLY, panelLZ, partOrientation, False), boxFace(posX, posY, posZ, panelLX, panelLY, panelLZ, partOrientation, True),
                            partOrientation, sizes(0), sizes(1), sizes(2), 0, 0, 0, 0, posX, posY, posZ, panelLX, panelLY, panelLZ, panelID, panelName, partTyp, partSubType, panelAreaID)
        If TelteDex2017.Model1.Entities.Count = countBefore Then Exit Sub
        Dim ent As Entity = TelteDex2017.Model1.Entities(TelteDex2017.Model1.Entities.Count - 1)
        If rotAngle <> 0 And (rotAxisX <> 0 Or rotAxisY <> 0 Or rotAxisZ <> 0) Then
            ent.Rotate(rotAngle * Math.PI / 180, New Vector3D(rotAxisX, rotAxisY, rotAxisZ), New Point3D(posX, posY, posZ))
        End If
    End Sub

    ''' <summary>
    ''' Closed outline (5 points) of the lower (top = False) or upper face of a box board across the
    ''' plane it lies in: XY faces lie at z, YZ at x, XZ at y.
    ''' </summary>
    Private Function boxFace(posX As Double, posY As Double, posZ As Double, lx As Double, ly As Double, lz As Double, partOrientation As String, top As Boolean) As List(Of vec3DTC)
        Dim f As New List(Of vec3DTC)
        For Each c As Integer() In {({0, 0}), ({1, 0}), ({1, 1}), ({0, 1}), ({0, 0})}
            If partOrientation = "YZ" Then
                f.Add(New vec3DTC(posX + If(top, lx, 0), posY + c(0) * ly, posZ + c(1) * lz))
            ElseIf partOrientation = "XZ" Then
                f.Add(New vec3DTC(posX + c(0) * lx, posY + If(top, ly, 0), posZ + c(1) * lz))
            Else
                f.Add(New vec3DTC(posX + c(0) * lx, posY + c(1) * ly, posZ + If(top, lz, 0)))
            End If
        Next
        Return f
    End Function

    ''' <summary>
    ''' Lists a board just added to the model (the last entity) in the active cabinet's part list through
    ''' cabParameterList_cabPartList_Add (saved overrides, part-list row, part count); its material is
    ''' its part type's, its texture the one it was drawn with.
    ''' </summary>
    Public Sub addDrawnPartToPartList(bottom As List(Of vec3DTC), top As List(Of vec3DTC), panelID As Integer, panelAreaID As Integer,
                                      panelLX As Double, panelLY As Double, panelLZ As Double, posX As Double, posY As Double, posZ As Double,
                                      angleL As Double, angleR As Double, angleF As Double, angleB As Double, partOrientation As String, panelName As String,
                                      partTyp As Integer, partSubType As Integer, partThickness As Double, partLength As Double, partWidth As Double, grainRotated As Boolean,
                                      texture As String)
        Dim cab As cabParameter = cabParameterList(cabParameterActive)
        Dim material As String = If(partTyp >= 0 And partTyp < cab.partType.Count, If(cab.partType(partTyp).partTypeMaterialName, ""), "")
        Dim part As New cabParts(bottom, top, panelID, panelAreaID, panelLX, panelLY, panelLZ, posX, posY, posZ, 0, 0, 0, material, If(texture, ""),
                                 "", "", "", "", "", "", "", "", "", "", "", "", angleL, angleR, angleF, angleB, partOrientation, panelName, partTyp, partSubType,
                                 TelteDex2017.Model1.Entities.Count - 1, partThickness, partLength, partWidth)
        part.partGrainRotated = grainRotated
        changeVarsUI.cabParameterList_cabPartList_Add(part, panelName, grainRotated)
        Dim listed As Boolean = cab.cabPartList.Contains(part)
        ' The board, last in the list, joins the areas it bounds (top, bottom, sides, front, back).
        If listed Then fillAreaPartIDs(posX, panelName, panelAreaID, posY, posZ)
        ' The board's entity knows its part-list row ("cab_row", column 36), as the 2D drawings read it.
        Dim tag As Object = TelteDex2017.Model1.Entities(TelteDex2017.Model1.Entities.Count - 1).EntityData
        If listed AndAlso TypeOf tag Is partDetails Then CType(tag, partDetails).partIDPartlistStr = part.partListArray(36)
    End Sub

    ''' <summary>
    ''' Lays parts along a path: for each leg of linePoints one board whose cross-section is the
    ''' extent of crossSection (x across, z up), as long as the leg and turned into its direction.
    ''' </summary>
    Public Sub drawPartsOnLine(crossSection As List(Of vec3DTC), linePoints As List(Of vec3DTC), closed As Boolean, partName As String, partID As Integer,
                               areaID As Integer, angleStart As Double, angleEnd As Double, offsetZ As Double, partFlag As Double)
        If crossSection Is Nothing OrElse linePoints Is Nothing OrElse crossSection.Count < 2 OrElse linePoints.Count < 2 Then Exit Sub
        Dim minX As Double = crossSection.Min(Function(p) p.x), maxX As Double = crossSection.Max(Function(p) p.x)
        Dim minZ As Double = crossSection.Min(Function(p) p.z), maxZ As Double = crossSection.Max(Function(p) p.z)
        Dim thick As Double = maxX - minX, height As Double = maxZ - minZ
        If thick <= 0 Or height <= 0 Then Exit Sub
        Dim lastIndex As Integer = If(closed, linePoints.Count, linePoints.Count - 1)
        For i As Integer = 0 To lastIndex - 1
            Dim p0 As vec3DTC = linePoints(i)
            Dim p1 As vec3DTC = linePoints((i + 1) Mod linePoints.Count)
            Dim legLength As Double = Math.Sqrt((p1.x - p0.x) ^ 2 + (p1.y - p0.y) ^ 2)
            If legLength <= 0 Then Continue For
            Dim box As Mesh = Mesh.CreateBox(legLength, thick, height)
            box.Translate(0, minX, minZ + offsetZ)
            box.Rotate(Math.Atan2(p1.y - p0.y, p1.x - p0.x), Vector3D.AxisZ)
            box.Translate(p0.x, p0.y, p0.z)
            box.EntityData = New partDetails(0, partID, partName, legLength, thick, height, 0, 0, 0, 0, areaID)
            TelteDex2017.Model1.Entities.Add(box, 0, System.Drawing.Color.Beige)
        Next
    End Sub

    ''' <summary>
    ''' Connector name drawConnectors is placing; checkConnectionSet accepts only sets of that name.
    ''' </summary>
    Private checkConnectorName As String = ""

    ''' <summary>
    ''' A connection set fits an area when it is the connector being placed and the area is at least
    ''' as long as the set is valid from (connectionValidFrom); drawConnectors takes the fitting set
    ''' with the highest validFrom.
    ''' </summary>
    Private Function checkConnectionSet(conn As cncConnections, ca As connectionAreas) As Boolean
        Return conn.connectionName = checkConnectorName AndAlso conn.connectionValidFrom <= ca.connectionAreaLength
    End Function

    ''' <summary>
    ''' Connection areas of one part: its box and the box of its area go to the routine for its
    ''' kind: back panel, plinth, trims beside or on top of the cabinet, blind parts, otherwise by the
    ''' plane the part lies in (XY, YZ, XZ).
    ''' </summary>
    Public Sub calcConnectorAreas(cabPart As cabParts)
        Dim cab As cabParameter = cabParameterList(cabParameterActive)
        Dim partID1 As Integer = cab.cabPartList.IndexOf(cabPart)
        If partID1 < 0 Then Exit Sub
        Dim xs As Double = cabPart.posXprop, xe As Double = cabPart.posXprop + cabPart.lengthXprop
        Dim ys As Double = cabPart.posYprop, ye As Double = cabPart.posYprop + cabPart.lengthYprop
        Dim zs As Double = cabPart.posZprop, ze As Double = cabPart.posZprop + cabPart.lengthZprop
        Dim aXs, aXe, aYs, aYe, aZs, aZe As Double
        Dim areaID As Integer = cabPart.idParentAreaprop
        If areaID >= 0 And areaID < cab.cabAreaList.Count Then
            Dim a As cabArea = cab.cabAreaList(areaID)
            aXs = a.posXprop : aXe = a.posXprop + a.widthprop
            aYs = a.posYprop : aYe = a.posYprop + a.depthprop
            aZs = a.posZprop : aZe = a.posZprop + a.heightprop
        End If
        Dim partName As String = If(cabPart.partName, "")
        Dim orientation As String = Left(If(cabPart.partOrientation, ""), 2)
        If partName = nameRW Then
            calcConnectorAreasRW(cabPart, partName, partID1, xs, xe, ys, ye, zs, ze, aXs, aXe, aYs, aYe, aZs, aZe)
        ElseIf partName.StartsWith(nameSockel) Then
            calcConnectorAreasSockel(cabPart, partName, partID1, xs, xe, ys, ye, zs, ze, aXs, aXe, aYs, aYe, aZs, aZe)
        ElseIf partName = nameBlendeRechts Then
            calcConnectorAreasBlendeRechtsVonKorpus(cabPart, partName, partID1, xs, xe, ys, ye, zs, ze, aXs, aXe, aYs, aYe, aZs, aZe)
        ElseIf partName = nameBlendeLinks Then
            calcConnectorAreasBlendeLinksVonKorpus(cabPart, partName, partID1, xs, xe, ys, ye, zs, ze, aXs, aXe, aYs, aYe, aZs, aZe)
        ElseIf partName = nameBlendeOben Then
            calcConnectorAreasBlendeObenAufKorpus(cabPart, partName, partID1, xs, xe, ys, ye, zs, ze, aXs, aXe, aYs, aYe, aZs, aZe)
        ElseIf cabPart.partType = 44 Then
            calcConnectorAreasBlind(cabPart, partName, partID1, xs, xe, ys, ye, zs, ze, aXs, aXe, aYs, aYe, aZs, aZe)
        ElseIf orientation = "XY" Or orientation = "YX" Then
            calcConnectorAreasXYShort(cabPart, partName, partID1, xs, xe, ys, ye, zs, ze, aXs, aXe, aYs, aYe, aZs, aZe)
        ElseIf orientation = "YZ" Or orientation = "ZY" Then
            calcConnectorAreasYZShort(cabPart, partName, partID1, xs, xe, ys, ye, zs, ze, aXs, aXe, aYs, aYe, aZs, aZe)
        ElseIf orientation = "XZ" Or orientation = "ZX" Then
            calcConnectorAreasXZShort(cabPart, partName, partID1, xs, xe, ys, ye, zs, ze, aXs, aXe, aYs, aYe, aZs, aZe)
        End If
    End Sub
End Module
