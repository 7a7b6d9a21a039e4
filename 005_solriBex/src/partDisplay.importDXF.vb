' Reads a drawing file with Eyeshot's ReadAutodesk into the detail viewport and turns the newly
' added entities into cabinet data. That data covers side polygons from layers SL and SR, a
' counter outline and cross-sections, rectangular and circular cutouts for the current part, top
' holes, and room sizes for walls. The colour of an entity or of its layer picks what each line,
' polyline or circle means, and the layer name carries a number such as a cutout depth. Results go
' into the active entry of globalVars.cabParameterList, into partCNC and into
' globalVars.cabPartsBackupList. The raw imported entities are then replaced by one composite
' curve, and the side polygons are sorted and de-duplicated. If no left side polygon exists, the
' outline is handed to fillPolygonDXF, fitted to the finished part size when needed, and lifted
' above the part thickness.
Imports System.Runtime.InteropServices
Imports devDept.Eyeshot
Imports devDept.Graphics
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports devDept.Eyeshot.Control
Imports devDept.Serialization
Imports devDept.Geometry
Imports devDept.Eyeshot.Trees
Imports devDept.Collections
Partial Public Class partDisplay
    Inherits Form

    ''' <summary>
    ''' open3DPath is the drawing to import. The method reads from and writes to the form state
    ''' shared with the rest of partDisplay: partCNC (may be Nothing for a whole-cabinet import),
    ''' partFinishedLength, partFinishedWidth, partFinishedThickness and partActiveID. It also uses
    ''' the active cabinet selected by globalVars.cabParameterActive.
    ''' </summary>
    Public Sub importDXF(open3DPath As String)

        ' A path that does not exist leaves the viewport and all cabinet data untouched; no error
        ' is raised.
        If System.IO.File.Exists(open3DPath) Then
            ' Entity count before the import. Every later index arithmetic treats entities from
            ' this index upward as the ones just read from the file, so this must be taken before
            ' AddToScene.
            Dim count As Integer = ViewportLayout1Detail.Entities.Count
            ' DoWork performs the actual file read, and AddToScene appends its entities to
            ' ViewportLayout1Detail. The per-entity loop below looks up layer colours in
            ' ViewportLayout1Detail.Layers, so it runs only after this step.
            Dim odbFileName As Translators.ReadAutodesk = New Translators.ReadAutodesk(open3DPath)
            odbFileName.DoWork()
            odbFileName.AddToScene(ViewportLayout1Detail)

            ' x2 is the index into cabAreaList used for all hole and DXF shape lists below. It
            ' stays 0 when no part is loaded.
            Dim x2 As Integer = 0
            If Not partCNC Is Nothing Then
                x2 = partCNC.idParentAreaprop
                ' A wall part is forced to orientation "XYZ" before any orientation test, so the
                ' XY/YX hole branches never apply to walls.
                If partCNC.partName = cabConstants.nameWall Then
                    partCNC.partOrientation = "XYZ"
                End If

                If partCNC.partName = cabConstants.nameBodenUnten Then
                ElseIf partCNC.partName = cabConstants.nameBenchtop Then
                ElseIf partCNC.partName = cabConstants.nameSockelplatte Then
                Else

                    ' For a part lying in the XY plane, existing top holes are cleared here.
                    ' Circles in this import then add holes to a fresh list instead of appending
                    ' to the old ones. Bottom, benchtop and plinth panels are excluded by the
                    ' empty branches above.
                    If partCNC.partOrientation = "XY" Or partCNC.partOrientation = "YX" Then
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(x2).cabAreaParameters.shapeHolesTop.Clear()
                    ElseIf partCNC.partName = cabConstants.nameSeiteLinks Or
                    partCNC.partName = cabConstants.nameSichtseiteLinks Then
                    ElseIf partCNC.partOrientation = "YZ" Or
                    partCNC.partOrientation = "ZY" Then
                    ElseIf (partCNC.partOrientation = "XZ" Or
                        partCNC.partOrientation = "ZX") And partCNC.partName = cabConstants.nameRW Then
                    ElseIf partCNC.partOrientation = "XYZ" Or
                        partCNC.partOrientation = "XZ" Or
                        partCNC.partName.Contains("_f") Then

                    End If
                End If
            End If

            Dim setNewCounterpart As Boolean = True
            ' Number of entities the file added. More than one entity, or a wall drawn as a single
            ' entity, selects the detailed per-entity pass. A single non-wall entity selects the
            ' simpler conversion further down.
            Dim addedItem As Integer = ViewportLayout1Detail.Entities.Count - count
            If addedItem > 1 OrElse
            (partCNC.partName = cabConstants.nameWall And addedItem = 1) Then

                ' Three accumulators for the result curve. dxfPoly gets line segments rebuilt from
                ' polylines, dxfCrossection gets red-free lines and arcs when no part is loaded,
                ' and dxfRoom gets a copy of the wall outline. Only one of them is finally put
                ' back into the viewport.
                Dim dxfRoom As New CompositeCurve()
                Dim dxfPoly As New CompositeCurve()
                Dim dxfCrossection As New CompositeCurve()
                If Not partCNC Is Nothing Then
                    ' Cutouts of the current part are rebuilt from scratch on each import,
                    ' matching the cleared list view below, which shows one label per cutout.
                    partCNC.partCutouts.Clear()
                End If

                ListViewEx1.Items.Clear()
                ' The counter polygon, cross-sections and both side polygons of the active cabinet
                ' are emptied, so these lists only ever hold data from the file imported now.
                globalVars.cabParameterList(globalVars.cabParameterActive).cabCounterPolygon.Clear()
                globalVars.cabParameterList(globalVars.cabParameterActive).cabCounterCrossections.Clear()
                globalVars.cabParameterList(globalVars.cabParameterActive).cabSideLeftPolygon.Clear()
                globalVars.cabParameterList(globalVars.cabParameterActive).cabSideRightPolygon.Clear()
                ' limiter is the index of the first imported entity; a count of zero starts at the
                ' first entity in the viewport.
                Dim limiter As Integer = count
                If count <= 0 Then
                    limiter = 0
                End If
                For i = limiter To ViewportLayout1Detail.Entities.Count - 1
                    Dim entityDXF = ViewportLayout1Detail.Entities(i)
                    Dim entityDXFLayer As String = entityDXF.LayerName

                    If i >= count - 1 Then

                        ' Layer colour lookup. Black is the default when the entity's layer is not
                        ' found in the viewport layers; if several layers share the name, the last
                        ' one wins. Many branches below test either this layer colour or the
                        ' entity's own colour.
                        Dim colorActive As Color = Color.Black
                        For Each layerItem As Layer In ViewportLayout1Detail.Layers
                            If layerItem.Name = entityDXFLayer Then
                                colorActive = layerItem.Color
                            End If
                        Next
                        ' Lines and arcs contribute only their first two vertices, read as X/Y
                        ' with Z forced to 0. A layer named SL or SR (any case) feeds the left or
                        ' right side polygon; everything else is used only when no part is loaded.
                        If (TypeOf entityDXF Is devDept.Eyeshot.Entities.Line Or
                        TypeOf entityDXF Is devDept.Eyeshot.Entities.Arc) Then
                            If entityDXFLayer.ToUpper = "SL" Then
                                globalVars.cabParameterList(globalVars.cabParameterActive).cabSideLeftPolygon.Add(
                                New vec3DTC(CType(entityDXF.Vertices(0), devDept.Geometry.Point2D).X,
                                CType(entityDXF.Vertices(0), devDept.Geometry.Point2D).Y, 0))
                                globalVars.cabParameterList(globalVars.cabParameterActive).cabSideLeftPolygon.Add(
                                New vec3DTC(CType(entityDXF.Vertices(1), devDept.Geometry.Point2D).X,
                                 CType(entityDXF.Vertices(1), devDept.Geometry.Point2D).Y, 0))
                            ElseIf entityDXFLayer.ToUpper = "SR" Then

                                globalVars.cabParameterList(globalVars.cabParameterActive).cabSideRightPolygon.Add(
                                New vec3DTC(CType(entityDXF.Vertices(0), devDept.Geometry.Point2D).X,
                                CType(entityDXF.Vertices(0), devDept.Geometry.Point2D).Y, 0))
                                globalVars.cabParameterList(globalVars.cabParameterActive).cabSideRightPolygon.Add(
                                New vec3DTC(CType(entityDXF.Vertices(1), devDept.Geometry.Point2D).X,
                                 CType(entityDXF.Vertices(1), devDept.Geometry.Point2D).Y, 0))

                            ElseIf partCNC Is Nothing Then
                                ' Red (R=255, B=0) lines chain into the counter polygon. The first
                                ' one (polygon still empty) calls changeVarsUI.loadTC3Dcabinet(2),
                                ' sets cabDetailTopRightprop to 4 and stores its start point. Each
                                ' red line then adds its end point, so segments A→B and B→C give
                                ' [A, B, C]. This works only when the segments come in drawing
                                ' order.
                                If colorActive.R = 255 And colorActive.B = 0 Then
                                    dxfPoly.CurveList.Clear()
                                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabCounterPolygon.Count = 0 Then
                                        changeVarsUI.loadTC3Dcabinet(2)
                                        globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopRightprop = 4
                                        globalVars.cabParameterList(globalVars.cabParameterActive).cabCounterPolygon.Add(
                                    New vec3DTC(CType(entityDXF.Vertices(0), devDept.Geometry.Point2D).X,
                                     CType(entityDXF.Vertices(0), devDept.Geometry.Point2D).Y, 0))
                                    End If
                                    globalVars.cabParameterList(globalVars.cabParameterActive).cabCounterPolygon.Add(
                                    New vec3DTC(CType(entityDXF.Vertices(1), devDept.Geometry.Point2D).X,
                                     CType(entityDXF.Vertices(1), devDept.Geometry.Point2D).Y, 0))
                                Else
                                    ' Non-red lines and arcs without a loaded part are kept as
                                    ' curves and become the displayed cross-section, if no longer
                                    ' dxfPoly is available.
                                    dxfCrossection.CurveList.Add(entityDXF)
                                End If

                            End If

                        ElseIf TypeOf entityDXF Is LinearPath Then

                            ' dstX/dstY = -1 marks that no previous vertex has been seen yet. The
                            ' min/max sentinels of ±9999 start the bounding box that later
                            ' branches use as rectangle corners. The box follows the vertices as
                            ' long as they lie within that range.
                            Dim dstX As Double = -1
                            Dim dstY As Double = -1
                            Dim dstXMin As Double = 9999
                            Dim dstYMin As Double = 9999
                            Dim dstXMax As Double = -9999
                            Dim dstYMax As Double = -9999


                            For Each pt As devDept.Geometry.Point3D In entityDXF.Vertices
                                Dim entityPt = pt
                                If entityPt.X > dstXMax Then
                                    dstXMax = entityPt.X
                                End If
                                If entityPt.X < dstXMin Then
                                    dstXMin = entityPt.X
                                End If
                                If entityPt.Y > dstYMax Then
                                    dstYMax = entityPt.Y
                                End If
                                If entityPt.Y < dstYMin Then
                                    dstYMin = entityPt.Y
                                End If

                                ' From the second vertex on, a line from the previous vertex to
                                ' this one is added to dxfPoly. Steps of 0.01 or less in both X
                                ' and Y are skipped, so repeated points add no zero-length
                                ' segments. For example, (0,0),(0,0),(100,0) yields a single line
                                ' (0,0)-(100,0).
                                If dstX <> -1 Or dstY <> -1 Then
                                    If Math.Abs(dstX - entityPt.X) > 0.01 Or
                              Math.Abs(dstY - entityPt.Y) > 0.01 Then
                                        Dim test As New devDept.Eyeshot.Entities.Line(
                                    New devDept.Geometry.Point3D(dstX, dstY, 0),
                                     New devDept.Geometry.Point3D(entityPt.X, entityPt.Y, 0))
                                        dxfPoly.CurveList.Add(test)
                                    End If
                                End If
                                dstX = entityPt.X
                                dstY = entityPt.Y
                            Next
                            ' An SL or SR polyline contributes only its first two vertices to the
                            ' side polygon, just like a line. The remaining vertices only affect
                            ' dxfPoly and the box.
                            If entityDXFLayer.ToUpper = "SL" Then
                                globalVars.cabParameterList(globalVars.cabParameterActive).cabSideLeftPolygon.Add(
                                New vec3DTC(CType(entityDXF.Vertices(0), devDept.Geometry.Point2D).X,
                                CType(entityDXF.Vertices(0), devDept.Geometry.Point2D).Y, 0))
                                globalVars.cabParameterList(globalVars.cabParameterActive).cabSideLeftPolygon.Add(
                                New vec3DTC(CType(entityDXF.Vertices(1), devDept.Geometry.Point2D).X,
                                 CType(entityDXF.Vertices(1), devDept.Geometry.Point2D).Y, 0))

                            ElseIf entityDXFLayer.ToUpper = "SR" Then

                                globalVars.cabParameterList(globalVars.cabParameterActive).cabSideRightPolygon.Add(
                                New vec3DTC(CType(entityDXF.Vertices(0), devDept.Geometry.Point2D).X,
                                CType(entityDXF.Vertices(0), devDept.Geometry.Point2D).Y, 0))
                                globalVars.cabParameterList(globalVars.cabParameterActive).cabSideRightPolygon.Add(
                                New vec3DTC(CType(entityDXF.Vertices(1), devDept.Geometry.Point2D).X,
                                 CType(entityDXF.Vertices(1), devDept.Geometry.Point2D).Y, 0))

                            ElseIf ((colorActive.G = 255 Or
                                entityDXF.Color.G = 255) And
                                Val(entityDXFLayer) = 0) And
                                partCNC.partName <> cabConstants.nameWall Then
                                ' dxfPoly is cleared so the cross-section rectangle does not end
                                ' up in the displayed outline. All cutout and cross-section
                                ' branches are gated by cabMath.checkVersionOK(202316); when it
                                ' returns False, the entity is silently ignored.
                                If cabMath.checkVersionOK(202316) Then
                                    dxfPoly.CurveList.Clear()
                                    globalVars.cabParameterList(globalVars.cabParameterActive).cabCounterCrossections.Add(
                                    New vec3DTC(dstXMin, dstYMin, 0, entityDXFLayer))
                                    globalVars.cabParameterList(globalVars.cabParameterActive).cabCounterCrossections.Add(
                                    New vec3DTC(dstXMax, dstYMin, 0, entityDXFLayer))
                                    globalVars.cabParameterList(globalVars.cabParameterActive).cabCounterCrossections.Add(
                                    New vec3DTC(dstXMax, dstYMax, 0, entityDXFLayer))
                                    globalVars.cabParameterList(globalVars.cabParameterActive).cabCounterCrossections.Add(
                                    New vec3DTC(dstXMin, dstYMax, 0, entityDXFLayer))
                                End If

                            ElseIf ((colorActive.B = 255 Or
                                entityDXF.Color.B = 255) And
                                partCNC.partName <> cabConstants.nameWall) Then

                                If cabMath.checkVersionOK(202316) Then
                                    If partCNC.partName = cabConstants.nameWall Then


                                        dxfPoly.CurveList.Clear()

                                        Dim secondPartDX As String = "0"
                                        Dim xPartDX As String = "0"
                                        Dim length As String =
                                        (dstXMax - dstXMin).ToString
                                        Dim width As String =
                                        (dstYMax - dstYMin).ToString
                                        Dim height As String =
                                        Val(entityDXFLayer).ToString

                                        Dim ms1 As Integer = InStr(entityDXFLayer, "MS")
                                        Dim ms2 As Integer = InStr(entityDXFLayer, "Z")
                                        Dim numberofVDs As String = 0
                                        Dim zPosPart As String = 0
                                        If ms1 > 0 Then
                                            numberofVDs =
                                            Val(Mid(entityDXFLayer, InStr(entityDXFLayer, "MS") + 2))
                                        End If
                                        If ms2 > 0 Then
                                            zPosPart =
                                            Val(Mid(entityDXFLayer, InStr(entityDXFLayer, "Z") + 1))
                                        End If

                                        If dstYMin < -1 * Val(width) And
                                        dstXMin < Val(width) Then
                                            length = (dstYMax - dstYMin).ToString
                                            width = (dstXMax - dstXMin).ToString
                                            secondPartDX = "1"
                                            xPartDX = "270"

                                        ElseIf (dstYMin < -1 * Val(width)) And
                                        dstXMax >
                                        cabDimensions.roomWidth - Val(width) Then

                                            length = (dstYMax - dstYMin).ToString
                                            width = (dstXMax - dstXMin).ToString
                                            secondPartDX = "2"
                                            xPartDX = "90"

                                        End If

                                        changeVarsUI.loadTC3Dcabinet(2)

                                        'Write Part in first Cabinet
                                        If setNewCounterpart = True Then
                                            Dim closeOnly As Integer = 0
                                            globalVars.cabAreaParameterBackupList.RemoveAll(Function(p) p.cabParameterActiveID = closeOnly)
                                            globalVars.cabPartsBackupList.RemoveAll(Function(p) p.cabParameterActiveID = closeOnly)
                                            globalVars.cabParameterList.RemoveAt(closeOnly)
                                            globalVars.cabParameterActive = 0
                                            globalVars.maxCab = 1
                                            setNewCounterpart = False
                                        End If


                                        globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = xPartDX
                                        globalVars.cabParameterList(globalVars.cabParameterActive).cabWall = secondPartDX
                                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop = dstXMin
                                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop = dstYMin
                                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop = Val(zPosPart)
                                        globalVars.cabParameterList(globalVars.cabParameterActive).cabParaWidthprop = Val(length)
                                        globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop = Val(width)
                                        globalVars.cabParameterList(globalVars.cabParameterActive).cabParaHeightprop = Val(height)
                                        globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoVDprop = Val(numberofVDs)

                                        If xPartDX = "270" Then
                                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXText =
                                        cabDimensions.roomDepth1 + dstYMin
                                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYText =
                                        dstXMin
                                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZText =
                                    Val(zPosPart)
                                        ElseIf xPartDX = "90" Then
                                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXText =
                                        -1 * (dstYMin + Val(length))
                                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYText =
                                        cabDimensions.roomWidth - dstXMax
                                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZText =
                                        Val(zPosPart)
                                        Else
                                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXText =
                                        dstXMin
                                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYText =
                                        dstYMin + Val(width)
                                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZText =
                                        Val(zPosPart)
                                        End If

                                    Else

                                        ' Blue polylines on a non-wall part become rectangular
                                        ' cutouts (type 2). The label is built from the language
                                        ' prefix, trennerDescription, then xmin / ymin / width /
                                        ' height / depth, and is shown in the list view and stored
                                        ' on the cutout. A box 100..300 by 50..90 on layer "8"
                                        ' gives width 200 and height 40. Its depth comes from
                                        ' cabMath.valFromString of the layer name.
                                        dxfPoly.CurveList.Clear()
                                        Dim radiusCircle = cabMath.valFromString(entityDXFLayer)
                                        Dim nutLabel As String =
                                            globalVars.useLanguage.PartDisplayNutLanguage +
                                            trennerDescription +
                                            dstXMin.ToString + " / " +
                                            dstYMin.ToString + " / " +
                                            (dstXMax - dstXMin).ToString + " / " +
                                            (dstYMax - dstYMin).ToString + " / " +
                                            radiusCircle.ToString
                                        ' partCutouts.Last is the cutout just added, so the list
                                        ' view entry and partCutouts stay in the same order. The
                                        ' corners are stored counter-clockwise starting at the
                                        ' minimum corner, with corner radius 0.
                                        partCNC.partCutouts.Add(New cabParts.Cutout)
                                        ListViewEx1.Items.Add(nutLabel)
                                        partCNC.partCutouts.Last.cutoutString = nutLabel
                                        'type 2 = rectangular Cutout
                                        partCNC.partCutouts.Last.cutoutType = 2
                                        partCNC.partCutouts.Last.cutoutVertices.Add(
                                         New vec3DTC(dstXMin, dstYMin, 0))
                                        partCNC.partCutouts.Last.cutoutVertices.Add(
                                         New vec3DTC(dstXMin + (dstXMax - dstXMin), dstYMin, 0))
                                        partCNC.partCutouts.Last.cutoutVertices.Add(
                                         New vec3DTC(dstXMin + (dstXMax - dstXMin), dstYMin + (dstYMax - dstYMin), 0))
                                        partCNC.partCutouts.Last.cutoutVertices.Add(
                                         New vec3DTC(dstXMin, dstYMin + (dstYMax - dstYMin), 0))
                                        partCNC.partCutouts.Last.cutoutCornerRadius = 0
                                        partCNC.partCutouts.Last.cutoutDepth = radiusCircle

                                        'globalvariable support for CNC part backup
                                        Dim cabPartBuFi =
                                     globalVars.cabPartsBackupList.Where(
                                     Function(p) p.cabParameterActiveID =
                                     globalVars.cabParameterActive And p.partIDStr =
                                    partCNC.idPartStr).ToList

                                        Dim cabParTmp As New cabPartsParameter
                                        cabParTmp.partIDStr = partCNC.idPartStr
                                        cabParTmp.cabParameterActiveID = globalVars.cabParameterActive
                                        cabParTmp.cutoutsList = partCNC.partCutouts

                                        If cabPartBuFi.Count = 0 Then
                                            cabDrawing.cabPartsBackup(cabParTmp)
                                        Else
                                            cabPartBuFi(0).cutoutsList = partCNC.partCutouts

                                        End If
                                    End If
                                End If
                            ElseIf ((colorActive.G = 255 Or
                                entityDXF.Color.G = 255) And
                                partCNC.partName <> cabConstants.nameWall) Then

                                If cabMath.checkVersionOK(202316) Then
                                    dxfPoly.CurveList.Clear()
                                    Dim radiusCircle = cabMath.valFromString(entityDXFLayer)
                                    ' Minimum coordinates below 1, including negative ones, snap
                                    ' to 0 before the width and height are computed. So xmin 0.5
                                    ' and xmax 100.5 give xmin 0 and width 100.5, which stretches
                                    ' the cutout to the part edge.
                                    If dstYMin < 1 Then dstYMin = 0
                                    If dstXMin < 1 Then dstXMin = 0
                                    Dim reccLabel As String = ComboBoxEx1.Items.Item(1) &
                                         trennerDescription &
                                    dstXMin & " / " &
                                    dstYMin & " / " &
                                    (dstXMax - dstXMin) & " / " &
                                    (dstYMax - dstYMin) & " / " &
                                    radiusCircle
                                    partCNC.partCutouts.Add(New cabParts.Cutout)
                                    ListViewEx1.Items.Add(reccLabel)
                                    partCNC.partCutouts.Last.cutoutString = reccLabel
                                    'type 2 = rectangular Cutout
                                    partCNC.partCutouts.Last.cutoutType = 2
                                    partCNC.partCutouts.Last.cutoutVertices.Add(
                                         New vec3DTC(dstXMin, dstYMin, 0))
                                    partCNC.partCutouts.Last.cutoutVertices.Add(
                                         New vec3DTC(dstXMin + (dstXMax - dstXMin), dstYMin, 0))
                                    partCNC.partCutouts.Last.cutoutVertices.Add(
                                         New vec3DTC(dstXMin + (dstXMax - dstXMin), dstYMin + (dstYMax - dstYMin), 0))
                                    partCNC.partCutouts.Last.cutoutVertices.Add(
                                         New vec3DTC(dstXMin, dstYMin + (dstYMax - dstYMin), 0))
                                    partCNC.partCutouts.Last.cutoutCornerRadius = 0
                                    partCNC.partCutouts.Last.cutoutDepth = radiusCircle

                                    'globalvariable support for CNC part backup
                                    Dim cabPartBuFi =
                                     globalVars.cabPartsBackupList.Where(
                                     Function(p) p.cabParameterActiveID =
                                     globalVars.cabParameterActive And p.partIDStr =
                                    partCNC.idPartStr).ToList
                                    Dim cabParTmp As New cabPartsParameter
                                    cabParTmp.partIDStr = partCNC.idPartStr
                                    cabParTmp.cabParameterActiveID = globalVars.cabParameterActive
                                    cabParTmp.cutoutsList = partCNC.partCutouts

                                    If cabPartBuFi.Count = 0 Then
                                        cabDrawing.cabPartsBackup(cabParTmp)
                                    Else
                                        cabPartBuFi(0).cutoutsList = partCNC.partCutouts

                                    End If

                                End If
                            Else
                                ' Any other colour only matters for a wall that is either on a
                                ' black layer or was imported as a single entity. In that case,
                                ' all segments gathered so far in dxfPoly are copied into dxfRoom,
                                ' and the room size is read from dxfPoly's end point.
                                If Not partCNC Is Nothing Then
                                    If partCNC.partName = cabConstants.nameWall _
                                      And
                                      ((colorActive.R = 0 And colorActive.G = 0 And colorActive.B = 0) Or
                                      addedItem = 1) Then


                                        For Each ent In dxfPoly.CurveList
                                            dxfRoom.CurveList.Add(ent)
                                        Next

                                        ' Room width is the end point's X and both room depths are
                                        ' its absolute Y. An outline ending at (4200, -3100) gives
                                        ' roomWidth 4200 and roomDepth1 = roomDepth2 = 3100.
                                        cabDimensions.roomWidth =
                                           CType(dxfPoly.EndPoint, devDept.Geometry.Point2D).X
                                        cabDimensions.roomDepth1 =
                                            Math.Abs(
                                            CType(dxfPoly.EndPoint, devDept.Geometry.Point2D).Y)
                                        cabDimensions.roomDepth2 = cabDimensions.roomDepth1

                                    End If
                                End If
                            End If

                        ElseIf TypeOf entityDXF Is devDept.Eyeshot.Entities.Circle Then
                            count = count
                            ' Circles carry their data in three places. The centre is the
                            ' position, Diameter is stored in radBoltCircle, and the layer name
                            ' holds the depth through cabMath.valFromString. The sign and size of
                            ' radBoltCircle then pick the branch below.
                            Dim ciShape As devDept.Eyeshot.Entities.Circle = entityDXF
                            Dim dstX As Double = ciShape.Center.X
                            Dim dstY As Double = ciShape.Center.Y
                            Dim radBoltCircle As Double = ciShape.Diameter
                            Dim radiusCircle As Double = cabMath.valFromString(ciShape.LayerName)
                            ' Green marks a rectangular-style entry: radBoltCircle becomes minus
                            ' half the diameter. A green circle of diameter 35 therefore gives
                            ' -17.5 and goes to the negative branch with radius 17.5. A non-green
                            ' circle keeps its full diameter as a positive value.
                            If ciShape.Color.G = 255 Or colorActive.G = 255 Then radBoltCircle = -1 * radBoltCircle / 2
                            ' Only non-green circles wider than 2000 can reach this branch,
                            ' because green ones are negative. Depending on the part, it clears
                            ' that part's DXF shape list for the current area. For a part lying in
                            ' XY/YX, it instead appends a top hole built from this circle.
                            If radBoltCircle > 2000 And cabMath.checkVersionOK(202316) Then
                                If partCNC.partName = cabConstants.nameBodenUnten Then
                                    globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(x2).cabAreaParameters.shapePolygonDXFBottom.Clear()

                                ElseIf partCNC.partName = cabConstants.nameBenchtop Then

                                    globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(x2).cabAreaParameters.shapePolygonDXFBenchtop.Clear()

                                ElseIf partCNC.partName = cabConstants.nameSockelplatte Then
                                    globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(x2).cabAreaParameters.shapePolygonDXFPlinthPanel.Clear()
                                ElseIf partCNC.partName = cabConstants.nameRail Or partCNC.partName = cabConstants.nameRail & "__VV" Then

                                    globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(x2).cabAreaParameters.shapePolygonDXFRail1.Clear()

                                ElseIf partCNC.partName = cabConstants.nameRail Or partCNC.partName = cabConstants.nameRail & "__HH" Then
                                    globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(x2).cabAreaParameters.shapePolygonDXFRail2.Clear()

                                ElseIf partCNC.partOrientation = "XY" Or
                partCNC.partOrientation = "YX" Then
                                    ' The new hole is addressed by index Count - 1 right after
                                    ' Add, so its fields are filled on the entry just created.
                                    ' Position comes from the centre, diameter from radBoltCircle,
                                    ' and depth from the layer name.
                                    globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(x2).cabAreaParameters.shapeHolesTop.Add(New cncHoles)
                                    Dim actArea As Integer =
                                    globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(x2).cabAreaParameters.shapeHolesTop.Count - 1
                                    globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(x2).cabAreaParameters.shapeHolesTop(actArea).holePosX = dstX
                                    globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(x2).cabAreaParameters.shapeHolesTop(actArea).holePosY = dstY
                                    globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(x2).cabAreaParameters.shapeHolesTop(actArea).holeDiameter = radBoltCircle

                                    globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(x2).cabAreaParameters.shapeHolesTop(actArea).holeDepth = radiusCircle
                                    ' The depth sign sets the drilling direction. A negative depth
                                    ' gives +Z, and zero or a positive depth gives -Z.
                                    If radiusCircle < 0 Then
                                        globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(x2).cabAreaParameters.shapeHolesTop(actArea).holeDirection = New vec3DTC(0, 0, 1)
                                    Else
                                        globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(x2).cabAreaParameters.shapeHolesTop(actArea).holeDirection = New vec3DTC(0, 0, -1)
                                    End If
                                ElseIf partCNC.partName = cabConstants.nameSeiteLinks Then
                                    globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(x2).cabAreaParameters.shapePolygonDXFLeft.Clear()

                                ElseIf partCNC.partName = cabConstants.nameSichtseiteLinks Then
                                    globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(x2).cabAreaParameters.shapePolygonDXFLeft.Clear()

                                ElseIf partCNC.partOrientation = "YZ" Or
                    partCNC.partOrientation = "ZY" Then
                                    globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(x2).cabAreaParameters.shapePolygonDXFRight.Clear()

                                ElseIf (partCNC.partOrientation = "XZ" Or
                    partCNC.partOrientation = "ZX") And
                   partCNC.partName = cabConstants.nameRW Then
                                    globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(x2).cabAreaParameters.shapePolygonDXFBack.Clear()
                                ElseIf partCNC.partOrientation = "XYZ" Or
                    partCNC.partOrientation = "XZ" Or
                    partCNC.partName.Contains("_f") Then
                                    ' For front parts (orientation XYZ or XZ, or a name containing
                                    ' "_f"), the part's backup record gets shapeID 0 and an empty
                                    ' front DXF polygon. A new record is created through
                                    ' cabDrawing.cabPartsBackup if none exists for this cabinet
                                    ' and part id.
                                    Dim preselBackupList =
                                globalVars.cabPartsBackupList.Where(
                                Function(p) p.cabParameterActiveID =
                                    globalVars.cabParameterActive And p.partIDStr =
                                    partCNC.idPartStr).ToList
                                    Dim savedParts As New cabPartsParameter
                                    savedParts.cabParameterActiveID = globalVars.cabParameterActive
                                    savedParts.partIDStr = partCNC.idPartStr
                                    savedParts.shapeID = 0
                                    savedParts.shapePolygonDXFFront.Clear()
                                    If preselBackupList.Count = 0 Then
                                        cabDrawing.cabPartsBackup(savedParts)
                                    Else
                                        preselBackupList(0).shapeID = 0
                                        preselBackupList(0).shapePolygonDXFFront.Clear()

                                    End If

                                End If
                            ElseIf radBoltCircle > 0 And cabMath.checkVersionOK(202316) Then

                                ' A positive value here is the full diameter of a non-green circle
                                ' of at most 2000. It becomes a circular cutout (type 1) with the
                                ' centre as its only vertex. The label shows x / y / diameter /
                                ' TextBoxX12's text / depth. Note that cutoutCornerRadius receives
                                ' this diameter, not half of it.
                                Dim nutLabel As String =
                            globalVars.useLanguage.PartDisplayBohrungLanguage +
                             trennerDescription +
                            dstX.ToString + " / " +
                            dstY.ToString + " / " +
                            Math.Abs(radBoltCircle).ToString + " / " +
                            TextBoxX12.Text + " / " +
                            radiusCircle.ToString
                                partCNC.partCutouts.Add(New cabParts.Cutout)
                                ListViewEx1.Items.Add(nutLabel)
                                partCNC.partCutouts.Last.cutoutString = nutLabel
                                'type 1 = circular Cutout
                                partCNC.partCutouts.Last.cutoutType = 1
                                partCNC.partCutouts.Last.cutoutVertices.Add(New vec3DTC(dstX, dstY, 0))
                                partCNC.partCutouts.Last.cutoutCornerRadius = Math.Abs(radBoltCircle)
                                partCNC.partCutouts.Last.cutoutDepth = radiusCircle

                                'globalvariable support for CNC part backup
                                Dim cabPartBuFi =
                                 globalVars.cabPartsBackupList.Where(
                                Function(p) p.cabParameterActiveID =
                                globalVars.cabParameterActive And p.partIDStr =
                               partCNC.idPartStr).ToList
                                Dim cabParTmp As New cabPartsParameter
                                cabParTmp.partIDStr = partCNC.idPartStr
                                cabParTmp.cabParameterActiveID = globalVars.cabParameterActive
                                cabParTmp.cutoutsList = partCNC.partCutouts

                                If cabPartBuFi.Count = 0 Then
                                    cabDrawing.cabPartsBackup(cabParTmp)
                                Else
                                    cabPartBuFi(0).cutoutsList = partCNC.partCutouts

                                End If

                            ElseIf radBoltCircle < 0 And cabMath.checkVersionOK(202316) Then
                                ' Centres closer than 1 to either axis, or negative, snap to 0,
                                ' following the same rule as the green rectangle corners. The
                                ' value stored as the corner radius is the half diameter computed
                                ' above.
                                If dstX < 1 Then dstX = 0
                                If dstY < 1 Then dstY = 0
                                ' The label prefix is the first entry of ComboBoxEx1, so green
                                ' circles and green rectangles are told apart in the list view by
                                ' its first and second entries.
                                Dim reccLabel As String = ComboBoxEx1.Items.Item(0) &
                                            trennerDescription &
                                dstX & " / " &
                                dstY & " / " &
                                Math.Abs(radBoltCircle) & " / " &
                                TextBoxX12.Text & " / " & radiusCircle
                                partCNC.partCutouts.Add(New cabParts.Cutout)
                                ListViewEx1.Items.Add(reccLabel)
                                partCNC.partCutouts.Last.cutoutString = reccLabel
                                'type 1 = circular Cutout
                                partCNC.partCutouts.Last.cutoutType = 1
                                partCNC.partCutouts.Last.cutoutVertices.Add(New vec3DTC(dstX, dstY, 0))
                                partCNC.partCutouts.Last.cutoutCornerRadius = Math.Abs(radBoltCircle)
                                partCNC.partCutouts.Last.cutoutDepth = radiusCircle

                                'globalvariable support for CNC part backup
                                Dim cabPartBuFi =
                                 globalVars.cabPartsBackupList.Where(
                                Function(p) p.cabParameterActiveID =
                                globalVars.cabParameterActive And p.partIDStr =
                               partCNC.idPartStr).ToList
                                Dim cabParTmp As New cabPartsParameter
                                cabParTmp.partIDStr = partCNC.idPartStr
                                cabParTmp.cabParameterActiveID = globalVars.cabParameterActive
                                cabParTmp.cutoutsList = partCNC.partCutouts

                                If cabPartBuFi.Count = 0 Then
                                    cabDrawing.cabPartsBackup(cabParTmp)
                                Else
                                    cabPartBuFi(0).cutoutsList = partCNC.partCutouts

                                End If
                            End If
                        End If
                    End If
                Next

                ' Without a left side polygon, every raw imported entity is removed and one curve
                ' takes their place. dxfPoly wins with more than two segments, then dxfCrossection
                ' with more than two curves, then any room outline. If none qualifies, the
                ' imported entities are simply gone.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabSideLeftPolygon.Count = 0 Then

                    ViewportLayout1Detail.Entities.RemoveRange(count, addedItem)
                    If dxfPoly.CurveList.Count > 2 Then
                        ViewportLayout1Detail.Entities.Add(dxfPoly)
                    ElseIf dxfCrossection.CurveList.Count > 2 Then
                        ViewportLayout1Detail.Entities.Add(dxfCrossection)
                    ElseIf dxfRoom.CurveList.Count > 0 Then
                        ViewportLayout1Detail.Entities.Add(dxfRoom)
                    End If
                End If

            ElseIf ViewportLayout1Detail.Entities.Count > count Then

                ' Single imported entity on a non-wall part: its vertices are rebuilt into a
                ' CompositeCurve of lines, using the same previous-vertex rule and 0.01 threshold
                ' as the polyline pass.
                Dim dxfEntity = ViewportLayout1Detail.Entities.Last
                Dim dxfPoly As New CompositeCurve()

                Dim dstX As Double = -1
                Dim dstY As Double = -1

                For Each pt As devDept.Geometry.Point3D In dxfEntity.Vertices
                    Dim entityPt = pt

                    If dstX <> -1 Or dstY <> -1 Then
                        If Math.Abs(dstX - entityPt.X) > 0.01 Or
                              Math.Abs(dstY - entityPt.Y) > 0.01 Then
                            Dim test As New devDept.Eyeshot.Entities.Line(
                                    New devDept.Geometry.Point3D(dstX, dstY, 0),
                                     New devDept.Geometry.Point3D(entityPt.X, entityPt.Y, 0))
                            dxfPoly.CurveList.Add(test)
                        End If
                    End If
                    dstX = entityPt.X
                    dstY = entityPt.Y
                Next

                ' If the reader produced exactly one entity and it already is a CompositeCurve,
                ' that object is used directly. DirectCast throws for any other type; the empty
                ' Catch then keeps the rebuilt line chain.
                If odbFileName.Entities IsNot Nothing AndAlso odbFileName.Entities.Count = 1 Then
                    Try
                        dxfPoly = DirectCast(odbFileName.Entities(0), CompositeCurve)
                    Catch ex As Exception

                    End Try
                End If

                ' The single entity at index count is swapped for the curve, so the viewport again
                ' holds exactly one entity from this import.
                ViewportLayout1Detail.Entities.RemoveRange(count, 1)
                ViewportLayout1Detail.Entities.Add(dxfPoly)

            End If
            ' Left side points are sorted by Y, and a point is dropped only when it equals the
            ' previously kept point in x, y and z. For example, (5,0),(0,10),(5,0) sorts to
            ' (5,0),(5,0),(0,10) and ends as (5,0),(0,10). LINQ OrderBy is stable, so points with
            ' equal Y keep their import order.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabSideLeftPolygon.Count > 0 Then

                Dim orderidVec3D As New List(Of vec3DTC)
                For Each itm As vec3DTC In
                    globalVars.cabParameterList(
                    globalVars.cabParameterActive).cabSideLeftPolygon.OrderBy(Function(a) a.y).ToList
                    orderidVec3D.Add(itm)
                Next
                globalVars.cabParameterList(globalVars.cabParameterActive).cabSideLeftPolygon.Clear()
                For i = 0 To orderidVec3D.Count - 1
                    If i > 0 Then
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabSideLeftPolygon.Last.x <> orderidVec3D(i).x Or
                                 globalVars.cabParameterList(globalVars.cabParameterActive).cabSideLeftPolygon.Last.y <> orderidVec3D(i).y Or
                                 globalVars.cabParameterList(globalVars.cabParameterActive).cabSideLeftPolygon.Last.z <> orderidVec3D(i).z Then
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabSideLeftPolygon.Add(orderidVec3D(i))
                        End If
                    Else
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabSideLeftPolygon.Add(orderidVec3D(i))
                    End If
                Next
            End If
            ' The right side polygon gets the same sort by Y and removal of consecutive exact
            ' duplicates as the left one.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabSideRightPolygon.Count > 0 Then
                Dim orderidVec3D As New List(Of vec3DTC)
                For Each itm As vec3DTC In
                    globalVars.cabParameterList(
                    globalVars.cabParameterActive).cabSideRightPolygon.OrderBy(Function(a) a.y).ToList
                    orderidVec3D.Add(itm)
                Next
                globalVars.cabParameterList(globalVars.cabParameterActive).cabSideRightPolygon.Clear()
                For i = 0 To orderidVec3D.Count - 1
                    If i > 0 Then
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabSideRightPolygon.Last.x <> orderidVec3D(i).x Or
                                 globalVars.cabParameterList(globalVars.cabParameterActive).cabSideRightPolygon.Last.y <> orderidVec3D(i).y Or
                                 globalVars.cabParameterList(globalVars.cabParameterActive).cabSideRightPolygon.Last.z <> orderidVec3D(i).z Then
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabSideRightPolygon.Add(orderidVec3D(i))
                        End If
                    Else
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabSideRightPolygon.Add(orderidVec3D(i))
                    End If
                Next
            End If

            ' All post-processing of the displayed outline, including the Z placement and redraw,
            ' happens only when no left side polygon was imported. It also needs at least one
            ' imported entity still in the viewport, and a part to be loaded.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabSideLeftPolygon.Count = 0 Then
                If ViewportLayout1Detail.Entities.Count > count And partCNC IsNot Nothing Then
                    If partCNC.partName = cabConstants.nameWall Then

                        ' A wall outline goes to fillPolygonDXF unchanged, without any comparison
                        ' to the finished part size.
                        fillPolygonDXF(ViewportLayout1Detail.Entities.Last, 99)

                    Else
                        ' A non-wall outline whose bounding box differs from the finished length
                        ' or width in either direction leads to a question to the user. The
                        ' message box is owned by a temporary TopMost form, so it shows above
                        ' other windows and is disposed right after the answer.
                        If partFinishedLength <> ViewportLayout1Detail.Entities.Last.BoxSize.X Or
                                partFinishedWidth <> ViewportLayout1Detail.Entities.Last.BoxSize.Y Then

                            Dim fitAnswer As DialogResult
                            Using ownerForm As New Form() With {.TopMost = True}
                                fitAnswer = MessageBox.Show(ownerForm, cabConstants.msgFormAnpassen, "", MessageBoxButtons.YesNo)
                            End Using
                            If fitAnswer = DialogResult.Yes And
                                     partCNC.partName <> cabConstants.nameWall Then
                                ' On Yes, the outline is first moved so its box minimum sits at
                                ' X=0, Y=0 and raised by partFinishedThickness + 1. It is then
                                ' passed to fillPolygonDXF and only afterwards scaled.
                                ' fillPolygonDXF therefore sees the unscaled size.
                                ViewportLayout1Detail.Entities.Last.Translate(
                                                               New devDept.Geometry.Vector3D(
                                                               -ViewportLayout1Detail.Entities.Last.BoxMin.X,
                                                               -ViewportLayout1Detail.Entities.Last.BoxMin.Y,
                                                               partFinishedThickness + 1
                                                               ))
                                fillPolygonDXF(ViewportLayout1Detail.Entities.Last, 99)
                                Dim lengthOri As Double = ViewportLayout1Detail.Entities(ViewportLayout1Detail.Entities.Count - 1).BoxSize.X

                                ' The scale factors are finished size over current box size. A 300
                                ' x 200 outline for a 600 x 400 part gives factors 2 and 2; Z is
                                ' left at factor 1.
                                Dim factorX As Double =
                                partFinishedLength /
                                ViewportLayout1Detail.Entities.Last.BoxSize.X
                                Dim factorY As Double =
                                partFinishedWidth /
                               ViewportLayout1Detail.Entities.Last.BoxSize.Y
                                ViewportLayout1Detail.Entities.Last.Scale(factorX, factorY, 1)

                            Else
                                ' On No, the outline keeps its own size. If a part id is active
                                ' and no backup record exists yet for it in the current cabinet, a
                                ' record is added with the outline's box length and width and the
                                ' finished thickness.
                                fillPolygonDXF(ViewportLayout1Detail.Entities.Last, 99)
                                If partActiveID <> "" Then
                                    partActiveID = partActiveID
                                    Dim preselBackupList =
                                   globalVars.cabPartsBackupList.Where(
                                   Function(p) p.cabParameterActiveID =
                                       globalVars.cabParameterActive And p.partIDStr =
                                       partActiveID).ToList
                                    If preselBackupList.Count <= 0 Then
                                        globalVars.cabPartsBackupList.Add(New cabPartsParameter(partActiveID,
                                                                                                0,
                                                                                                0,
                                                                                                0,
                                                                                                ViewportLayout1Detail.Entities.Last.BoxSize.X,
                                                                                                ViewportLayout1Detail.Entities.Last.BoxSize.Y,
                                                                            partFinishedThickness,
                                                                            "",
                                                                            ""))
                                    End If
                                End If

                            End If
                        Else
                            ' When the box already matches, the same move to the origin,
                            ' fillPolygonDXF call and scale run. The factors then come out as 1,
                            ' so the scale leaves the size as it is.
                            ViewportLayout1Detail.Entities.Last.Translate(
                                                               New devDept.Geometry.Vector3D(
                                                               -ViewportLayout1Detail.Entities.Last.BoxMin.X,
                                                               -ViewportLayout1Detail.Entities.Last.BoxMin.Y,
                                                               partFinishedThickness + 1
                                                               ))
                            fillPolygonDXF(ViewportLayout1Detail.Entities.Last, 99)
                            Dim factorX As Double =
                                partFinishedLength /
                                ViewportLayout1Detail.Entities.Last.BoxSize.X
                            Dim factorY As Double =
                                partFinishedWidth /
                               ViewportLayout1Detail.Entities.Last.BoxSize.Y
                            ViewportLayout1Detail.Entities.Last.Scale(factorX, factorY, 1)

                        End If

                    End If
                End If


                ' Every entity in the viewport, not only the imported one, is shifted so its
                ' lowest Z is 0. This undoes any earlier Z offset, including the
                ' partFinishedThickness + 1 lift above.
                For i = 0 To ViewportLayout1Detail.Entities.Count - 1
                    If ViewportLayout1Detail.Entities(i).BoxMin.Z <> 0 Then
                        ViewportLayout1Detail.Entities(i).Translate(0, 0, ViewportLayout1Detail.Entities(i).BoxMin.Z * -1)
                    End If
                Next
                ' The final outline is then raised to the part thickness plus 1, so with a
                ' thickness of 19 it starts at Z = 20.
                If partCNC IsNot Nothing Then ViewportLayout1Detail.Entities.Last.Translate(0, 0, partCNC.partThickness + 1)

                ' Regen rebuilds the entity graphics after the translations and scaling, and
                ' Invalidate redraws the viewport to show them.
                ViewportLayout1Detail.Entities.Regen()
                ViewportLayout1Detail.Invalidate()
            End If

        End If
    End Sub

End Class
