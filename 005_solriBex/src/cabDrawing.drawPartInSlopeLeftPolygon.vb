Imports cabinetlib = solriBex
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports Entities = devDept.Eyeshot.Entities
Imports devDept.Graphics

Imports System.Runtime.InteropServices


Partial Module cabDrawing

    ''' <summary>
    ''' Cuts one panel against a ceiling sloping down to the left and hands the resulting outlines
    ''' to drawPart3DMergeMesh. polygonListTop and polygonListBottom are the panel's two faces,
    ''' matched point by point, and both lists are edited in place, so the caller sees the changes.
    ''' heightX1left and heightX2Left are compared with the panel bottom posz and the panel top posz
    ''' + panellz to pick one of six cases. Most cases end in the shared close-and-draw at the end.
    ''' The split case draws itself and returns, and some cases return without drawing anything.
    ''' </summary>
    Public Sub drawPartInSlopeLeftTopBottomPolygon(ByVal polygonListTop As List(Of vec3DTC), ByVal polygonListBottom As List(Of vec3DTC), ByVal posx As Double, ByVal posy As Double, ByVal posz As Double, ByVal panellx As Double, ByVal panelly As Double, ByVal panellz As Double,
                                                   ByVal panelname As String, ByVal partOrientation As String, ByVal heightX1left As Double, ByVal heightX2Left As Double, ByVal posXatZ1Left As Double, ByVal posXatZ2Left As Double,
                                                   ByVal DistThicknessTopVerticalLeft As Double, ByVal distMitreTopLeft As Double, ByVal partLength As Double, ByVal partWidth As Double,
                                                   ByVal partThickness As Double, ByVal angleL As Double, ByVal angleR As Double, ByVal angleF As Double, ByVal angleB As Double, ByVal panelID As Integer,
                                                   ByVal partTyp As Integer, ByVal partSubType As Integer, ByVal panelAreaID As Integer)


        ' Shared loop counter. The split case also reads it before any loop has run there (it is
        ' still 0) and again after its loop ends.
        Dim i As Integer

        Dim tolerance As Double = 0.0
        ' A left height that is closer to posz than 0.01, but not equal to it, gets 0.005 added
        ' before rounding to two decimals, so values just below posz are lifted. Example with posz
        ' 100: 99.994 becomes 99.999 and rounds to 100.00 instead of 99.99. Math.Round uses
        ' banker's rounding for exact midpoints.
        If Math.Abs(heightX1left - posz) < 0.01 And Math.Abs(heightX1left - posz) > 0 Then
            tolerance = 0.005
        End If
        heightX1left = Math.Round(heightX1left + tolerance, 2)
        ' The other heights and x positions are also rounded to two decimals, so the case tests
        ' below compare values of the same precision.
        heightX2Left = Math.Round(heightX2Left, 2)
        posXatZ1Left = Math.Round(posXatZ1Left, 2)
        posXatZ2Left = Math.Round(posXatZ2Left, 2)

        ' Case 1: heightX2Left minus the vertical thickness is at or below posz. Example: 2000 -
        ' 26.87 = 1973.13 ≤ 1980. Only nameBodenOben, nameCeiling, nameBenchtop, nameRail,
        ' nameBlendeOben and top-frame panels are reshaped here. Any other panel returns without
        ' being drawn.
        If heightX2Left - DistThicknessTopVerticalLeft <= posz Then '100% unter slope
            'slope < *
            If panelname = cabinetlib.cabConstants.nameBodenOben Or panelname = nameCeiling Or panelname = nameBenchtop Or panelname = nameRail Then

                ' Each top point goes onto the slope at its own x and y, and its matching bottom
                ' point goes DistThicknessTopVerticalLeft below that, so the board follows the
                ' ceiling with its thickness measured vertically. Both lists must have the same
                ' length, because one index is used for both.
                For i = 0 To polygonListTop.Count - 1
                    polygonListTop.Item(i).z = cabMath.maxHeightatXLeft(polygonListTop.Item(i).x, polygonListTop.Item(i).x, polygonListTop.Item(i).y, cabDimensions.DtR, cabDimensions.slSZ, cabDimensions.slA) - 0
                    polygonListBottom.Item(i).z = cabMath.maxHeightatXLeft(polygonListBottom.Item(i).x, polygonListBottom.Item(i).x, polygonListBottom.Item(i).y, cabDimensions.DtR, cabDimensions.slSZ, cabDimensions.slA) - DistThicknessTopVerticalLeft
                Next
            ElseIf panelname = cabinetlib.cabConstants.nameBlendeOben Or panelname.StartsWith(nameFrame & "O") Then

                ' depthZ keeps a negative DtR for the tests below. A value of zero means no
                ' adjustment.
                Dim depthZ As Double = 0.0
                ' A negative DtR is folded into the panel: panellz shrinks by its size, and
                ' cabDimensions.DtR is set to 0. This branch does not restore it, so following
                ' calls also see 0.
                If cabDimensions.DtR < 0 Then
                    depthZ = cabDimensions.DtR
                    panellz = panellz + cabDimensions.DtR
                    cabDimensions.DtR = 0

                    ' Vertical thickness of a slab panellz thick on a slope of slA degrees, and
                    ' the horizontal mitre offset that results. Example: panellz 19 and slA 45
                    ' give 19 / 0.7071 = 26.87 and (26.87 - 19) / tan 45 = 7.87.
                    DistThicknessTopVerticalLeft = panellz / Math.Cos(cabDimensions.slA / 180 * Math.PI)
                    distMitreTopLeft = (DistThicknessTopVerticalLeft - panellz) / Math.Tan(cabDimensions.slA / 180 * Math.PI)
                End If

                ' Each top point goes onto the slope, and the chain of tests picks how far below
                ' the slope it ends up. Points exactly at cabHeight + cabPosZprop (tested with
                ' exact equality) sit on the slope itself. When depthZ is set, points that reach
                ' that height once depthZ is added are raised above the slope by its size. Top
                ' frames keep every point after the second on the slope. All remaining points drop
                ' by the vertical thickness.
                For i = 0 To polygonListTop.Count - 1
                    If (depthZ < 0 And polygonListTop.Item(i).z + depthZ = cabHeight + cabParameterList(cabParameterActive).cabPosZprop) Then 'Blende grösser als Tiefe
                        polygonListTop.Item(i).z = cabMath.maxHeightatXLeft(polygonListTop.Item(i).x, polygonListTop.Item(i).x, polygonListTop.Item(i).y, cabDimensions.DtR, cabDimensions.slSZ, cabDimensions.slA) - depthZ
                    ElseIf polygonListTop.Item(i).z = cabHeight + cabParameterList(cabParameterActive).cabPosZprop Then
                        polygonListTop.Item(i).z = cabMath.maxHeightatXLeft(polygonListTop.Item(i).x, polygonListTop.Item(i).x, polygonListTop.Item(i).y, cabDimensions.DtR, cabDimensions.slSZ, cabDimensions.slA) - 0
                    ElseIf panelname.StartsWith(nameFrame & "O") And polygonListTop.Item(i).z >= cabHeight + cabParameterList(cabParameterActive).cabPosZprop - cabDimensions.DtR Then 'Blende grösser als Tiefe
                        polygonListTop.Item(i).z = cabMath.maxHeightatXLeft(polygonListTop.Item(i).x, polygonListTop.Item(i).x, polygonListTop.Item(i).y, cabDimensions.DtR, cabDimensions.slSZ, cabDimensions.slA) - 0
                    ElseIf panelname.StartsWith(nameFrame & "O") And i > 1 Then
                        polygonListTop.Item(i).z = cabMath.maxHeightatXLeft(polygonListTop.Item(i).x, polygonListTop.Item(i).x, polygonListTop.Item(i).y, cabDimensions.DtR, cabDimensions.slSZ, cabDimensions.slA) - 0
                    ElseIf partOrientation = "XY" Then
                        polygonListTop.Item(i).z = cabMath.maxHeightatXLeft(polygonListTop.Item(i).x, polygonListTop.Item(i).x, polygonListTop.Item(i).y, cabDimensions.DtR, cabDimensions.slSZ, cabDimensions.slA) - DistThicknessTopVerticalLeft
                    Else
                        polygonListTop.Item(i).z = cabMath.maxHeightatXLeft(polygonListTop.Item(i).x, polygonListTop.Item(i).x, polygonListTop.Item(i).y, cabDimensions.DtR, cabDimensions.slSZ, cabDimensions.slA) - DistThicknessTopVerticalLeft
                    End If

                    ' Same choice for the bottom face, with one difference. An XY-oriented part
                    ' keeps its bottom face on the slope, while its top face above drops by the
                    ' vertical thickness.
                    If (depthZ < 0 And polygonListBottom.Item(i).z + depthZ = cabHeight + cabParameterList(cabParameterActive).cabPosZprop) Then 'Blende grösser als Tiefe
                        polygonListBottom.Item(i).z = cabMath.maxHeightatXLeft(polygonListBottom.Item(i).x, polygonListBottom.Item(i).x, polygonListBottom.Item(i).y, cabDimensions.DtR, cabDimensions.slSZ, cabDimensions.slA) - depthZ
                    ElseIf polygonListBottom.Item(i).z = cabHeight + cabParameterList(cabParameterActive).cabPosZprop Then
                        polygonListBottom.Item(i).z = cabMath.maxHeightatXLeft(polygonListBottom.Item(i).x, polygonListBottom.Item(i).x, polygonListBottom.Item(i).y, cabDimensions.DtR, cabDimensions.slSZ, cabDimensions.slA) - 0
                    ElseIf panelname.StartsWith(nameFrame & "O") And polygonListBottom.Item(i).z >= cabHeight + cabParameterList(cabParameterActive).cabPosZprop - cabDimensions.DtR Then 'Blende grösser als Tiefe
                        polygonListBottom.Item(i).z = cabMath.maxHeightatXLeft(polygonListBottom.Item(i).x, polygonListBottom.Item(i).x, polygonListBottom.Item(i).y, cabDimensions.DtR, cabDimensions.slSZ, cabDimensions.slA) - 0
                    ElseIf panelname.StartsWith(nameFrame & "O") And i > 1 Then
                        polygonListBottom.Item(i).z = cabMath.maxHeightatXLeft(polygonListBottom.Item(i).x, polygonListBottom.Item(i).x, polygonListBottom.Item(i).y, cabDimensions.DtR, cabDimensions.slSZ, cabDimensions.slA) - 0
                    ElseIf partOrientation = "XY" Then
                        polygonListBottom.Item(i).z = cabMath.maxHeightatXLeft(polygonListBottom.Item(i).x, polygonListBottom.Item(i).x, polygonListBottom.Item(i).y, cabDimensions.DtR, cabDimensions.slSZ, cabDimensions.slA) - 0
                    Else
                        polygonListBottom.Item(i).z = cabMath.maxHeightatXLeft(polygonListBottom.Item(i).x, polygonListBottom.Item(i).x, polygonListBottom.Item(i).y, cabDimensions.DtR, cabDimensions.slSZ, cabDimensions.slA) - DistThicknessTopVerticalLeft
                    End If

                Next

                ' For nameBlendeOben on a slope steeper than 45 degrees, with left trim type 2 and
                ' a positive height, point 3 of both faces moves left by the trim height and onto
                ' the slope. Example: bottom point 0 at x 500 with height 60 puts point 3 at x
                ' 440. This needs at least four points per list.
                If panelname = cabinetlib.cabConstants.nameBlendeOben And cabDimensions.slA > 45 And cabParameterList(cabParameterActive).cabTrimLeftType = 2 And cabParameterList(cabParameterActive).cabTrimLeftHeight > 0 Then
                    Dim trimPosX As Double = polygonListBottom(0).x - cabParameterList(cabParameterActive).cabTrimLeftHeight
                    Dim trimPosZ As Double = cabMath.maxHeightatXLeft(trimPosX, trimPosX, polygonListBottom(1).y, cabDimensions.DtR, cabDimensions.slSZ, cabDimensions.slA)
                    polygonListBottom(3).x = trimPosX
                    polygonListTop(3).x = trimPosX
                    polygonListBottom(3).z = trimPosZ
                    polygonListTop(3).z = trimPosZ
                End If

            Else
                ' Any other panel that falls into this case is not drawn at all.
                Exit Sub
            End If
        ElseIf heightX1left < posz And heightX2Left < posz + panellz Then '20% last part linear
            ' Case 2: heightX1left is below posz and heightX2Left is below the top. Top boards and
            ' nameBlendeOben follow the slope as in case 1, with the bottom face one vertical
            ' thickness lower.
            If panelname = cabinetlib.cabConstants.nameBodenOben Or panelname = cabinetlib.cabConstants.nameBlendeOben Or panelname = nameCeiling Or panelname = nameBenchtop Then

                For i = 0 To polygonListTop.Count - 1
                    polygonListTop.Item(i).z = cabMath.maxHeightatXLeft(polygonListTop.Item(i).x, polygonListTop.Item(i).x, polygonListTop.Item(i).y, cabDimensions.DtR, cabDimensions.slSZ, cabDimensions.slA) - 0
                    polygonListBottom.Item(i).z = cabMath.maxHeightatXLeft(polygonListBottom.Item(i).x, polygonListBottom.Item(i).x, polygonListBottom.Item(i).y, cabDimensions.DtR, cabDimensions.slSZ, cabDimensions.slA) - DistThicknessTopVerticalLeft
                Next

            Else
                ' Side-standing parts are rebuilt as an upright rectangle. The bottom list lies at
                ' y = posy and the top list at y = posy + panelly, with corners ordered l, v, r, h
                ' (bottom-left, bottom-right, top-right, top-left). The orientation becomes XZ, so
                ' the cut below and the mesh call treat the part that way.
                If partOrientation = "YZ" Or partOrientation = "ZY" Then 'YZ turn

                    polygonListBottom.Clear()
                    polygonListBottom.Add(New vec3DTC(posx, posy, posz, "l"))
                    polygonListBottom.Add(New vec3DTC(posx + panellx, posy, posz, "v"))
                    polygonListBottom.Add(New vec3DTC(posx + panellx, posy, posz + panellz, "r"))
                    polygonListBottom.Add(New vec3DTC(posx, posy, posz + panellz, "h"))

                    polygonListTop.Clear()
                    polygonListTop.Add(New vec3DTC(posx, posy + panelly, posz, "l"))
                    polygonListTop.Add(New vec3DTC(posx + panellx, posy + panelly, posz, "v"))
                    polygonListTop.Add(New vec3DTC(posx + panellx, posy + panelly, posz + panellz, "r"))
                    polygonListTop.Add(New vec3DTC(posx, posy + panelly, posz + panellz, "h"))

                    partOrientation = "XZ"
                End If

                ' The rectangle becomes a triangle. The bottom-left corner slides right to
                ' posXatZ1Left, the top-right corner drops to heightX2Left, and the top-left
                ' corner is removed, leaving l, v, r. This requires four points in each list.
                polygonListTop.Item(0).x = posXatZ1Left
                polygonListTop.Item(2).z = heightX2Left
                polygonListTop.RemoveAt(3)

                polygonListBottom.Item(0).x = posXatZ1Left
                polygonListBottom.Item(2).z = heightX2Left
                polygonListBottom.RemoveAt(3)

            End If

        ElseIf (heightX1left < posz Or heightX1left < posz + panellz And
                        partOrientation = "XY") And heightX2Left > posz + panellz And (partOrientation = "XY" Or partOrientation = "YX" Or panelname = cabinetlib.cabConstants.nameBlendeOben Or panelname.StartsWith(nameFrame & "O")) Then 'turnpanel


            ' Case 3 splits the panel at cabXPos into a sloped piece (the B1 lists) and a flat
            ' piece (path3Dtop/path3Dbodun). In the test above, And binds tighter than Or, so it
            ' reads (heightX1left < posz) Or (heightX1left < top And XY). It also needs
            ' heightX2Left above the top and an XY/YX panel, nameBlendeOben or a top frame.
            Dim path3Dtop As New List(Of vec3DTC)
            Dim path3Dbodun As New List(Of vec3DTC)
            Dim path3DtopB1 As New List(Of vec3DTC)
            Dim path3DbodunB1 As New List(Of vec3DTC)
            ' cabXPos is the split x. startindex and stopindex mark where the flat run begins and
            ' ends, and they stay -1 when no crossing is found.
            Dim cabXPos As Double = posXatZ2Left
            Dim startindex As Integer = -1
            Dim stopindex As Integer = -1


            ' Horizontal parts in a cabinet turned 270 degrees skip the split; the test reads
            ' (angle = 270) = True. If the top is deleted, or area 0 has another kind of top,
            ' cabDimensions.DtR is set to 0 for this call and all later ones.
            If cabParameterList(cabParameterActive).cabAngleZprop = 270 = True AndAlso (panelname = nameZwischenBoden Or panelname = nameBenchtop Or panelname = nameFachBoden Or panelname = nameRail Or panelname = nameBodenUnten Or panelname = nameSockelplatte) Then
                If cabParameterList(cabParameterActive).topDeleted Or cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.typeOfTop <> 1 Then
                    cabDimensions.DtR = 0
                End If

                ' Points 2 and 3 of both faces move to the slope's x at point 2's height. Each
                ' face is then closed by re-adding its first point, and the part is drawn at once.
                polygonListBottom(2).x = cabMath.posXatHeightLeft(polygonListBottom(2).z, cabDimensions.DtR, cabDimensions.slSZ, cabDimensions.slA)
                polygonListBottom(3).x = cabMath.posXatHeightLeft(polygonListBottom(2).z, cabDimensions.DtR, cabDimensions.slSZ, cabDimensions.slA)
                polygonListTop(2).x = cabMath.posXatHeightLeft(polygonListTop(2).z, cabDimensions.DtR, cabDimensions.slSZ, cabDimensions.slA)
                polygonListTop(3).x = cabMath.posXatHeightLeft(polygonListTop(2).z, cabDimensions.DtR, cabDimensions.slSZ, cabDimensions.slA)

                polygonListBottom.Add(polygonListBottom(0))
                polygonListTop.Add(polygonListTop(0))
                drawPart3DMergeMesh(polygonListBottom, polygonListTop, partOrientation, partLength, partWidth, partThickness, angleL, angleR, angleF, angleB, posx, posy, posz, panellx, panelly, panellz, panelID, panelname, partTyp, partSubType, panelAreaID, 0, 0, 0, 0, "")
                Exit Sub
            End If

            ' nameBlendeOben that is not XY, and top frames, are turned. The new bottom face is
            ' the end formed by points 0 and 1 of both lists, and the new top face is the end
            ' formed by points 3 and 2. The B1 lists serve as scratch space and are emptied again.
            ' Thickness becomes panellz and orientation XY, so the split walk can treat the part
            ' like a flat board.
            If (panelname = nameBlendeOben And partOrientation <> "XY") Or panelname.StartsWith(nameFrame & "O") Then

                path3DbodunB1.Add(New vec3DTC(polygonListBottom(0).x, polygonListBottom(0).y, polygonListBottom(0).z, polygonListBottom(0).edgePosition))
                path3DbodunB1.Add(New vec3DTC(polygonListBottom(1).x, polygonListBottom(1).y, polygonListBottom(1).z, polygonListBottom(1).edgePosition))
                path3DbodunB1.Add(New vec3DTC(polygonListTop(1).x, polygonListTop(1).y, polygonListTop(1).z, polygonListTop(1).edgePosition))
                path3DbodunB1.Add(New vec3DTC(polygonListTop(0).x, polygonListTop(0).y, polygonListTop(0).z, polygonListTop(0).edgePosition))

                path3DtopB1.Add(New vec3DTC(polygonListBottom(3).x, polygonListBottom(3).y, polygonListBottom(3).z, polygonListBottom(3).edgePosition))
                path3DtopB1.Add(New vec3DTC(polygonListBottom(2).x, polygonListBottom(2).y, polygonListBottom(2).z, polygonListBottom(2).edgePosition))
                path3DtopB1.Add(New vec3DTC(polygonListTop(2).x, polygonListTop(2).y, polygonListTop(2).z, polygonListTop(2).edgePosition))
                path3DtopB1.Add(New vec3DTC(polygonListTop(3).x, polygonListTop(3).y, polygonListTop(3).z, polygonListTop(3).edgePosition))

                polygonListBottom.Clear()
                polygonListTop.Clear()
                For k As Integer = 0 To path3DbodunB1.Count - 1
                    polygonListBottom.Add(New vec3DTC(path3DbodunB1.Item(k).x, path3DbodunB1.Item(k).y, path3DbodunB1.Item(k).z, path3DbodunB1.Item(k).edgePosition))
                    polygonListTop.Add(New vec3DTC(path3DtopB1.Item(k).x, path3DtopB1.Item(k).y, path3DtopB1.Item(k).z, path3DtopB1.Item(k).edgePosition))

                Next
                path3DbodunB1.Clear()
                path3DtopB1.Clear()

                partThickness = panellz
                partOrientation = "XY"

            End If

            ' i is still 0 here, so this tests whether the first top point lies right of the
            ' split. If it does, the top list is rotated by one so its last point comes first, and
            ' the walk starts left of cabXPos. The bottom list is not rotated.
            If polygonListTop.Item(i).x > cabXPos Then
                'in case of start > stop
                Dim lastVec3Dtop As vec3DTC = polygonListTop(polygonListTop.Count - 1)
                For j = polygonListTop.Count - 2 To 0 Step -1
                    polygonListTop(j + 1) = polygonListTop(j)
                Next
                polygonListTop(0) = lastVec3Dtop
            End If

            ' Last index before any point is inserted. It is compared with stopindex after the
            ' walk.
            Dim countPoints As Integer = polygonListTop.Count - 1

            ' The loop bound is evaluated once, so points inserted during the walk do not extend
            ' it. Before the first crossing, points left of cabXPos go onto the slope. The segment
            ' that crosses cabXPos going right gets a new point at cabXPos on both faces, and that
            ' point becomes startindex. Later, the first segment crossing back to the left gets a
            ' second inserted point, which becomes stopindex.
            For i = 0 To polygonListTop.Count - 2

                If startindex = -1 Then
                    If polygonListTop.Item(i).x < cabXPos Then

                        polygonListTop.Item(i).z = cabMath.maxHeightatXLeft(polygonListTop.Item(i).x, polygonListTop.Item(i).x, polygonListTop.Item(i).y, cabDimensions.DtR, cabDimensions.slSZ, cabDimensions.slA)
                        If polygonListTop.Item(i + 1).x > cabXPos Then

                            'Insert new point
                            polygonListTop.Insert(i + 1, New vec3DTC(cabXPos, polygonListTop.Item(i).y + (polygonListTop.Item(i + 1).y - polygonListTop.Item(i).y) * ((cabXPos - polygonListTop.Item(i).x) / (polygonListTop.Item(i + 1).x - polygonListTop.Item(i).x)), polygonListTop.Item(i + 1).z, polygonListTop.Item(i + 1).edgePosition))
                            ' The inserted point takes its y from the segment ends. On an edge of
                            ' constant y it keeps that y. Example: ends at x 0 and 1000, both with
                            ' y 0, and cabXPos 400 give the point (400, 0). The top point takes
                            ' the height of the point right of the split, and the bottom point
                            ' lies partThickness under it.
                            polygonListBottom.Insert(i + 1, New vec3DTC(cabXPos, polygonListTop.Item(i).y + (polygonListTop.Item(i + 1).y - polygonListTop.Item(i).y) / ((cabXPos - polygonListTop.Item(i).x) / (polygonListTop.Item(i + 1).x - polygonListTop.Item(i).x)), polygonListTop.Item(i + 1).z - partThickness, polygonListTop.Item(i + 1).edgePosition))

                            startindex = i + 1
                        ElseIf polygonListTop.Item(i + 1).x = cabXPos Then
                            ' A point lying exactly at cabXPos marks the start without any insert.
                            startindex = i + 1
                        End If
                    End If
                Else
                    ' Inside the flat run, points right of cabXPos keep their height.
                    If polygonListTop.Item(i).x > cabXPos Then
                        polygonListTop.Item(i).z = polygonListTop.Item(i).z
                        ' When the next point lies left of cabXPos, that point goes onto the
                        ' slope. A point at cabXPos, carrying the current point's height, is
                        ' inserted before it and closes the flat run.
                        If polygonListTop.Item(i + 1).x < cabXPos Then
                            polygonListTop.Item(i + 1).z = cabMath.maxHeightatXLeft(polygonListTop.Item(i + 1).x, polygonListTop.Item(i + 1).x, polygonListTop.Item(i + 1).y, cabDimensions.DtR, cabDimensions.slSZ, cabDimensions.slA)

                            polygonListTop.Insert(i + 1, New vec3DTC(cabXPos, polygonListTop.Item(i).y + (polygonListTop.Item(i + 1).y - polygonListTop.Item(i).y) * ((cabXPos - polygonListTop.Item(i).x) / (polygonListTop.Item(i + 1).x - polygonListTop.Item(i).x)), polygonListTop.Item(i).z, polygonListTop.Item(i).edgePosition))
                            polygonListBottom.Insert(i + 1, New vec3DTC(cabXPos, polygonListTop.Item(i).y + (polygonListTop.Item(i + 1).y - polygonListTop.Item(i).y) / ((cabXPos - polygonListTop.Item(i).x) / (polygonListTop.Item(i + 1).x - polygonListTop.Item(i).x)), polygonListTop.Item(i).z - partThickness, polygonListTop.Item(i).edgePosition))

                            stopindex = i + 1
                        ElseIf polygonListTop.Item(i + 1).x = cabXPos Then

                            stopindex = i + 1
                        End If
                    Else
                        ' Points at or left of cabXPos go onto the slope. This includes the
                        ' inserted start point once the walk reaches it.
                        polygonListTop.Item(i).z = cabMath.maxHeightatXLeft(polygonListTop.Item(i).x, polygonListTop.Item(i).x, polygonListTop.Item(i).y, cabDimensions.DtR, cabDimensions.slSZ, cabDimensions.slA)
                    End If
                End If
            Next

            ' A nameCeiling bottom face is rebuilt as a copy of the top face, one unit lower. The
            ' thickness sign is flipped further down.
            If panelname = cabinetlib.cabConstants.nameCeiling And polygonListTop.Count = polygonListBottom.Count Then
                For k As Integer = 0 To polygonListTop.Count - 1
                    polygonListBottom(k).x = polygonListTop(k).x
                    polygonListBottom(k).y = polygonListTop(k).y
                    polygonListBottom(k).z = polygonListTop(k).z - 1
                Next
            End If

            ' If a start was found but no stop, the segment after the last visited point is
            ' checked the same way; after the loop, i holds one past the bound. Otherwise, when
            ' stopindex lies before the last original point (which includes both indices being
            ' -1), every point left of cabXPos is put onto the slope.
            If stopindex = -1 And startindex <> -1 Then

                'neu 24.5.2019
                If polygonListTop.Item(i).x > cabXPos Then
                    polygonListTop.Item(i).z = polygonListTop.Item(i).z
                    If polygonListTop.Item(i + 1).x < cabXPos Then
                        polygonListTop.Item(i + 1).z = cabMath.maxHeightatXLeft(polygonListTop.Item(i + 1).x, polygonListTop.Item(i + 1).x, polygonListTop.Item(i + 1).y, cabDimensions.DtR, cabDimensions.slSZ, cabDimensions.slA)

                        polygonListTop.Insert(i + 1, New vec3DTC(cabXPos, polygonListTop.Item(i).y + (polygonListTop.Item(i + 1).y - polygonListTop.Item(i).y) * ((cabXPos - polygonListTop.Item(i).x) / (polygonListTop.Item(i + 1).x - polygonListTop.Item(i).x)), polygonListTop.Item(i).z, polygonListTop.Item(i).edgePosition))
                        polygonListBottom.Insert(i + 1, New vec3DTC(cabXPos, polygonListTop.Item(i).y + (polygonListTop.Item(i + 1).y - polygonListTop.Item(i).y) / ((cabXPos - polygonListTop.Item(i).x) / (polygonListTop.Item(i + 1).x - polygonListTop.Item(i).x)), polygonListTop.Item(i).z - partThickness, polygonListTop.Item(i).edgePosition))

                        stopindex = i + 1
                    ElseIf polygonListTop.Item(i + 1).x = cabXPos Then

                        stopindex = i + 1
                    End If
                End If
            ElseIf stopindex < countPoints Then

                For i = 0 To polygonListTop.Count - 1
                    If polygonListTop.Item(i).x < cabXPos Then
                        polygonListTop.Item(i).z = cabMath.maxHeightatXLeft(polygonListTop.Item(i).x, polygonListTop.Item(i).x, polygonListTop.Item(i).y, cabDimensions.DtR, cabDimensions.slSZ, cabDimensions.slA)
                    End If
                Next

            End If


            ' For nameCeiling the thicknesses are negated, so "z minus thickness" below places the
            ' second face above the first.
            If panelname = cabinetlib.cabConstants.nameCeiling Then
                partThickness = -1 * partThickness
                DistThicknessTopVerticalLeft = -1 * DistThicknessTopVerticalLeft
            End If

            If stopindex <> -1 Or startindex <> -1 Then

                ' In a rotated cabinet, when the first three top points share one y, point 1 takes
                ' point 0's edge label on both faces. That straight edge then carries a single
                ' label.
                If cabParameterList(cabParameterActive).cabAngleZprop <> 0 And polygonListTop.Count > 3 Then

                    If polygonListTop(0).y = polygonListTop(1).y And polygonListTop(1).y = polygonListTop(2).y Then
                        polygonListTop(1).edgePosition = polygonListTop(0).edgePosition
                        polygonListBottom(1).edgePosition = polygonListBottom(0).edgePosition
                    End If

                End If


                ' Points outside startindex..stopindex go only to the sloped piece, whose bottom
                ' is one vertical thickness lower. The two cut points go to both pieces: their
                ' bottom lies partThickness lower and is shifted right by distMitreTopLeft. Points
                ' between the cuts go only to the flat piece. Both pieces share the cut point
                ' objects.
                For i = 0 To polygonListTop.Count - 1

                    If i < startindex Or i > stopindex Then

                        path3DtopB1.Add(polygonListTop.Item(i))
                        path3DbodunB1.Add(New vec3DTC(polygonListTop.Item(i).x, polygonListTop.Item(i).y, polygonListTop.Item(i).z - DistThicknessTopVerticalLeft, polygonListTop.Item(i).edgePosition))

                        ' Sloped points that end up below area 0's posZprop are moved along the
                        ' slope to a set height, except on nameCeiling. cabDetailBottomLeftprop
                        ' picks the height: 1 uses the cabinet posZ for both faces, 2 uses area
                        ' 0's posZ for both, and 3 uses the cabinet posZ on top and area 0's on
                        ' the bottom. The bottom x uses DtR plus partThickness. Any other value
                        ' leaves the point where it is.
                        If polygonListTop.Item(i).z < cabParameterList(cabParameterActive).cabAreaList(0).posZprop And panelname <> nameCeiling Then

                            If cabParameterList(cabParameterActive).cabDetailBottomLeftprop = 1 Then
                                path3DtopB1.Last.z = cabParameterList(cabParameterActive).cabPosZprop
                                path3DtopB1.Last.x = cabMath.posXatHeightLeft(cabParameterList(cabParameterActive).cabPosZprop, cabDimensions.DtR, cabDimensions.slSZ, cabDimensions.slA)
                                path3DbodunB1.Last.z = cabParameterList(cabParameterActive).cabPosZprop
                                path3DbodunB1.Last.x = cabMath.posXatHeightLeft(cabParameterList(cabParameterActive).cabPosZprop, cabDimensions.DtR + partThickness, cabDimensions.slSZ, cabDimensions.slA)

                            ElseIf cabParameterList(cabParameterActive).cabDetailBottomLeftprop = 2 Then
                                path3DtopB1.Last.z = cabParameterList(cabParameterActive).cabAreaList(0).posZprop
                                path3DtopB1.Last.x = cabMath.posXatHeightLeft(cabParameterList(cabParameterActive).cabAreaList(0).posZprop, cabDimensions.DtR, cabDimensions.slSZ, cabDimensions.slA)
                                path3DbodunB1.Last.z = cabParameterList(cabParameterActive).cabAreaList(0).posZprop
                                path3DbodunB1.Last.x = cabMath.posXatHeightLeft(cabParameterList(cabParameterActive).cabAreaList(0).posZprop, cabDimensions.DtR + partThickness, cabDimensions.slSZ, cabDimensions.slA)
                            ElseIf cabParameterList(cabParameterActive).cabDetailBottomLeftprop = 3 Then
                                path3DtopB1.Last.z = cabParameterList(cabParameterActive).cabPosZprop
                                path3DtopB1.Last.x = cabMath.posXatHeightLeft(cabParameterList(cabParameterActive).cabPosZprop, cabDimensions.DtR, cabDimensions.slSZ, cabDimensions.slA)
                                path3DbodunB1.Last.z = cabParameterList(cabParameterActive).cabAreaList(0).posZprop
                                path3DbodunB1.Last.x = cabMath.posXatHeightLeft(cabParameterList(cabParameterActive).cabAreaList(0).posZprop, cabDimensions.DtR + partThickness, cabDimensions.slSZ, cabDimensions.slA)
                            End If
                        End If

                    ElseIf i = startindex Or i = stopindex Then

                        ' Cut points within 0.01 of the panel top are snapped exactly onto it.
                        If Math.Abs(polygonListTop.Item(i).z - (posz + panellz)) < 0.01 And polygonListTop.Item(i).z <> posz + panellz Then
                            polygonListTop.Item(i).z = posz + panellz
                        End If

                        path3DtopB1.Add(polygonListTop.Item(i))


                        path3Dtop.Add(polygonListTop.Item(i))

                        path3DbodunB1.Add(New vec3DTC(polygonListTop.Item(i).x + distMitreTopLeft, polygonListTop.Item(i).y, polygonListTop.Item(i).z - partThickness, polygonListTop.Item(i).edgePosition))
                        path3Dbodun.Add(New vec3DTC(polygonListTop.Item(i).x + distMitreTopLeft, polygonListTop.Item(i).y, polygonListTop.Item(i).z - partThickness, polygonListTop.Item(i).edgePosition))
                    Else
                        path3Dtop.Add(polygonListTop.Item(i))

                        path3Dbodun.Add(New vec3DTC(polygonListTop.Item(i).x, polygonListTop.Item(i).y, polygonListTop.Item(i).z - partThickness, polygonListTop.Item(i).edgePosition))
                    End If

                Next

                ' An empty piece means nothing was split, and nothing is drawn. Otherwise each
                ' list is closed by re-adding its first point as the same object, so later moving
                ' one end moves both.
                If path3DtopB1.Count = 0 Or path3Dtop.Count = 0 Then
                    Exit Sub
                Else
                    path3DtopB1.Add(path3DtopB1.Item(0))
                    path3Dtop.Add(path3Dtop.Item(0))

                    path3DbodunB1.Add(path3DbodunB1.Item(0))
                    path3Dbodun.Add(path3Dbodun.Item(0))

                End If


            End If
            'Slope falls to the right Left and Right

            If path3DtopB1.Count = 0 Or path3Dtop.Count = 0 Then
                ' This is also reached when no crossing was found and the lists stayed empty; in
                ' that case nothing is drawn.
                Exit Sub
            Else

                ' Applies to panels other than the top boards, nameBlendeOben and top frames, when
                ' posXatZ1Left lies right of posx. The flat piece is replaced by two closed
                ' five-point rectangles running to the right edge. The top face sits at posz +
                ' panellz and starts at posXatZ2Left; the bottom face sits at posz and starts at
                ' posXatZ1Left.
                If panelname <> nameBlendeOben And panelname <> nameBodenOben And panelname <> nameCeiling And panelname <> nameBenchtop And posXatZ1Left > posx And panelname.StartsWith(nameFrame & "O") = False Then

                    path3Dtop.Clear()
                    path3Dtop.Add(New vec3DTC(posXatZ2Left, posy, posz + panellz, "v"))
                    path3Dtop.Add(New vec3DTC(posx + panellx, posy, posz + panellz, "r"))
                    path3Dtop.Add(New vec3DTC(posx + panellx, posy + panelly, posz + panellz, "h"))
                    path3Dtop.Add(New vec3DTC(posXatZ2Left, posy + panelly, posz + panellz, "l"))
                    path3Dtop.Add(New vec3DTC(posXatZ2Left, posy, posz + panellz, "v"))


                    path3Dbodun.Clear()
                    path3Dbodun.Add(New vec3DTC(posXatZ1Left, posy, posz, "v"))
                    path3Dbodun.Add(New vec3DTC(posx + panellx, posy, posz, "r"))
                    path3Dbodun.Add(New vec3DTC(posx + panellx, posy + panelly, posz, "h"))
                    path3Dbodun.Add(New vec3DTC(posXatZ1Left, posy + panelly, posz, "l"))
                    path3Dbodun.Add(New vec3DTC(posXatZ1Left, posy, posz, "v"))

                End If

                ' An XY nameBodenOben with a five-point flat bottom face gets its edge labels
                ' fixed. At 270 degrees, flat point 3 becomes "h" and sloped point 1 becomes "v".
                ' Otherwise the flat bottom's start and closing points become "v" and point 3
                ' becomes "l".
                If panelname = cabinetlib.cabConstants.nameBodenOben And partOrientation = "XY" And path3Dbodun.Count = 5 Then
                    If cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                        path3Dbodun(3).edgePosition = "h"

                        path3DbodunB1(1).edgePosition = "v"
                        path3Dtop(3).edgePosition = "h"
                        path3DtopB1(1).edgePosition = "v"
                    Else
                        path3Dbodun(0).edgePosition = "v"
                        path3Dbodun(3).edgePosition = "l"
                        path3Dbodun(4).edgePosition = "v"
                    End If
                End If

                ' An XY nameBlendeOben has its sloped piece turned as at the start of this case.
                ' Points 0 and 1 form one face and points 3 and 2 the other, each closed with a
                ' fresh copy of its first point. Thickness becomes panelly and orientation XZ.
                ' This needs four points in each sloped list.
                If panelname = cabinetlib.cabConstants.nameBlendeOben And partOrientation = "XY" Then

                    Dim pathtopBlende2 As New List(Of vec3DTC)
                    Dim pathtopBlende1 As New List(Of vec3DTC)

                    pathtopBlende1.Add(New vec3DTC(path3DbodunB1(0).x, path3DbodunB1(0).y, path3DbodunB1(0).z, path3DbodunB1(0).edgePosition))
                    pathtopBlende1.Add(New vec3DTC(path3DbodunB1(1).x, path3DbodunB1(1).y, path3DbodunB1(1).z, path3DbodunB1(1).edgePosition))
                    pathtopBlende1.Add(New vec3DTC(path3DtopB1(1).x, path3DtopB1(1).y, path3DtopB1(1).z, path3DtopB1(1).edgePosition))
                    pathtopBlende1.Add(New vec3DTC(path3DtopB1(0).x, path3DtopB1(0).y, path3DtopB1(0).z, path3DtopB1(0).edgePosition))

                    pathtopBlende2.Add(New vec3DTC(path3DbodunB1(3).x, path3DbodunB1(3).y, path3DbodunB1(3).z, path3DbodunB1(3).edgePosition))
                    pathtopBlende2.Add(New vec3DTC(path3DbodunB1(2).x, path3DbodunB1(2).y, path3DbodunB1(2).z, path3DbodunB1(2).edgePosition))
                    pathtopBlende2.Add(New vec3DTC(path3DtopB1(2).x, path3DtopB1(2).y, path3DtopB1(2).z, path3DtopB1(2).edgePosition))
                    pathtopBlende2.Add(New vec3DTC(path3DtopB1(3).x, path3DtopB1(3).y, path3DtopB1(3).z, path3DtopB1(3).edgePosition))

                    path3DbodunB1.Clear()
                    path3DtopB1.Clear()

                    For i = 0 To pathtopBlende1.Count - 1
                        path3DbodunB1.Add(New vec3DTC(pathtopBlende1.Item(i).x, pathtopBlende1.Item(i).y, pathtopBlende1.Item(i).z, pathtopBlende1.Item(i).edgePosition))
                        path3DtopB1.Add(New vec3DTC(pathtopBlende2.Item(i).x, pathtopBlende2.Item(i).y, pathtopBlende2.Item(i).z, pathtopBlende2.Item(i).edgePosition))
                    Next

                    path3DbodunB1.Add(New vec3DTC(pathtopBlende1.Item(0).x, pathtopBlende1.Item(0).y, pathtopBlende1.Item(0).z, pathtopBlende1.Item(0).edgePosition))
                    path3DtopB1.Add(New vec3DTC(pathtopBlende2.Item(0).x, pathtopBlende2.Item(0).y, pathtopBlende2.Item(0).z, pathtopBlende2.Item(0).edgePosition))

                    pathtopBlende1.Clear()
                    pathtopBlende2.Clear()

                    partThickness = panelly
                    partOrientation = "XZ"
                End If

                ' True when the sloped piece starts at area 0's left edge (within 0.01), or at
                ' this panel's area edge when cabDetailMS is 2 and the top is divided.
                Dim towardsFrontonCornerHinge As Boolean = False
                If path3DbodunB1.Item(0).x < cabParameterList(cabParameterActive).cabAreaList(0).posXprop + 0.01 Then
                    towardsFrontonCornerHinge = True
                ElseIf path3DbodunB1.Item(0).x < cabParameterList(cabParameterActive).cabAreaList(panelAreaID).posXprop + 0.01 And cabParameterList(cabParameterActive).cabDetailMS = 2 And cabParameterList(cabParameterActive).cabDivideTop = True Then
                    towardsFrontonCornerHinge = True
                End If


                ' Applies to nameBodenOben with top-left detail 3 at that edge. The first and
                ' second-to-last sloped bottom points (the last is the closing copy) move right by
                ' partType(5)'s thickness. They also drop below the top face by that thickness
                ' times tan((90 - slA) / 2). Example: 19 × tan 22.5° = 7.87 for slA 45.
                If panelname = cabinetlib.cabConstants.nameBodenOben And cabParameterList(cabParameterActive).cabDetailTopLeftprop = 3 And towardsFrontonCornerHinge Then
                    path3DbodunB1.Item(0).x = path3DbodunB1.Item(0).x + cabParameterList(cabParameterActive).partType(5).partTypeThickness
                    path3DbodunB1.Item(0).z = path3DtopB1.Item(0).z - cabParameterList(cabParameterActive).partType(5).partTypeThickness * Math.Tan(cabMath.calcDegToRad((90.0 - cabDimensions.slA) / 2))
                    path3DbodunB1.Item(path3DbodunB1.Count - 2).x = path3DbodunB1.Item(path3DbodunB1.Count - 2).x + cabParameterList(cabParameterActive).partType(5).partTypeThickness
                    path3DbodunB1.Item(path3DbodunB1.Count - 2).z = path3DtopB1.Item(path3DbodunB1.Count - 2).z - cabParameterList(cabParameterActive).partType(5).partTypeThickness * Math.Tan(cabMath.calcDegToRad((90.0 - cabDimensions.slA) / 2))
                End If
                ' With top-right detail 3, when the flat piece reaches area 0's right edge (within
                ' 0.01), its bottom points 1 and 2 move left by partType(6)'s thickness.
                If panelname = cabinetlib.cabConstants.nameBodenOben And cabParameterList(cabParameterActive).cabDetailTopRightprop = 3 And path3Dbodun.Item(1).x > cabParameterList(cabParameterActive).cabAreaList(0).posXprop + cabParameterList(cabParameterActive).cabAreaList(0).widthprop - 0.01 Then
                    path3Dbodun.Item(1).x = path3Dbodun.Item(1).x - cabParameterList(cabParameterActive).partType(6).partTypeThickness
                    path3Dbodun.Item(2).x = path3Dbodun.Item(2).x - cabParameterList(cabParameterActive).partType(6).partTypeThickness
                End If


                ' nameBodenUnten points move left by partThickness / sin(slA). Example: 19 / sin
                ' 45 = 26.87. Detail 2 moves the first, second-to-last and last points of both
                ' flat faces; detail 3 moves them only on the bottom face.
                If panelname = cabinetlib.cabConstants.nameBodenUnten Then
                    If cabParameterList(cabParameterActive).cabDetailBottomLeftprop = 2 Then
                        path3Dtop.Item(0).x = path3Dtop.Item(0).x - partThickness / Math.Sin(cabMath.calcDegToRad(cabDimensions.slA))
                        path3Dbodun.Item(0).x = path3Dbodun.Item(0).x - partThickness / Math.Sin(cabMath.calcDegToRad(cabDimensions.slA))
                        path3Dtop.Item(path3Dtop.Count - 2).x = path3Dtop.Item(path3Dtop.Count - 2).x - partThickness / Math.Sin(cabMath.calcDegToRad(cabDimensions.slA))
                        path3Dbodun.Item(path3Dtop.Count - 2).x = path3Dbodun.Item(path3Dtop.Count - 2).x - partThickness / Math.Sin(cabMath.calcDegToRad(cabDimensions.slA))

                        path3Dtop.Last.x = path3Dtop.Last.x - partThickness / Math.Sin(cabMath.calcDegToRad(cabDimensions.slA))
                        path3Dbodun.Last.x = path3Dbodun.Last.x - partThickness / Math.Sin(cabMath.calcDegToRad(cabDimensions.slA))
                    ElseIf cabParameterList(cabParameterActive).cabDetailBottomLeftprop = 3 Then
                        path3Dbodun.Item(0).x = path3Dbodun.Item(0).x - partThickness / Math.Sin(cabMath.calcDegToRad(cabDimensions.slA))
                        path3Dbodun.Item(path3Dtop.Count - 2).x = path3Dbodun.Item(path3Dtop.Count - 2).x - partThickness / Math.Sin(cabMath.calcDegToRad(cabDimensions.slA))
                        path3Dbodun.Last.x = path3Dbodun.Last.x - partThickness / Math.Sin(cabMath.calcDegToRad(cabDimensions.slA))
                    End If
                End If

                ' Split top boards, nameBlendeOben and top frames draw both pieces.
                ' globalVars.partDividedStr is "1l" while the sloped piece is drawn and "2l" for
                ' the flat piece, then it is cleared, so it is empty outside these calls.
                If path3DbodunB1.Count > 1 And path3DtopB1.Count > 1 And (panelname = cabinetlib.cabConstants.nameBlendeOben Or panelname = cabinetlib.cabConstants.nameBodenOben Or panelname = nameCeiling Or panelname = nameBenchtop Or panelname.StartsWith(nameFrame & "O")) Then
                    globalVars.partDividedStr = "1l"

                    ' Steep-slope left trim of type 2: point 3 of the sloped piece moves to the
                    ' cabinet's x position and onto the slope there.
                    If panelname = cabinetlib.cabConstants.nameBlendeOben And cabDimensions.slA > 45 And cabParameterList(cabParameterActive).cabTrimLeftType = 2 And cabParameterList(cabParameterActive).cabTrimLeftHeight > 0 Then

                        Dim trimPosX As Double = cabParameterList(cabParameterActive).cabPosXprop
                        Dim trimPosZ As Double = cabMath.maxHeightatXLeft(trimPosX, trimPosX, path3DtopB1(0).y, cabDimensions.DtR, cabDimensions.slSZ, cabDimensions.slA)
                        path3DtopB1(3).x = trimPosX
                        path3DbodunB1(3).x = trimPosX
                        path3DtopB1(3).z = trimPosZ
                        path3DbodunB1(3).z = trimPosZ

                    End If

                    ' The sloped piece is passed with the vertical thickness in place of
                    ' partThickness.
                    drawPart3DMergeMesh(path3DbodunB1, path3DtopB1, partOrientation, partLength, partWidth, DistThicknessTopVerticalLeft, angleL, angleR, angleF, angleB, posx, posy, posz, panellx, panelly, panellz, panelID, panelname, partTyp, partSubType, panelAreaID, 0, 0, 0, 0, "")

                    globalVars.partDividedStr = "2l"
                    'nur bei cabTrimTopToCeiling, turn Style Blende,
                    'swap polygons, but keep orientation



                    If panelname = cabinetlib.cabConstants.nameBlendeOben And cabParameterList(cabParameterActive).cabTrimTopToCeiling = True And posz + panellz < roomHeight _
                    And cabMath.maxHeightatXLeft(path3Dtop(0).x, path3Dtop(1).x, 2, 0, cabDimensions.slSZ, cabDimensions.slA) > path3Dtop(1).z Then
                        ' Applies to nameBlendeOben set to reach the ceiling, whose top is below
                        ' roomHeight, when the slope (with zero offset) is higher than flat point
                        ' 1. The flat piece is then redrawn stretched upward. The first face runs
                        ' from bottom points 0 and 1 up to the ceiling: past slSX it goes to
                        ' roomHeight and across to where the slope meets roomHeight, otherwise
                        ' straight up to the slope. It then returns to top point 0. The second
                        ' face repeats this at point 2's y.
                        path3DbodunB1.Clear()
                        path3DtopB1.Clear()

                        path3DbodunB1.Add(New vec3DTC(path3Dbodun(0).x, path3Dbodun(0).y, path3Dbodun(0).z, path3Dbodun(0).edgePosition))
                        path3DbodunB1.Add(New vec3DTC(path3Dbodun(1).x, path3Dbodun(1).y, path3Dbodun(1).z, path3Dbodun(1).edgePosition))

                        If path3Dbodun(1).x > slSX Then
                            path3DbodunB1.Add(New vec3DTC(path3Dtop(1).x, path3Dtop(1).y, roomHeight, path3Dtop(1).edgePosition))
                            path3DbodunB1.Add(New vec3DTC(cabMath.posXatHeightLeft(roomHeight, 0, cabDimensions.slSZ, cabDimensions.slA), path3Dtop(1).y, roomHeight, path3Dtop(1).edgePosition))
                        Else
                            path3DbodunB1.Add(New vec3DTC(path3Dtop(1).x, path3Dtop(1).y, cabMath.maxHeightatXLeft(path3Dtop(1).x, path3Dtop(1).x, 2, 0, cabDimensions.slSZ, cabDimensions.slA), path3Dtop(1).edgePosition))
                        End If
                        path3DbodunB1.Add(New vec3DTC(path3Dtop(0).x, path3Dtop(0).y, path3Dtop(0).z, path3Dtop(0).edgePosition))
                        path3DbodunB1.Add(New vec3DTC(path3Dbodun(0).x, path3Dbodun(0).y, path3Dbodun(0).z, path3Dbodun(0).edgePosition))

                        path3DtopB1.Add(New vec3DTC(path3Dbodun(3).x, path3Dbodun(3).y, path3Dbodun(3).z, path3Dbodun(3).edgePosition))
                        path3DtopB1.Add(New vec3DTC(path3Dbodun(2).x, path3Dbodun(2).y, path3Dbodun(2).z, path3Dbodun(2).edgePosition))

                        If path3Dbodun(1).x > slSX Then
                            path3DtopB1.Add(New vec3DTC(path3Dtop(1).x, path3Dtop(2).y, roomHeight, path3Dtop(1).edgePosition))
                            path3DtopB1.Add(New vec3DTC(cabMath.posXatHeightLeft(roomHeight, 0, cabDimensions.slSZ, cabDimensions.slA), path3Dtop(2).y, roomHeight, path3Dtop(2).edgePosition))
                        Else
                            path3DtopB1.Add(New vec3DTC(path3Dtop(1).x, path3Dtop(2).y, cabMath.maxHeightatXLeft(path3Dtop(1).x, path3Dtop(1).x, 2, 0, cabDimensions.slSZ, cabDimensions.slA), path3Dtop(2).edgePosition))
                        End If

                        path3DtopB1.Add(New vec3DTC(path3Dtop(0).x, path3Dtop(2).y, path3Dtop(0).z, path3Dtop(0).edgePosition))
                        path3DtopB1.Add(New vec3DTC(path3Dbodun(0).x, path3Dbodun(2).y, path3Dbodun(0).z, path3Dbodun(0).edgePosition))

                        drawPart3DMergeMesh(path3DbodunB1, path3DtopB1, partOrientation, partLength, partWidth, DistThicknessTopVerticalLeft, angleL, angleR, angleF, angleB, posx, posy, posz, panellx, panelly, panellz, panelID, panelname, partTyp, partSubType, panelAreaID, 0, 0, 0, 0, "")
                    Else

                        ' Otherwise the flat piece is drawn as built, again with the vertical
                        ' thickness.
                        drawPart3DMergeMesh(path3Dbodun, path3Dtop, partOrientation, partLength, partWidth, DistThicknessTopVerticalLeft, angleL, angleR, angleF, angleB, posx, posy, posz, panellx, panelly, panellz, panelID, panelname, partTyp, partSubType, panelAreaID, 0, 0, 0, 0, "")
                    End If

                    globalVars.partDividedStr = ""
                ElseIf path3Dbodun.Count > 1 And path3Dtop.Count > 1 Then

                    ' Panels not listed above draw only the flat piece, using their own thickness.
                    drawPart3DMergeMesh(path3Dbodun, path3Dtop, partOrientation, partLength, partWidth, partThickness, angleL, angleR, angleF, angleB, posx, posy, posz, panellx, panelly, panellz, panelID, panelname, partTyp, partSubType, panelAreaID, 0, 0, 0, 0, "")

                End If

            End If
            ' This case always returns here and never reaches the shared draw at the end.
            Exit Sub

        ElseIf heightX1left < posz And heightX2Left > posz + panellz Then 'turnpanel

            ' Case 4: heightX1left is below posz and heightX2Left is above the top; case 3's panel
            ' test has failed. Side-standing parts and a rotated "CA" are rebuilt as upright XZ
            ' rectangles. In a cabinet turned 270 or 90 degrees, walls excepted, the rectangle is
            ' placed in the room's axes instead.
            If partOrientation = "YZ" Or partOrientation = "ZY" Or (panelname = "CA" And cabParameterList(cabParameterActive).cabAngleZprop <> 0) Then 'YZ turnblende und aufstehender Rücken
                polygonListTop.Clear()
                polygonListTop.Add(New vec3DTC(posx, posy + panelly, posz, "l"))
                polygonListTop.Add(New vec3DTC(posx + panellx, posy + panelly, posz, "v"))
                polygonListTop.Add(New vec3DTC(posx + panellx, posy + panelly, posz + panellz, "r"))
                polygonListTop.Add(New vec3DTC(posx, posy + panelly, posz + panellz, "h"))

                polygonListBottom.Clear()
                polygonListBottom.Add(New vec3DTC(posx, posy, posz, "l"))
                polygonListBottom.Add(New vec3DTC(posx + panellx, posy, posz, "v"))
                polygonListBottom.Add(New vec3DTC(posx + panellx, posy, posz + panellz, "r"))
                polygonListBottom.Add(New vec3DTC(posx, posy, posz + panellz, "h"))

                partOrientation = "XZ"

                ' 270 degrees: x spans from -posy - panelly to -posy, and y is posx - roomDepth1,
                ' with the two faces panellx apart along y.
                If cabParameterList(cabParameterActive).cabAngleZprop = 270 = True And Not panelname.Contains(nameWall) Then

                    polygonListTop.Clear()
                    polygonListTop.Add(New vec3DTC(-posy - panelly, posx - roomDepth1, posz, "l"))
                    polygonListTop.Add(New vec3DTC(-posy, posx - roomDepth1, posz, "v"))
                    polygonListTop.Add(New vec3DTC(-posy, posx - roomDepth1, posz + panellz, "r"))
                    polygonListTop.Add(New vec3DTC(-posy - panelly, posx - roomDepth1, posz + panellz, "h"))

                    polygonListBottom.Clear()
                    polygonListBottom.Add(New vec3DTC(-posy - panelly, posx + panellx - roomDepth1, posz, "l"))
                    polygonListBottom.Add(New vec3DTC(-posy, posx + panellx - roomDepth1, posz, "v"))
                    polygonListBottom.Add(New vec3DTC(-posy, posx + panellx - roomDepth1, posz + panellz, "r"))
                    polygonListBottom.Add(New vec3DTC(-posy - panelly, posx + panellx - roomDepth1, posz + panellz, "h"))

                    partOrientation = "XZ"

                ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 = True And Not panelname.Contains(nameWall) Then

                    ' 90 degrees: x is roomWidth + posy, because roomWidth - -1 * posy adds posy.
                    ' Example: roomWidth 4000 and posy -600 give 3400. y comes from posx, with the
                    ' faces panellx apart.
                    polygonListTop.Clear()
                    polygonListTop.Add(New vec3DTC(roomWidth - -1 * posy, posx, posz, "l"))
                    polygonListTop.Add(New vec3DTC(roomWidth - -1 * posy + panelly, posx, posz, "h"))
                    polygonListTop.Add(New vec3DTC(roomWidth - -1 * posy + panelly, posx, posz + panellz, "r"))
                    polygonListTop.Add(New vec3DTC(roomWidth - -1 * posy, posx, posz + panellz, "v"))

                    polygonListBottom.Clear()
                    polygonListBottom.Add(New vec3DTC(roomWidth - -1 * posy, posx + panellx, posz, "l"))
                    polygonListBottom.Add(New vec3DTC(roomWidth - -1 * posy + panelly, posx + panellx, posz, "h"))
                    polygonListBottom.Add(New vec3DTC(roomWidth - -1 * posy + panelly, posx + panellx, posz + panellz, "r"))
                    polygonListBottom.Add(New vec3DTC(roomWidth - -1 * posy, posx + panellx, posz + panellz, "v"))

                    partOrientation = "XZ"
                Else

                    ' Unrotated: the plain rectangle, with the bottom face at posy and the top
                    ' face at posy + panelly.
                    polygonListTop.Clear()
                    polygonListTop.Add(New vec3DTC(posx, posy + panelly, posz, "l"))
                    polygonListTop.Add(New vec3DTC(posx + panellx, posy + panelly, posz, "v"))
                    polygonListTop.Add(New vec3DTC(posx + panellx, posy + panelly, posz + panellz, "r"))
                    polygonListTop.Add(New vec3DTC(posx, posy + panelly, posz + panellz, "h"))

                    polygonListBottom.Clear()
                    polygonListBottom.Add(New vec3DTC(posx, posy, posz, "l"))
                    polygonListBottom.Add(New vec3DTC(posx + panellx, posy, posz, "v"))
                    polygonListBottom.Add(New vec3DTC(posx + panellx, posy, posz + panellz, "r"))
                    polygonListBottom.Add(New vec3DTC(posx, posy, posz + panellz, "h"))

                    partOrientation = "XZ"

                End If
            End If
            ' Except for a six-point nameRW, point 0 of each face moves to posXatZ1Left and point
            ' 3 to posXatZ2Left. Example: with values 200 and 350, the rectangle's left edge
            ' becomes a slanted edge from x 200 at the bottom to x 350 at the top.
            If panelname <> cabinetlib.cabConstants.nameRW Or (panelname = cabinetlib.cabConstants.nameRW And polygonListBottom.Count <> 6) Then

                polygonListBottom.Item(0).x = posXatZ1Left
                polygonListBottom.Item(3).x = posXatZ2Left

                polygonListTop.Item(0).x = posXatZ1Left
                polygonListTop.Item(3).x = posXatZ2Left
            End If

            ' The shared rwBottomLeft value is emptied whenever this case runs.
            If globalVars.rwBottomLeft <> "" Then
                globalVars.rwBottomLeft = ""
            End If

        ElseIf heightX1left > posz And Int(heightX2Left) > Int(posz + panellz) And Int(heightX1left) < Int(posz + panellz) Then 'gesamtes Bottom positiv

            ' Case 5 compares whole units, and Int rounds down. heightX1left must be above posz
            ' and below the top, and heightX2Left above the top. Example: heightX2Left 2400.7
            ' against a top of 2400.2 gives 2400 = 2400, so the test fails and case 6 handles the
            ' panel instead. DtR is saved here and restored at the end of the case.
            Dim DtR1 As Double = cabDimensions.DtR
            Dim cabXPos As Double = posXatZ2Left

            If panelname = cabinetlib.cabConstants.nameRW Then
                rwTopLeft = ""

            End If
            ' Rebuilt as in case 4, with nameBlendeOben included. In the rotated variants, cabXPos
            ' may also change.
            If partOrientation = "YZ" Or partOrientation = "ZY" Or panelname = cabinetlib.cabConstants.nameBlendeOben Or (panelname = "CA" And cabParameterList(cabParameterActive).cabAngleZprop <> 0) Then 'YZ turnblende und aufstehender Rücken
                If cabParameterList(cabParameterActive).cabAngleZprop = 270 And Not panelname.Contains(nameWall) Then
                    polygonListTop.Clear()
                    polygonListTop.Add(New vec3DTC(-posy - panelly, posx - roomDepth1, posz, "l"))
                    polygonListTop.Add(New vec3DTC(-posy, posx - roomDepth1, posz, "v"))
                    polygonListTop.Add(New vec3DTC(-posy, posx - roomDepth1, posz + panellz, "r"))
                    polygonListTop.Add(New vec3DTC(-posy - panelly, posx - roomDepth1, posz + panellz, "h"))

                    polygonListBottom.Clear()
                    polygonListBottom.Add(New vec3DTC(-posy - panelly, posx + panellx - roomDepth1, posz, "l"))
                    polygonListBottom.Add(New vec3DTC(-posy, posx + panellx - roomDepth1, posz, "v"))
                    polygonListBottom.Add(New vec3DTC(-posy, posx + panellx - roomDepth1, posz + panellz, "r"))
                    polygonListBottom.Add(New vec3DTC(-posy - panelly, posx + panellx - roomDepth1, posz + panellz, "h"))

                    partOrientation = "XZ"
                    ' With top trim type 3, nameSichtseiteLinks and nameSichtseiteRechts use a DtR
                    ' of 0. cabXPos becomes the slope x at the panel top for the current DtR.
                    If cabParameterList(cabParameterActive).cabTrimTopType = 3 Then
                        If panelname = cabinetlib.cabConstants.nameSichtseiteLinks Or panelname = cabinetlib.cabConstants.nameSichtseiteRechts Then
                            cabDimensions.DtR = 0
                        End If
                        cabXPos = cabMath.posXatHeightLeft(posz + panellz, cabDimensions.DtR, cabDimensions.slSZ, cabDimensions.slA)
                    End If

                ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 And Not panelname.Contains(nameWall) Then
                    polygonListTop.Clear()
                    polygonListTop.Add(New vec3DTC(roomWidth - -1 * posy, posx, posz, "l"))
                    polygonListTop.Add(New vec3DTC(roomWidth - -1 * posy + panelly, posx, posz, "h"))
                    polygonListTop.Add(New vec3DTC(roomWidth - -1 * posy + panelly, posx, posz + panellz, "r"))
                    polygonListTop.Add(New vec3DTC(roomWidth - -1 * posy, posx, posz + panellz, "v"))

                    polygonListBottom.Clear()
                    polygonListBottom.Add(New vec3DTC(roomWidth - -1 * posy, posx + panellx, posz, "l"))
                    polygonListBottom.Add(New vec3DTC(roomWidth - -1 * posy + panelly, posx + panellx, posz, "h"))
                    polygonListBottom.Add(New vec3DTC(roomWidth - -1 * posy + panelly, posx + panellx, posz + panellz, "r"))
                    polygonListBottom.Add(New vec3DTC(roomWidth - -1 * posy, posx + panellx, posz + panellz, "v"))

                    partOrientation = "XZ"
                    If cabParameterList(cabParameterActive).cabTrimTopType = 3 Then
                        ' At 90 degrees, DtR first loses partType(16)'s total thickness before the
                        ' same steps are applied.
                        cabDimensions.DtR = cabDimensions.DtR - cabParameterList(cabParameterActive).partType(16).partTypeThicknessGes

                        If panelname = cabinetlib.cabConstants.nameSichtseiteLinks Or panelname = cabinetlib.cabConstants.nameSichtseiteRechts Then
                            cabDimensions.DtR = 0
                        End If
                        cabXPos = cabMath.posXatHeightLeft(posz + panellz, cabDimensions.DtR, cabDimensions.slSZ, cabDimensions.slA)
                    End If

                Else

                    polygonListTop.Clear()
                    polygonListTop.Add(New vec3DTC(posx, posy + panelly, posz, "l"))
                    polygonListTop.Add(New vec3DTC(posx + panellx, posy + panelly, posz, "v"))
                    polygonListTop.Add(New vec3DTC(posx + panellx, posy + panelly, posz + panellz, "r"))
                    polygonListTop.Add(New vec3DTC(posx, posy + panelly, posz + panellz, "h"))

                    polygonListBottom.Clear()
                    polygonListBottom.Add(New vec3DTC(posx, posy, posz, "l"))
                    polygonListBottom.Add(New vec3DTC(posx + panellx, posy, posz, "v"))
                    polygonListBottom.Add(New vec3DTC(posx + panellx, posy, posz + panellz, "r"))
                    polygonListBottom.Add(New vec3DTC(posx, posy, posz + panellz, "h"))

                    partOrientation = "XZ"

                End If
            End If


            ' A five-point bottom face shifts the corner indices by one.
            Dim tmpHeightOffset As Integer = 0
            If polygonListBottom.Count = 5 Then
                tmpHeightOffset = 1
            End If

            ' At least four points (five with the offset) are needed; otherwise nothing is drawn.
            If polygonListBottom.Count >= 4 + tmpHeightOffset Then

                cabDimensions.DtR = cabDimensions.DtR

                ' A six-point nameRW whose corner lies right of slSX is left unchanged.
                If panelname = cabinetlib.cabConstants.nameRW And polygonListBottom.Count = 6 And polygonListBottom.Item(3 + tmpHeightOffset).x > cabDimensions.slSX Then

                    cabDimensions.DtR = cabDimensions.DtR

                Else

                    ' The top-left corner drops onto the slope at its own x. A point at cabXPos,
                    ' carrying the top-right corner's height, is inserted before it. So l, v, r, h
                    ' becomes l, v, r, (cabXPos, top), (h's x, slope height): a pentagon with the
                    ' corner cut off. Both faces get the same change.
                    polygonListBottom.Item(3 + tmpHeightOffset).z = cabMath.maxHeightatXLeft(polygonListBottom.Item(3 + tmpHeightOffset).x, polygonListBottom.Item(3 + tmpHeightOffset).x, polygonListBottom.Item(3 + tmpHeightOffset).y, cabDimensions.DtR, cabDimensions.slSZ, cabDimensions.slA)
                    polygonListBottom.Insert(3 + tmpHeightOffset, New vec3DTC(cabXPos, polygonListBottom.Item(2 + tmpHeightOffset).y, polygonListBottom.Item(2 + tmpHeightOffset).z, polygonListBottom.Item(2 + tmpHeightOffset).edgePosition))

                    polygonListTop.Item(3 + tmpHeightOffset).z = cabMath.maxHeightatXLeft(polygonListTop.Item(3 + tmpHeightOffset).x, polygonListTop.Item(3 + tmpHeightOffset).x, polygonListTop.Item(3 + tmpHeightOffset).y, cabDimensions.DtR, cabDimensions.slSZ, cabDimensions.slA)
                    polygonListTop.Insert(3 + tmpHeightOffset, New vec3DTC(cabXPos, polygonListTop.Item(2 + tmpHeightOffset).y, polygonListTop.Item(2 + tmpHeightOffset).z, polygonListTop.Item(2 + tmpHeightOffset).edgePosition))
                End If

                ' nameMittelSeite and the inner sides, when below area 0's top + 1 in an unrotated
                ' cabinet, are cut against the slope offset by partType(1)'s total thickness. The
                ' inserted point moves to that slope's x at the panel top, and the corner moves to
                ' its height there. The top face copies the bottom face.
                If (panelname = cabinetlib.cabConstants.nameMittelSeite Or panelname = cabinetlib.cabConstants.nameSeiteInnenLinks Or panelname = cabinetlib.cabConstants.nameSeiteInnenRechts) _
                    And (posz + panellz < cabParameterList(cabParameterActive).cabAreaList(0).posZprop + cabParameterList(cabParameterActive).cabAreaList(0).heightprop + 1 And cabParameterList(cabParameterActive).cabAngleZprop = 0) Then

                    polygonListBottom.Item(3 + tmpHeightOffset).x = cabMath.posXatHeightLeft(posz + panellz, cabDimensions.DtR + cabParameterList(cabParameterActive).partType(1).partTypeThicknessGes, cabDimensions.slSZ, cabDimensions.slA)
                    polygonListBottom.Item(4 + tmpHeightOffset).z = cabMath.maxHeightatXLeft(polygonListBottom.Item(4 + tmpHeightOffset).x, polygonListBottom.Item(4 + tmpHeightOffset).x, polygonListBottom.Item(4 + tmpHeightOffset).y, cabDimensions.DtR + cabParameterList(cabParameterActive).partType(1).partTypeThicknessGes, cabDimensions.slSZ, cabDimensions.slA)

                    polygonListTop.Item(3 + tmpHeightOffset).x = polygonListBottom.Item(3 + tmpHeightOffset).x
                    polygonListTop.Item(4 + tmpHeightOffset).z = polygonListBottom.Item(4 + tmpHeightOffset).z
                End If

                ' Drawer box fronts and backs: the corner drops by tan(slA) times partType(21)'s
                ' thickness, and the inserted point moves right by that thickness. Example: slA 30
                ' and thickness 16 give 9.24 down and 16 to the right. These use the fixed indices
                ' 3 and 4.
                If panelname = cabinetlib.cabConstants.nameDrawerboxBack Or
                   panelname = cabinetlib.cabConstants.nameDrawerboxFront Then

                    Dim adjustmentForContentBoxZ As Double = Math.Tan(cabMath.calcDegToRad(cabDimensions.slA)) * cabParameterList(cabParameterActive).partType(21).partTypeThicknessGes
                    Dim adjustmentForContentBoxX As Double = cabParameterList(cabParameterActive).partType(21).partTypeThicknessGes
                    polygonListTop.Item(4).z = polygonListTop.Item(4).z - adjustmentForContentBoxZ
                    polygonListBottom.Item(4).z = polygonListBottom.Item(4).z - adjustmentForContentBoxZ

                    polygonListTop.Item(3).x = polygonListTop.Item(3).x + adjustmentForContentBoxX
                    polygonListBottom.Item(3).x = polygonListBottom.Item(3).x + adjustmentForContentBoxX

                End If

            Else
                Exit Sub
            End If
            ' Any DtR change made in this case is undone, so later calls see the saved value.
            If cabDimensions.DtR <> DtR1 Then
                cabDimensions.DtR = DtR1
            End If


        ElseIf heightX1left > posz And Int(heightX2Left) <= posz + panellz Then 'aufstehende Rückwand posivit

            ' Case 6: heightX1left is above posz, and heightX2Left (in whole units) is at or below
            ' the top. For nameRW, both top values are emptied.
            If panelname = cabinetlib.cabConstants.nameRW Then
                rwTopLeft = ""
                rwTopRight = ""
            End If

            If partOrientation = "YZ" Or partOrientation = "ZY" Or (panelname = "CA" And cabParameterList(cabParameterActive).cabAngleZprop <> 0) Then 'YZ turn Rw or Blende
                ' "CA" is reordered so its upper corners sit at indices 1 and 2. The bottom
                ' becomes b0, b3, t3, t0 and the top b1, b2, t2, t1, with orientation YZ. The temp
                ' lists hold the original objects while the slots are overwritten.
                If panelname = "CA" Then
                    partOrientation = "YZ"
                    Dim tmpListBottom As New List(Of vec3DTC)
                    Dim tmpListtop As New List(Of vec3DTC)
                    tmpListBottom.Add(polygonListBottom(0))
                    tmpListBottom.Add(polygonListBottom(1))
                    tmpListBottom.Add(polygonListBottom(2))
                    tmpListBottom.Add(polygonListBottom(3))
                    tmpListtop.Add(polygonListTop(0))
                    tmpListtop.Add(polygonListTop(1))
                    tmpListtop.Add(polygonListTop(2))
                    tmpListtop.Add(polygonListTop(3))

                    polygonListBottom(0) = tmpListBottom(0)
                    polygonListBottom(1) = tmpListBottom(3)
                    polygonListBottom(2) = tmpListtop(3)
                    polygonListBottom(3) = tmpListtop(0)

                    polygonListTop(0) = tmpListBottom(1)
                    polygonListTop(1) = tmpListBottom(2)
                    polygonListTop(2) = tmpListtop(2)
                    polygonListTop(3) = tmpListtop(1)


                End If

                ' Both upper corners of each face go onto the slope at their own x and y.
                polygonListBottom.Item(1).z = cabMath.maxHeightatXLeft(polygonListBottom.Item(1).x, polygonListBottom.Item(1).x, polygonListBottom.Item(1).y, cabDimensions.DtR, cabDimensions.slSZ, cabDimensions.slA)
                polygonListBottom.Item(2).z = cabMath.maxHeightatXLeft(polygonListBottom.Item(2).x, polygonListBottom.Item(2).x, polygonListBottom.Item(2).y, cabDimensions.DtR, cabDimensions.slSZ, cabDimensions.slA)

                polygonListTop.Item(1).z = cabMath.maxHeightatXLeft(polygonListTop.Item(1).x, polygonListTop.Item(1).x, polygonListTop.Item(1).y, cabDimensions.DtR, cabDimensions.slSZ, cabDimensions.slA)
                polygonListTop.Item(2).z = cabMath.maxHeightatXLeft(polygonListTop.Item(2).x, polygonListTop.Item(2).x, polygonListTop.Item(2).y, cabDimensions.DtR, cabDimensions.slSZ, cabDimensions.slA)

                ' nameSeiteLinks and nameSeiteInnenLinks with top-left detail 3 lower the top
                ' face's upper corners by the vertical thickness.
                If panelname = cabinetlib.cabConstants.nameSeiteLinks And cabParameterList(cabParameterActive).cabDetailTopLeftprop = 3 Then
                    polygonListTop.Item(1).z = polygonListTop.Item(1).z - DistThicknessTopVerticalLeft
                    polygonListTop.Item(2).z = polygonListTop.Item(2).z - DistThicknessTopVerticalLeft

                End If
                If panelname = cabinetlib.cabConstants.nameSeiteInnenLinks And cabParameterList(cabParameterActive).cabDetailTopLeftprop = 3 Then
                    polygonListTop.Item(1).z = polygonListTop.Item(1).z - DistThicknessTopVerticalLeft
                    polygonListTop.Item(2).z = polygonListTop.Item(2).z - DistThicknessTopVerticalLeft

                ElseIf panelname = cabinetlib.cabConstants.nameSeiteInnenLinks And cabDimensions.DtR > cabParameterList(cabParameterActive).partType(1).partTypeThicknessGes _
                   And cabDimensions.DtR <> cabParameterList(cabParameterActive).cabTrimTopHeight + cabParameterList(cabParameterActive).partType(1).partTypeThicknessGes _
                   And cabDimensions.DtR <> cabParameterList(cabParameterActive).cabTrimTopHeight Then

                    ' Otherwise nameSeiteInnenLinks is raised by the vertical thickness on both
                    ' faces, when its DtR exceeds partType(1)'s total thickness and equals neither
                    ' the trim height nor the trim height plus that thickness.
                    polygonListTop.Item(1).z = polygonListTop.Item(1).z + DistThicknessTopVerticalLeft
                    polygonListTop.Item(2).z = polygonListTop.Item(2).z + DistThicknessTopVerticalLeft

                    polygonListBottom.Item(1).z = polygonListBottom.Item(1).z + DistThicknessTopVerticalLeft
                    polygonListBottom.Item(2).z = polygonListBottom.Item(2).z + DistThicknessTopVerticalLeft
                End If

                ' nameSeiteRechts with right detail 3 raises the top face when DtR is positive, or
                ' lowers the bottom face when DtR is 0. A negative DtR changes nothing.
                If panelname = cabinetlib.cabConstants.nameSeiteRechts And cabParameterList(cabParameterActive).cabDetailTopRightprop = 3 And cabDimensions.DtR > 0 Then
                    polygonListTop.Item(1).z = polygonListTop.Item(1).z + DistThicknessTopVerticalLeft
                    polygonListTop.Item(2).z = polygonListTop.Item(2).z + DistThicknessTopVerticalLeft
                ElseIf panelname = cabinetlib.cabConstants.nameSeiteRechts And cabParameterList(cabParameterActive).cabDetailTopRightprop = 3 And cabDimensions.DtR = 0 Then
                    polygonListBottom.Item(1).z = polygonListBottom.Item(1).z - DistThicknessTopVerticalLeft
                    polygonListBottom.Item(2).z = polygonListBottom.Item(2).z - DistThicknessTopVerticalLeft

                End If

                ' nameSeite: subtype 2 with left detail 3 raises the bottom face, and subtype 1
                ' with right detail 3 raises the top face.
                If panelname = cabinetlib.cabConstants.nameSeite And cabParameterList(cabParameterActive).cabDetailTopLeftprop = 3 And partSubType = 2 Then
                    polygonListBottom.Item(1).z = polygonListBottom.Item(1).z + DistThicknessTopVerticalLeft
                    polygonListBottom.Item(2).z = polygonListBottom.Item(2).z + DistThicknessTopVerticalLeft
                End If
                If panelname = cabinetlib.cabConstants.nameSeite And cabParameterList(cabParameterActive).cabDetailTopRightprop = 3 And partSubType = 1 Then
                    polygonListTop.Item(1).z = polygonListTop.Item(1).z + DistThicknessTopVerticalLeft
                    polygonListTop.Item(2).z = polygonListTop.Item(2).z + DistThicknessTopVerticalLeft
                End If

                ' Drawer box left sides sit cabDrawerSafetyDistTop below the bottom face's slope
                ' heights, and both faces then share those heights.
                If panelname = cabinetlib.cabConstants.nameDrawerboxSideLeft Then
                    polygonListTop.Item(1).z = polygonListBottom.Item(1).z - cabParameterList(cabParameterActive).cabDrawerSafetyDistTop
                    polygonListTop.Item(2).z = polygonListBottom.Item(2).z - cabParameterList(cabParameterActive).cabDrawerSafetyDistTop

                    polygonListBottom.Item(1).z = polygonListTop.Item(1).z
                    polygonListBottom.Item(2).z = polygonListTop.Item(2).z
                End If


            ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 270 And (partOrientation = "XZ" Or partOrientation = "ZX") And panelname <> cabinetlib.cabConstants.nameWall Then

                ' In a cabinet turned 270 degrees, XZ parts other than walls take the given
                ' heights instead of slope values. Names containing "_f" with flush trim put
                ' points 2 and 3 of both faces at heightX2Left. Others put the bottom face at
                ' heightX2Left and the top face at heightX1left.
                If panelname.Contains("_f") And cabParameterList(cabParameterActive).cabTrimFlushToFront = True Then ' Änderung 23.04.2019
                    polygonListBottom(3).z = heightX2Left
                    polygonListBottom(2).z = heightX2Left

                    polygonListTop(3).z = heightX2Left
                    polygonListTop(2).z = heightX2Left
                Else
                    polygonListBottom.Item(3).z = heightX2Left
                    polygonListBottom.Item(2).z = heightX2Left
                    polygonListTop.Item(3).z = heightX1left
                    polygonListTop.Item(2).z = heightX1left
                End If

            ElseIf panelname = cabinetlib.cabConstants.nameBlendeLinks And cabDimensions.slA > 45 And cabParameterList(cabParameterActive).cabTrimTopType = 2 And cabParameterList(cabParameterActive).cabTrimTopHeight > 0 Then

                ' Applies to nameBlendeLinks on a slope steeper than 45 degrees with top trim type
                ' 2. One upper corner goes onto the slope at bottom point 0's x with no offset;
                ' the other goes onto the slope offset by the left trim height. When the trim is
                ' flush to the front, the second corner uses bottom point 1's x, and the offset
                ' becomes point 1's x minus point 0's x.
                Dim trimPosX As Double = polygonListBottom(0).x
                Dim trimPosX2 As Double = polygonListBottom(0).x + cabParameterList(cabParameterActive).cabTrimLeftHeight
                Dim trimHeightOffset As Double = cabParameterList(cabParameterActive).cabTrimLeftHeight
                If cabParameterList(cabParameterActive).cabTrimFlushToFront Then
                    trimPosX2 = polygonListBottom(1).x
                    trimHeightOffset = trimPosX2 - trimPosX
                End If

                Dim trimBottomPosZ As Double = cabMath.maxHeightatXLeft(trimPosX, trimPosX, polygonListBottom(1).y, 0, cabDimensions.slSZ, cabDimensions.slA)
                Dim trimTopPosZ As Double = cabMath.maxHeightatXLeft(trimPosX2, trimPosX2, polygonListBottom(1).y, trimHeightOffset, cabDimensions.slSZ, cabDimensions.slA)
                polygonListBottom(3).z = trimBottomPosZ
                polygonListBottom(2).z = trimTopPosZ
                polygonListTop(3).z = trimBottomPosZ
                polygonListTop(2).z = trimTopPosZ

            Else

                ' Default: corners 2 and 3 of both faces go onto the slope. With fewer than four
                ' points nothing is drawn.
                If polygonListBottom.Count > 3 Then

                    polygonListBottom.Item(3).z = cabMath.maxHeightatXLeft(polygonListBottom.Item(3).x, polygonListBottom.Item(3).x, polygonListBottom.Item(3).y, cabDimensions.DtR, cabDimensions.slSZ, cabDimensions.slA)
                    polygonListTop.Item(3).z = cabMath.maxHeightatXLeft(polygonListTop.Item(3).x, polygonListTop.Item(3).x, polygonListTop.Item(3).y, cabDimensions.DtR, cabDimensions.slSZ, cabDimensions.slA)

                    polygonListBottom.Item(2).z = cabMath.maxHeightatXLeft(polygonListBottom.Item(2).x, polygonListBottom.Item(2).x, polygonListBottom.Item(2).y, cabDimensions.DtR, cabDimensions.slSZ, cabDimensions.slA)
                    polygonListTop.Item(2).z = cabMath.maxHeightatXLeft(polygonListTop.Item(2).x, polygonListTop.Item(2).x, polygonListTop.Item(2).y, cabDimensions.DtR, cabDimensions.slSZ, cabDimensions.slA)

                Else
                    Exit Sub
                End If

            End If

        End If

        ' Reached by every case except case 3, and also when no case matched, in which case the
        ' lists are drawn unchanged. Both faces are closed by re-adding the first point object,
        ' then one mesh is drawn with the possibly changed orientation and thickness.
        polygonListTop.Add(polygonListTop.Item(0))
        polygonListBottom.Add(polygonListBottom.Item(0))
        drawPart3DMergeMesh(polygonListBottom, polygonListTop, partOrientation, partLength, partWidth, partThickness, angleL, angleR, angleF, angleB, posx, posy, posz, panellx, panelly, panellz, panelID, panelname, partTyp, partSubType, panelAreaID, 0, 0, 0, 0, "")

    End Sub

End Module
