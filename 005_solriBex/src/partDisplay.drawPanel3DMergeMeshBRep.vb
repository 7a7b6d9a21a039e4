' Builds the 3D solid of one cabinet part in the detail viewport and lays it out beside the parts
' drawn before it. The part's bottom and top outline polygons are turned into a Brep, either by
' extruding the bottom outline or by lofting between bottom and top outlines. Each cutout, groove
' and drilling is then subtracted from that Brep through Brep_Difference. Cutouts are read from
' partCNC, which is set to the XY-placed part only when redrawPart is False, while grooves and
' drillings come from the local activePart. The body is added on a layer named after the part and
' shifted by the shared movePartX/movePartY offset, and movePartX is then advanced so the next
' call places its part further along X.
Imports devDept.Eyeshot
Imports devDept.Graphics
Imports devDept.Geometry
Imports devDept.Eyeshot.Entities
Imports System.IO
Imports Newtonsoft.Json
Imports devDept.Serialization

Partial Public Class partDisplay
    Inherits Form

    ''' <summary>
    ''' Does nothing when partActiveIDs is "NewPart", and builds geometry only when the bottom and
    ''' top polygons have the same number of vertices. It can end early with no entity added when
    ''' the mesh conversion of the outline region throws. When redrawPart is True the part is
    ''' assumed to be positioned already, and partCNC keeps whatever value it had before the call.
    ''' </summary>
    Public Sub drawPanel3DMergeMeshBRep(ByVal partDefIN As cabParts, ByVal redrawPart As Boolean)
        Dim partCutoutMulti As Boolean = False

        Dim pathsPrg As String = Application.StartupPath

        Dim partEdgeMulti As Boolean = False
        Dim activePartOld As cabParts
        Dim polygonBoden As List(Of vec3DTC)
        Dim polygonBodenUnten As List(Of vec3DTC)
        ' The entity count is taken before anything is added, so the placement loop near the end
        ' rotates and translates only the entities this call creates and leaves earlier parts
        ' where they are.
        Dim countOldPart As Integer = ViewportLayout1Detail.Entities.Count


        activePartOld = partDefIN

        Dim plylist As New List(Of String)
        Dim entityIDList As New List(Of Integer)
        Dim myMeshTemp As Mesh
        Dim myMeshTemp1 As Mesh
        Dim holeList As List(Of ICurve)
        ' Start values for the running X extent of the outline: any real vertex X replaces them.
        ' After the outline walks they hold the part's min and max X, whose difference sets how
        ' far movePartX advances, e.g. vertices from x 0 to x 600 give a span of 600.
        Dim xminProject As Double = 9999
        Dim xmaxProject As Double = -9999

        Dim entID1 As Integer = 0
        Dim entID2 As Integer = 0
        ' The part name with special characters removed serves as the layer name; a layer is
        ' created only the first time a name is seen, so parts with the same cleaned name share
        ' one layer.
        Dim partName1 As String = cabMath.removeSpecialCharacters(partDefIN.partName)
        If Not ViewportLayout1Detail.Layers.Contains(partName1) Then
            ViewportLayout1Detail.Layers.Add(partName1, Color.White)
        End If

        If partActiveIDs <> "NewPart" Then
            Dim singlePartForCapture As cabParts
            Dim activePart As cabParts
            ' With redrawPart False, the input part is passed through placePartOnXY and the result
            ' is also stored in partCNC, which the cutout loop below reads. With redrawPart True
            ' the input is used unchanged.
            If redrawPart = False Then
                activePart = cabMath.placePartOnXY(activePartOld)
                partCNC = activePart
            Else
                activePart = activePartOld
            End If

            ' Connector settings are restored from the first backup entry whose partIDStr matches
            ' the part. With no match, both combo boxes are emptied and the rotation checkbox is
            ' cleared, so values from a previously shown part do not carry over.
            Dim partBackupParameterList As List(Of cabPartsParameter) = (From item In globalVars.cabPartsBackupList Where item.partIDStr = partDefIN.idPartStr).ToList
            If partBackupParameterList.Count > 0 Then
                ComboBoxEx12.Text = partBackupParameterList(0).newConnectorsLeft
                ComboBoxEx13.Text = partBackupParameterList(0).newConnectorsRight
                CheckBoxX19.Checked = partBackupParameterList(0).newConnectorsRotated
            Else
                ComboBoxEx12.Text = ""
                ComboBoxEx13.Text = ""
                CheckBoxX19.Checked = False
            End If

            ' The z of the first top and first bottom vertex. These two values are read only by
            ' the YZ/ZY branch below, which uses them to swap the heights of the two polygons.
            Dim yPosPart As Double = activePart.partPolygonTop(0).z
            Dim yPosOpp As Double = activePart.partPolygonBottom(0).z

            Dim polygonBodenTemp As List(Of vec3DTC)

            Dim currLine As Line
            Dim circ As Circle
            Dim xLine As Double
            Dim yLine As Double
            Dim zLine As Double
            Dim pointTemp1 As Double
            Dim pointTemp2 As Double
            Dim vectCrvTemp As vec3DTC
            Dim vectCrv As vec3DTC
            Dim vectCrvTypeCarve As Integer = 0
            Dim splineOnequation As String = ""
            Dim stickoutTemp As Double
            Dim arct1 As Double
            Dim arct2 As Double
            Dim cutoutStringFilterValue() As String

            Dim myProgrScrewPoint() As String
            Dim myPointXScrewProg As String = ""
            Dim myPointYScrewProg As String = ""
            Dim nn As Integer = 0
            Dim myScrewPointFilterValue As String = ""
            Dim myArcType As Integer = 1
            Dim customRegion As Region
            Dim customRegion1 As Region
            Dim circlePartForCapture As Circle
            Dim regionPartForCapture As Region
            Dim meshPart As Mesh
            Dim resultBody As Brep
            Dim clonePart As Brep
            Dim resultBody1 As Brep
            Dim resultBodyTemp As Brep
            Dim bodyPart As Brep
            Dim iPart As Integer = 0
            Dim iCutout As Integer = 0
            Dim boundBoxFitExact As Double = 3


            Dim searchPencilID As String = "ID"
            Dim searchPencil2ID As String = "Id"
            Dim searchVariable As String = "^"

            Dim pathAllID As String = ""

            Dim regenPart As Boolean = False
            Dim cutoutVertices As List(Of vec3DTC)
            Dim cutoutDepth As Double
            Dim vertex1 As vec3DTC
            Dim vertex2 As vec3DTC
            Dim vertex3 As vec3DTC
            Dim cutoutShape As String
            Dim drillVarIn As List(Of String)
            Dim iProdID As Integer = -1
            Dim idDoor = "9FLAGSFLIPPED"

            Dim namePart As String
            Dim namePartFilter As String
            'check if part should be displayed in top or bottom
            Dim polygonBody As List(Of vec3DTC)
            Dim polygonBody1 As List(Of vec3DTC)

            Dim polyCurve, polyCurveBottom, polyCurveTop As CompositeCurve

            ' For YZ or ZY parts, the top polygon list becomes the base outline and is given the
            ' bottom height, while the bottom list gets the top height. The assignments write into
            ' the vertices of activePart's own lists, so the part data itself changes. The loop
            ' indexes polygonBody1 with the top list's count, so the bottom list must have at
            ' least as many vertices.
            If partDefIN.partOrientation = "YZ" Or partDefIN.partOrientation = "ZY" Then
                polygonBody = activePart.partPolygonTop
                polygonBody1 = activePart.partPolygonBottom
                For iArr = 0 To polygonBody.Count - 1
                    polygonBody(iArr).z = yPosOpp
                    polygonBody1(iArr).z = yPosPart
                Next
            Else
                ' For every other orientation the bottom polygon is the base outline and the top
                ' polygon the upper one, and no z values are changed.
                polygonBody = activePart.partPolygonBottom
                polygonBody1 = activePart.partPolygonTop

            End If
            Dim curveList1 As New List(Of ICurve)
            Dim curveList2 As New List(Of ICurve)
            Dim curveList3 As New List(Of ICurve)
            Dim curveList1Circle As New List(Of ICurve)
            Dim extrusionRegion As Region
            Dim extrusionBody As Brep
            Dim partIDTemp As Integer = 0
            Dim plyPartKoord As String
            Dim verString As String = ""

            Dim sweepComp As CompositeCurve
            Dim directionsType As Integer = 4
            Dim directionsType1 As Integer = 180


            Dim directions As Vector3D
            Dim clrType As Integer = 1
            Dim plyPartParentID As Integer

            Dim plyPartName As String
            Dim bolFoundCutting As Boolean = False
            Dim sCutVar() As String
            Dim yArcCut As Double
            Dim firstPass = False
            Dim plyPartCutout As Integer
            Dim searchText As String = ""
            Dim RowIndex As Integer = 1
            Dim ColumnIndex As Integer = 0
            Dim frmTableCell As Object
            Dim myStickout1 As Double
            Dim myStickout2 As Double
            Dim sDrillVar() As String
            Dim boolpartFilter As Boolean
            Dim boolpartFilter1 As Boolean
            Dim newDrillVar() As String
            Dim s As Integer
            Dim drillListPart As List(Of cabParts.Drilling)
            Dim drillListPartTop As List(Of cabParts.Drilling)
            Dim drillListPartBottom As List(Of cabParts.Drilling)
            Dim drillListPartTB As List(Of cabParts.Drilling)
            Dim currentDrill As cabParts.Drilling
            Dim currDrillingFilter As String

            Dim tempDrillvarValue As Double
            Dim drillingList As List(Of Integer)
            Dim offsetDrill As Double
            Dim jPart As Integer
            Dim kPart As Integer
            Dim jPart1 As Integer
            Dim xRunDrill As Double
            Dim yRunDrill As Double
            Dim xMoveShelfPinAll As Double
            Dim yMoveShelfPinAll As Double
            Dim xMoveShelfPinFist As Double
            Dim yMoveShelfPinFirst As Double
            Dim xDrillIst As Double
            Dim yDrillIst As Double
            Dim zDrillIst As Double
            Dim offsetZRow1 As Double
            Dim drillingList1 As List(Of Integer)
            Dim searchDrillsCode As String
            Dim drillDepthCode As String
            Dim drilllistCode As New List(Of String)
            Dim currDrillingType As String
            Dim drlLength As Double
            Dim partLengthProg As Double
            Dim partWidthProg As Double
            Dim xminAll As Double = 9999
            Dim xmaxAll As Double = -9999
            Dim Angle As Double = 360 / 2 / 180 * Math.PI
            Dim xMoveRight As Double = 0
            Dim yMoveRight As Double = 0
            Dim xMoveLeft As Double = 0
            Dim yMoveLeft As Double = 0
            Dim changeCutoutBottomOffset As Double = 0
            Dim strXDir As String
            Dim cutoutVertices1 As List(Of vec3DTC)
            Dim halfdrill As Double
            Dim myCutoutCode As String
            Dim myCutoutCodeX As Double
            Dim myCutoutCodeY As Double
            Dim varCutoutCodeX As String
            Dim varCutoutCodeY As String
            Dim myCutoutValues() As String
            Dim verTempX As Double
            Dim verTempY As Double
            Dim verTempZ As Double
            Dim addXCutTDC As Double
            Dim addYCutTDC As Double
            Dim addHCutTDC As Double
            Dim addXYZCutTDC As vec3DTC
            Dim addWCutTDC As Double
            Dim addToXCordinate As Double
            Dim addToYCordinate As Double
            Dim verTempX1 As Double
            Dim verTempY1 As Double
            Dim verTempZ1 As Double
            Dim myZeilenumbuchEck As Double
            Dim grooveCounterTop As Integer = 0
            Dim grooveCounterBottom As Integer = 0
            Dim valueDepth As Double
            Dim valueWidth As Double
            Dim resultBody2 As Brep
            Dim outputfilename As String = ""
            Dim outputoffsetfilename As String = ""
            Dim testString As String = "dd" & CChar(vbTab) & "dd"
            Dim cabPartNamePath As String
            Dim subNamePart As String
            Dim writer As StreamWriter
            Dim writerOffset As StreamWriter
            Dim writerTest As StreamWriter
            Dim oneGrooveDiffer As Boolean
            Dim currangletemp As Double
            Dim myangletemp As Double
            Dim takeFirstGroove As Boolean = False
            Dim myGrooveDepth As Double
            Dim mybottomDepth As Double
            Dim myGrooveWidth As Integer
            Dim myGrooveLength As Double
            Dim calcBottomDepth As Integer
            Dim calcGrooveDepth As Integer
            Dim diameterSawCutAgain As Double
            Dim offsetGrooveCNC As Double
            Dim myAngleTempText As String
            Dim addXCutTDCGroove As Double
            Dim myZeilenumbuchEckGroove As Double
            Dim draillDiameterList As New List(Of Integer)
            Dim x As Double
            Dim y As Double
            Dim z As Double
            Dim raumFrontMinusCalc As Double
            Dim raumFrontPlusCalc As Double
            Dim yMoveFirstPinAll As Double
            Dim zDrillFirst As Double
            Dim topextrude As Double
            Dim extrudesize As Double
            Dim partNameAddLSAG As Integer = 27
            Dim partThicknessAddLSAG As Integer = 4
            Dim diameterBohrerAddLSAG As Integer = 7
            Dim myPartName As String
            Dim partNameObersterBoden As String
            Dim calcYAxisDrill As Double
            Dim cutDrillingFilter1 As String
            Dim cutDrillingFilter2 As String
            Dim drillingList2 As List(Of Integer)
            Dim drillDepthCode2 As String
            Dim flagLineFirstVariable As Boolean
            Dim flagFirstVariable As Boolean
            Dim flagSecondVariable As Boolean
            Dim flagLineSecondVariable As Boolean

            Dim listPoints As List(Of Point3D)
            Dim listPoints1 As List(Of Point3D)
            Dim listPoints2 As List(Of Point3D)
            Dim listPoints3 As List(Of Point3D)
            Dim searchPencilIDpart As String
            Dim searchPencil2IDpart As String
            Dim foundPencilID As Boolean
            Dim foundPencil2ID As Boolean
            Dim circleDrillPart As Circle
            Dim regionDrillPart As Region
            Dim drillingPath As String
            Dim drillDepthCodeStrichCode As String
            Dim tempPlacementDrill As Brep
            Dim calcDurchbruchDrill As Integer
            Dim calcNutzungstiefeDrill As Integer
            Dim calcDrillDepth As Integer
            Dim drillClamexAngle As Double
            Dim drillAddX As Double
            Dim drillAddY As Double
            Dim drillXPos As Double
            Dim drillYPos As Double
            Dim drillAddXOld As Double
            Dim drillAddYOld As Double
            Dim drillAngle As String
            Dim drillCounter As Integer = 0
            Dim minDepth As Double
            Dim pathXPos As Double
            Dim maxDepth As Double
            Dim stringStickout As String
            Dim pathYPos As Double
            Dim maxStickout As Double
            Dim counterValueCode As Double
            Dim drillDepthCodeString As String
            Dim drillDiameterDepthTDC As vec3DTC
            Dim counterA As Integer
            Dim searchTextInString As String = ""
            Dim searchTextInString1 As String = ""
            Dim searchTextInString2 As String
            Dim addFacePartToPosition As Double
            Dim diameterBelowLimit As Integer
            Dim diameterLowerLimit As Integer
            Dim diameterUpperLimit As Integer
            Dim drillDepthInteger As Integer
            Dim drillingCodeString As String
            Dim drillAngleAdd As Double

            Dim drillRadiusTopBottom As Circle
            Dim drillRegionTopBottom As Region
            Dim drillDiameterCircle As Circle
            Dim drillDiameterRegion As Region
            Dim calcDepthCodeClick As Double
            Dim drillRadiusTop As Circle
            Dim drillRegionTop As Region
            Dim drillingAddZ As Double
            Dim drillOffset As Double
            Dim drillRadiusClickTop As Circle
            Dim drillRegionTopClick As Region
            Dim drillRegionTopClickRow As Region
            Dim tempBrepDrillDepthClick As Brep
            Dim tempBrepDrillDepth As Brep
            Dim drillOffsetHigh As Double
            Dim condition7Tablet As Boolean
            Dim condition8Tablet As Boolean
            Dim condition9Tablet As Boolean
            Dim condition10Tablet As Boolean
            Dim tempBrepDrillTablet As Brep
            Dim flagLineFirstVariableTablet As Boolean
            Dim flagSecondVariableTablet As Boolean
            Dim flagFirstVariableTablet As Boolean
            Dim flagLineSecondVariableTablet As Boolean
            Dim polyCurveTablet As CompositeCurve
            Dim regionTablet As Region
            Dim tablet As Brep

            Dim flagTranslate As Boolean
            Dim listPartPlaceOnXYDrill As cabParts
            Dim yMovePart As Double
            Dim xMovePart As Double

            Dim sawOffsteAdd As Integer

            ' Both outline walks and the loft need a vertex-for-vertex match between the two
            ' polygons. When the counts differ nothing is built, nothing is added to the viewport
            ' and movePartX is not advanced.
            If polygonBody.Count = polygonBody1.Count Then
                If activePart.partCutouts.Count > 0 Then
                    ' checkForCutouts is given both polygons and the cutout list before the
                    ' outlines are read, so any change it makes to the vertices is already in
                    ' place when the curves are built.
                    checkForCutouts(polygonBody, activePart.partCutouts)
                    checkForCutouts(polygonBody1, activePart.partCutouts)
                End If
                For iPart = 0 To polygonBody.Count - 2
                    If polygonBody(iPart).edgePosition = "v" Then
                        polygonBody(iPart).edgeThickness = 0
                    Else
                        polygonBody(iPart).edgeThickness = 0
                    End If
                Next
                ' When the last vertex repeats the one before it (exact comparison of x, y and z),
                ' it is removed from both lists so the counts stay equal. For example, [A, B, C,
                ' C] becomes [A, B, C]. Without this the walk below would create a zero-length
                ' final segment.
                If polygonBody(polygonBody.Count - 2).x = polygonBody(polygonBody.Count - 1).x And polygonBody(polygonBody.Count - 2).y = polygonBody(polygonBody.Count - 1).y And polygonBody(polygonBody.Count - 2).z = polygonBody(polygonBody.Count - 1).z Then
                    polygonBody.RemoveRange(polygonBody.Count - 1, 1)
                    polygonBody1.RemoveRange(polygonBody1.Count - 1, 1)
                End If
                Dim indexOffset As Integer = 0
                ' Builds the bottom outline segment by segment. The type of the next vertex
                ' decides the segment: 0 gives a straight line to it, and 1 gives a three-point
                ' arc through it and the vertex after it. Because an arc uses two steps, the loop
                ' counter is advanced by one extra. Trace with four vertices where P2 has type 1:
                ' step 0 adds line P0-P1, step 1 adds arc P1-P2-P3 and moves the counter to 2, and
                ' the loop then ends. Vertices skipped by an arc do not update the X extent. Any
                ' other type adds no segment.
                For iPart = 0 To polygonBody.Count - 2
                    If xminProject > polygonBody(iPart - indexOffset).x Then
                        xminProject = polygonBody(iPart - indexOffset).x
                    End If
                    If xmaxProject < polygonBody(iPart - indexOffset).x Then
                        xmaxProject = polygonBody(iPart - indexOffset).x
                    End If
                    If polygonBody(iPart - indexOffset + 1).type = 0 Then
                        curveList2.Add(New Line(polygonBody(iPart - indexOffset).x, polygonBody(iPart - indexOffset).y, polygonBody(iPart - indexOffset).z, polygonBody(iPart - indexOffset + 1).x, polygonBody(iPart - indexOffset + 1).y, polygonBody(iPart - indexOffset + 1).z))
                    ElseIf polygonBody(iPart - indexOffset + 1).type = 1 Then
                        ' When the arc starts at the second-to-last vertex there is no vertex
                        ' after its midpoint, so the arc ends back at vertex 0.
                        If iPart - indexOffset = polygonBody.Count - 2 Then
                            curveList2.Add(New Arc(New Point3D(polygonBody(iPart - indexOffset).x, polygonBody(iPart - indexOffset).y, polygonBody(iPart - indexOffset).z), New Point3D(polygonBody(iPart - indexOffset + 1).x, polygonBody(iPart - indexOffset + 1).y, polygonBody(iPart - indexOffset + 1).z), New Point3D(polygonBody(0).x, polygonBody(0).y, polygonBody(0).z), False))
                        Else
                            curveList2.Add(New Arc(New Point3D(polygonBody(iPart - indexOffset).x, polygonBody(iPart - indexOffset).y, polygonBody(iPart - indexOffset).z), New Point3D(polygonBody(iPart - indexOffset + 1).x, polygonBody(iPart - indexOffset + 1).y, polygonBody(iPart - indexOffset + 1).z), New Point3D(polygonBody(iPart - indexOffset + 2).x, polygonBody(iPart - indexOffset + 2).y, polygonBody(iPart - indexOffset + 2).z), False))
                        End If
                        iPart = iPart + 1
                        indexOffset = 0
                        ' Finding any arc sends the solid down the extrusion path below instead of
                        ' the loft.
                        bolFoundCutting = True
                    End If
                Next
                ' The bottom outline becomes a composite curve and a planar region only when at
                ' least one segment was built. customRegion is the region both solid-building
                ' branches below work from.
                If CheckBoxX10.Checked <> Not CheckBoxX10.Checked AndAlso curveList2.Count > 0 Then
                    polyCurve = New CompositeCurve(curveList2)
                    customRegion = New Region(polyCurve)
                    customRegion1 = New Region(polyCurve)
                End If
                ' The viewport is regenerated, redrawn, set to a fixed action mode and view, and
                ' zoomed to fit. The same sequence runs again at the end, after the finished solid
                ' has been added.
                ViewportLayout1Detail.Entities.Regen()
                ViewportLayout1Detail.Invalidate()
                ViewportLayout1Detail.ActionMode = CType(9, actionType)
                ViewportLayout1Detail.SetView(CType(4, viewType))
                ViewportLayout1Detail.ZoomFit()
                ' Two ways to build the solid. If the outline has arcs, or the CNC ini flag read
                ' here equals "1", the bottom region is extruded straight up by the plate
                ' thickness. Otherwise a loft between the bottom and top outlines is used, which
                ' can follow a top outline that differs from the bottom one.
                If bolFoundCutting Or INI.Lesen("CNC", "AllInBlumDXF", globalVars.iniTelteDex) = "1" Then
                    Dim meshBelow As Boolean = False
                    ' The extrusion distance is the absolute height difference between the first
                    ' top and first bottom vertex, e.g. top z 19 and bottom z 0 give 19. The Brep
                    ' is built with tolerance 0.001 and a matching mesh is built for the direction
                    ' test below.
                    resultBody = customRegion.ExtrudeAsBrep(Math.Abs(polygonBody1(0).z - polygonBody(0).z), 0, 0.001)
                    myMeshTemp = customRegion.ExtrudeAsMesh(Math.Abs(polygonBody1(0).z - polygonBody(0).z), 1, CType(clrType, Mesh.natureType))
                    ' A mesh vertex lower than the base height means the region's normal points
                    ' down, so the extrusion went toward -Z. For example, extruding from z 0 by 19
                    ' would then give vertices at z -19.
                    For Each meshVertex As Point3D In myMeshTemp.Vertices
                        If meshVertex.Z < polygonBody(0).z Then
                            meshBelow = True
                        End If
                    Next
                    ' In that case both the mesh and the Brep are disposed and built again with
                    ' the negated distance, so the solid spans from the base outline upward toward
                    ' the top outline.
                    If meshBelow Then
                        myMeshTemp.Dispose()
                        myMeshTemp = customRegion.ExtrudeAsMesh(-1 * Math.Abs(polygonBody1(0).z - polygonBody(0).z), 1, CType(clrType, Mesh.natureType))
                        resultBody.Dispose()
                        resultBody = customRegion.ExtrudeAsBrep(-1 * Math.Abs(polygonBody1(0).z - polygonBody(0).z), 0, 0.001)
                    End If
                    If myMeshTemp Is Nothing Then
                        Exit Sub
                    End If
                ElseIf Not partEdgeMulti Then
                    ' Mesh conversion of the bottom region uses tolerance 0.25. If it throws, the
                    ' method ends silently with no body added and movePartX unchanged.
                    Try
                        myMeshTemp = customRegion.ConvertToMesh(0.25, CType(clrType, Mesh.natureType))
                    Catch ex As Exception
                        Exit Sub
                    End Try
                    curveList1.Clear()
                    ' Walks the top polygon the same way as the bottom one, into curveList3, with
                    ' the same line/arc rule and the same wrap to vertex 0 for a final arc. The
                    ' top vertices also widen the X extent.
                    For iPart = 0 To polygonBody1.Count - 2
                        If xminProject > polygonBody1(iPart).x Then
                            xminProject = polygonBody1(iPart).x
                        End If
                        If xmaxProject < polygonBody1(iPart).x Then
                            xmaxProject = polygonBody1(iPart).x
                        End If
                        If polygonBody1(iPart + 1).type = 0 Then
                            curveList3.Add(New Line(polygonBody1(iPart).x, polygonBody1(iPart).y, polygonBody1(iPart).z, polygonBody1(iPart + 1).x, polygonBody1(iPart + 1).y, polygonBody1(iPart + 1).z))
                        ElseIf polygonBody1(iPart + 1).type = 1 Then
                            If iPart = polygonBody1.Count - 2 Then
                                curveList3.Add(New Arc(New Point3D(polygonBody1(iPart).x, polygonBody1(iPart).y, polygonBody1(iPart).z), New Point3D(polygonBody1(iPart + 1).x, polygonBody1(iPart + 1).y, polygonBody1(iPart + 1).z), New Point3D(polygonBody1(0).x, polygonBody1(0).y, polygonBody1(0).z), False))
                            Else
                                curveList3.Add(New Arc(New Point3D(polygonBody1(iPart).x, polygonBody1(iPart).y, polygonBody1(iPart).z), New Point3D(polygonBody1(iPart + 1).x, polygonBody1(iPart + 1).y, polygonBody1(iPart + 1).z), New Point3D(polygonBody1(iPart + 2).x, polygonBody1(iPart + 2).y, polygonBody1(iPart + 2).z), False))
                            End If
                            iPart = iPart + 1
                        End If
                    Next
                    ' The top outline becomes polyCurve and polyCurveTop, and the bottom segments
                    ' from the first walk become polyCurveBottom. A mesh of the top region is
                    ' merged into the bottom mesh.
                    polyCurve = New CompositeCurve(curveList3)
                    polyCurveBottom = New CompositeCurve(curveList2)
                    polyCurveTop = New CompositeCurve(curveList3)
                    customRegion = New Region(polyCurve)
                    customRegion1 = New Region(polyCurve)
                    myMeshTemp1 = customRegion.ConvertToMesh(0.25, CType(clrType, Mesh.natureType))
                    myMeshTemp.MergeWith(myMeshTemp1, True, True)
                    ' The loft runs from the bottom composite curve to the top one, and its Brep
                    ' is the body that all the subtractions below are applied to.
                    resultBody = Brep.Loft(New ICurve() {polyCurveBottom, polyCurveTop})
                End If
                ' The list view is refilled during the cutout loop. Only cutouts of type 1 and 2
                ' are listed; types 101 and 102 are cut into the body but not listed.
                ListViewEx1.Clear()
                For Each cutout As cabParts.Cutout In partCNC.partCutouts
                    ' The numeric part of a cutout string starts two characters after its first
                    ' "-" and is split on " / ". For example, "Hole - 100 / 50" has "-" at
                    ' position 6, so Mid starts at 8 and gives {"100", "50"}. Without any "-",
                    ' InStr returns 0 and only the first character is dropped.
                    Dim cutoutValues() As String = Split(Mid(cutout.cutoutString, InStr(cutout.cutoutString, "-") + 2), " / ")
                    ' Round holes need at least an X and a Y value. Each value may contain
                    ' variables: replaceVarInString fills them in from the part's parent area, the
                    ' active cabinet parameters and the part's own parameters, and solveEquation
                    ' evaluates the resulting expression.
                    If (cutout.cutoutType = 1 Or cutout.cutoutType = 101) And cutoutValues.Length > 1 Then
                        Dim holeX As Double = cabMath.solveEquation(cabMath.replaceVarInString(cutoutValues(0), partCNC.idParentAreaprop, globalVars.cabParameterActive, partCNC.idPartprop))
                        Dim holeY As Double = cabMath.solveEquation(cabMath.replaceVarInString(cutoutValues(1), partCNC.idParentAreaprop, globalVars.cabParameterActive, partCNC.idPartprop))
                        ' The hole sits at the z of the first cutout vertex. Its radius is
                        ' cutoutCornerRadius, which is halved when the cutout string starts with
                        ' the current language's drilling label (case-insensitive), since that
                        ' value is then a diameter.
                        Dim holeZ As Double = cutout.cutoutVertices(0).z
                        Dim holeRadius As Double = cutout.cutoutCornerRadius
                        Dim holeDepth As Double = cutout.cutoutDepth
                        If cutout.cutoutString.ToUpper().StartsWith(globalVars.useLanguage.PartDisplayBohrungLanguage.ToUpper()) Then
                            holeRadius /= 2
                        End If
                        ' Hole coordinates are normalised: a negative value is measured back from
                        ' the far edge, and a value above 0 up to 1 is a fraction of the side.
                        ' Other values are taken as absolute. With length 800, X -50 becomes 750
                        ' and X 0.5 becomes 400. For rail parts whose length is smaller than their
                        ' width, X is measured against the width and Y against the length instead.
                        If partCNC.partName = cabConstants.nameRail And partCNC.partLength < partCNC.partWidth Then
                            If holeX < 0 Then
                                holeX = partCNC.partWidth + holeX
                            ElseIf holeX <= 1 And holeX > 0 Then
                                holeX = partCNC.partWidth * holeX
                            End If
                            If holeY < 0 Then
                                holeY = partCNC.partLength + holeY
                            ElseIf holeY <= 1 And holeY > 0 Then
                                holeY = partCNC.partLength * holeY
                            End If
                        Else
                            If holeX < 0 Then
                                holeX = partCNC.partLength + holeX
                            ElseIf holeX <= 1 And holeX > 0 Then
                                holeX = partCNC.partLength * holeX
                            End If
                            If holeY < 0 Then
                                holeY = partCNC.partWidth + holeY
                            ElseIf holeY <= 1 And holeY > 0 Then
                                holeY = partCNC.partWidth * holeY
                            End If
                        End If
                        ' For parts rotated on the machine the hole turns a quarter turn: the new
                        ' X is the old Y and the new Y is length minus the old X. For example,
                        ' (100, 50) on an 800 long part becomes (50, 700).
                        If partCNC.rotateOnCNC = 1 Then
                            Dim swapValue As Double = holeY
                            holeY = partCNC.partLength - holeX
                            holeX = swapValue
                        End If
                        curveList1.Clear()
                        curveList1.Add(New Circle(holeX, holeY, holeZ, holeRadius))
                        polyCurve = New CompositeCurve(curveList1)
                        customRegion = New Region(polyCurve)
                        Dim holeBody As Brep
                        ' Negative depth cuts upward from z 0: the region is first moved down by
                        ' its own z. Values from -1 up to 0 are fractions of the thickness, e.g.
                        ' -0.5 on a 19 mm part gives 9.5. Values below -1 are millimetres. The
                        ' extrusion vector is the negated depth, so it points up.
                        If holeDepth < 0 Then
                            Dim holeDepthValue As Double = holeDepth
                            customRegion.Translate(0, 0, -holeZ)
                            If holeDepth >= -1 Then
                                holeDepthValue = partCNC.partThickness * holeDepth
                            End If
                            holeBody = customRegion.ExtrudeAsBrep(New Vector3D(0, 0, -holeDepthValue), 0, 0.001)
                            Brep_Difference(resultBody, holeBody)
                            entID2 += 1
                        ElseIf holeDepth = 0 Then
                            customRegion.Translate(0, 0, partCNC.partThickness)
                            holeBody = customRegion.ExtrudeAsBrep(New Vector3D(0, 0, -1 * partCNC.partThickness), 0, 0.001)
                            Brep_Difference(resultBody, holeBody)
                            entID2 += 1
                        ElseIf holeDepth <= 1 Then
                            customRegion.Translate(0, 0, partCNC.partThickness)
                            holeBody = customRegion.ExtrudeAsBrep(New Vector3D(0, 0, -holeDepth * partCNC.partThickness), 0, 0.001)
                            Brep_Difference(resultBody, holeBody)
                            entID2 += 1
                        Else
                            customRegion.Translate(0, 0, partCNC.partThickness)
                            holeBody = customRegion.ExtrudeAsBrep(New Vector3D(0, 0, -1 * holeDepth), 0, 0.001)
                            Brep_Difference(resultBody, holeBody)
                            entID1 += 1
                        End If
                        If cutout.cutoutType = 1 Then
                            ListViewEx1.Items.Add(cutout.cutoutString)
                        End If
                    ElseIf (cutout.cutoutType = 2 Or cutout.cutoutType = 102) And cutoutValues.Length > 3 Then
                        Dim rectX As Double = cabMath.solveEquation(cabMath.replaceVarInString(CStr(cutout.cutoutVertices(0).x), partCNC.idParentAreaprop, globalVars.cabParameterActive, partCNC.idPartprop))
                        Dim rectY As Double = cabMath.solveEquation(cabMath.replaceVarInString(CStr(cutout.cutoutVertices(0).y), partCNC.idParentAreaprop, globalVars.cabParameterActive, partCNC.idPartprop))
                        Dim rectStartZ As Double = cutout.cutoutVertices(0).z
                        Dim rectWidth As Double = cabMath.solveEquation(cabMath.replaceVarInString(cutoutValues(2), partCNC.idParentAreaprop, globalVars.cabParameterActive, partCNC.idPartprop))
                        Dim rectHeight As Double = cabMath.solveEquation(cabMath.replaceVarInString(cutoutValues(3), partCNC.idParentAreaprop, globalVars.cabParameterActive, partCNC.idPartprop))
                        Dim rectHeightZ As Double = cutout.cutoutVertices(2).z - cutout.cutoutVertices(0).z
                        ' The raw first-vertex X and Y are kept because every later corner is
                        ' normalised by the branch that the raw start value selects. A negative X
                        ' aligns the rectangle to the far edge: with length 800, X -50 and width
                        ' 100 the start is 650. A fraction centres it: X 0.5 gives 400 - 50 = 350.
                        ' Y follows the same rules with the part width and the rectangle height.
                        Dim rectXOriginal As Double = rectX
                        If rectX < 0 Then
                            rectX = partCNC.partLength + rectX - rectWidth
                        ElseIf rectX <= 1 And rectX > 0 Then
                            rectX = partCNC.partLength * rectX - rectWidth / 2
                        End If
                        Dim rectYOriginal As Double = rectY
                        If rectY < 0 Then
                            rectY = partCNC.partWidth + rectY - rectHeight
                        ElseIf rectY <= 1 And rectY > 0 Then
                            rectY = partCNC.partWidth * rectY - rectHeight / 2
                        End If
                        ' On machine-rotated parts the raw vertex X and Y are swapped and then
                        ' normalised again, still choosing the branch from the original start
                        ' values.
                        If partCNC.rotateOnCNC = 1 Then
                            rectX = cutout.cutoutVertices(0).y
                            rectY = cutout.cutoutVertices(0).x
                            If rectXOriginal < 0 Then
                                rectX = partCNC.partLength + rectX - rectWidth
                            ElseIf rectXOriginal <= 1 And rectXOriginal > 0 Then
                                rectX = partCNC.partLength * rectX - rectWidth / 2
                            End If
                            If rectYOriginal < 0 Then
                                rectY = partCNC.partWidth + rectY - rectHeight
                            ElseIf rectYOriginal <= 1 And rectYOriginal > 0 Then
                                rectY = partCNC.partWidth * rectY - rectHeight / 2
                            End If
                        End If
                        Dim nextX, nextY As Double
                        Dim rectDepth As Double = cutout.cutoutDepth
                        ' The whole outline lies at one height: the z of vertex 0, unless vertex 1
                        ' differs from it and vertex 2 matches vertex 1, in which case vertex 1's
                        ' z is used.
                        Dim rectZ As Double = cutout.cutoutVertices(0).z
                        If cutout.cutoutVertices(1).z <> cutout.cutoutVertices(0).z AndAlso cutout.cutoutVertices(2).z = cutout.cutoutVertices(1).z Then
                            rectZ = cutout.cutoutVertices(1).z
                        End If
                        curveList1.Clear()
                        Dim rectBody As Brep
                        ' Vertices 1 to 3 give the next three edges, each corner normalised like
                        ' the start. In the fractional-Y case a corner keeps its offset from the
                        ' raw start. For example, width 500, start 0.5, height 100 and a corner at
                        ' raw y 100.5 give 250 - 50 + 100 = 300.
                        For iVertex As Integer = 1 To 3
                            nextX = cutout.cutoutVertices(iVertex).x
                            nextY = cutout.cutoutVertices(iVertex).y
                            Dim vertexZ As Double = cutout.cutoutVertices(iVertex).z
                            If rectXOriginal < 0 Then
                                nextX = partCNC.partLength + nextX - rectWidth
                            ElseIf rectXOriginal <= 1 And rectXOriginal > 0 Then
                                nextX = partCNC.partLength * nextX - rectWidth / 2
                            End If
                            If rectYOriginal < 0 Then
                                nextY = partCNC.partWidth + nextY - rectHeight
                            ElseIf rectYOriginal <= 1 And rectYOriginal > 0 Then
                                nextY = partCNC.partWidth * rectYOriginal - rectHeight / 2 + (nextY - rectYOriginal)
                            End If
                            If partCNC.rotateOnCNC = 1 Then
                                nextX = cutout.cutoutVertices(iVertex).y
                                nextY = cutout.cutoutVertices(iVertex).x
                                If rectXOriginal < 0 Then
                                    nextX = partCNC.partLength + nextX - rectWidth
                                ElseIf rectXOriginal <= 1 And rectXOriginal > 0 Then
                                    nextX = partCNC.partLength * nextX - rectWidth / 2
                                End If
                                If rectYOriginal < 0 Then
                                    nextY = partCNC.partWidth + nextY - rectHeight
                                ElseIf rectYOriginal <= 1 And rectYOriginal > 0 Then
                                    nextY = partCNC.partWidth * rectYOriginal - rectHeight / 2 + (nextY - rectYOriginal)
                                End If
                            End If
                            ' Int rounds both Y ends of each edge down to a whole number, e.g.
                            ' 349.7 becomes 349, while X keeps its fraction.
                            curveList1.Add(New Line(rectX, Int(rectY), rectZ, nextX, Int(nextY), rectZ))
                            rectX = nextX
                            rectY = nextY
                        Next
                        ' The closing corner is normalised again from vertex 0. Its X stays in
                        ' nextX, which the front-part branch below uses as a shift.
                        nextX = cutout.cutoutVertices(0).x
                        nextY = cutout.cutoutVertices(0).y
                        Dim closingZ As Double = cutout.cutoutVertices(0).z
                        If rectXOriginal < 0 Then
                            nextX = partCNC.partLength + nextX - rectWidth
                        ElseIf rectXOriginal <= 1 And rectXOriginal > 0 Then
                            nextX = partCNC.partLength * nextX - rectWidth / 2
                        End If
                        If rectYOriginal < 0 Then
                            nextY = partCNC.partWidth + nextY - rectHeight
                        ElseIf rectYOriginal <= 1 And rectYOriginal > 0 Then
                            nextY = partCNC.partWidth * rectYOriginal - rectHeight / 2 + (nextY - rectYOriginal)
                        End If
                        If partCNC.rotateOnCNC = 1 Then
                            nextX = cutout.cutoutVertices(0).y
                            nextY = cutout.cutoutVertices(0).x
                            If rectXOriginal < 0 Then
                                nextX = partCNC.partLength + nextX - rectWidth
                            ElseIf rectXOriginal <= 1 And rectXOriginal > 0 Then
                                nextX = partCNC.partLength * nextX - rectWidth / 2
                            End If
                            If rectYOriginal < 0 Then
                                nextY = partCNC.partWidth + nextY - rectHeight
                            ElseIf rectYOriginal <= 1 And rectYOriginal > 0 Then
                                nextY = partCNC.partWidth * rectYOriginal - rectHeight / 2 + (nextY - rectYOriginal)
                            End If
                        End If
                        ' The closing edge ends exactly at the first edge's start point, so the
                        ' loop closes and the Region can be built even after the Y rounding.
                        curveList1.Add(New Line(rectX, Int(rectY), rectZ, curveList1(0).StartPoint.X, curveList1(0).StartPoint.Y, rectZ))
                        polyCurve = New CompositeCurve(curveList1)
                        customRegion = New Region(polyCurve)
                        ' Machine-rotated rectangles are shifted along Y by length - 2 * (first
                        ' edge start Y + width) + width. For example, length 800, start Y 100 and
                        ' width 50 give 800 - 300 + 50 = 550.
                        If partCNC.rotateOnCNC = 1 Then
                            Dim moveY As Double = partCNC.partLength - 2 * nextX - (curveList1(0).EndPoint.Y - curveList1(0).StartPoint.Y)
                            moveY = partCNC.partLength - 2 * (curveList1(0).StartPoint.Y + rectWidth)
                            customRegion.Translate(0, moveY + rectWidth, 0)
                        End If
                        If rectDepth = 0 And cutout.cutoutType = 0 Then
                            rectDepth = cutout.cutoutVertices(0).z + 100
                        End If
                        ' Negative depth works as for holes, except only values strictly between
                        ' -1 and 0 are fractions; -1 itself is taken as 1 mm. By default the
                        ' region stays at its own height and is extruded upward.
                        If rectDepth < 0 Then
                            Dim rectDepthValue As Double = rectDepth
                            If rectDepth > -1 Then
                                rectDepthValue = partCNC.partThickness * rectDepth
                            End If
                            ' For left or right doors, and for front parts that pass the version
                            ' check, when the FormatDoorFirst ini value is TRUE in any letter
                            ' case: the region is raised to the top face and the depth sign is
                            ' flipped so the pocket is cut down from the top. When the first value
                            ' is negative, the region is also moved in X by -nextX minus that
                            ' value.
                            If (partCNC.partName = cabConstants.nameDoorLeft Or partCNC.partName = cabConstants.nameDoorRight) And UCase(INI.Lesen("CNC", "FormatDoorFirst", globalVars.iniTelteDex)) = "TRUE" Then
                                If cabMath.valFromString(cutoutValues(0)) < 0 Then
                                    customRegion.Translate(-nextX - cabMath.valFromString(cutoutValues(0)), 0, partCNC.partThickness)
                                Else
                                    customRegion.Translate(0, 0, partCNC.partThickness)
                                End If
                                rectDepthValue = -1 * rectDepthValue
                            ElseIf cabMath.checkVersionOK(202410) And cabMath.checkPartIsFront(partCNC) And UCase(INI.Lesen("CNC", "FormatDoorFirst", globalVars.iniTelteDex)) = "TRUE" Then
                                If cabMath.valFromString(cutoutValues(0)) < 0 Then
                                    customRegion.Translate(-nextX - cabMath.valFromString(cutoutValues(0)), 0, partCNC.partThickness)
                                Else
                                    customRegion.Translate(0, 0, partCNC.partThickness)
                                End If
                                rectDepthValue = -1 * rectDepthValue
                            End If
                            rectBody = customRegion.ExtrudeAsBrep(New Vector3D(0, 0, -rectDepthValue), 0, 0.001)
                            Brep_Difference(resultBody, rectBody)
                            entID2 += 1
                        ElseIf rectDepth = 0 Then
                            customRegion.Translate(0, 0, partCNC.partThickness)
                            rectBody = customRegion.ExtrudeAsBrep(New Vector3D(0, 0, -1 * partCNC.partThickness), 0, 0.001)
                            Brep_Difference(resultBody, rectBody)
                            entID2 += 1
                        ElseIf rectDepth <= 1 Then
                            customRegion.Translate(0, 0, partCNC.partThickness)
                            rectBody = customRegion.ExtrudeAsBrep(New Vector3D(0, 0, -rectDepth * partCNC.partThickness), 0, 0.001)
                            Brep_Difference(resultBody, rectBody)
                            entID2 += 1
                        Else
                            customRegion.Translate(0, 0, partCNC.partThickness)
                            rectBody = customRegion.ExtrudeAsBrep(New Vector3D(0, 0, -rectDepth), 0, 0.001)
                            Brep_Difference(resultBody, rectBody)
                            entID2 += 1
                        End If
                        If cutout.cutoutType = 2 Then
                            ListViewEx1.Items.Add(cutout.cutoutString)
                        End If
                    End If
                Next
                ' Grooves need positive width and length. This first branch takes grooves whose
                ' two Y positions differ: a rectangle in the face plane between the X and Y
                ' bounds.
                For Each groove As cabParts.Groove In activePart.partGrooves
                    If groove.grooveWidth > 0 And groove.grooveLength > 0 And Not (groove.groovePosY = groove.groovePosY1) Then
                        curveList1.Clear()
                        ' With cabinet Z angle 270 the rectangle is flat at groovePosZ; otherwise
                        ' its corners use groovePosZ at the start X and groovePosZ1 at the end X,
                        ' so it can slope along X. partCabinetActive must be a valid index into
                        ' cabParameterList.
                        If globalVars.cabParameterList(activePart.partCabinetActive).cabAngleZprop = 270 Then
                            curveList1.Add(New Line(groove.groovePosX, groove.groovePosY, groove.groovePosZ, groove.groovePosX1, groove.groovePosY, groove.groovePosZ))
                            curveList1.Add(New Line(groove.groovePosX1, groove.groovePosY, groove.groovePosZ, groove.groovePosX1, groove.groovePosY1, groove.groovePosZ))
                            curveList1.Add(New Line(groove.groovePosX1, groove.groovePosY1, groove.groovePosZ, groove.groovePosX, groove.groovePosY1, groove.groovePosZ))
                            curveList1.Add(New Line(groove.groovePosX, groove.groovePosY1, groove.groovePosZ, groove.groovePosX, groove.groovePosY, groove.groovePosZ))
                        Else
                            curveList1.Add(New Line(groove.groovePosX, groove.groovePosY, groove.groovePosZ, groove.groovePosX1, groove.groovePosY, groove.groovePosZ1))
                            curveList1.Add(New Line(groove.groovePosX1, groove.groovePosY, groove.groovePosZ1, groove.groovePosX1, groove.groovePosY1, groove.groovePosZ1))
                            curveList1.Add(New Line(groove.groovePosX1, groove.groovePosY1, groove.groovePosZ1, groove.groovePosX, groove.groovePosY1, groove.groovePosZ))
                            curveList1.Add(New Line(groove.groovePosX, groove.groovePosY1, groove.groovePosZ, groove.groovePosX, groove.groovePosY, groove.groovePosZ))
                        End If
                        ' A groove at the top face (within 0.01 of the thickness) or above it is
                        ' cut downward; any other groove is cut upward from below. For example, on
                        ' a 19 mm part with posZ 19 and depth 8, the cut goes from z 19 to 11. The
                        ' direction is written back into the groove object.
                        If Math.Abs(groove.groovePosZ - activePart.partThickness) < 0.01 Or groove.groovePosZ > activePart.partThickness Then
                            groove.grooveDirection.x = 0
                            groove.grooveDirection.y = 0
                            groove.grooveDirection.z = -1
                        Else
                            groove.grooveDirection.x = 0
                            groove.grooveDirection.y = 0
                            groove.grooveDirection.z = 1
                        End If
                        polyCurve = New CompositeCurve(curveList1)
                        customRegion = New Region(polyCurve)
                        Dim grooveBody As Brep = customRegion.ExtrudeAsBrep(New Vector3D(groove.grooveDirection.x * groove.grooveDepth, groove.grooveDirection.y * groove.grooveDepth, groove.grooveDirection.z * groove.grooveDepth), 0, 0.001)
                        ' If the subtraction throws, the groove is left out of the body with no
                        ' message and the loop continues.
                        Try
                            Brep_Difference(resultBody, grooveBody)
                            If groove.grooveDirection.z > 0 Then
                                entID1 += 1
                            Else
                                entID2 += 1
                            End If
                        Catch ex As Exception
                        End Try
                        Dim grooveTextStart As String = ""
                        Dim grooveTextEnd As String = ""
                        Dim grooveStartX As Double = groove.groovePosX
                        Dim grooveEndX As Double = groove.groovePosX1
                        Dim grooveStartY As Double = groove.groovePosY
                        Dim grooveEndY As Double = groove.groovePosY1
                        Dim grooveLengthX As Double = activePart.lengthXprop
                        Dim grooveLengthY As Double = activePart.lengthYprop
                        Dim offsetGroove As String = INI.Lesen("CNC", "OffsetGroove", globalVars.iniTelteDex)
                        Dim triggerDistanceGroove As String = INI.Lesen("CNC", "TriggerDistanceGroove", globalVars.iniTelteDex)
                        INI.Lesen("CNC", "OffsetForDiameterSaw", globalVars.iniTelteDex)
                        If cabMath.checkVersionOK(202305) Then
                            If Math.Abs(groove.groovePosX - groove.groovePosX1) > Math.Abs(groove.groovePosY - groove.groovePosY1) Then
                                If grooveStartX <= cabMath.valFromString(triggerDistanceGroove) And triggerDistanceGroove <> "" Then
                                    grooveStartX -= cabMath.valFromString(offsetGroove)
                                    grooveTextStart = " ( -" & offsetGroove & ")"
                                End If
                            ElseIf grooveStartY <= cabMath.valFromString(triggerDistanceGroove) And triggerDistanceGroove <> "" Then
                                grooveStartY -= cabMath.valFromString(offsetGroove)
                                grooveTextStart = " ( -" & offsetGroove & ")"
                            End If
                            If Math.Abs(groove.groovePosX - groove.groovePosX1) > Math.Abs(groove.groovePosY - groove.groovePosY1) Then
                                If grooveEndX >= grooveLengthX - cabMath.valFromString(triggerDistanceGroove) And triggerDistanceGroove <> "" Then
                                    grooveEndX += cabMath.valFromString(offsetGroove)
                                    grooveTextEnd = " ( +" & offsetGroove & ")"
                                End If
                            ElseIf grooveEndY >= grooveLengthY - cabMath.valFromString(triggerDistanceGroove) And triggerDistanceGroove <> "" Then
                                grooveEndY += cabMath.valFromString(offsetGroove)
                                grooveTextEnd = " ( +" & offsetGroove & ")"
                            End If
                        End If
                        If groove.groovePosZ = 0 Then
                            Dim swapText As String = grooveTextStart
                            grooveTextStart = grooveTextEnd
                            grooveTextEnd = swapText
                        End If
                    ElseIf groove.grooveWidth > 0 And groove.grooveLength > 0 And Not (groove.groovePosZ = groove.groovePosZ1) Then
                        curveList1.Clear()
                        If globalVars.cabParameterList(activePart.partCabinetActive).cabAngleZprop = 270 Then
                            curveList1.Add(New Line(groove.groovePosX, groove.groovePosY, groove.groovePosZ, groove.groovePosX1, groove.groovePosY, groove.groovePosZ))
                            curveList1.Add(New Line(groove.groovePosX1, groove.groovePosY, groove.groovePosZ, groove.groovePosX1, groove.groovePosY, groove.groovePosZ1))
                            curveList1.Add(New Line(groove.groovePosX1, groove.groovePosY, groove.groovePosZ1, groove.groovePosX, groove.groovePosY1, groove.groovePosZ1))
                            curveList1.Add(New Line(groove.groovePosX, groove.groovePosY1, groove.groovePosZ1, groove.groovePosX, groove.groovePosY, groove.groovePosZ))
                        Else
                            curveList1.Add(New Line(groove.groovePosX, groove.groovePosY, groove.groovePosZ, groove.groovePosX1, groove.groovePosY, groove.groovePosZ))
                            curveList1.Add(New Line(groove.groovePosX1, groove.groovePosY, groove.groovePosZ, groove.groovePosX1, groove.groovePosY, groove.groovePosZ1))
                            curveList1.Add(New Line(groove.groovePosX1, groove.groovePosY, groove.groovePosZ1, groove.groovePosX, groove.groovePosY1, groove.groovePosZ1))
                            curveList1.Add(New Line(groove.groovePosX, groove.groovePosY1, groove.groovePosZ1, groove.groovePosX, groove.groovePosY, groove.groovePosZ))
                        End If
                        ' A side groove whose Y is not 0 (by more than 0.01) is cut toward -Y,
                        ' back into the part. One at Y 0 is cut toward +Y. Either way the cut
                        ' length is grooveDepth.
                        If Math.Abs(groove.groovePosY - 0) > 0.01 Then
                            groove.grooveDirection.x = 0
                            groove.grooveDirection.y = -1
                            groove.grooveDirection.z = 0
                        Else
                            groove.grooveDirection.x = 0
                            groove.grooveDirection.y = 1
                            groove.grooveDirection.z = 0
                        End If
                        polyCurve = New CompositeCurve(curveList1)
                        customRegion = New Region(polyCurve)
                        Dim sideGrooveBody As Brep = customRegion.ExtrudeAsBrep(New Vector3D(groove.grooveDirection.x * groove.grooveDepth, groove.grooveDirection.y * groove.grooveDepth, groove.grooveDirection.z * groove.grooveDepth), 0, 0.001)
                        ' As with face grooves, a failing subtraction is ignored and the groove is
                        ' missing from the body. Side grooves have direction z 0, so only the
                        ' second counter increases.
                        Try
                            Brep_Difference(resultBody, sideGrooveBody)
                            If groove.grooveDirection.z > 0 Then
                                entID1 += 1
                            Else
                                entID2 += 1
                            End If
                        Catch ex As Exception
                        End Try
                        Dim sideStartX As Double = groove.groovePosX
                        Dim sideEndX As Double = groove.groovePosX1
                        Dim sideStartY As Double = groove.groovePosY
                        Dim sideEndY As Double = groove.groovePosY1
                        Dim sideLengthX As Double = activePart.lengthXprop
                        Dim sideLengthY As Double = activePart.lengthYprop
                        Dim sideOffsetGroove As String = INI.Lesen("CNC", "OffsetGroove", globalVars.iniTelteDex)
                        Dim sideTriggerDistance As String = INI.Lesen("CNC", "TriggerDistanceGroove", globalVars.iniTelteDex)
                        Dim sideTextStart As String
                        Dim sideTextEnd As String
                        INI.Lesen("CNC", "OffsetForDiameterSaw", globalVars.iniTelteDex)
                        If cabMath.checkVersionOK(202305) Then
                            If Math.Abs(groove.groovePosX - groove.groovePosX1) > Math.Abs(groove.groovePosY - groove.groovePosY1) Then
                                If sideStartX <= cabMath.valFromString(sideTriggerDistance) And sideTriggerDistance <> "" Then
                                    sideStartX -= cabMath.valFromString(sideOffsetGroove)
                                    sideTextStart = " ( -" & sideOffsetGroove & ")"
                                End If
                            ElseIf sideStartY <= cabMath.valFromString(sideTriggerDistance) And sideTriggerDistance <> "" Then
                                sideStartY -= cabMath.valFromString(sideOffsetGroove)
                                sideTextStart = " ( -" & sideOffsetGroove & ")"
                            End If
                            If Math.Abs(groove.groovePosX - groove.groovePosX1) > Math.Abs(groove.groovePosY - groove.groovePosY1) Then
                                If sideEndX >= sideLengthX - cabMath.valFromString(sideTriggerDistance) And sideTriggerDistance <> "" Then
                                    sideEndX += cabMath.valFromString(sideOffsetGroove)
                                    sideTextEnd = " ( +" & sideOffsetGroove & ")"
                                End If
                            ElseIf sideEndY >= sideLengthY - cabMath.valFromString(sideTriggerDistance) And sideTriggerDistance <> "" Then
                                sideEndY += cabMath.valFromString(sideOffsetGroove)
                                sideTextEnd = " ( +" & sideOffsetGroove & ")"
                            End If
                        End If
                    End If
                Next
                ' Drillings with X more than 10 outside 0 to max(length, width), with any NaN
                ' coordinate, or with diameter 0 or less are left uncut. The rest are cut one by
                ' one.
                For Each drill As cabParts.Drilling In activePart.partDrillings
                    If drill.drillPosX < -10 Or drill.drillPosX > cabMath.maxWert(partCNC.partLength, partCNC.partWidth) + 10 Then
                        drill.drillPosX = drill.drillPosX
                    ElseIf Double.IsNaN(drill.drillPosX) Or Double.IsNaN(drill.drillPosY) Or Double.IsNaN(drill.drillPosZ) Then
                        drill.drillPosX = drill.drillPosX
                    ElseIf drill.drillDiameter > 0 Then
                        ' Connector drills are those with diameter strictly between 4 and 7 whose
                        ' pattern name contains one of the checked markers, or whose drillType is
                        ' 1 or 2. partNameAddLSAG becomes 17 for the second marker and 39
                        ' otherwise. The value is not reset per drill, so later drills see what
                        ' earlier ones left in it.
                        If drill.drillDiameter > partThicknessAddLSAG And drill.drillDiameter < diameterBohrerAddLSAG And (UCase(drill.drillPatternName).Contains("CLAMEX") Or UCase(drill.drillPatternName).Contains("FIXCHIP") Or drill.drillType = 1 Or drill.drillType = 2) Then
                            If UCase(drill.drillPatternName).Contains("FIXCHIP") Then
                                partNameAddLSAG = 17
                            ElseIf drill.drilldepth = 10 Then
                                partNameAddLSAG = 39
                            Else
                                partNameAddLSAG = 39
                            End If
                        ElseIf drill.drillDiameter <= partThicknessAddLSAG And drill.drillDiameter < diameterBohrerAddLSAG And (UCase(drill.drillPatternName).Contains("CLAMEX") Or UCase(drill.drillPatternName).Contains("FIXCHIP") Or drill.drillType = 1 Or drill.drillType = 2) Then
                            drill.drillPosX = drill.drillPosX
                        End If
                        ' The default tool profile is a circle at the drill start with half the
                        ' drill diameter as radius, lying in the XY plane.
                        circleDrillPart = New Circle(drill.drillPosX, drill.drillPosY, drill.drillPosZ, drill.drillDiameter / 2)
                        regionDrillPart = New Region(circleDrillPart)
                        ' Each distinct diameter/depth pair is recorded once as text, e.g. "5/13".
                        If Not plylist.Contains(drill.drillDiameter & "/" & drill.drilldepth) Then
                            plylist.Add(drill.drillDiameter & "/" & drill.drilldepth)
                        End If
                        ' A hole row repeats the drill drillRepeatX times. Each copy is offset by
                        ' its index times the repeat distances and extruded along the drill's
                        ' start-to-end vector. For example, 3 holes with distX 32 start at X, X +
                        ' 32 and X + 64. A repeat count below 1 cuts nothing.
                        If drill.drillPatternName = "RowOfHole" And Not partEdgeMulti Then
                            For iRepeat As Integer = 0 To CInt(drill.drillRepeatX - 1)
                                circleDrillPart = New Circle(iRepeat * drill.drillRepeatDistX + drill.drillPosX, iRepeat * drill.drillRepeatDistY + drill.drillPosY, drill.drillPosZ, drill.drillDiameter / 2)
                                regionDrillPart = New Region(circleDrillPart)
                                Dim drillRowBody As Brep = regionDrillPart.ExtrudeAsBrep(New Vector3D(drill.drillPosX1 - drill.drillPosX, drill.drillPosY1 - drill.drillPosY, drill.drillPosZ1 - drill.drillPosZ), 0, 0.001)
                                Brep_Difference(resultBody, drillRowBody)
                                If drill.drillPosZ = 0 Then
                                    entID1 += 1
                                Else
                                    entID2 += 1
                                End If
                            Next
                        Else
                            ' Faces 1000 and 1001 tilt the profile about the Y axis by the part's
                            ' negated rotateYprop, around the drill point: it is moved to the
                            ' origin, rotated and moved back.
                            If drill.drillFace = 1000 Then
                                regionDrillPart.Translate(-drill.drillPosX, -drill.drillPosY, -drill.drillPosZ)
                                regionDrillPart.Rotate(cabMath.calcDegToRad(-activePart.rotateYprop), New Vector3D(0, 1, 0))
                                regionDrillPart.Translate(drill.drillPosX, drill.drillPosY, drill.drillPosZ)
                            ElseIf drill.drillFace = 1001 Then
                                regionDrillPart.Translate(-drill.drillPosX, -drill.drillPosY, -drill.drillPosZ)
                                regionDrillPart.Rotate(cabMath.calcDegToRad(-activePart.rotateYprop), New Vector3D(0, 1, 0))
                                regionDrillPart.Translate(drill.drillPosX, drill.drillPosY, drill.drillPosZ)
                            ElseIf drill.drillDiameter > partThicknessAddLSAG And drill.drillDiameter < diameterBohrerAddLSAG And (UCase(drill.drillPatternName).Contains("CLAMEX") Or drill.drillType = 1 Or drill.drillType = 2) Then
                                If drill.drillPosX < drill.drillPosX1 Then
                                    circleDrillPart = New Circle(drill.drillPosX - (partNameAddLSAG - drill.drilldepth), drill.drillPosY, drill.drillPosZ - drill.drillDiameter / 2, partNameAddLSAG)
                                ElseIf drill.drillPosX > drill.drillPosX1 Then
                                    circleDrillPart = New Circle(drill.drillPosX + (partNameAddLSAG - drill.drilldepth), drill.drillPosY, drill.drillPosZ - drill.drillDiameter / 2, partNameAddLSAG)
                                ElseIf drill.drillPosY < drill.drillPosY1 Then
                                    circleDrillPart = New Circle(drill.drillPosX, drill.drillPosY - (partNameAddLSAG - drill.drilldepth), drill.drillPosZ - drill.drillDiameter / 2, partNameAddLSAG)
                                Else
                                    circleDrillPart = New Circle(drill.drillPosX, drill.drillPosY + (partNameAddLSAG - drill.drilldepth), drill.drillPosZ - drill.drillDiameter / 2, partNameAddLSAG)
                                End If
                                regionDrillPart = New Region(circleDrillPart)
                            ElseIf drill.drillDiameter > partThicknessAddLSAG And drill.drillDiameter < diameterBohrerAddLSAG And (UCase(drill.drillPatternName).Contains("FIXCHIP") Or drill.drillType = 1 Or drill.drillType = 2) Then
                                partNameAddLSAG = 17
                                If drill.drillPosX < drill.drillPosX1 Then
                                    circleDrillPart = New Circle(drill.drillPosX - (partNameAddLSAG - drill.drilldepth), drill.drillPosY, drill.drillPosZ - drill.drillDiameter / 2, partNameAddLSAG)
                                ElseIf drill.drillPosX > drill.drillPosX1 Then
                                    circleDrillPart = New Circle(drill.drillPosX + (partNameAddLSAG - drill.drilldepth), drill.drillPosY, drill.drillPosZ - drill.drillDiameter / 2, partNameAddLSAG)
                                ElseIf drill.drillPosY < drill.drillPosY1 Then
                                    circleDrillPart = New Circle(drill.drillPosX, drill.drillPosY - (partNameAddLSAG - drill.drilldepth), drill.drillPosZ - drill.drillDiameter / 2, partNameAddLSAG)
                                Else
                                    circleDrillPart = New Circle(drill.drillPosX, drill.drillPosY + (partNameAddLSAG - drill.drilldepth), drill.drillPosZ - drill.drillDiameter / 2, partNameAddLSAG)
                                End If
                                regionDrillPart = New Region(circleDrillPart)
                            ElseIf drill.drillDiameter <= partThicknessAddLSAG And drill.drillDiameter < diameterBohrerAddLSAG And (UCase(drill.drillPatternName).Contains("CLAMEX") Or drill.drillType = 1 Or drill.drillType = 2) Then
                                regionDrillPart.Translate(-drill.drillPosX, -drill.drillPosY, -drill.drillPosZ)
                                regionDrillPart.Rotate(drill.drillConnectionArea.connectionAreaTiltY / 180 * Math.PI, New Vector3D(0, 1, 0))
                                regionDrillPart.Translate(drill.drillPosX, drill.drillPosY, drill.drillPosZ)
                            Else
                                regionDrillPart.Translate(-drill.drillPosX, -drill.drillPosY, -drill.drillPosZ)
                                regionDrillPart.Rotate(Math.PI / 2, New Vector3D(0, 1, 0))
                                regionDrillPart.Rotate(drill.drillFace / 180 * Math.PI, New Vector3D(0, 0, 1))
                                regionDrillPart.Translate(drill.drillPosX, drill.drillPosY, drill.drillPosZ)
                            End If
                            ' Connectors get their final tool here; the profile from above is
                            ' rebuilt at the origin. On face 1000, the second marker gives a
                            ' rectangle depth wide and 40 long, centred on Y, after which
                            ' partNameAddLSAG holds the depth. Otherwise the profile is a circle
                            ' of radius partNameAddLSAG.
                            If drill.drillDiameter > partThicknessAddLSAG And drill.drillDiameter < diameterBohrerAddLSAG And (UCase(drill.drillPatternName).Contains("CLAMEX") Or UCase(drill.drillPatternName).Contains("FIXCHIP") Or drill.drillType = 1 Or drill.drillType = 2) Then
                                If drill.drillFace = 1000 Then
                                    Dim clamexBodyTop As Brep
                                    If UCase(drill.drillPatternName).Contains("FIXCHIP") Then
                                        partNameAddLSAG = 40
                                        Dim fixchipDepth As Double = drill.drilldepth
                                        Dim fixchipX As Double = 0
                                        Dim fixchipY As Double = 0
                                        Dim fixchipZ As Double = 0
                                        curveList1.Clear()
                                        curveList1.Add(New Line(fixchipX, fixchipY, fixchipZ, fixchipX + fixchipDepth, fixchipY, fixchipZ))
                                        curveList1.Add(New Line(fixchipX + fixchipDepth, fixchipY, fixchipZ, fixchipX + fixchipDepth, fixchipY + partNameAddLSAG, fixchipZ))
                                        curveList1.Add(New Line(fixchipX + fixchipDepth, fixchipY + partNameAddLSAG, fixchipZ, fixchipX, fixchipY + partNameAddLSAG, fixchipZ))
                                        curveList1.Add(New Line(fixchipX, fixchipY + partNameAddLSAG, fixchipZ, fixchipX, fixchipY, fixchipZ))
                                        polyCurve = New CompositeCurve(curveList1)
                                        polyCurve.Translate(0, -partNameAddLSAG / 2, 0)
                                        regionDrillPart = New Region(polyCurve)
                                        partNameAddLSAG = CInt(fixchipDepth)
                                    Else
                                        circleDrillPart = New Circle(0, 0, 0, partNameAddLSAG)
                                        regionDrillPart = New Region(circleDrillPart)
                                    End If
                                    regionDrillPart.Rotate(Math.PI / 2, New Vector3D(0, 1, 0))
                                    ' And binds tighter than Or, so this branch is taken for a
                                    ' connector angle of 90, or for angle 0 on a machine-rotated
                                    ' part. The extra quarter turn about Z is skipped for one
                                    ' pattern variant unless the part orientation is YZ.
                                    If drill.drillClamexAngle = 90 Or drill.drillClamexAngle = 0 And partCNC.rotateOnCNC = 1 Then
                                        If Not UCase(drill.drillPatternName).Contains("FIXCHIP_0") Or partCNC.partOrientation = "YZ" Then
                                            regionDrillPart.Rotate(Math.PI / 2, New Vector3D(0, 0, 1))
                                        End If
                                        ' The tool is raised by partNameAddLSAG minus depth, e.g.
                                        ' 39 - 13 = 26. It is extruded by the drill diameter along
                                        ' the X and Y of the region's plane equation read as a
                                        ' point, so the cut stays horizontal.
                                        regionDrillPart.Translate(drill.drillPosX, drill.drillPosY - drill.drillDiameter / 2, drill.drillPosZ + (partNameAddLSAG - drill.drilldepth))
                                        clamexBodyTop = regionDrillPart.ExtrudeAsBrep(New Vector3D(drill.drillDiameter * regionDrillPart.Plane.Equation.AsPoint.X, drill.drillDiameter * regionDrillPart.Plane.Equation.AsPoint.Y, 0), 0, 0.001)
                                        Brep_Difference(resultBody, clamexBodyTop)
                                    Else
                                        ' For other angles the profile turns by the negated
                                        ' connector angle about Z and is shifted back half the
                                        ' diameter in X instead of Y.
                                        regionDrillPart.Rotate(cabMath.calcDegToRad(-drill.drillClamexAngle), New Vector3D(0, 0, 1))
                                        regionDrillPart.Translate(drill.drillPosX - drill.drillDiameter / 2, drill.drillPosY, drill.drillPosZ + (partNameAddLSAG - drill.drilldepth))
                                        clamexBodyTop = regionDrillPart.ExtrudeAsBrep(New Vector3D(drill.drillDiameter * regionDrillPart.Plane.Equation.AsPoint.X, drill.drillDiameter * regionDrillPart.Plane.Equation.AsPoint.Y, 0), 0, 0.001)
                                        Brep_Difference(resultBody, clamexBodyTop)
                                    End If
                                    If drill.drillPosZ = 0 Then
                                        entID1 += 1
                                    Else
                                        entID2 += 1
                                    End If
                                ElseIf drill.drillFace = 1001 Then
                                    Dim clamexBodyBottom As Brep
                                    If UCase(drill.drillPatternName).Contains("FIXCHIP") Then
                                        partNameAddLSAG = 40
                                        Dim fixchipDepthBottom As Double = drill.drilldepth
                                        Dim fixchipXBottom As Double = 0
                                        Dim fixchipYBottom As Double = 0
                                        Dim fixchipZBottom As Double = 0
                                        curveList1.Clear()
                                        curveList1.Add(New Line(fixchipXBottom, fixchipYBottom, fixchipZBottom, fixchipXBottom + fixchipDepthBottom, fixchipYBottom, fixchipZBottom))
                                        curveList1.Add(New Line(fixchipXBottom + fixchipDepthBottom, fixchipYBottom, fixchipZBottom, fixchipXBottom + fixchipDepthBottom, fixchipYBottom + partNameAddLSAG, fixchipZBottom))
                                        curveList1.Add(New Line(fixchipXBottom + fixchipDepthBottom, fixchipYBottom + partNameAddLSAG, fixchipZBottom, fixchipXBottom, fixchipYBottom + partNameAddLSAG, fixchipZBottom))
                                        curveList1.Add(New Line(fixchipXBottom, fixchipYBottom + partNameAddLSAG, fixchipZBottom, fixchipXBottom, fixchipYBottom, fixchipZBottom))
                                        polyCurve = New CompositeCurve(curveList1)
                                        polyCurve.Translate(-fixchipDepthBottom, -partNameAddLSAG / 2, 0)
                                        regionDrillPart = New Region(polyCurve)
                                        partNameAddLSAG = CInt(fixchipDepthBottom)
                                    Else
                                        circleDrillPart = New Circle(0, 0, 0, partNameAddLSAG)
                                        regionDrillPart = New Region(circleDrillPart)
                                    End If
                                    regionDrillPart.Rotate(Math.PI / 2, New Vector3D(0, 1, 0))
                                    If drill.drillClamexAngle = 90 Or drill.drillClamexAngle = 0 And partCNC.rotateOnCNC = 1 Then
                                        regionDrillPart.Rotate(Math.PI / 2, New Vector3D(0, 0, 1))
                                        regionDrillPart.Translate(drill.drillPosX, drill.drillPosY - drill.drillDiameter / 2, drill.drillPosZ - (partNameAddLSAG - drill.drilldepth))
                                        clamexBodyBottom = regionDrillPart.ExtrudeAsBrep(New Vector3D(drill.drillDiameter * regionDrillPart.Plane.Equation.AsPoint.X, drill.drillDiameter * regionDrillPart.Plane.Equation.AsPoint.Y, 0), 0, 0.001)
                                        Brep_Difference(resultBody, clamexBodyBottom)
                                    Else
                                        regionDrillPart.Rotate(cabMath.calcDegToRad(-drill.drillClamexAngle), New Vector3D(0, 0, 1))
                                        regionDrillPart.Translate(drill.drillPosX - drill.drillDiameter / 2, drill.drillPosY, drill.drillPosZ - (partNameAddLSAG - drill.drilldepth))
                                        clamexBodyBottom = regionDrillPart.ExtrudeAsBrep(New Vector3D(drill.drillDiameter * regionDrillPart.Plane.Equation.AsPoint.X, drill.drillDiameter * regionDrillPart.Plane.Equation.AsPoint.Y, 0), 0, 0.001)
                                        Brep_Difference(resultBody, clamexBodyBottom)
                                    End If
                                    If drill.drillPosZ = 0 Then
                                        entID1 += 1
                                    Else
                                        entID2 += 1
                                    End If
                                Else
                                    ' Other connector faces: face 90 on an unrotated part with an
                                    ' almost constant Y turns the profile about Z by the face and
                                    ' about X by the negated face angle, around the drill point.
                                    ' Face 270 on an unrotated part gets no extra turn.
                                    If drill.drillFace = 90 And partCNC.rotateOnCNC = 0 And Math.Abs(drill.drillPosY - drill.drillPosY1) < 0.01 Then
                                        regionDrillPart.Rotate(cabMath.calcDegToRad(drill.drillFace), New Vector3D(0, 0, 1), New Point3D(drill.drillPosX, drill.drillPosY, drill.drillPosZ))
                                        regionDrillPart.Rotate(cabMath.calcDegToRad(-drill.drillFaceAngle), New Vector3D(1, 0, 0), New Point3D(drill.drillPosX, drill.drillPosY, drill.drillPosZ))
                                    ElseIf Not (drill.drillFace = 270 And partCNC.rotateOnCNC = 0) Then
                                        ' For the top floor and intermediate floor parts, mitre
                                        ' angles tilt the tool about Y through (X, 0, Z). |X -
                                        ' lengthX| < |X| means the drill is nearer the right end:
                                        ' with lengthX 800, a drill at X 790 gives 10 < 790 and
                                        ' uses angleRightprop.
                                        If drill.drillFace = 180 And drill.drillFaceAngle = 0 And Not (partCNC.angleRightprop = 0) And partCNC.partName = cabConstants.nameBodenOben And Math.Abs(drill.drillPosX - partCNC.lengthXprop) < Math.Abs(drill.drillPosX) Then
                                            regionDrillPart.Rotate(cabMath.calcDegToRad(-partCNC.angleRightprop), New Vector3D(0, 1, 0), New Point3D(drill.drillPosX, 0, drill.drillPosZ))
                                        ElseIf drill.drillFace = 0 And drill.drillFaceAngle = 0 And Not (partCNC.angleLeftprop = 0) And partCNC.partName = cabConstants.nameBodenOben And Math.Abs(drill.drillPosX - partCNC.lengthXprop) > Math.Abs(drill.drillPosX) Then
                                            regionDrillPart.Rotate(cabMath.calcDegToRad(-partCNC.angleLeftprop), New Vector3D(0, 1, 0), New Point3D(drill.drillPosX, 0, drill.drillPosZ))
                                        ElseIf drill.drillFace = 180 And drill.drillFaceAngle < 0 And Not (partCNC.angleRightprop = 0) And partCNC.partName = cabConstants.nameBodenOben And Math.Abs(drill.drillPosX - partCNC.lengthXprop) < Math.Abs(drill.drillPosX) Then
                                            regionDrillPart.Rotate(cabMath.calcDegToRad(-(drill.drillFaceAngle - drill.drillClamexAngle)), New Vector3D(0, 1, 0), New Point3D(drill.drillPosX, 0, drill.drillPosZ))
                                        ElseIf drill.drillFace = 180 And drill.drillFaceAngle < 0 And Not (partCNC.angleLeftprop = 0) And partCNC.partName = cabConstants.nameBodenOben And Math.Abs(drill.drillPosX - partCNC.lengthXprop) > Math.Abs(drill.drillPosX) Then
                                            regionDrillPart.Rotate(cabMath.calcDegToRad(drill.drillFaceAngle - drill.drillClamexAngle), New Vector3D(0, 1, 0), New Point3D(drill.drillPosX, 0, drill.drillPosZ))
                                        ElseIf drill.drillFaceAngle < 0 And Not (partCNC.angleRightprop = 0) And partCNC.partName = cabConstants.nameZwischenBoden And Math.Abs(drill.drillPosX - partCNC.lengthXprop) < Math.Abs(drill.drillPosX) Then
                                            regionDrillPart.Rotate(cabMath.calcDegToRad(-(drill.drillFaceAngle + drill.drillClamexAngle)), New Vector3D(0, 1, 0), New Point3D(drill.drillPosX, 0, drill.drillPosZ))
                                        ElseIf drill.drillFaceAngle > 0 And Not (partCNC.angleLeftprop = 0) And partCNC.partName = cabConstants.nameZwischenBoden And Math.Abs(drill.drillPosX - partCNC.lengthXprop) > Math.Abs(drill.drillPosX) Then
                                            regionDrillPart.Rotate(cabMath.calcDegToRad(-(drill.drillFaceAngle - drill.drillClamexAngle)), New Vector3D(0, 1, 0), New Point3D(drill.drillPosX, 0, drill.drillPosZ))
                                        ElseIf drill.drillPosX < drill.drillPosX1 And partCNC.rotateOnCNC = 0 Then
                                            If partCNC.angleLeftprop <> 0 Then
                                                regionDrillPart.Rotate(cabMath.calcDegToRad(-Math.Abs(partCNC.angleLeftprop)), New Vector3D(0, 1, 0), New Point3D(drill.drillPosX, 0, drill.drillPosZ))
                                            End If
                                        ElseIf partCNC.rotateOnCNC = 0 Then
                                            If partCNC.angleRightprop <> 0 Then
                                                regionDrillPart.Rotate(cabMath.calcDegToRad(-1 * partCNC.angleRightprop), New Vector3D(0, 1, 0), New Point3D(drill.drillPosX, 0, drill.drillPosZ))
                                            ElseIf partCNC.angleRightprop > 0 Then
                                                regionDrillPart.Rotate(cabMath.calcDegToRad(-drill.drillFaceAngle), New Vector3D(0, 1, 0), New Point3D(drill.drillPosX, 0, drill.drillPosZ))
                                            ElseIf partCNC.angleRightprop < 0 Then
                                                regionDrillPart.Rotate(cabMath.calcDegToRad(drill.drillFaceAngle - drill.drillClamexAngle), New Vector3D(0, 1, 0), New Point3D(drill.drillPosX, 0, drill.drillPosZ))
                                            End If
                                        End If
                                    End If
                                    ' Connector tools are extruded a fixed 6 along the profile's
                                    ' normal.
                                    Dim drillFaceBody As Brep = regionDrillPart.ExtrudeAsBrep(6, 0, 0.001)
                                    Brep_Difference(resultBody, drillFaceBody)
                                End If
                            ElseIf Not (drill.drillDiameter <= partThicknessAddLSAG And drill.drillDiameter < diameterBohrerAddLSAG And (UCase(drill.drillPatternName).Contains("CLAMEX") Or drill.drillType = 1 Or drill.drillType = 2)) AndAlso Math.Abs(drill.drillPosX1 - drill.drillPosX) + Math.Abs(drill.drillPosY1 - drill.drillPosY) + Math.Abs(drill.drillPosZ1 - drill.drillPosZ) > 0 Then
                                Dim drillBody As Brep
                                ' On shelf parts a failing subtraction throws out of the method.
                                ' On all other parts it is ignored and that drilling is missing
                                ' from the body.
                                If activePart.partName = cabConstants.nameFachBoden Then
                                    drillBody = regionDrillPart.ExtrudeAsBrep(New Vector3D(drill.drillPosX1 - drill.drillPosX, drill.drillPosY1 - drill.drillPosY, drill.drillPosZ1 - drill.drillPosZ), 0, 0.001)
                                    Brep_Difference(resultBody, drillBody)
                                Else
                                    Try
                                        drillBody = regionDrillPart.ExtrudeAsBrep(New Vector3D(drill.drillPosX1 - drill.drillPosX, drill.drillPosY1 - drill.drillPosY, drill.drillPosZ1 - drill.drillPosZ), 0, 0.001)
                                        Brep_Difference(resultBody, drillBody)
                                    Catch ex As Exception
                                    End Try
                                End If
                            End If
                        End If
                    End If
                Next
                ' The finished body goes onto the part's layer, in white.
                ViewportLayout1Detail.Entities.Add(resultBody, partName1, Color.White)
                ' Every entity added since entry is processed. When the CNC ini flag equals "1",
                ' YZ parts get a quarter turn about Y, and XZ parts a quarter turn about X
                ' followed by the reverse about Y. Each entity is then moved by the shared
                ' movePartX/movePartY offset.
                For iEntity As Integer = countOldPart To ViewportLayout1Detail.Entities.Count - 1
                    If INI.Lesen("CNC", "AllInBlumDXF", globalVars.iniTelteDex) = "1" Then
                        If activePart.partOrientation = "YZ" Then
                            ViewportLayout1Detail.Entities(iEntity).Rotate(Math.PI / 2, New Vector3D(0, 1, 0))
                        ElseIf activePart.partOrientation = "XZ" Then
                            ViewportLayout1Detail.Entities(iEntity).Rotate(Math.PI / 2, New Vector3D(1, 0, 0))
                            ViewportLayout1Detail.Entities(iEntity).Rotate(-Math.PI / 2, New Vector3D(0, 1, 0))
                        End If
                    End If
                    ViewportLayout1Detail.Entities(iEntity).Translate(movePartX, movePartY, 0)
                Next
                ' The next part starts 500 past this part's X span: a part from x 0 to 600 moves
                ' movePartX on by 1100.
                movePartX = movePartX + (xmaxProject - xminProject) + 500
                ' The same refresh and view reset as before the cutouts, now including the new
                ' body.
                ViewportLayout1Detail.Entities.Regen()
                ViewportLayout1Detail.Invalidate()
                ViewportLayout1Detail.ActionMode = CType(9, actionType)
                ViewportLayout1Detail.SetView(CType(4, viewType))
                ViewportLayout1Detail.ZoomFit()
            End If
        End If
    End Sub

End Class
