Imports devDept
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry

Partial Public Class TelteDex2017
    Inherits DevComponents.DotNetBar.Metro.MetroForm

    ''' <summary>
    ''' Derives a panel's cut length, width and thickness and its left, right, front and back edge
    ''' angles. It works from the bottom and top outline vertices, the panel's extents along X, Y
    ''' and Z, the active cabinet parameter set and the part type, and writes every result back
    ''' through the ByRef parameters. The orientation string picks the main branch, and panel name
    ''' and cabAngleZprop pick sub-rules inside it. Each edge angle is the arctangent of the offset
    ''' between a bottom vertex and the top vertex of the same index, converted to degrees. For
    ''' sloped parts the entity at lastDrawnPartID in Model1 is turned so that its box lines up with
    ''' the axes, BoxSize is read, and the entity is turned back, so that entity must be the panel
    ''' being measured. Angles a path never assigns keep the values the caller passed in.
    ''' </summary>
    Private Sub findPartMeasurements(ByRef partOrientation As String, ByRef vertexCurveListBottom As List(Of vec3DTC),
        ByRef vertexCurveListTop As List(Of vec3DTC), ByRef rotangle As Double, ByRef partLength As Double,
        ByRef partWidth As Double, ByRef panelLX As Double, ByRef panelLY As Double,
        ByRef panelLZ As Double, ByRef partThickness As Double, ByRef partTyp As Integer,
        ByRef angleL As Double, ByRef angleR As Double, ByRef angleF As Double,
        ByRef angleB As Double, ByRef partListWidth As Double, ByRef partListHeight As Double,
        ByRef panelName As String, ByRef pt As PartTypes
    )
        ' Bottom edge 0→1 is the reference edge for this branch, and the outline lists need at
        ' least three vertices because index 2 is read. The XZ case sends the top floor panel here
        ' when exporting without textures.
        If partOrientation = "XY" Or (panelName = cabConstants.nameBodenOben And export3DwithoutTextures And partOrientation = "XZ") Then
            ' An exact zero X run means the reference edge has no horizontal slope. The 90 written
            ' to rotangle is replaced by the recomputation that follows the branch.
            If vertexCurveListBottom(1).x - vertexCurveListBottom(0).x = 0 Then
                rotangle = 90
                partLength = panelLX
                partWidth = maxWert(panelLZ, panelLY)
                ' When the edge is flat in both X and Z, the thickness comes from the part type
                ' rather than from the geometry.
                If vertexCurveListBottom(1).z - vertexCurveListBottom(0).z = 0 Then
                    partThickness =
                        cabParameterList(cabParameterActive).partType(partTyp).partTypeThickness
                End If
                ' When the cabinet is turned about Z and the grain is not rotated, length and
                ' width trade places.
                If cabParameterList(cabParameterActive).cabAngleZprop <> 0 And partLength = panelLX And
                   Not cabParameterList(cabParameterActive).partType(partTyp).partTypeGrainRotated Then
                    Dim holzmas As Double = partLength
                    partLength = partWidth
                    partWidth = holzmas
                End If
            Else
                ' Slope of the reference edge in degrees, rounded to 3 places: a run of 100 in X
                ' and a rise of 100 in Z gives Atan(1) = 45.
                rotangle = Math.Round(Math.Atan((vertexCurveListBottom(1).z - vertexCurveListBottom(0).z) /
                                                (vertexCurveListBottom(1).x - vertexCurveListBottom(0).x)) / Math.PI * 180, 3)
                ' The ceiling panel is measured with no turn.
                If panelName = cabConstants.nameCeiling Then rotangle = 0
                ' Thickness becomes the larger of partTypeThicknessGes and partTypeThickness. For
                ' example, a Ges value of 0 falls back to partTypeThickness.
                partThickness =
                    cabParameterList(cabParameterActive).partType(partTyp).partTypeThicknessGes

                If cabParameterList(cabParameterActive).partType(partTyp).partTypeThicknessGes <
                   cabParameterList(cabParameterActive).partType(partTyp).partTypeThickness Then
                    partThickness =
                        cabParameterList(cabParameterActive).partType(partTyp).partTypeThickness
                End If
                ' Turns the entity by rotangle about the Y axis to make it axis-aligned. The
                ' direction depends on whether cabAngleZprop is 90.
                If cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                    Model1.Entities(lastDrawnPartID).Rotate(rotangle / 180 * Math.PI, New Geometry.Vector3D(0, 1, 0))
                Else
                    Model1.Entities(lastDrawnPartID).Rotate(-rotangle / 180 * Math.PI, New Geometry.Vector3D(0, 1, 0))
                End If

                ' If neither the X nor the Z extent is within 0.01 of the thickness, the first
                ' turn went the wrong way. Turning 2·rotangle back against the first turn and
                ' negating rotangle corrects it:
                ' with r = 30 and cabAngleZprop not 90, the entity goes to −30, then +30, and
                ' rotangle becomes −30.
                If Math.Abs(Model1.Entities(lastDrawnPartID).BoxSize.Z - partThickness) > 0.01 And
                   Math.Abs(Model1.Entities(lastDrawnPartID).BoxSize.X - partThickness) > 0.01 Then
                    Model1.Entities(lastDrawnPartID).Rotate(If(cabParameterList(cabParameterActive).cabAngleZprop = 90, -2, 2) * rotangle / 180 * Math.PI, New Geometry.Vector3D(0, 1, 0))
                    rotangle = -rotangle
                End If
                ' The box is read only for cabAngleZprop values of 0, 90 and 270. For any other
                ' value, length and width keep their earlier values.
                If cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                    partLength = maxWert(Model1.Entities(lastDrawnPartID).BoxSize.X, Model1.Entities(lastDrawnPartID).BoxSize.Z)
                    partWidth = Model1.Entities(lastDrawnPartID).BoxSize.Y
                    partThickness = minWert(Model1.Entities(lastDrawnPartID).BoxSize.X, Model1.Entities(lastDrawnPartID).BoxSize.Z)
                    ' This overwrites the box-derived thickness from the line above with the
                    ' part-type thickness.
                    partThickness =
                        cabParameterList(cabParameterActive).partType(partTyp).partTypeThickness
                    ' startBox parts take partTypeThicknessGes as their thickness instead.
                    If startBox Then
                        partThickness =
                            cabParameterList(cabParameterActive).partType(partTyp).partTypeThicknessGes
                    Else
                        ' For a shelf whose Y extent is no larger than the thickness, Y was the
                        ' thickness direction, so the width is taken from Z.
                        If panelName = cabConstants.nameFachBoden And partWidth <= partThickness Then
                            partWidth = Model1.Entities(lastDrawnPartID).BoxSize.Z
                        End If
                    End If
                ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                    partLength = maxWert(Model1.Entities(lastDrawnPartID).BoxSize.Y, Model1.Entities(lastDrawnPartID).BoxSize.Z)
                    partWidth = Model1.Entities(lastDrawnPartID).BoxSize.X
                    partThickness = minWert(Model1.Entities(lastDrawnPartID).BoxSize.Y, Model1.Entities(lastDrawnPartID).BoxSize.Z)
                ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                    partLength = maxWert(Model1.Entities(lastDrawnPartID).BoxSize.Y, Model1.Entities(lastDrawnPartID).BoxSize.Z)
                    partWidth = Model1.Entities(lastDrawnPartID).BoxSize.X
                    partThickness = minWert(Model1.Entities(lastDrawnPartID).BoxSize.Y, Model1.Entities(lastDrawnPartID).BoxSize.Z)
                End If
                ' A width within 0.1 of the type thickness means the thickness axis was read as
                ' the width, so the values are shuffled. For example, a width of 18.05 against a
                ' type thickness of 18 triggers this.
                If Math.Abs(partWidth - cabParameterList(cabParameterActive).partType(partTyp).partTypeThickness) < 0.1 _
                    Then
                    partWidth = partThickness
                    partThickness =
                        cabParameterList(cabParameterActive).partType(partTyp).partTypeThickness
                End If
                ' Turns the entity back using the possibly negated rotangle. In the non-90 trace,
                ' −30 then +30 then −30 returns it to 0.
                If cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                    Model1.Entities(lastDrawnPartID).Rotate(-rotangle / 180 * Math.PI, New Geometry.Vector3D(0, 1, 0))
                Else
                    Model1.Entities(lastDrawnPartID).Rotate(rotangle / 180 * Math.PI, New Geometry.Vector3D(0, 1, 0))
                End If

                ' Parts marked with strEinzelteilMarker take their Z extent as their thickness.
                If panelName.StartsWith(strEinzelteilMarker) Then partThickness = panelLZ

            End If
            ' rotangle is recomputed here only for the edge angles, rounded to 2 places. It stays
            ' 0 when the reference edge has no X run, which avoids dividing by zero.
            rotangle = 0
            If vertexCurveListBottom(1).x - vertexCurveListBottom(0).x <> 0 Then
                rotangle = Math.Round(Math.Atan((vertexCurveListBottom(1).z - vertexCurveListBottom(0).z) /
                                                (vertexCurveListBottom(1).x - vertexCurveListBottom(0).x)) / Math.PI * 180, 2)
            End If
            ' At 90 or 270 the slope of bottom edge 1→2 is used instead, provided its X run
            ' exceeds 0.01.
            If (cabParameterList(cabParameterActive).cabAngleZprop = 270 Or cabParameterList(cabParameterActive).cabAngleZprop = 90) And
               Math.Abs(vertexCurveListBottom(1).x - vertexCurveListBottom(2).x) > 0.01 Then
                rotangle = Math.Round(Math.Atan((vertexCurveListBottom(1).z - vertexCurveListBottom(2).z) /
                                                (vertexCurveListBottom(1).x - vertexCurveListBottom(2).x)) / Math.PI * 180, 3)
            End If

            ' By default the left and right angles equal the edge slope with opposite signs.
            angleL = rotangle
            angleR = -rotangle

            ' An X offset of 10 between bottom vertex 0 and top vertex 0 over a Z offset of −18
            ' gives about −29.05°, plus rotangle. If the Z offsets were equal, the Double division
            ' would give infinity and Atan would return ±90.
            If Math.Abs(vertexCurveListBottom(0).x - vertexCurveListTop(0).x) > 0.01 Then
                angleL = Math.Atan((vertexCurveListBottom(0).x - vertexCurveListTop(0).x) /
                                   (vertexCurveListBottom(0).z - vertexCurveListTop(0).z)) / Math.PI * 180 + rotangle
            End If
            ' The right angle keeps −rotangle when the X offset at vertex 1 matches partLength
            ' within 0.01.
            If Math.Abs(vertexCurveListBottom(1).x - vertexCurveListTop(1).x) > 0.01 And
               Math.Abs(Math.Abs(vertexCurveListBottom(1).x - vertexCurveListTop(1).x) - partLength) > 0.01 Then
                angleR = Math.Atan(-1 * (vertexCurveListBottom(1).x - vertexCurveListTop(1).x) /
                                   (vertexCurveListBottom(1).z - vertexCurveListTop(1).z)) / Math.PI * 180 - rotangle

            End If
            ' Front and back angles come from Y offsets over Z offsets. The back angle uses vertex
            ' 2's Y offset but vertex 1's Z offset, and neither angle is reset when its test
            ' fails.
            If Math.Abs(vertexCurveListBottom(1).y - vertexCurveListTop(1).y) > 0.01 Then
                angleF = Math.Atan((vertexCurveListBottom(1).y - vertexCurveListTop(1).y) /
                                   (vertexCurveListBottom(1).z - vertexCurveListTop(1).z)) / Math.PI * 180
            End If
            If Math.Abs(vertexCurveListBottom(2).y - vertexCurveListTop(2).y) > 0.01 Then
                angleB = Math.Atan(-1 * (vertexCurveListBottom(2).y - vertexCurveListTop(2).y) /
                                   (vertexCurveListBottom(1).z - vertexCurveListTop(1).z)) / Math.PI * 180
            End If
            ' At 270 these named panels override the left angle; for the top floor, Y offsets at
            ' vertices 0 and 2 set both the left and the right angle.
            If cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                If Math.Abs(vertexCurveListBottom(2).x - vertexCurveListTop(2).x) > 0.01 And
                   panelName = cabConstants.nameZwischenBoden Then
                    angleL = Math.Atan((vertexCurveListBottom(2).x - vertexCurveListTop(2).x) /
                                       (vertexCurveListBottom(1).z - vertexCurveListTop(1).z)) / Math.PI * 180
                End If
                If Math.Abs(vertexCurveListBottom(2).x - vertexCurveListTop(2).x) > 0.01 And
                   (panelName = cabConstants.nameBodenUnten Or panelName = cabConstants.nameSockelplatte) Then
                    angleL = Math.Atan((vertexCurveListBottom(2).x - vertexCurveListTop(2).x) /
                                       (vertexCurveListBottom(1).z - vertexCurveListTop(1).z)) / Math.PI * 180
                End If
                If Math.Abs(vertexCurveListBottom(0).y - vertexCurveListTop(0).y) > 0.01 _
                    And panelName = cabConstants.nameBodenOben Then
                    angleL = Math.Atan((vertexCurveListBottom(0).y - vertexCurveListTop(0).y) /
                                       (vertexCurveListBottom(0).z - vertexCurveListTop(0).z)) / Math.PI * 180
                End If
                If Math.Abs(vertexCurveListBottom(2).y - vertexCurveListTop(2).y) > 0.01 _
                    And panelName = cabConstants.nameBodenOben Then
                    angleR = Math.Atan((vertexCurveListBottom(2).y - vertexCurveListTop(2).y) /
                                       (vertexCurveListBottom(0).z - vertexCurveListTop(0).z)) / Math.PI * 180
                End If
            ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                ' At 90 the left and right angles are recomputed from vertices 0 and 2, each
                ' corrected by rotangle.
                If Math.Abs(vertexCurveListBottom(0).x - vertexCurveListTop(0).x) > 0.01 Then
                    angleL = Math.Atan((vertexCurveListBottom(0).x - vertexCurveListTop(0).x) /
                                       (vertexCurveListBottom(0).z - vertexCurveListTop(0).z)) / Math.PI * 180 + rotangle
                End If
                If Math.Abs(vertexCurveListBottom(2).x - vertexCurveListTop(2).x) > 0.01 Then
                    angleR = Math.Atan(-1 * (vertexCurveListBottom(2).x - vertexCurveListTop(2).x) /
                                       (vertexCurveListBottom(2).z - vertexCurveListTop(2).z)) / Math.PI * 180 - rotangle
                End If
            End If
            ' For cabWall 1 or 2, length and width trade places when the width exactly equals the
            ' entity's current Y extent. The side angles are then moved to the front and back
            ' edges.
            If (cabParameterList(cabParameterActive).cabWall = 1 Or cabParameterList(cabParameterActive).cabWall = 2) And
               Not panelName.StartsWith(strEinzelteilMarker) Then

                Dim partW As Double = partLength
                If partWidth = Model1.Entities(lastDrawnPartID).BoxSize.Y Then
                    partLength = partWidth
                    partWidth = partW
                End If

                ' A top floor panel whose vertex 0 slopes in Y keeps its left and right angles.
                If Not (Math.Abs(vertexCurveListBottom(0).y - vertexCurveListTop(0).y) > 0.01 _
                    And panelName = cabConstants.nameBodenOben) Then
                    ' Wall 1 with L = 10 and R = 20 gives F = 20, B = 10 and L = R = 0. Wall 2
                    ' gives F = 10 and B = 20.
                    If cabParameterList(cabParameterActive).cabWall = 1 Then
                        angleF = angleR
                        angleB = angleL
                        angleL = 0
                        angleR = 0

                    Else
                        angleF = angleL
                        angleB = angleR
                        angleL = 0
                        angleR = 0

                    End If
                End If
            End If
        ElseIf partOrientation = "YZ" Then
            ' This branch clears all four angles first, so none of the caller's values survive
            ' here.
            angleF = 0
            angleB = 0
            angleL = 0
            angleR = 0

            ' Angles here use the X offset as the run. A Y rise of 5 over an X run of 5 gives −45
            ' for the front angle and +45 for the back.
            If Math.Abs(vertexCurveListBottom(0).y - vertexCurveListTop(0).y) > 0.01 Then
                angleF = Math.Atan(-1 * (vertexCurveListTop(0).y - vertexCurveListBottom(0).y) /
                                   (vertexCurveListTop(0).x - vertexCurveListBottom(0).x)) / Math.PI * 180
            End If
            If Math.Abs(vertexCurveListBottom(2).y - vertexCurveListTop(2).y) > 0.01 Then
                angleB = Math.Atan(
                    (vertexCurveListTop(2).y - vertexCurveListBottom(2).y) /
                    (vertexCurveListTop(2).x - vertexCurveListBottom(2).x)) / Math.PI * 180
            End If

            If Math.Abs(vertexCurveListBottom(0).z - vertexCurveListTop(0).z) > 0.01 Then
                angleL = Math.Atan(-1 * (vertexCurveListTop(0).z - vertexCurveListBottom(0).z) /
                                   (vertexCurveListTop(0).x - vertexCurveListBottom(0).x)) / Math.PI * 180
            End If

            If Math.Abs(vertexCurveListBottom(1).z - vertexCurveListTop(1).z) > 0.01 Then
                angleR = Math.Atan((vertexCurveListTop(1).z - vertexCurveListBottom(1).z) /
                                   (vertexCurveListTop(1).x - vertexCurveListBottom(1).x)) / Math.PI * 180
            End If
            ' Length is the Z extent, and the width comes from maxWert of LX and LY.
            partLength = panelLZ
            partWidth = maxWert(panelLX, panelLY)
            ' Mitred plinths rotate the angles one edge round: F, R, B, L = a, b, c, d become b,
            ' c, d, a.
            If panelName.StartsWith(cabConstants.nameSockel) And cabParameterList(cabParameterActive).cabPlinthMitre _
                Then

                Dim oldAngleF As Double = angleF
                angleF = angleR
                angleR = angleB
                angleB = angleL
                angleL = oldAngleF
            End If

            ' At 90 or 270 only the right angle is kept, now measured with the Y offset as the
            ' run.
            If cabParameterList(cabParameterActive).cabAngleZprop = 270 Or cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                angleF = 0
                angleB = 0
                angleL = 0
                angleR = 0

                If Math.Abs(vertexCurveListBottom(1).z - vertexCurveListTop(1).z) > 0.01 Then
                    angleR = Math.Atan((vertexCurveListTop(1).z - vertexCurveListBottom(1).z) /
                                       (vertexCurveListTop(1).y - vertexCurveListBottom(1).y)) / Math.PI * 180
                End If
                ' A Y extent within 0.1 of the type thickness that is also larger than LX makes LX
                ' the width. The branch below applies the same rule with X and Y swapped.
                If Math.Abs(panelLY - cabParameterList(cabParameterActive).partType(partTyp).partTypeThickness) < 0.1 _
                    And panelLY > panelLX Then
                    partWidth = panelLX
                    partThickness =
                        cabParameterList(cabParameterActive).partType(partTyp).partTypeThickness
                End If
            Else
                If Math.Abs(panelLX - cabParameterList(cabParameterActive).partType(partTyp).partTypeThickness) < 0.1 _
                    And panelLX > panelLY Then
                    partWidth = panelLY
                    partThickness =
                        cabParameterList(cabParameterActive).partType(partTyp).partTypeThickness
                End If
            End If
        ElseIf partOrientation = "YZ" And cabDimensions.DtR =
               cabParameterList(cabParameterActive).cabTrimTopHeight +
               cabParameterList(cabParameterActive).partType(1).partTypeThickness And
               cabParameterList(cabParameterActive).cabTrimTopType <> 0 Then
            angleR =
                1361 +
                Math.Atan((vertexCurveListBottom(1).z - vertexCurveListTop(1).z) /
                          (vertexCurveListBottom(1).x - vertexCurveListTop(1).x)) / Math.PI * 180
        ElseIf partOrientation = "XY" And cabDimensions.DtR =
               cabParameterList(cabParameterActive).cabTrimTopHeight +
               cabParameterList(cabParameterActive).partType(1).partTypeThickness And
               cabParameterList(cabParameterActive).cabTrimTopType <> 0 And
               (vertexCurveListBottom(0).x <> vertexCurveListTop(0).x Or
                vertexCurveListBottom(1).x <> vertexCurveListTop(1).x) Then
            angleL =
                1361 +
                Math.Atan((vertexCurveListBottom(0).x - vertexCurveListTop(0).x) /
                          (vertexCurveListBottom(0).z - vertexCurveListTop(0).z)) / Math.PI * 180
            angleR =
                1361 +
                Math.Atan((vertexCurveListBottom(1).x - vertexCurveListTop(1).x) /
                          (vertexCurveListBottom(1).z - vertexCurveListTop(1).z)) / Math.PI * 180
            If angleR = 1361 Then angleR = 0
            If angleL = 1361 Then angleL = 0
        ElseIf partOrientation = "XZ" And (panelName = cabConstants.nameBlendeOben Or
                                           panelName = cabConstants.nameBlendeUnten) Then
            ' Top and bottom trim panels use the larger of the two type thicknesses.
            partThickness = cabParameterList(cabParameterActive).partType(partTyp).partTypeThicknessGes
            If cabParameterList(cabParameterActive).partType(partTyp).partTypeThicknessGes <
               cabParameterList(cabParameterActive).partType(partTyp).partTypeThickness Then
                partThickness = cabParameterList(cabParameterActive).partType(partTyp).partTypeThickness
            End If
            ' An X extent within 1 of the thickness marks X as the thickness direction. For
            ' example, a thickness of 19 and LX = 19.4 makes LY the length.
            If Math.Abs(partThickness - panelLX) < 1 Then partLength = panelLY Else partLength = panelLX
            ' The width is the Z extent rounded to one decimal place.
            partWidth = Math.Round(panelLZ, 1)
        ElseIf partOrientation = "XZ" And panelName.Contains(cabConstants.nameFrame) Then
            partThickness = cabParameterList(cabParameterActive).partType(partTyp).partTypeThicknessGes
            If cabParameterList(cabParameterActive).partType(partTyp).partTypeThicknessGes <
               cabParameterList(cabParameterActive).partType(partTyp).partTypeThickness Then
                partThickness = cabParameterList(cabParameterActive).partType(partTyp).partTypeThickness
            End If

            ' This is an exact equality test with no tolerance. When it holds, the X and Z extents
            ' give the length and width.
            If Model1.Entities(lastDrawnPartID).BoxSize.Y =
               cabParameterList(cabParameterActive).partType(partTyp).partTypeThickness Then
                partLength = maxWert(Model1.Entities(lastDrawnPartID).BoxSize.X, Model1.Entities(lastDrawnPartID).BoxSize.Z)
                partWidth = minWert(Model1.Entities(lastDrawnPartID).BoxSize.X, Model1.Entities(lastDrawnPartID).BoxSize.Z)
            Else
                ' Otherwise, frames at 90 or 270 measure Y and Z, and all other frames measure X
                ' and Z.
                If cabParameterList(cabParameterActive).cabAngleZprop = 270 Or cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                    partLength = maxWert(Model1.Entities(lastDrawnPartID).BoxSize.Y, Model1.Entities(lastDrawnPartID).BoxSize.Z)
                    partWidth = minWert(Model1.Entities(lastDrawnPartID).BoxSize.Y, Model1.Entities(lastDrawnPartID).BoxSize.Z)
                Else
                    partLength = maxWert(Model1.Entities(lastDrawnPartID).BoxSize.X, Model1.Entities(lastDrawnPartID).BoxSize.Z)
                    partWidth = minWert(Model1.Entities(lastDrawnPartID).BoxSize.X, Model1.Entities(lastDrawnPartID).BoxSize.Z)
                End If

            End If
        ElseIf partOrientation = "XZ" Then
            ' General XZ panels take their length from Z and compute their angles with the Y
            ' offset as the run.
            partLength = panelLZ
            partWidth = maxWert(panelLX, panelLY)

            If Math.Abs(vertexCurveListBottom(0).x - vertexCurveListTop(0).x) > 0.01 Then
                angleF = Math.Atan(
                    (vertexCurveListTop(0).x - vertexCurveListBottom(0).x) /
                    (vertexCurveListTop(0).y - vertexCurveListBottom(0).y)) / Math.PI * 180
            End If
            If Math.Abs(vertexCurveListBottom(0).z - vertexCurveListTop(0).z) > 0.01 Then
                angleL = Math.Atan((vertexCurveListTop(0).z - vertexCurveListBottom(0).z) /
                                   (vertexCurveListTop(0).y - vertexCurveListBottom(0).y)) / Math.PI * 180
            End If
            If Math.Abs(vertexCurveListBottom(2).x - vertexCurveListTop(2).x) > 0.01 Then
                angleB = Math.Atan((vertexCurveListBottom(2).x - vertexCurveListTop(2).x) /
                                   (vertexCurveListTop(2).y - vertexCurveListBottom(2).y)) / Math.PI * 180
            End If
            If Math.Abs(vertexCurveListBottom(2).z - vertexCurveListTop(2).z) > 0.01 Then
                angleR = Math.Atan((vertexCurveListBottom(2).z - vertexCurveListTop(2).z) /
                                   (vertexCurveListTop(2).y - vertexCurveListBottom(2).y)) / Math.PI * 180
            End If
            ' The same plinth angle rotation as in the YZ branch.
            If panelName.StartsWith(cabConstants.nameSockel) And cabParameterList(cabParameterActive).cabPlinthMitre _
                Then

                Dim oldAngleF As Double = angleF
                angleF = angleR
                angleR = angleB
                angleB = angleL
                angleL = oldAngleF
            End If


            ' At 90 or 270 all edge angles are cleared.
            If cabParameterList(cabParameterActive).cabAngleZprop = 270 Or cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                angleF = 0
                angleB = 0
                angleL = 0
                angleR = 0
            End If
            If panelName.StartsWith("frontWR") Or panelName.StartsWith("frontWL") Then
                Dim angle1 As Double = Math.Atan((vertexCurveListBottom(0).x - vertexCurveListBottom(1).x) /
                                                 (vertexCurveListBottom(0).y - vertexCurveListBottom(1).y)) / Math.PI
                ' Direction of bottom edge 0→1, in radians, taken as the X run over the Y run,
                ' which is passed straight to Rotate.
                Dim angle_rad As Double = Math.Atan((vertexCurveListBottom(0).x - vertexCurveListBottom(1).x) /
                                                    (vertexCurveListBottom(0).y - vertexCurveListBottom(1).y))

                ' Turns the entity about a vertical axis through bottom vertex 0 so that the front
                ' lies along a box side.
                Model1.Entities(lastDrawnPartID).Rotate(
                    angle_rad, New Geometry.Point3D(vertexCurveListBottom(0).x, vertexCurveListBottom(0).y, 0),
                    New Geometry.Point3D(vertexCurveListBottom(0).x, vertexCurveListBottom(0).y, 1))

                ' The width is read in the turned pose. The entity is then turned back by the same
                ' angle about the same axis.
                partWidth = maxWert(Model1.Entities(lastDrawnPartID).BoxSize.X, Model1.Entities(lastDrawnPartID).BoxSize.Y)
                Model1.Entities(lastDrawnPartID).Rotate(
                    -1 * angle_rad, New Geometry.Point3D(vertexCurveListBottom(0).x, vertexCurveListBottom(0).y, 0),
                    New Geometry.Point3D(vertexCurveListBottom(0).x, vertexCurveListBottom(0).y, 1))
            End If
        ElseIf partOrientation = "YX" And panelName = cabConstants.nameFachBoden & "WK" Then
            ' Concatenation binds before "=", so the name must equal nameFachBoden followed by
            ' "WK".
            partLength = maxWert(maxWert(panelLX, panelLY), panelLZ)
            partWidth = panelLY

        Else
            ' Fallback: the length uses maxWert over all three extents, and the width uses minWert
            ' of two maxWert pairs.
            partLength = maxWert(maxWert(panelLX, panelLY), panelLZ)
            partWidth = minWert(maxWert(panelLX, panelLY), maxWert(panelLX, panelLZ))
        End If

        ' Values above −1 override the geometry. Because ElseIf is used, a width override blocks
        ' the height override: with partListWidth = 500 and partListHeight = 700, only the width
        ' changes.
        If openFront And partListWidth > -1 Then
            partWidth = partListWidth
        ElseIf openFront And partListHeight > -1 Then
            partLength = partListHeight
        End If

        ' pt receives the active part type for every orientation.
        pt = cabParameterList(cabParameterActive).partType(partTyp)

        If partOrientation = "XYZ" Then
            ' In detail mode 4, the Ges thickness starts as minWert over all three extents.
            If cabParameterList(cabParameterActive).cabDetailTopRightprop = 4 Then
                pt.partTypeThicknessGes = minWert(minWert(panelLY, panelLZ), panelLX)

                ' When the reference edge slopes in both X and Y, angleF holds the radian turn
                ' that lays the edge along X about the Z axis through the origin. Ges is then
                ' re-read from the Y and Z extents.
                If Math.Abs(vertexCurveListBottom(1).x - vertexCurveListBottom(0).x) > 0.01 And
                   Math.Abs(vertexCurveListBottom(1).y - vertexCurveListBottom(0).y) > 0.01 Then
                    angleF = -1 * Math.Atan(
                                (vertexCurveListBottom(1).y - vertexCurveListBottom(0).y) /
                                (vertexCurveListBottom(1).x - vertexCurveListBottom(0).x))
                    Model1.Entities(lastDrawnPartID).Rotate(angleF, New Geometry.Point3D(0, 0, 0),
                                                            New Geometry.Point3D(0, 0, 1))
                    pt.partTypeThicknessGes = minWert(Model1.Entities(lastDrawnPartID).BoxSize.Y, Model1.Entities(lastDrawnPartID).BoxSize.Z)
                ElseIf Math.Abs(vertexCurveListBottom(1).x - vertexCurveListBottom(0).x) < 0.01 And
                       Math.Abs(vertexCurveListBottom(1).y - vertexCurveListBottom(0).y) > 0.01 Then
                    ' An edge running only along Y is turned a quarter turn about Z.
                    Model1.Entities(lastDrawnPartID).Rotate(Math.PI / 2, New Geometry.Point3D(0, 0, 0),
                                                            New Geometry.Point3D(0, 0, 1))
                End If
                partThickness = pt.partTypeThicknessGes
            Else
                partThickness = pt.partTypeThicknessGes
            End If
            ' The box axis within 0.01 of the thickness is the thickness direction, and the other
            ' two extents give the length and width.
            If Math.Abs(Model1.Entities(lastDrawnPartID).BoxSize.X - partThickness) < 0.01 Then
                partLength = maxWert(Model1.Entities(lastDrawnPartID).BoxSize.Y, Model1.Entities(lastDrawnPartID).BoxSize.Z)
                partWidth = minWert(Model1.Entities(lastDrawnPartID).BoxSize.Y, Model1.Entities(lastDrawnPartID).BoxSize.Z)
            ElseIf Math.Abs(Model1.Entities(lastDrawnPartID).BoxSize.Y - partThickness) < 0.01 Then
                partLength = maxWert(Model1.Entities(lastDrawnPartID).BoxSize.X, Model1.Entities(lastDrawnPartID).BoxSize.Z)
                partWidth = minWert(Model1.Entities(lastDrawnPartID).BoxSize.X, Model1.Entities(lastDrawnPartID).BoxSize.Z)
            ElseIf Math.Abs(Model1.Entities(lastDrawnPartID).BoxSize.Z - partThickness) < 0.01 Then
                partLength = maxWert(Model1.Entities(lastDrawnPartID).BoxSize.Y, Model1.Entities(lastDrawnPartID).BoxSize.X)
                partWidth = minWert(Model1.Entities(lastDrawnPartID).BoxSize.Y, Model1.Entities(lastDrawnPartID).BoxSize.X)
            Else
                ' If no axis matches, the entity is turned to lay edge 0→1 along X, the match is
                ' retried, and the entity is turned back by the same angle. If no axis matches
                ' even then, length and width keep their earlier values.
                Dim angle_rad1 As Double = Math.Atan((vertexCurveListBottom(1).y - vertexCurveListBottom(0).y) /
                                                     (vertexCurveListBottom(1).x - vertexCurveListBottom(0).x))
                Model1.Entities(lastDrawnPartID).Rotate(
                    -1 * angle_rad1, New Geometry.Vector3D(0, 0, 1))


                If Math.Abs(Model1.Entities(lastDrawnPartID).BoxSize.X - partThickness) < 0.01 Then
                    partLength = maxWert(Model1.Entities(lastDrawnPartID).BoxSize.Y, Model1.Entities(lastDrawnPartID).BoxSize.Z)
                    partWidth = minWert(Model1.Entities(lastDrawnPartID).BoxSize.Y, Model1.Entities(lastDrawnPartID).BoxSize.Z)
                ElseIf Math.Abs(Model1.Entities(lastDrawnPartID).BoxSize.Y - partThickness) < 0.01 Then
                    partLength = maxWert(Model1.Entities(lastDrawnPartID).BoxSize.X, Model1.Entities(lastDrawnPartID).BoxSize.Z)
                    partWidth = minWert(Model1.Entities(lastDrawnPartID).BoxSize.X, Model1.Entities(lastDrawnPartID).BoxSize.Z)
                ElseIf Math.Abs(Model1.Entities(lastDrawnPartID).BoxSize.Z - partThickness) < 0.01 Then
                    partLength = maxWert(Model1.Entities(lastDrawnPartID).BoxSize.Y, Model1.Entities(lastDrawnPartID).BoxSize.X)
                    partWidth = minWert(Model1.Entities(lastDrawnPartID).BoxSize.Y, Model1.Entities(lastDrawnPartID).BoxSize.X)
                End If
                Dim angle_rad2 As Double = Math.Atan((vertexCurveListBottom(1).y - vertexCurveListBottom(0).y) /
                                                     (vertexCurveListBottom(1).x - vertexCurveListBottom(0).x))
                Model1.Entities(lastDrawnPartID).Rotate(
                    angle_rad2, New Geometry.Vector3D(0, 0, 1))
            End If
            ' Detail mode 4 resets Ges to its starting value and undoes the earlier turn using
            ' −angleF or −π/2.
            If cabParameterList(cabParameterActive).cabDetailTopRightprop = 4 Then
                pt.partTypeThicknessGes = minWert(minWert(panelLY, panelLZ), panelLX)

                If Math.Abs(vertexCurveListBottom(1).x - vertexCurveListBottom(0).x) > 0.01 And
                   Math.Abs(vertexCurveListBottom(1).y - vertexCurveListBottom(0).y) > 0.01 Then
                    Model1.Entities(lastDrawnPartID).Rotate(-angleF, New Geometry.Point3D(0, 0, 0),
                                                            New Geometry.Point3D(0, 0, 1))
                    Exit Sub
                ElseIf Math.Abs(vertexCurveListBottom(1).x - vertexCurveListBottom(0).x) < 0.01 And
                       Math.Abs(vertexCurveListBottom(1).y - vertexCurveListBottom(0).y) > 0.01 Then
                    Model1.Entities(lastDrawnPartID).Rotate(-Math.PI / 2, New Geometry.Point3D(0, 0, 0),
                                                            New Geometry.Point3D(0, 0, 1))
                End If

            End If

        End If
    End Sub
End Class
