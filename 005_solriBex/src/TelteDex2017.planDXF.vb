' Exports a 2D DXF plan for each shown cabinet by adding flattened top, side and front drawings of
' its parts to the model, writing the whole entity list to a file, and then deleting those added
' entities again. The click handler sets the view flags, draws the model once, and for each
' cabinet parses the dimension and cut strings into per-row arrays that it passes to drawTopFlat,
' drawSideFlat and drawFrontFlat. Those helpers share flags such as xzBereichHDone with the
' handler, which reads them after each call to clear certain dimension rows. The entity count
' taken before each cabinet marks where its temporary entities begin. A separate helper turns one
' entity and its part polygons a quarter turn, depending on the cabinet's Z angle.
Imports devDept
Imports devDept.Eyeshot
Imports devDept.Graphics
Imports devDept.Eyeshot.Control
Imports devDept.Eyeshot.Translators
Imports System.Runtime.InteropServices
Imports devDept.Geometry
Imports devDept.Eyeshot.Environment
Imports devDept.Eyeshot.Entities
Imports System.Drawing.Imaging
Imports System.IO
Imports DevComponents.DotNetBar.Metro
Partial Public Class TelteDex2017
    Inherits DevComponents.DotNetBar.Metro.MetroForm

    ''' <summary>
    ''' Writes one file per shown cabinet, named from the cabinet index plus one in the startup
    ''' folder, so cabinet 0 goes to 2DPlan_1.dxf.
    ''' </summary>
    Private Sub ButtonItem288_Click(sender As Object, e As EventArgs) Handles ButtonItem288.Click
        MetroAppButton1.ClosePopup()
        ' Returns before any view flag or projection is changed, so nothing has to be restored on
        ' this path.
        If no2D Then
            ShowMessageErwerben()
            Exit Sub
        End If
        Dim exportCat As Integer = 0
        Dim cur As Integer = globalVars.cabParameterActive
        If cabParameterList(0).cabPointsCheckChangeOPT = "DXF" & createCheckStr() Then exportCat = 0
        ' When goOnly is set, a result of 0 from handleGoOnly cancels the export; the amount
        ' passed is partCountExport multiplied by factorOPTExport.
        If exportCat = 0 AndAlso globalVars.goOnly AndAlso handleGoOnly(partCountExport * factorOPTExport, "2D-DXF : Parts : " & partCountExport & ";TelraBex : " & partCountExport * factorDXFExport) = 0 Then
            Exit Sub
        End If
        ' These helpers stay hidden while the model is redrawn for export, and all three are
        ' switched back on after the cabinet loop.
        visibleTCCube = False
        visibleTCCubeArea = False
        visibleArrow = False
        ' During export the two dimension flags follow the check boxes, but at the end both are
        ' set back to True whatever the boxes show.
        If CheckBoxItem62.Checked Then
            visibleDim = True
        Else
            visibleDim = False
        End If
        If CheckBoxItem63.Checked Then
            visibleDimRoom = True
        Else
            visibleDimRoom = False
        End If

        exportOBJ = True

        RadialMenuViewIntelliTouch.CircularBackColor = Color.Red

        ' Redraws the model with the export flags in place before any temporary 2D entities are
        ' appended.
        drawCabinetLocal(0)
        Dim fnDXF As String = Application.StartupPath & "\ansichten.dxf"
        If File.Exists(fnDXF) Then
            Kill(fnDXF)
        End If

        ' Parallel projection is used while the plans are drawn and written, and perspective is
        ' restored after the loop.
        Model1.ActiveViewport.Camera.ProjectionMode = projectionType.Parallel
        ' Each dimension entity index is treated as unset at 0; the Try ignores an index that no
        ' longer points into the entity list.
        If dimSLAngle > 0 Then
            Try
                Model1.Entities(dimSLAngle).Visible = False 'Angle of Die cut
            Catch ex As Exception
            End Try
        End If
        If dimSRAngle > 0 Then
            Try
                Model1.Entities(dimSRAngle).Visible = False
            Catch ex As Exception 'Angle line of part contour

            End Try
        End If
        ' Each index is checked against the entity count so that an index beyond the model is
        ' ignored, and skipped at 0, as it is when unset.
        If dimSRLength > 0 And Model1.Entities.Count > dimSRLength Then Model1.Entities(dimSRLength).Visible = False
        If dimSRStartZ > 0 And Model1.Entities.Count > dimSRStartZ Then Model1.Entities(dimSRStartZ).Visible = False
        If dimSLLength > 0 And Model1.Entities.Count > dimSLLength Then Model1.Entities(dimSLLength).Visible = False
        If dimSLStartZ > 0 And Model1.Entities.Count > dimSLStartZ Then Model1.Entities(dimSLStartZ).Visible = False
        Dim xplus As Double = 0

        ' Clears selection so that, after the loop, the only entities selected are part labels
        ' added further down.
        For i = 0 To Model1.Entities.Count - 1
            Try
                Model1.Entities(i).Selected = False
            Catch ex As Exception

            End Try
        Next

        ' The dashed line type (dash 10, gap 10, repeated) is added only when no entry of that
        ' name exists, so repeated exports never register the name twice.
        Dim isEx As Boolean = False
        For j As Integer = 0 To Model1.LineTypes.Count - 1
            If Model1.LineTypes(j).Name = nameDashDash Then
                isEx = True
            End If
        Next
        If Not isEx Then Model1.LineTypes.Add(nameDashDash, New Single() {10.0F, -10.0F, 10.0F, -10.0F})
        ' The upper bound is inclusive, so maxCab + 1 cabinets are visited.
        For iCab = 0 To maxCab
            ' The draw helpers set these flags, and this handler reads them to zero dimension
            ' rows. They are reset for each cabinet so one cabinet's state does not carry over.
            xzBereichHDone = False
            xzBereichBDone = False
            yzBereichHDone = False
            Dim startProcessing As Integer = Model1.Entities.Count
            ' The old file is deleted even for a hidden cabinet, so a cabinet that is no longer
            ' shown leaves no plan from an earlier run.
            Dim fn As String = Application.StartupPath & "\2DPlan_" & iCab + 1 & ".dxf"
            If System.IO.File.Exists(fn) Then
                Kill(fn)
            End If
            If cabParameterList(iCab).cabShow Then
                For Each area As cabArea In cabParameterList(iCab).cabAreaList
                    If area.idSubAreaprop >= 10 Then Exit For
                Next
                ' An empty dimension string is given five rows in the form
                ' flagKO;flagDI;flagMI;value/.
                If cabParameterList(iCab).cab2DDims = "" Then cabParameterList(iCab).cab2DDims = "0;0;0;50/;0;0;0;50/;0;0;0;-100/;0;0;0;-100/;0;0;0;-100/"
                If cabParameterList(iCab).cab2DCutXY = "" Then cabParameterList(iCab).cab2DCutXY = "0.5;;;;;;;;;" ' 2 cut positions in X direction for both cabinet parts
                If cabParameterList(iCab).cab2DCutXZ = "" Then cabParameterList(iCab).cab2DCutXZ = "0.5;;;;;;;;;" '9 cut positions in Z direction for 5 cabinet parts
                If cabParameterList(iCab).cab2DCutYZ = "" Then cabParameterList(iCab).cab2DCutYZ = "0.5;;;;;;;;;" ' 2 cut positions in Y direction for 2 cabinet areas
                ' Example: "1;0;0;50/;0;1;0;-100/" becomes "1;0;0;50/0;1;0;-100/" and splits into
                ' three items, the last empty; row 0 sets partKO(0)=50, row 1 sets partDI(1)=-100.
                Dim fullDimRows As String() = Split(Replace(cabParameterList(iCab).cab2DDims, "/;", "/"), "/")
                Dim partKO(fullDimRows.Length - 1) As Integer
                Dim partDI(fullDimRows.Length - 1) As Integer
                Dim partMI(fullDimRows.Length - 1) As Integer
                Dim partKOAngle(fullDimRows.Length - 1) As Integer
                Dim partDIAngle(fullDimRows.Length - 1) As Integer
                Dim partMIAngle(fullDimRows.Length - 1) As Integer
                ' The first empty row ends parsing, leaving the remaining entries at 0. Every
                ' other row needs at least four fields, and the angle in field 4 is read only when
                ' present.
                For k = 0 To fullDimRows.Length - 1
                    If fullDimRows(k) = "" Then Exit For
                    Dim dimSet As String() = Split(fullDimRows(k), ";")
                    If dimSet(0) = "1" Then
                        partKO(k) = Val(dimSet(3))
                    Else
                        partKO(k) = 0
                    End If
                    If dimSet(1) = "1" Then
                        partDI(k) = Val(dimSet(3))
                    Else
                        partDI(k) = 0
                    End If
                    If dimSet(2) = "1" Then
                        partMI(k) = Val(dimSet(3))
                    Else
                        partMI(k) = 0
                    End If
                    If dimSet(0) = "1" And dimSet.Length > 4 Then
                        partKOAngle(k) = Val(dimSet(4))
                    Else
                        partKOAngle(k) = 0
                    End If
                    If dimSet(1) = "1" And dimSet.Length > 4 Then
                        partDIAngle(k) = Val(dimSet(4))
                    Else
                        partDIAngle(k) = 0
                    End If
                    If dimSet(2) = "1" And dimSet.Length > 4 Then
                        partMIAngle(k) = Val(dimSet(4))
                    Else
                        partMIAngle(k) = 0
                    End If
                Next
                ' Top views are stacked downward from Y = -addY, one per cut. With depth 600, addY
                ' is 1200, so cut 0 sits at Y -1200 and cut 1 at -2400.
                Dim addY As Integer = 2 * cabParameterList(iCab).cabParaDepthprop
                Dim startY As Double = 0 - addY
                Dim startYOrig As Double = startY
                ' A cut above 1 is an absolute distance from the first area's posZ, and a cut in
                ' (0, 1] is a fraction of its height; 0 or empty entries draw nothing. Example:
                ' "0.5" with posZ 100 and height 2000 gives startZ 1100.
                Dim cutDis() As String = Split(cabParameterList(iCab).cab2DCutXY, ";") 'Define the distances of the cuttings
                If cutDis.Length > 0 Then
                    For part = cabParameterList(iCab).cabFirstPartID To cabParameterList(iCab).cabLastPartID
                        For i = 0 To cutDis.Length - 1
                            If Val(cutDis(i)) > 1 Then
                                Dim startZ As Double = cabParameterList(iCab).cabAreaList(0).posZprop + valFromString(cutDis(i))
                                startY = startYOrig - (i * addY)
                                drawTopFlat(part, startZ, startY, partDI, partDIAngle)
                            ElseIf Val(cutDis(i)) > 0 Then
                                Dim startZ As Double = cabParameterList(iCab).cabAreaList(0).posZprop + cabParameterList(iCab).cabAreaList(0).heightprop * valFromString(cutDis(i))
                                startY = startYOrig - (i * addY)
                                drawTopFlat(part, startZ, startY, partDI, partDIAngle)
                            End If
                        Next
                    Next
                Else
                    ' Without cut values, each horizontal division is cut through the middle of
                    ' its area, and area indices shift by one when vertical divisions exist.
                    For part = cabParameterList(iCab).cabFirstPartID To cabParameterList(iCab).cabLastPartID
                        For i = 0 To cabParameterList(iCab).cabParaNoHDprop
                            If cabParameterList(iCab).cabParaNoVDprop > 0 Then
                                Dim startZ As Double = cabParameterList(iCab).cabAreaList(i + 1).posZprop + cabParameterList(iCab).cabAreaList(i + 1).heightprop / 2
                                startY = startYOrig - (i * addY)
                                drawTopFlat(part, startZ, startY, partDI, partDIAngle)
                            Else
                                Dim startZ As Double = cabParameterList(iCab).cabAreaList(i).posZprop + cabParameterList(iCab).cabAreaList(i).heightprop / 2
                                startY = startYOrig - (i * addY)
                                drawTopFlat(part, startZ, startY, partDI, partDIAngle)
                            End If
                        Next
                    Next
                End If

                ' Side views start one addX to the right of the cabinet width and step right by
                ' addX per cut. With width 1000 and depth 600 they sit at X 2200 and 3400.
                Dim addX As Integer = 2 * cabParameterList(iCab).cabParaDepthprop
                Dim startX As Double = cabParameterList(iCab).cabParaWidthprop + addX
                Dim startXOrig As Double = startX
                ' Side cut values use the same absolute-or-fraction rule, measured from the first
                ' area's posX and width instead.
                Dim cutDisYZ() As String = Split(cabParameterList(iCab).cab2DCutYZ, ";") 'Define the distances of the cuttings
                If cutDisYZ.Length > 0 Then
                    For part = cabParameterList(iCab).cabFirstPartID To cabParameterList(iCab).cabLastPartID
                        For i = 0 To cutDisYZ.Length - 1
                            If Val(cutDisYZ(i)) > 1 Then
                                Dim startZ As Double = cabParameterList(iCab).cabAreaList(0).posXprop + valFromString(cutDisYZ(i))
                                startX = startXOrig + (i * addX)
                                drawSideFlat(part, startZ, startX, partMI, partMIAngle)
                            ElseIf Val(cutDisYZ(i)) > 0 Then
                                Dim startZ As Double = cabParameterList(iCab).cabAreaList(0).posXprop + cabParameterList(iCab).cabAreaList(0).widthprop * valFromString(cutDisYZ(i))
                                startX = startXOrig + (i * addX)
                                drawSideFlat(part, startZ, startX, partMI, partMIAngle)
                            End If
                        Next
                        ' After drawSideFlat has set yzBereichHDone, row 5 of the side dimensions
                        ' is cleared, so the following parts are drawn without it.
                        If yzBereichHDone Then
                            partMI(5) = 0
                        End If
                    Next
                Else
                    For part = cabParameterList(iCab).cabFirstPartID To cabParameterList(iCab).cabLastPartID
                        For i = 0 To cabParameterList(iCab).cabParaNoVDprop
                            If cabParameterList(iCab).cabParaNoVDprop > 0 Then
                                Dim startZ As Double = cabParameterList(iCab).cabAreaList(i + 1).posXprop + cabParameterList(iCab).cabAreaList(i + 1).widthprop / 2
                                startX = startXOrig + (i * addX)
                                drawSideFlat(part, startZ, startX, partMI, partMIAngle)
                            Else
                                Dim startZ As Double = cabParameterList(iCab).cabAreaList(i).posXprop + cabParameterList(iCab).cabAreaList(i).widthprop / 2
                                startX = startXOrig + (i * addX)
                                drawSideFlat(part, startZ, startX, partMI, partMIAngle)
                            End If
                        Next
                    Next
                End If

                ' Only the first entry of the XZ cut string is used below.
                Dim cut() As String = Split(cabParameterList(iCab).cab2DCutXZ, ";")

                For part = cabParameterList(iCab).cabFirstPartID To cabParameterList(iCab).cabLastPartID
                    ' With a positive first cut the front view is drawn twice: once at a
                    ' depth-based offset placed 1000 above the cabinet height, and once at the
                    ' origin.
                    If valFromString(cut(0)) > 0 Then
                        drawFrontFlat(part, -1 * cabParameterList(iCab).cabParaDepthprop + valFromString(cut(0)), cabParameterList(iCab).cabParaHeightprop + 1000, partKO, partKOAngle)
                        drawFrontFlat(part, 0, 0, partKO, partKOAngle)
                    Else
                        drawFrontFlat(part, 0, 0, partKO, partKOAngle)
                    End If
                    ' Rows 5 and 6 of the front dimensions are cleared after a helper reports them
                    ' done, so the dimensions are not repeated for later parts.
                    If xzBereichHDone Then
                        partKO(5) = 0
                    End If

                    If xzBereichBDone Then
                        partKO(6) = 0
                    End If

                    Dim partDet As partDetails = Nothing
                    ' The part ID is used as an entity index here, so the lookup runs only when an
                    ' entity exists at that position.
                    If Model1.Entities.Count > part Then
                        partDet = findPartDetailsOfEntity(Model1.Entities(part))
                    End If
                    ' Labels are added only for parts whose ID string contains "_front" or
                    ' "_blind", and only when the check box, the version check and isProVersion
                    ' all pass.
                    If CheckBoxItem108.Checked AndAlso partDet IsNot Nothing AndAlso partDet.partIDprop <> 0 AndAlso partDet.partIDStr IsNot Nothing AndAlso ((partDet.partIDStr.Contains("_front") Or partDet.partIDStr.Contains("_blind")) And checkVersionOK(202234) And isProVersion) Then
                        Dim textHeight As Integer = 50
                        Dim offsetX As Integer = 50
                        Dim offsetZ As Integer = 50
                        ' The label is created at the origin, stood upright by a quarter turn
                        ' about X, then shifted by the part's minimum X plus 50 and minimum Z plus
                        ' 50; xplus stays 0.
                        Dim partText As New devDept.Eyeshot.Entities.Text(New Point3D(0, 0, 0), partDet.partIDPartlistStr, textHeight)
                        partText.Rotate(Math.PI / 2, New Vector3D(1, 0, 0))
                        partText.Translate(Model1.Entities(part).BoxMin.X + offsetX + xplus, Model1.Entities(part).BoxMin.Z + offsetZ, 0)
                        ' Added on layer 0 in white and left selected, like every label added in
                        ' this loop.
                        Model1.Entities.Add(partText, 0, Color.FromArgb(255, 255, 255))
                        Model1.Entities.Last().Selected = True
                    End If
                Next

                ' Regenerates the entities so the writer sees current geometry, and shows the plan
                ' from the top.
                Model1.Entities.Regen()
                Model1.SetView(viewType.Top)
                Model1.ZoomFit()
                Model1.Refresh()
                Dim fileName As String = fn
                If fileName <> "" And fileName.ToLower.EndsWith(".dxf") Then
                    ' Writes entities, layers, line types and hatch patterns in millimetres as an
                    ' AutoCAD 2000 DXF, so the dashed line type registered above is included.
                    Dim write As New WriteAutodeskParams(Model1.Entities, Model1.Layers,
                                                         Nothing,
                                                         Nothing,
                                                         Nothing,
                                                         Model1.LineTypes,
                                                         linearUnitsType.Millimeters, True, Nothing, False, 1, Model1.HatchPatterns)

                    write.Version = devDept.Eyeshot.Translators.WriteAutodesk.versionType.AutoCAD2000
                    Dim dxfWriter As New WriteAutodesk(write, fileName)

                    dxfWriter.DoWork()
                End If
                ' The finished file goes to dxfChangeHeader before start2DDXF, once per cabinet.
                dxfChangeHeader(fn)
                start2DDXF(fn)
                ' The temporary entities are removed after each cabinet's export, so they never
                ' become part of a later cabinet's DXF.
                ' Removing from the end down to startProcessing keeps the remaining indices
                ' valid while deleting.
                For j = Model1.Entities.Count - 1 To startProcessing Step -1
                    ' Deletes from the end down to startProcessing so the indices still to be
                    ' removed stay valid during deletion.
                    Try
                        Model1.Entities.RemoveAt(j)
                    Catch ex As Exception

                    End Try
                Next
            End If
        Next
        ' After all cabinets, the background, perspective projection, view flags and active
        ' cabinet are restored, then the model is redrawn in its normal state.
        Model1.ActiveViewport.Background.TopColor = System.Drawing.Color.LightGray
        Model1.ActiveViewport.Background.BottomColor = System.Drawing.Color.DarkGray
        Model1.ActiveViewport.Camera.ProjectionMode = projectionType.Perspective
        visibleTCCube = True
        visibleTCCubeArea = True
        visibleArrow = True
        visibleDim = True
        visibleDimRoom = True
        exportOBJ = False
        RadialMenuViewIntelliTouch.CircularBackColor = Color.White
        cabParameterActive = cur
        drawCabinetLocal(0)
        ' The check string is stored in the same "DXF" plus createCheckStr() form that the start
        ' of the handler compares against.
        cabParameterList(0).cabPointsDXF = getNoOfExports()
        cabParameterList(0).cabPointsCheckChangeDXF = "DXF" & createCheckStr()

    End Sub


    ''' <summary>
    ''' Acts only for cabinets at a Z angle of 270 or 90; any other angle leaves the entity and
    ''' polygons untouched. FaktorRot is negated on entry and negated again in the 90 branch. With
    ''' the default of 1, the 270 branch turns the entity +π/2 about the Z axis through the origin
    ''' and passes -90 for the vertices. The 90 branch turns it -π/2 about a vertical axis at X =
    ''' roomWidth and passes 90.
    ''' </summary>
    Private Sub rotateW12an0(idCab As Integer, entC As Integer, idPart As Integer, Optional FaktorRot As Integer = 1)
        FaktorRot = -1 * FaktorRot
        'add rotation of Doubles
        If cabParameterList(idCab).cabAngleZprop = 270 Then
            Model1.Entities(entC).Rotate(-1 * FaktorRot * (Math.PI / 2), New Point3D(0, 0, 0), New Point3D(0, 0, 1))
            ' The top polygon is indexed with the bottom polygon's count, so both must hold the
            ' same number of vertices.
            For k = 0 To cabParameterList(idCab).cabPartList(idPart).partPolygonBottom.Count - 1
                cabParameterList(idCab).cabPartList(idPart).partPolygonBottom(k) = cabMath.rotateVertexZ(cabParameterList(idCab).cabPartList(idPart).partPolygonBottom(k), FaktorRot * 90, New vec3DTC(0, 0, 0))
                cabParameterList(idCab).cabPartList(idPart).partPolygonTop(k) = cabMath.rotateVertexZ(cabParameterList(idCab).cabPartList(idPart).partPolygonTop(k), FaktorRot * 90, New vec3DTC(0, 0, 0))
            Next
        ElseIf cabParameterList(idCab).cabAngleZprop = 90 Then
            FaktorRot = -1 * FaktorRot
            Model1.Entities(entC).Rotate(-1 * FaktorRot * (Math.PI / 2), New Point3D(roomWidth, 0, 0), New Point3D(roomWidth, 0, 1))
            For k = 0 To cabParameterList(idCab).cabPartList(idPart).partPolygonBottom.Count - 1
                cabParameterList(idCab).cabPartList(idPart).partPolygonBottom(k) = cabMath.rotateVertexZ(cabParameterList(idCab).cabPartList(idPart).partPolygonBottom(k), FaktorRot * 90, New vec3DTC(roomWidth, 0, 0))
                cabParameterList(idCab).cabPartList(idPart).partPolygonTop(k) = cabMath.rotateVertexZ(cabParameterList(idCab).cabPartList(idPart).partPolygonTop(k), FaktorRot * 90, New vec3DTC(roomWidth, 0, 0))
            Next
        End If


    End Sub

End Class
