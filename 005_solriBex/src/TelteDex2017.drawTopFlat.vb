' Adds a flat 2D outline of one model entity's cabinet part to Model1 and can also add the wall's
' width and depth dimensions. The entity's partDetails ID string names a wall and a part, which
' index globalVars.cabParameterList and its cabPartList. The part's orientation and polygons
' choose the outline shape, and its Z extent, measured against cutZ and its parent area, chooses
' the layer, colour and line type. Layers and the dashed line type are created on demand and
' shared across calls, and used arrayDims entries are zeroed so the caller's array carries state
' between calls. Every path that calls rotateW12an0 with -1 calls it again with 1 before leaving.
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports devDept.Eyeshot.Rendering
Imports devDept.Graphics
Imports devDept.Geometry
Imports DevComponents.DotNetBar

Imports System.Math
Imports Newtonsoft 'json read write

Imports RestSharp

Partial Public Class TelteDex2017
    Inherits DevComponents.DotNetBar.Metro.MetroForm

#Region "cabinets"

    ''' <summary>
    ''' entC is an index into Model1.Entities, cutZ is the section height (-1 switches off the skip
    ''' for parts above it), moveY is the Y offset for everything drawn, and arrayDims/arrayDimsH
    ''' hold per-wall dimension offsets and text heights at indexes 3 and 4.
    ''' </summary>
    Private Sub drawTopFlat(ByVal entC As Integer, ByVal cutZ As Integer, ByVal moveY As Integer,
                            ByVal arrayDims() As Integer, ByVal arrayDimsH() As Integer)

        Dim oPartDetails As partDetails = Nothing
        Dim drawCondition As Boolean = True
        ' The entity is drawn only if it exists, carries partDetails with a non-empty name, is not
        ' an edge texture, and has an ID string with at least two "_" fields; any other case
        ' leaves drawCondition False and only the line type check below runs.
        If Model1.Entities.Count > entC Then
            oPartDetails = findPartDetailsOfEntity(Model1.Entities.Item(entC))
            If oPartDetails Is Nothing Then
                drawCondition = False
            ElseIf oPartDetails.partNameprop = "" Then
                drawCondition = False
            ElseIf oPartDetails.partTextureName = "__EDGE__" Then
                drawCondition = False
            Else
                Dim PartDetailsString() As String
                PartDetailsString = Split(oPartDetails.partIDPartlistStr, "_")
                If PartDetailsString.Length < 2 Then
                    drawCondition = False
                End If
            End If
        Else
            drawCondition = False
        End If

        ' Captured before anything is added, so the selection loop at the end marks exactly the
        ' entities this call created.
        Dim newEntityCount As Integer = Model1.Entities.Count
        Dim existDashDashed As Boolean = False
        ' Looks the dashed line type up by name so it is registered only once per model, however
        ' often this method runs.
        For i As Integer = 0 To Model1.LineTypes.Count - 1
            If Model1.LineTypes(i).Name = cabConstants.nameDashDash Then
                existDashDashed = True
            End If
        Next
        If existDashDashed = False Then
            ' Eyeshot patterns alternate positive dash and negative gap lengths, so this gives
            ' 10-unit dashes with 10-unit gaps.
            Dim a As Single() = New Single() {10, -10, 10, -10}
            Model1.LineTypes.Add(cabConstants.nameDashDash, a)
        End If

        If drawCondition = True Then
            Dim PartDetailsString() As String
            ' The ID fields are 1-based wall and part numbers, e.g. "3_5" gives wallIdx 2 and
            ' partIdx 4; Val turns a non-numeric field into 0, which gives an index of -1.
            PartDetailsString = Split(oPartDetails.partIDPartlistStr, "_")

            Dim wallIdx, partIdx As Integer
            wallIdx = Val(PartDetailsString(0)) - 1
            partIdx = Val(PartDetailsString(1)) - 1

            ' Only the part index is checked against its list; wallIdx is used as it stands.
            If globalVars.cabParameterList(wallIdx).cabPartList.Count > partIdx Then
                ' Parts flagged partOfRoom are skipped unless the part is a hole.
                If Not (globalVars.cabParameterList(wallIdx).cabPartList(partIdx).partOfRoom And oPartDetails.partNameprop <> "hole") Then
                    ' The -1 call comes before any bounding box of entC is read, and the matching
                    ' 1 call is made at the early exit and at the end.
                    rotateW12an0(wallIdx, entC, partIdx, -1)
                    Dim compositeCurves As New List(Of ICurve)
                    compositeCurves.Clear()
                    'If hole is visible add hole differently
                    If oPartDetails.partNameprop = "hole" And Model1.Entities.Item(entC).BoxSize.X = Model1.Entities.Item(entC).BoxSize.Y Then
                        ' Centre is the box centre and the radius is half the width, with Y
                        ' shifted by the wall's cabPosYprop, e.g. box min (100,200), size 40x40
                        ' and cabPosYprop 150 give a circle at (120,90) with radius 20.
                        compositeCurves.Add(New Circle((Model1.Entities.Item(entC).BoxMin.X + Model1.Entities.Item(entC).BoxSize.X / 2), (Model1.Entities.Item(entC).BoxMin.Y + Model1.Entities.Item(entC).BoxSize.X / 2 - globalVars.cabParameterList(wallIdx).cabPosYprop), 0, Model1.Entities.Item(entC).BoxSize.X / 2))
                    ElseIf oPartDetails.partNameprop = "hole" Then      ' framecabinet: hole should be smaler than its mother part!!!
                        ' Four edges of the entity's bounding box at Z 0, walked min-X/min-Y round
                        ' to the start, each Y reduced by cabPosYprop.
                        compositeCurves.Add(New Line(Model1.Entities.Item(entC).BoxMin.X, Model1.Entities.Item(entC).BoxMin.Y - globalVars.cabParameterList(wallIdx).cabPosYprop, 0, Model1.Entities.Item(entC).BoxMax.X, Model1.Entities.Item(entC).BoxMin.Y - globalVars.cabParameterList(wallIdx).cabPosYprop, 0))
                        compositeCurves.Add(New Line(Model1.Entities.Item(entC).BoxMax.X, Model1.Entities.Item(entC).BoxMin.Y - globalVars.cabParameterList(wallIdx).cabPosYprop, 0, Model1.Entities.Item(entC).BoxMax.X, Model1.Entities.Item(entC).BoxMax.Y - globalVars.cabParameterList(wallIdx).cabPosYprop, 0))
                        compositeCurves.Add(New Line(Model1.Entities.Item(entC).BoxMax.X, Model1.Entities.Item(entC).BoxMax.Y - globalVars.cabParameterList(wallIdx).cabPosYprop, 0, Model1.Entities.Item(entC).BoxMin.X, Model1.Entities.Item(entC).BoxMax.Y - globalVars.cabParameterList(wallIdx).cabPosYprop, 0))
                        compositeCurves.Add(New Line(Model1.Entities.Item(entC).BoxMin.X, Model1.Entities.Item(entC).BoxMax.Y - globalVars.cabParameterList(wallIdx).cabPosYprop, 0, Model1.Entities.Item(entC).BoxMin.X, Model1.Entities.Item(entC).BoxMin.Y - globalVars.cabParameterList(wallIdx).cabPosYprop, 0))
                    Else
                        ' For YZ11 the outline uses the x and z values of the first two bottom and
                        ' top polygon points, with z placed on the 2D Y axis and no cabPosYprop
                        ' offset.
                        If globalVars.cabParameterList(wallIdx).cabPartList(partIdx).partOrientation = "YZ11" Then
                            Dim PzB As Double = globalVars.cabParameterList(wallIdx).cabPartList(partIdx).partPolygonBottom(0).x
                            Dim PyB As Double = globalVars.cabParameterList(wallIdx).cabPartList(partIdx).partPolygonBottom(1).x
                            Dim PyT As Double = globalVars.cabParameterList(wallIdx).cabPartList(partIdx).partPolygonTop(1).x
                            Dim PzT As Double = globalVars.cabParameterList(wallIdx).cabPartList(partIdx).partPolygonTop(0).x

                            Dim HToB As Double = globalVars.cabParameterList(wallIdx).cabPartList(partIdx).partPolygonBottom(0).z
                            Dim HyB As Double = globalVars.cabParameterList(wallIdx).cabPartList(partIdx).partPolygonBottom(1).z
                            Dim HyT As Double = globalVars.cabParameterList(wallIdx).cabPartList(partIdx).partPolygonTop(1).z
                            Dim HToT As Double = globalVars.cabParameterList(wallIdx).cabPartList(partIdx).partPolygonTop(0).z

                            ' Walks bottom 0, bottom 1, top 1, top 0 and back, closing the
                            ' quadrilateral.
                            compositeCurves.Add(New Line(PzB, HToB, 0, PyB, HyB, 0))
                            compositeCurves.Add(New Line(PyB, HyB, 0, PyT, HyT, 0))
                            compositeCurves.Add(New Line(PyT, HyT, 0, PzT, HToT, 0))
                            compositeCurves.Add(New Line(PzT, HToT, 0, PzB, HToB, 0))

                        ElseIf globalVars.cabParameterList(wallIdx).cabPartList(partIdx).partOrientation = "XY" Then
                            Dim coorX(globalVars.cabParameterList(wallIdx).cabPartList(partIdx).partPolygonBottom.Count - 1) As Double
                            Dim coorY(globalVars.cabParameterList(wallIdx).cabPartList(partIdx).partPolygonBottom.Count - 1) As Double

                            ' Connects each bottom polygon point to the next; the last point is
                            ' not joined back to the first here, so the polygon's own points
                            ' decide whether the outline closes.
                            For cou As Integer = 0 To globalVars.cabParameterList(wallIdx).cabPartList(partIdx).partPolygonBottom.Count - 2
                                compositeCurves.Add(New Line(globalVars.cabParameterList(wallIdx).cabPartList(partIdx).partPolygonBottom(cou).x, globalVars.cabParameterList(wallIdx).cabPartList(partIdx).partPolygonBottom(cou).y - globalVars.cabParameterList(wallIdx).cabPosYprop, 0, globalVars.cabParameterList(wallIdx).cabPartList(partIdx).partPolygonBottom(cou + 1).x, globalVars.cabParameterList(wallIdx).cabPartList(partIdx).partPolygonBottom(cou + 1).y - globalVars.cabParameterList(wallIdx).cabPosYprop, 0))
                            Next
                        ElseIf globalVars.cabParameterList(wallIdx).cabPartList(partIdx).partOrientation = "XZ11" Then
                            ' XZ11 reads the same four points as YZ11 but walks them bottom 0, top
                            ' 0, top 1, bottom 1, so the quadrilateral has the opposite winding.
                            Dim PzB As Double = globalVars.cabParameterList(wallIdx).cabPartList(partIdx).partPolygonBottom(0).x
                            Dim PzT As Double = globalVars.cabParameterList(wallIdx).cabPartList(partIdx).partPolygonTop(0).x
                            Dim PyT As Double = globalVars.cabParameterList(wallIdx).cabPartList(partIdx).partPolygonTop(1).x
                            Dim PyB As Double = globalVars.cabParameterList(wallIdx).cabPartList(partIdx).partPolygonBottom(1).x

                            Dim HToB As Double = globalVars.cabParameterList(wallIdx).cabPartList(partIdx).partPolygonBottom(0).z
                            Dim HToT As Double = globalVars.cabParameterList(wallIdx).cabPartList(partIdx).partPolygonTop(0).z
                            Dim HyT As Double = globalVars.cabParameterList(wallIdx).cabPartList(partIdx).partPolygonTop(1).z
                            Dim HyB As Double = globalVars.cabParameterList(wallIdx).cabPartList(partIdx).partPolygonBottom(1).z

                            compositeCurves.Add(New Line(PzB, HToB, 0, PzT, HToT, 0))
                            compositeCurves.Add(New Line(PzT, HToT, 0, PyT, HyT, 0))
                            compositeCurves.Add(New Line(PyT, HyT, 0, PyB, HyB, 0))
                            compositeCurves.Add(New Line(PyB, HyB, 0, PzB, HToB, 0))
                        Else
                            ' Any other orientation falls back to the entity's bounding rectangle,
                            ' offset by cabPosYprop as for holes.
                            compositeCurves.Add(New Line(Model1.Entities.Item(entC).BoxMin.X, Model1.Entities.Item(entC).BoxMin.Y - globalVars.cabParameterList(wallIdx).cabPosYprop, 0, Model1.Entities.Item(entC).BoxMax.X, Model1.Entities.Item(entC).BoxMin.Y - globalVars.cabParameterList(wallIdx).cabPosYprop, 0))
                            compositeCurves.Add(New Line(Model1.Entities.Item(entC).BoxMax.X, Model1.Entities.Item(entC).BoxMin.Y - globalVars.cabParameterList(wallIdx).cabPosYprop, 0, Model1.Entities.Item(entC).BoxMax.X, Model1.Entities.Item(entC).BoxMax.Y - globalVars.cabParameterList(wallIdx).cabPosYprop, 0))
                            compositeCurves.Add(New Line(Model1.Entities.Item(entC).BoxMax.X, Model1.Entities.Item(entC).BoxMax.Y - globalVars.cabParameterList(wallIdx).cabPosYprop, 0, Model1.Entities.Item(entC).BoxMin.X, Model1.Entities.Item(entC).BoxMax.Y - globalVars.cabParameterList(wallIdx).cabPosYprop, 0))
                            compositeCurves.Add(New Line(Model1.Entities.Item(entC).BoxMin.X, Model1.Entities.Item(entC).BoxMax.Y - globalVars.cabParameterList(wallIdx).cabPosYprop, 0, Model1.Entities.Item(entC).BoxMin.X, Model1.Entities.Item(entC).BoxMin.Y - globalVars.cabParameterList(wallIdx).cabPosYprop, 0))
                        End If
                    End If


                    ' The curves are joined in the order added, so each branch above lists them
                    ' end to start.
                    Dim polyline0 As New CompositeCurve(compositeCurves)
                    Dim region1 As New Region(polyline0)


                    Dim colorLayer As Color = Color.Green
                    ' Moves the outline into wall-local X; the moveY shift is applied only after
                    ' the layer has been chosen.
                    polyline0.Translate(-globalVars.cabParameterList(wallIdx).cabPosXprop, 0, 0)

                    Dim partType As Integer

                    partType = globalVars.cabParameterList(wallIdx).cabPartList(partIdx).partType
                    ' The part's type number indexes the wall's partType table, and its group ID
                    ' picks the colour; any group other than 0 to 2 keeps green.
                    Dim GroupID As Integer = globalVars.cabParameterList(wallIdx).partType(partType).partTypeGroupID

                    Select Case GroupID
                        Case 2
                            colorLayer = Color.Blue
                        Case 1
                            colorLayer = Color.Red
                        Case 0
                            colorLayer = Color.Gray
                    End Select

                    ' The parent area is looked up by the part's idParentAreaprop and supplies the
                    ' Z range used in the tests below.
                    Dim oArea As cabArea = globalVars.cabParameterList(wallIdx).cabAreaList(globalVars.cabParameterList(wallIdx).cabPartList(partIdx).idParentAreaprop)

                    ' The tests run in order and the first match wins: a part ending below its
                    ' area's bottom is drawn hidden (orange, dashed, group -9999).
                    If globalVars.cabParameterList(wallIdx).cabPartList(partIdx).posZprop + globalVars.cabParameterList(wallIdx).cabPartList(partIdx).lengthZprop < oArea.posZprop Then
                        colorLayer = Color.Orange
                        polyline0.LineTypeName = cabConstants.nameDashDash
                        GroupID = -9999
                    ElseIf oArea.posZprop + oArea.heightprop < cutZ Then
                        colorLayer = Color.Orange
                        polyline0.LineTypeName = cabConstants.nameDashDash
                        GroupID = -9999
                    ElseIf globalVars.cabParameterList(wallIdx).cabPartList(partIdx).posZprop < cutZ And (globalVars.cabParameterList(wallIdx).cabPartList(partIdx).posZprop + globalVars.cabParameterList(wallIdx).cabPartList(partIdx).lengthZprop > cutZ) Then
                        colorLayer = Color.Pink
                        GroupID = -9998
                    ElseIf oPartDetails.partNameprop = "hole" Then
                        colorLayer = Color.Orange
                        polyline0.LineTypeName = cabConstants.nameDashDash
                        GroupID = -9999
                    ElseIf globalVars.cabParameterList(wallIdx).cabPartList(partIdx).posZprop > cutZ And cutZ <> -1 Then
                        rotateW12an0(wallIdx, entC, partIdx, 1)
                        Exit Sub
                    End If

                    ' The layer name comes from the group ID; the two special IDs use fixed names.
                    Dim friendlyName As String = cabMath.removeSpecialCharacters(GroupID)
                    If GroupID = -9999 Then friendlyName = "0_Hidden"
                    If GroupID = -9998 Then friendlyName = "0_Cut"

                    ' A layer keeps the colour of the first part that created it; later parts on
                    ' it do not change it.
                    If Not Model1.Layers.Contains(friendlyName) Then
                        Model1.Layers.Add(friendlyName, colorLayer)
                    End If

                    ' Applies the caller's vertical offset to the outline.
                    polyline0.Translate(0, moveY)
                    ' Positive groups and the two special groups are added; a part in group 0, or
                    ' any other non-positive group, adds no outline, though its layer may have
                    ' been created above.
                    If GroupID > 0 Then
                        Model1.Entities.Add(polyline0, friendlyName, colorLayer)
                    ElseIf GroupID = -9999 Then
                        ' The hidden layer gets the dashed line type as well, so entities that
                        ' inherit their line type from the layer also draw dashed.
                        For Each lay As Layer In Model1.Layers
                            If lay.Name = friendlyName Then
                                lay.LineTypeName = cabConstants.nameDashDash
                            End If
                        Next
                        Model1.Entities.Add(polyline0, friendlyName, colorLayer)
                    ElseIf GroupID = -9998 Then
                        Model1.Entities.Add(polyline0, friendlyName, colorLayer)
                    End If

                    ' Type-1 cutouts are drawn as circles on the part's layer, whether or not the
                    ' outline itself was added.
                    If globalVars.cabParameterList(wallIdx).cabPartList(partIdx).partCutouts.Count > 0 Then
                        Dim cutOutString() As String

                        For Each oCutOut As cabParts.Cutout In globalVars.cabParameterList(wallIdx).cabPartList(partIdx).partCutouts
                            If oCutOut.cutoutType = 1 Then
                                ' The string must contain "-"; the text after the first "-" is
                                ' split on "/", e.g. "C-100/50/8/0" gives fields 100, 50, 8 and 0.
                                cutOutString = Split(Split(oCutOut.cutoutString, "-")(1), "/")
                                Dim compCurves As New List(Of ICurve)
                                compCurves.Clear()
                                ' With more than three fields, fields 0 and 1 offset the centre
                                ' from the entity's box minimum and field 2 is the radius; with
                                ' fewer fields the curve list stays empty.
                                If cutOutString.Length > 3 Then
                                    compCurves.Add(New Circle(Model1.Entities.Item(entC).BoxMin.X + Val(cutOutString(0)), Model1.Entities.Item(entC).BoxMin.Y + Val(cutOutString(1)), 0, Val(cutOutString(2))))
                                End If

                                Dim polyline01 As New CompositeCurve(compCurves)
                                ' X and Y shifts in one step here, because the circle was built
                                ' from the raw box coordinates.
                                polyline01.Translate(-globalVars.cabParameterList(wallIdx).cabPosXprop, moveY - globalVars.cabParameterList(wallIdx).cabPosYprop, 0.0)
                                Dim region2 As New Region(polyline01)

                                Model1.Entities.Add(polyline01, friendlyName, colorLayer)
                            End If
                        Next
                    End If

                    ' 50 is the default dimension text height; tmpDef restores it after a per-wall
                    ' override from arrayDimsH.
                    Dim defX As Integer = 50
                    Dim tmpDef As Integer = defX
                    ' draw wall dimensions
                    If arrayDims(3) <> 0 Then
                        If arrayDimsH(3) <> 0 Then
                            defX = arrayDimsH(3)
                        End If

                        ' The last entity in the model supplies the Z at which the dimension is
                        ' placed.
                        Dim cc As Integer = Model1.Entities.Count - 1
                        ' Measures the wall width along X from 0, at Y moveY, with the dimension
                        ' line set arrayDims(3) above it.
                        Dim lin As New LinearDim(Plane.XY,
                                                 New Point3D(0, moveY, Model1.Entities(cc).BoxMin.Z),
                                                 New Point3D(0 + globalVars.cabParameterList(wallIdx).cabParaWidthprop, moveY, Model1.Entities(cc).BoxMin.Z),
                                                 New Point3D(0 + globalVars.cabParameterList(wallIdx).cabParaWidthprop / 2, moveY + arrayDims(3), Model1.Entities(cc).BoxMin.Z),
                                                 defX)
                        ' The measured distance is still in millimetres, so in inch mode only the
                        ' displayed text is replaced.
                        If globalVars.iniIsInch.ToUpper = "INCH" Then
                            lin.TextOverride = cabMath.convertMMToInch(lin.Distance.ToString)
                        End If
                        ' Dimensions get a blank partDetails, so code reading EntityData finds a
                        ' record rather than Nothing.
                        lin.EntityData = New partDetails(0, 0, "", 0, 0, 0, 0, 0, 0, 0, -1)

                        ' Walls at 270 or 90 degrees have their width dimension moved in X by the
                        ' room depth (left) or room width (right); other angles stay at X 0.
                        If globalVars.cabParameterList(wallIdx).cabAngleZprop = 270 Then
                            lin.Translate(-cabDimensions.roomDepth1, 0, 0)
                        ElseIf globalVars.cabParameterList(wallIdx).cabAngleZprop = 90 Then
                            lin.Translate(cabDimensions.roomWidth, 0, 0)
                        End If


                        Model1.Entities.Add(lin, Color.FromArgb(255, 255, 255, 255))
                        ' Zeroing the entry through the shared array stops later calls with the
                        ' same array from drawing this dimension again.
                        arrayDims(3) = 0

                        defX = tmpDef

                    End If

                    ' draw wall dimensions
                    If arrayDims(4) <> 0 Then
                        ' Uses the wall-depth text height from arrayDimsH(4) when one is given.
                        If arrayDimsH(4) <> 0 Then
                            defX = arrayDimsH(4)
                        End If

                        ' Recomputed after the width dimension may have been added, so the Z can
                        ' now come from that dimension.
                        Dim cc As Integer = Model1.Entities.Count - 1
                        ' Measures the wall depth along Y from moveY, with the dimension line
                        ' offset arrayDims(4) toward negative X.
                        Dim lin As New LinearDim(Plane.YX,
                                                 New Point3D(0, moveY, Model1.Entities(cc).BoxMin.Z),
                                                 New Point3D(0, moveY + globalVars.cabParameterList(wallIdx).cabParaDepthprop, Model1.Entities(cc).BoxMin.Z),
                                                 New Point3D(0 - arrayDims(4), moveY + globalVars.cabParameterList(wallIdx).cabParaDepthprop / 2, Model1.Entities(cc).BoxMin.Z),
                                                 defX)
                        If globalVars.iniIsInch.ToUpper = "INCH" Then
                            lin.TextOverride = cabMath.convertMMToInch(lin.Distance.ToString)
                        End If
                        lin.EntityData = New partDetails(0, 0, "", 0, 0, 0, 0, 0, 0, 0, -1)
                        ' Turning by pi about the Y axis through the start point flips X and Z
                        ' around it, so the negative-X offset ends up on the positive-X side.
                        lin.Rotate(PI, New Vector3D(0, 1, 0), New Point3D(0, moveY, Model1.Entities(cc).BoxMin.Z))   'muster delta YY stimmt

                        Model1.Entities.Add(lin, Color.FromArgb(255, 255, 255, 255))
                        ' Zeroed like the width entry, so the depth dimension is also drawn only
                        ' once per array.
                        arrayDims(4) = 0

                        defX = tmpDef

                    End If

                    ' Selects every entity this call added, outline, cutouts and dimensions, so
                    ' the caller can act on them as a group.
                    For i As Integer = newEntityCount To Model1.Entities.Count - 1
                        Model1.Entities.Item(i).Selected = True
                    Next


                    ' Closes the rotateW12an0 pair opened before the outline was built.
                    rotateW12an0(wallIdx, entC, partIdx, 1)


                End If
            End If

        End If

    End Sub


#End Region


End Class
