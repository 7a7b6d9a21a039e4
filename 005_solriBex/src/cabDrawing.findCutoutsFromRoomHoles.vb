' Rebuilds the rectangular cutouts that the entries in cabDimensions.chimneys make in the panel
' most recently added to the active cabinet. The panel must already be the last entry of
' cabPartList, because every cutout is read from and written to cabPartList.Last through
' globalVars. The routine first normalises the orientation string, then drops earlier "RechteckMS"
' cutouts so repeated calls do not stack copies. Each chimney's box is then shifted into
' panel-local offsets and, if needed, mirrored. When the box passes through the panel and lies
' inside its face, a four-vertex rectangle is appended.
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports devDept.Eyeshot.Translators
Imports devDept.Graphics
Imports devDept.Eyeshot.Labels
Imports devDept.Eyeshot.Control
Imports System.Runtime.InteropServices
Imports devDept.Data
Imports devDept.Eyeshot.Fonts
Imports System.Net.Http.Headers
Imports System.Linq
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports DevComponents.DotNetBar
Imports devDept.Eyeshot.Entities.Compositing

Partial Module cabDrawing


    Public Sub findCutoutsFromRoomHoles(ByVal partOrientation As String, ByRef posX As Double, ByRef posY As Double, ByRef posZ As Double, ByRef panelLX As Double, ByRef panelLY As Double, ByRef panelLZ As Double, ByVal panelName As String, ByVal panelAreaID As Integer, ByVal calcOrientation As String)
        Dim CabTHK As Double = globalVars.cabParameterList(globalVars.cabParameterActive).partType(40).partTypeThickness

        ' Returning here leaves the last part's cutout list untouched, so any "RechteckMS" cutouts
        ' from an earlier run remain on it.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPosAngle > 0 Then
            Exit Sub
        End If

        Dim wallLeft As Double
        Dim wallRight As Double
        Dim wallFront As Double
        Dim wallBehind As Double
        Dim wallTop As Double
        Dim wallBottom As Double

        Dim x1 As Double
        Dim x2 As Double
        Dim y1 As Double
        Dim y2 As Double
        Dim z1 As Double
        Dim z2 As Double

        Dim cabOrientation As String = partOrientation

        ' For cabWall 1 or 2 the two vertical orientations trade places, so a panel passed as XZ
        ' or ZX is tested with the YZ rule below and YZ or ZY with the XZ rule. XY and YX are left
        ' unchanged in this case.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabWall = 1 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabWall = 2 Then
            If cabOrientation = "XZ" Or cabOrientation = "ZX" Then
                cabOrientation = "YZ"
            ElseIf cabOrientation = "YZ" Or cabOrientation = "ZY" Then
                cabOrientation = "XZ"

            End If
        Else

            ' Otherwise reversed spellings are folded into XZ, YZ and XY, so the branches below
            ' only need to compare against those three forms.
            If cabOrientation = "ZX" Then
                cabOrientation = "XZ"
            ElseIf cabOrientation = "ZY" Then
                cabOrientation = "YZ"
            ElseIf cabOrientation = "YX" Then
                cabOrientation = "XY"

            End If
        End If

        ' Null strings must be removed first because the next line calls StartsWith, which would
        ' throw on Nothing. This also discards any cutout on the part that has no string.
        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partCutouts.RemoveAll(Function(a As cabParts.Cutout) a.cutoutString Is Nothing)
        ' Removes only the rectangles this routine generated, identified by the prefix it writes
        ' below; cutouts with other strings survive and the new ones are not duplicated.
        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partCutouts.RemoveAll(Function(a As cabParts.Cutout) a.cutoutString.StartsWith("RechteckMS"))

        '************************ Room Holes Ausschnitte **************************

        '******************************************************************************************

        For i = 0 To cabDimensions.chimneys.Count - 1
            ' The chimney's X extent runs from chimneyPosX forward by chimneyLX, in room
            ' coordinates.
            wallFront = cabDimensions.chimneys(i).chimneyPosX
            wallBehind = cabDimensions.chimneys(i).chimneyPosX + cabDimensions.chimneys(i).chimneyLX

            ' On wall 3 the Y extent runs backwards from chimneyPosY so that wallLeft stays below
            ' wallRight. For example, PosY 1000 and LY 200 give 800 to 1000 here, but 1000 to 1200
            ' on other walls.
            If cabDimensions.chimneys(i).chimneyWallID = 3 Then
                wallLeft = cabDimensions.chimneys(i).chimneyPosY - cabDimensions.chimneys(i).chimneyLY
                wallRight = cabDimensions.chimneys(i).chimneyPosY
            Else
                wallLeft = cabDimensions.chimneys(i).chimneyPosY
                wallRight = cabDimensions.chimneys(i).chimneyPosY + cabDimensions.chimneys(i).chimneyLY
            End If

            wallBottom = cabDimensions.chimneys(i).chimneyPosZ
            wallTop = cabDimensions.chimneys(i).chimneyPosZ + cabDimensions.chimneys(i).chimneyLZ

            ' Subtracting the panel origin gives offsets from the panel corner. For example,
            ' wallFront 1200 with posX 1000 gives x1 = 200.
            x1 = wallFront - posX
            y1 = wallLeft - posY
            z1 = wallBottom - posZ
            x2 = wallBehind - posX
            y2 = wallRight - posY
            z2 = wallTop - posZ

            ' With cabAngleZprop 270 and wall 2, the X offsets are mirrored across the panel
            ' length. For example, panelLX 600 with x1 200 and x2 350 gives 400 and 250, so x1
            ' then exceeds x2.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 And cabDimensions.chimneys(i).chimneyWallID = 2 Then
                x1 = panelLX - x1
                x2 = panelLX - x2
            End If

            ' The same mirroring is applied to Y when cabAngleZprop is 90 and the chimney sits on
            ' wall 3, measuring from panelLY.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 And cabDimensions.chimneys(i).chimneyWallID = 3 Then
                y1 = panelLY - y1
                y2 = panelLY - y2
            End If


            ' A chimney flagged chimneyNoCutout is skipped, while the loop still continues with
            ' the remaining chimneys.
            If cabDimensions.chimneys(i).chimneyNoCutout = False Then


                If calcOrientation = "XYZ" And cabOrientation = "XY" And panelName <> cabConstants.nameWall Then
                    If panelName = cabConstants.nameBodenOben Or panelName = cabConstants.nameBodenUnten Then
                    End If
                    If wallFront > posX And wallBehind < posX + panelLX And wallLeft > posY And wallRight < posY + panelLY _
                       And wallBottom < posZ And wallTop > posZ + panelLZ Then
                    End If
                ElseIf calcOrientation = "XYZ" And cabOrientation = "YZ" And panelName <> cabConstants.nameWall Then
                    If panelName = cabConstants.nameSeiteLinks Or panelName = cabConstants.nameSeiteRechts Then
                    End If
                    ' The chimney must cover the panel's whole X depth to pass through it, and
                    ' flush edges count because of <= and >=. In Y and Z it must lie strictly
                    ' inside the panel, so a chimney touching a panel edge produces no cutout.
                    If wallFront <= posX And wallBehind >= posX + panelLX And wallLeft > posY And wallRight < posY + panelLY _
                       And wallBottom > posZ And wallTop < posZ + panelLZ Then

                        If wallRight - wallLeft = wallTop - wallBottom And 1 = 0 Then 'Kreisausschnitt
                            'round cutouts
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partCutouts.Add(New cabParts.Cutout)
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partCutouts.Last.cutoutType = 101
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partCutouts.Last.cutoutVertices.Add(New vec3DTC(z1 + (z2 - z1) / 2, y1 + (y2 - y1) / 2, 0))
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partCutouts.Last.cutoutCornerRadius = (wallRight - wallLeft) / 2
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partCutouts.Last.cutoutDepth = 1
                        Else
                            'rect cutouts
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partCutouts.Add(New cabParts.Cutout)
                            ' Vertices lie in the panel's (Z, Y) plane and go around the
                            ' perimeter: (z1,y1), (z2,y1), (z2,y2), (z1,y2).
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partCutouts.Last.cutoutType = 2

                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partCutouts.Last.cutoutVertices.Add(New vec3DTC(z1, y1, 0))
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partCutouts.Last.cutoutVertices.Add(New vec3DTC(z2, y1, 0))
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partCutouts.Last.cutoutVertices.Add(New vec3DTC(z2, y2, 0))
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partCutouts.Last.cutoutVertices.Add(New vec3DTC(z1, y2, 0))

                            ' The string holds the prefix, the origin and the two extents. For
                            ' example, z1 100, y1 50, z2 300 and y2 250 give "RechteckMS - 100 /
                            ' 50 / 200 / 200". The prefix is what the cleanup near the top
                            ' matches, so changing it leaves old cutouts behind.
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partCutouts.Last.cutoutString = "RechteckMS" & " - " & z1.ToString & " / " & y1.ToString() _
                       & " / " & (z2 - z1).ToString & " / " & (y2 - y1).ToString

                            ' A radius of 0 gives square corners.
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partCutouts.Last.cutoutCornerRadius = 0
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partCutouts.Last.cutoutDepth = 1
                        End If

                    End If

                ElseIf calcOrientation = "XYZ" And cabOrientation = "XZ" And panelName <> cabConstants.nameWall And panelName <> cabConstants.nameCoverUp Then
                    ' The XZ rule also excludes cover-up panels. Here the chimney must cover the
                    ' whole Y depth and sit strictly inside the panel's X and Z extents.
                    If wallFront > posX And wallBehind < posX + panelLX And wallLeft <= posY And wallRight >= posY + panelLY _
                    And wallBottom > posZ And wallTop < posZ + panelLZ Then
                        If wallBehind - wallFront = wallTop - wallBottom And 1 = 0 Then 'Kreisausschnitt
                            'round cutouts
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partCutouts.Add(New cabParts.Cutout)
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partCutouts.Last.cutoutType = 101
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partCutouts.Last.cutoutVertices.Add(New vec3DTC(z1 + (z2 - z1) / 2, x1 + (x2 - x1) / 2, 0))
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partCutouts.Last.cutoutCornerRadius = (wallBehind - wallFront) / 2
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partCutouts.Last.cutoutDepth = 1
                        Else
                            'rect cutouts
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partCutouts.Add(New cabParts.Cutout)
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partCutouts.Last.cutoutType = 2

                            ' Vertices lie in the panel's (Z, X) plane, with X taking the place
                            ' that Y has in the YZ branch; the order around the perimeter is the
                            ' same.
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partCutouts.Last.cutoutVertices.Add(New vec3DTC(z1, x1, 0))
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partCutouts.Last.cutoutVertices.Add(New vec3DTC(z2, x1, 0))
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partCutouts.Last.cutoutVertices.Add(New vec3DTC(z2, x2, 0))
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partCutouts.Last.cutoutVertices.Add(New vec3DTC(z1, x2, 0))

                            ' The format matches the YZ branch, with X offsets as the second
                            ' coordinate, so the same prefix cleanup covers both branches.
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partCutouts.Last.cutoutString = "RechteckMS" & " - " & z1.ToString & " / " & x1.ToString() _
                        & " / " & (z2 - z1).ToString & " / " & (x2 - x1).ToString

                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partCutouts.Last.cutoutCornerRadius = 0
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partCutouts.Last.cutoutDepth = 1
                        End If

                    End If
                End If

            End If
        Next


    End Sub


End Module
