' Takes one panel outline, given as a bottom and a top vertex loop, and hands it to a mesh builder
' after classifying and possibly splitting it. The panel name is first matched against a fixed
' chain of names and prefixes to get a numeric part type, and that type selects the texture from
' cabParameterList(cabParameterActive). When the version check passes, panels longer than the raw
' board of their type, less saumMass at each end, are cut into equal segments. The outline
' vertices are pulled in to the first segment, and each further segment is drawn through drawPart.
' The final outline then goes to cabPartListAddMesh when drawLast is set, or otherwise to
' TelteDex2017.drawPanel3DMergeMesh. Shared module state steers each step: cabDimensions slopes,
' startBox, startPelraTo and drawLast.
Imports solriBex.globalVars
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports devDept.Graphics
Imports System.Math
Imports solriBex.cabDimensions
Imports Devcomponents.DotNetBar.Controls
Imports System.Drawing.Text
Imports devDept.Serialization
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports Newtonsoft.Json
Imports RestSharp
Imports devDept.Eyeshot.Translators
Imports System.Net.Http
Imports DevComponents.DotNetBar
Imports Newtonsoft.Json.Linq
Imports sqlStat.sqlStatistics

Partial Module cabDrawing

    ''' <summary>
    ''' Builds one panel mesh from two closed vertex loops. The partTyp argument is always replaced
    ''' by the name lookup below, and panelTexture is always replaced by the texture of that type.
    ''' Both vertex lists may be modified in place before drawing, so callers should not reuse them
    ''' afterwards expecting the original coordinates.
    ''' </summary>
    Public Sub drawPart3DMergeMesh(ByVal vertexCurveListBottom As List(Of vec3DTC),
                             ByVal vertexCurveListTop As List(Of vec3DTC),
                        ByVal partOrientation As String,
                       ByVal partLength As Double, ByVal partWidth As Double, ByVal partThickness As Double,
                       ByVal angleL As Double, ByVal angleR As Double, ByVal angleF As Double, ByVal angleB As Double,
                       ByVal posX As Double, ByVal posY As Double, ByVal posZ As Double,
                        ByVal panelLX As Double, ByVal panelLY As Double, ByVal panelLZ As Double,
                         ByVal panelID As Integer, ByVal panelName As String, ByVal partTyp As Integer, ByVal partSubType As Integer, ByVal panelAreaID As Integer,
                         Optional ByVal rotAngle As Double = 0, Optional ByVal rotAxisX As Double = 0, Optional ByVal rotAxisY As Double = 0, Optional ByVal rotAxisZ As Double = 0, Optional ByVal panelTexture As String = "")


        ' First match wins, so order matters. Exact-name tests sit ahead of the StartsWith and
        ' Contains tests, and a prefix test moved earlier would capture names meant for later
        ' branches. Every branch, including the final Else, assigns partTyp.
        If panelName = nameBodenOben Then
            partTyp = 1
        ElseIf panelName = nameBodenUnten Then
            partTyp = 2
        ElseIf panelName = nameZwischenBoden Then
            partTyp = 3
        ElseIf panelName = nameBlendeOben Then
            partTyp = 10
            ' These lists only exist for this branch. They are used to regroup the corners of the
            ' two input loops when the condition below holds.
            Dim oliVertexCurveListTop As New List(Of vec3DTC)
            Dim oliVertexCurveListBottom As New List(Of vec3DTC)
            ' This applies only to a five-point loop whose second and third points differ in y, on
            ' a cabinet with cabWall 0, drawn in XZ. Five points means four corners plus the
            ' closing repeat of the first.
            If vertexCurveListBottom.Count = 5 And vertexCurveListBottom(1).y <> vertexCurveListBottom(2).y And
                                cabParameterList(cabParameterActive).cabWall = 0 And partOrientation = "XZ" Then

                ' Corners 3 and 2 of the old bottom and corners 2 and 3 of the old top form one
                ' face. Each of the first four points is labelled "v", "r", "h" or "l", and the
                ' loop is closed by repeating its first point.
                oliVertexCurveListBottom.Add(vertexCurveListBottom(3))
                oliVertexCurveListBottom(oliVertexCurveListBottom.Count - 1).edgePosition = "v"
                oliVertexCurveListBottom.Add(vertexCurveListBottom(2))
                oliVertexCurveListBottom(oliVertexCurveListBottom.Count - 1).edgePosition = "r"
                oliVertexCurveListBottom.Add(vertexCurveListTop(2))
                oliVertexCurveListBottom(oliVertexCurveListBottom.Count - 1).edgePosition = "h"
                oliVertexCurveListBottom.Add(vertexCurveListTop(3))
                oliVertexCurveListBottom(oliVertexCurveListBottom.Count - 1).edgePosition = "l"
                oliVertexCurveListBottom.Add(vertexCurveListBottom(3))

                ' The other face is built the same way from corners 0 and 1 of both old loops. Its
                ' closing point is again the repeated first corner.
                oliVertexCurveListTop.Add(vertexCurveListBottom(0))
                oliVertexCurveListTop(oliVertexCurveListTop.Count - 1).edgePosition = "v"
                oliVertexCurveListTop.Add(vertexCurveListBottom(1))
                oliVertexCurveListTop(oliVertexCurveListTop.Count - 1).edgePosition = "r"
                oliVertexCurveListTop.Add(vertexCurveListTop(1))
                oliVertexCurveListTop(oliVertexCurveListTop.Count - 1).edgePosition = "h"
                oliVertexCurveListTop.Add(vertexCurveListTop(0))
                oliVertexCurveListTop(oliVertexCurveListTop.Count - 1).edgePosition = "l"
                oliVertexCurveListTop.Add(vertexCurveListBottom(0))

                ' The rebuilt faces are swapped in. The face made from corners 0 and 1 becomes the
                ' bottom loop, and the face made from corners 2 and 3 becomes the top loop.
                vertexCurveListBottom = oliVertexCurveListTop
                vertexCurveListTop = oliVertexCurveListBottom

            End If
        ElseIf panelName = nameSeite Then
            partTyp = 7
        ElseIf panelName = nameSeiteLinks Then
            partTyp = 5
        ElseIf panelName = nameSeiteRechts Then
            partTyp = 6
        ElseIf panelName = nameFachBoden Then
            partTyp = 4
        ElseIf panelName = nameFachBoden & "WK" Then
            partTyp = 4
        ElseIf panelName = nameMittelSeite Then
            partTyp = 8
        ElseIf panelName = nameSideThick Then
            partTyp = 15
        ElseIf panelName = nameBenchtop Then
            partTyp = 16
        ElseIf panelName = nameRW Then
            partTyp = 9
        ElseIf panelName.StartsWith(nameFilling) Then
            partTyp = 17
        ElseIf panelName = nameClothRail Then
            partTyp = 18
        ElseIf panelName = nameClothLift Then
            partTyp = 19
        ElseIf panelName = nameSockelplatte Then     'kickboard base
            partTyp = 48
        ElseIf panelName = nameSockelfuss Then     'kickboard foot
            partTyp = 0
        ElseIf panelName = nameSockel Then     'kickboard base
            partTyp = 11
        ElseIf panelName.StartsWith(nameSockel) Then     'kickboard
            partTyp = 11
        ElseIf panelName.StartsWith("blind") Then     'floor lid
            partTyp = 44
            ' As a side effect, this changes the group of entry 44 in the active cabinet's shared
            ' partType list. Every later use of type 44 sees group 3, not only this panel.
            cabParameterList(cabParameterActive).partType(44).partTypeGroupID = 3
        ElseIf panelName.StartsWith("frontDOL") Then
            partTyp = 12
        ElseIf panelName.StartsWith("frontWL1") Then
            partTyp = 12
        ElseIf panelName.StartsWith("frontWL2") Then
            partTyp = 12
        ElseIf panelName.StartsWith("frontRL1") Then
            partTyp = 12
        ElseIf panelName.StartsWith("frontRL2") Then
            partTyp = 12
        ElseIf panelName.StartsWith("frontDOR") Then
            partTyp = 13
        ElseIf panelName.StartsWith("frontWR1") Then
            partTyp = 13
        ElseIf panelName.StartsWith("frontWR2") Then
            partTyp = 13
        ElseIf panelName.StartsWith("frontRR1") Then
            partTyp = 13
        ElseIf panelName.StartsWith("frontRR2") Then
            partTyp = 13
        ElseIf panelName.StartsWith("frontDR") Then
            partTyp = 14
        ElseIf panelName.StartsWith("frontLID") Then
            partTyp = 53
            cabParameterList(cabParameterActive).partType(53).partTypeGroupID = 3
        ElseIf panelName.Contains("_RollladenGriff") Then
            partTyp = 63
        ElseIf panelName.Contains("_Rollladen") Then
            partTyp = 63
        ElseIf panelName.StartsWith("frontSLD") Then     ' slidedoorpanel
            partTyp = 41

        ElseIf panelName = nameDrawerBack Then
            partTyp = 38
        ElseIf panelName = nameDrawerDist Then
            partTyp = 61
        ElseIf panelName = nameSystemDrawerboxBottom Then
            partTyp = 39
        ElseIf panelName = nameDrawerboxSideLeft Then
            partTyp = 21
        ElseIf panelName = nameDrawerboxSideRight Then
            partTyp = 22
        ElseIf panelName = nameDrawerboxFront Then
            partTyp = 20
        ElseIf panelName = nameDrawerboxBack Then
            partTyp = 23
        ElseIf panelName = nameDrawerboxBottom Then
            partTyp = 26
        ElseIf panelName = nameDrawerBottom Then
            partTyp = 26
        ElseIf panelName = nameRWThick Then
            partTyp = 27
        ElseIf panelName = nameRail Or panelName = nameRail & "__VV" Or panelName = nameRail & "__HH" Or panelName = nameRail & "__BB" Then
            partTyp = 28
        ElseIf panelName = nameSeiteInnenLinks Or (startBox And panelName.StartsWith(nameSeiteInnenLinks)) Then
            partTyp = 29
        ElseIf panelName = nameSeiteInnenRechts Then
            partTyp = 30
        ElseIf panelName = nameProfile Or panelName.StartsWith("profileE\") Then
            partTyp = 31
        ElseIf panelName = nameHandle Then
            partTyp = 32
        ElseIf panelName = nameDrawerBox Then
            partTyp = 33
        ElseIf panelName = nameInteriorDrawerBox Then
            partTyp = 34
        ElseIf panelName = nameSystemDrawerboxSideLeft Then
            partTyp = 36
        ElseIf panelName = nameSystemDrawerboxSideRight Then
            partTyp = 37
        ElseIf panelName = nameSystemDrawerboxFront Then
            partTyp = 35
        ElseIf panelName = nameSystemDrawerboxBack Then
            partTyp = 38
        ElseIf panelName = nameSystemDrawerboxBottom Then
            partTyp = 39
        ElseIf panelName = nameCoverUp Then
            partTyp = 40
        ElseIf panelName = nameSlidingDoor Then
            partTyp = 41
        ElseIf panelName = nameSlidingDoorFrame Then
            partTyp = 42
        ElseIf panelName = nameSlidingDoorFilling Then
            partTyp = 43
        ElseIf panelName = nameFrontBlende Or (startBox And panelName.StartsWith(nameFrontBlende)) Then
            partTyp = 44
        ElseIf panelName = nameBlendeLinks Then
            partTyp = 45
        ElseIf panelName = nameBlendeRechts Then
            partTyp = 46
        ElseIf panelName = nameBlendeUnten Then
            partTyp = 47
        ElseIf panelName = nameSichtseiteLinks Then   ' Verbauung Küche
            partTyp = 49
        ElseIf panelName = nameSichtseiteRechts Then ' Verbauung Küche
            partTyp = 50
        ElseIf panelName = nameSichtRückwand Then    ' Verbauung Küche
            partTyp = 51
        ElseIf panelName = nameAbstandhalter Then    ' Verbauung Küche
            partTyp = 52
        ElseIf panelName = nameKlappe Then            ' Klappe Bau 
            partTyp = 53
        ElseIf panelName = nameOfen Then              ' Ofen Bau 
            partTyp = 54
        ElseIf panelName = nameMikrowelle Then              ' MIkrowelle  
            partTyp = 55
        ElseIf panelName = nameSpuehlmaschine Then   ' SPuehlmaschine
            partTyp = 56
            ' Part type 56 is moved into group 3 only when startPelraTo is set.
            If startPelraTo Then
                cabParameterList(cabParameterActive).partType(56).partTypeGroupID = 3
            End If
        ElseIf panelName = nameKuehlschrank Then   ' Kühlschrank
            partTyp = 57
        ElseIf panelName = nameSpuele Then            ' Spüle
            partTyp = 58
        ElseIf panelName = nameHerd Then              ' Herd
            partTyp = 59
        ElseIf panelName.StartsWith(nameFrame) Then              ' Frame
            partTyp = 60
        ElseIf panelName.StartsWith(nameFaceFrame) Then              ' Face frame
            partTyp = 62
        ElseIf panelName.StartsWith(nameRollladen) Then              ' Rollladen
            partTyp = 63
        ElseIf panelName.ToUpper.StartsWith("FRONTMIRROR") Then ' Frontmirror
            partTyp = 64
        ElseIf panelName.ToUpper.StartsWith("FRONTDOS") Then     ' Sink Doors Frontpanel
            partTyp = 11
        ElseIf panelName.ToUpper.StartsWith("COUNTER_") Then     ' counter panel
            partTyp = 44
            ' Same side effect as the "blind" branch: entry 44's group is set to 3 for the whole
            ' active cabinet.
            cabParameterList(cabParameterActive).partType(44).partTypeGroupID = 3
        ElseIf panelName = nameDrawerFront Then
            partTyp = 14
        ElseIf panelName = nameDoorRight Then
            partTyp = 13
        ElseIf panelName = nameDoorLeft Then
            partTyp = 12
        Else
            ' Unmatched names fall back to type 0. That type's texture and panelRawLength are then
            ' used below.
            partTyp = 0
        End If

        ' A type outside the active cabinet's partType list takes the texture of entry 0 and skips
        ' all splitting. Only in-range types reach the board-length checks.
        If partTyp < 0 Or partTyp > cabParameterList(cabParameterActive).partType.Count - 1 Then
            panelTexture = globalVars.cabParameterList(cabParameterActive).partType(0).partTypeTexture
        Else
            panelTexture = globalVars.cabParameterList(cabParameterActive).partType(partTyp).partTypeTexture

            ' Splitting runs only when cabMath.checkVersionOK(202349) is true and the loop has
            ' exactly five points. The later vertex-index accesses rely on those five points.
            If cabMath.checkVersionOK(202349) And vertexCurveListBottom.Count = 5 Then

                ' saumMass is taken off both ends of the raw board length, so the usable length of
                ' one board is panelRawLength - 2 * saumMass.
                Dim saumMass = Val(INI.Lesen("Zuschnitt", "Saummass", Application.StartupPath + "\EvsaVel.ini"))

                ' If the Zuschnitt/Saummass key reads as empty in EvsaVel.ini, 20 is used instead.
                If INI.Lesen("Zuschnitt", "Saummass", Application.StartupPath + "\EvsaVel.ini") = "" Then
                    saumMass = 20
                End If

                ' paneltest stays True unless the sloped-cabinet test below clears it. When it is
                ' False, the nameBlendeOben split in XZ and the whole XY split are skipped.
                Dim paneltest = True

                ' VB evaluates And before Or. This matches nameBlendeOben in XZ, or nameBenchtop,
                ' nameSockelplatte, or nameBlendeOben in XY, and only on a sloped cabinet with
                ' cabAngleZprop 0.
                If (panelName = nameBlendeOben And partOrientation = "XZ" Or
                    (panelName = nameBenchtop Or panelName = nameSockelplatte Or panelName = nameBlendeOben And partOrientation = "XY")) AndAlso
                    (cabParameterList(cabParameterActive).isSlopedCab And
                    cabParameterList(cabParameterActive).cabAngleZprop = 0) Then   ' test slope

                    ' possibility to cut front and back parts back proportionally to the slope of the cabinet

                    If Not (posX >= cabDimensions.roomWidth - cabDimensions.srSX And cabDimensions.srA > 1) AndAlso
                        Not (posX + panelLX <= cabDimensions.slSX And cabDimensions.slA > 1) Then
                        ' paneltest is cleared when the panel neither starts inside the right
                        ' slope zone (posX >= roomWidth - srSX with srA > 1) nor ends left of slSX
                        ' with slA > 1.
                        paneltest = False
                    End If

                End If

                ' In XZ, the X length is checked first. The Z length is only split when X fits on
                ' one board, so a panel is never cut in both directions.
                If partOrientation = "XZ" And
                            (panelName = nameSockel Or panelName = nameSockel & "v" Or
                             (paneltest And panelName = nameBlendeOben) Or panelName = nameBlendeUnten Or panelName = nameBlendeLinks Or panelName = nameBlendeRechts) Then

                    ' The split needs panelLX longer than the usable board length and
                    ' panelRawLength over 100. Raw lengths of 100 or less disable splitting for
                    ' the type.
                    If panelLX > cabParameterList(cabParameterActive).partType(partTyp).partTypePanel.panelRawLength - saumMass - saumMass And
                                    cabParameterList(cabParameterActive).partType(partTyp).partTypePanel.panelRawLength > 100 Then

                        ' n is the number of extra segments, and n + 1 equal pieces replace the
                        ' panel. Example: raw 2800, saumMass 20, so usable 2760. panelLX 6000
                        ' gives n = Int(6000 / 2760) = 2, dX = 2000 and dX0 = 4000.
                        Dim n As Integer = CInt(Int(panelLX / (cabParameterList(cabParameterActive).partType(partTyp).partTypePanel.panelRawLength - saumMass - saumMass)))
                        Dim dX = panelLX / (n + 1)

                        Dim dX0 As Double = panelLX - dX

                        Dim altitudeMaxL As Double = maxHeightatXLeft(vertexCurveListBottom(1).x - dX0, vertexCurveListBottom(1).x - dX0, 0, DtR, cabDimensions.slSZ, cabDimensions.slA)

                        Dim altitudeMaxR As Double = maxHeightatXLeft(vertexCurveListBottom(1).x - dX0, vertexCurveListBottom(1).x - dX0, 0, DtR, cabDimensions.srSZ, cabDimensions.srA)

                        ' Only cabAngleZprop 0, 90 and 270 move vertices. For any other angle, the
                        ' outline keeps its full length while panelLX is still reduced and the
                        ' extra segments are still drawn.
                        If cabParameterList(cabParameterActive).cabAngleZprop = 0 Then

                            For k = 0 To vertexCurveListBottom.Count - 1

                                ' Only vertices exactly on the far edge posX + panelLX are moved,
                                ' by dX0 toward posX. In the example, x = posX + 6000 becomes posX
                                ' + 2000.
                                If vertexCurveListBottom(k).x = posX + panelLX Then

                                    vertexCurveListBottom(k).x = vertexCurveListBottom(k).x - dX0
                                    vertexCurveListTop(k).x = vertexCurveListTop(k).x - dX0

                                    ' A nameBlendeOben panel above the slope height gets its moved
                                    ' vertices lifted or lowered onto the roof slope, so the first
                                    ' segment ends on the slope line.
                                    If paneltest And panelName = nameBlendeOben And (posZ > altitudeMaxL Or posZ > cabDimensions.srSZ) Then
                                        ' change the slope part here if necessary

                                        If posX + panelLX < cabDimensions.slSX Then

                                            ' These terms turn panelLZ and DtR into lengths
                                            ' measured along a slope of angle slA. Example: slA 30
                                            ' and panelLZ 100 give ZSlope1 = 100 / 0.866 ≈ 115.5.
                                            Dim ZSlope1 As Double = panelLZ / Cos(cabDimensions.slA / 180 * PI)
                                            Dim XSlope1 As Double = -1 * (cabDimensions.DtR / Cos(cabDimensions.slA / 180 * PI))

                                            ' Vertex 1 takes the slope height plus XSlope1. The
                                            ' other matching vertex also adds ZSlope1, so the two
                                            ' corners differ by the sloped panel height.
                                            If k = 1 Then
                                                vertexCurveListBottom(k).z = maxHeightatXLeft(vertexCurveListBottom(k).x, vertexCurveListBottom(k).x, 0, cabDimensions.DtR + panelLZ, cabDimensions.slSZ, cabDimensions.slA) + XSlope1
                                            Else
                                                vertexCurveListBottom(k).z = maxHeightatXRight(vertexCurveListBottom(k).x, vertexCurveListBottom(k).x, 0, cabDimensions.DtR + panelLZ, cabDimensions.slSZ, cabDimensions.slA) + XSlope1 + ZSlope1
                                            End If

                                        Else

                                            ' This mirrors the left-slope case with srA and srSZ
                                            ' for an edge at or right of slSX.
                                            Dim ZSlope1 As Double = panelLZ / Cos(cabDimensions.srA / 180 * PI)
                                            Dim XSlope1 As Double = -1 * (cabDimensions.DtR / Cos(cabDimensions.srA / 180 * PI))

                                            If k = 1 Then
                                                vertexCurveListBottom(k).z = maxHeightatXRight(vertexCurveListBottom(k).x, vertexCurveListBottom(k).x, 0, cabDimensions.DtR + panelLZ, cabDimensions.srSZ, cabDimensions.srA) + XSlope1
                                            Else
                                                vertexCurveListBottom(k).z = maxHeightatXRight(vertexCurveListBottom(k).x, vertexCurveListBottom(k).x, 0, cabDimensions.DtR + panelLZ, cabDimensions.srSZ, cabDimensions.srA) + XSlope1 + ZSlope1
                                            End If

                                        End If

                                        ' Top and bottom vertices share the new z, so the cut edge
                                        ' stays straight through the thickness.
                                        vertexCurveListTop(k).z = vertexCurveListBottom(k).z

                                    End If

                                End If

                            Next

                        ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then

                            ' At 90 degrees the cabinet's X run lies along negative y. The far
                            ' edge sits at y = -(posX + panelLX) and moves by +dX0 toward the
                            ' start.
                            For k = 0 To vertexCurveListBottom.Count - 1

                                If vertexCurveListBottom(k).y = -1 * (posX + panelLX) Then

                                    vertexCurveListBottom(k).y = vertexCurveListBottom(k).y + dX0
                                    vertexCurveListTop(k).y = vertexCurveListTop(k).y + dX0

                                End If

                            Next

                        ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 270 Then

                            ' At 270 degrees the run is measured back from roomDepth1. The far
                            ' edge sits at y = -(roomDepth1 - (posX + panelLX)) and moves by -dX0.
                            For k = 0 To vertexCurveListBottom.Count - 1

                                If vertexCurveListBottom(k).y = -1 * (roomDepth1 - (posX + panelLX)) Then

                                    vertexCurveListBottom(k).y = vertexCurveListBottom(k).y - dX0
                                    vertexCurveListTop(k).y = vertexCurveListTop(k).y - dX0

                                End If

                            Next

                        End If

                        ' partWidth is only replaced when it held the X length, so the reported
                        ' size matches the first segment.
                        If partWidth = panelLX Then
                            partWidth = dX
                        End If

                        ' From here on, panelLX is the segment length. The loop below uses it as
                        ' the step, placing segments at posX + dX, posX + 2dX, and so on up to
                        ' posX + n * dX.
                        panelLX = dX

                        For i = 1 To n Step 1
                            ' Each extra segment is a separate drawPart call. It has the same Y/Z
                            ' position and depth and a length of dX, which in the example gives
                            ' pieces at posX + 2000 and posX + 4000.
                            drawPart(posX + panelLX * i, posY, posZ, dX, panelLY, panelLZ, panelAreaID, panelName, "XZ", panelAreaID, "f99", 0, 0, 0, 0, 0, 0)
                        Next


                    ElseIf panelLZ > cabParameterList(cabParameterActive).partType(partTyp).partTypePanel.panelRawLength - saumMass - saumMass And
                cabParameterList(cabParameterActive).partType(partTyp).partTypePanel.panelRawLength > 100 Then

                        ' This is the same arithmetic as the X split, applied to panelLZ. Example:
                        ' panelLZ 3000 with usable 2760 gives n = 1, dZ = 1500 and dZ0 = 1500.
                        Dim n As Integer = CInt(Int(panelLZ / (cabParameterList(cabParameterActive).partType(partTyp).partTypePanel.panelRawLength - saumMass - saumMass)))
                        Dim dZ = panelLZ / (n + 1)

                        Dim dZ0 As Double = panelLZ - dZ

                        If cabParameterList(cabParameterActive).cabAngleZprop = 0 Then

                            For k = 0 To vertexCurveListBottom.Count - 1

                                ' For cabAngleZprop 0, vertices exactly at the top edge posZ +
                                ' panelLZ move down by dZ0.
                                If vertexCurveListBottom(k).z = posZ + panelLZ Then

                                    vertexCurveListBottom(k).z = vertexCurveListBottom(k).z - dZ0
                                    vertexCurveListTop(k).z = vertexCurveListTop(k).z - dZ0

                                End If

                            Next

                        ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then

                            For k = 0 To vertexCurveListBottom.Count - 1

                                ' At 90 and 270 degrees, the far Z edge is matched on the negated
                                ' or roomDepth1-based z value, mirroring the Y handling of the X
                                ' split.
                                If vertexCurveListBottom(k).z = -1 * (posZ + panelLZ) Then

                                    vertexCurveListBottom(k).z = vertexCurveListBottom(k).z + dZ0
                                    vertexCurveListTop(k).z = vertexCurveListTop(k).z + dZ0

                                End If

                            Next

                        ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 270 Then

                            For k = 0 To vertexCurveListBottom.Count - 1

                                If vertexCurveListBottom(k).z = -1 * (roomDepth1 - (posZ + panelLZ)) Then

                                    vertexCurveListBottom(k).z = vertexCurveListBottom(k).z - dZ0
                                    vertexCurveListTop(k).z = vertexCurveListTop(k).z - dZ0

                                End If

                            Next

                        End If

                        ' With this condition, n is reset to 0 and dZ to the full panelLZ. No
                        ' extra segments are drawn and panelLZ is left unchanged.
                        If vertexCurveListBottom.Count <> 5 Or vertexCurveListBottom(2).z <> vertexCurveListBottom(3).z Then        ' Blende mitte keine langen Seiten mit mehreren 
                            dZ = panelLZ
                            n = 0
                        End If


                        ' partLength follows the Z segment only if it held the Z length, as
                        ' partWidth does in the X split.
                        If partLength = panelLZ Then
                            partLength = dZ
                        End If

                        panelLZ = dZ

                        For i = 1 To n Step 1
                            ' Extra segments are stacked upward at posZ + dZ * i, with the
                            ' original orientation kept.
                            drawPart(posX, posY, posZ + panelLZ * i, panelLX, panelLY, dZ, panelAreaID, panelName, partOrientation, panelAreaID, "f0", 0, 0, 0, 0, 0, 0)
                        Next

                    End If

                ElseIf partOrientation = "XY" And paneltest And (panelName = nameBenchtop Or panelName = nameSockelplatte Or panelName = nameBlendeOben) Then
                    ' XY splitting covers nameBenchtop, nameSockelplatte and nameBlendeOben, and
                    ' only while paneltest holds. The length arithmetic is the same as the XZ X
                    ' split.
                    If panelLX > cabParameterList(cabParameterActive).partType(partTyp).partTypePanel.panelRawLength - saumMass - saumMass And
                                    cabParameterList(cabParameterActive).partType(partTyp).partTypePanel.panelRawLength > 100 Then

                        ' panelLXo keeps the unsplit length for the edge tests below. panelLX
                        ' itself still holds the same value until it is reassigned after the
                        ' loops.
                        Dim panelLXo = panelLX

                        Dim n As Integer = CInt(Int(panelLX / (cabParameterList(cabParameterActive).partType(partTyp).partTypePanel.panelRawLength - saumMass - saumMass)))
                        Dim dX = panelLX / (n + 1)

                        Dim dX0 As Double = panelLXo - dX

                        If cabParameterList(cabParameterActive).cabAngleZprop = 0 Then

                            For k = 0 To vertexCurveListBottom.Count - 1

                                ' Exact far-edge vertices are pulled in by dX0, as in the XZ case.
                                If vertexCurveListBottom(k).x = posX + panelLXo Then

                                    vertexCurveListBottom(k).x = vertexCurveListBottom(k).x - dX0
                                    vertexCurveListTop(k).x = vertexCurveListTop(k).x - dX0

                                    ' Only the right slope (srA, srSZ) is used here, and only for
                                    ' vertex 1. Vertices 1 and 2 get the same z values: bottom at
                                    ' the slope height minus ZSlope1, top ZSlope1 higher.
                                    If paneltest And (panelName = nameBenchtop Or panelName = nameSockelplatte Or panelName = nameBlendeOben) And (posZ > cabDimensions.slSZ Or posZ > cabDimensions.srSZ) Then
                                        ' change the slope part here if necessary

                                        Dim ZSlope1 As Double = panelLZ / Cos(cabDimensions.srA / 180 * PI)
                                        Dim XSlope1 As Double = cabDimensions.DtR / Cos(cabDimensions.srA / 180 * PI)

                                        If k = 1 Then

                                            vertexCurveListBottom(k).z = maxHeightatXRight(vertexCurveListBottom(k).x, vertexCurveListBottom(k).x, 0, cabDimensions.DtR, cabDimensions.srSZ, cabDimensions.srA) - ZSlope1
                                            vertexCurveListBottom(k + 1).z = vertexCurveListBottom(k).z

                                            vertexCurveListTop(k).z = vertexCurveListBottom(k).z + ZSlope1
                                            vertexCurveListTop(k + 1).z = vertexCurveListTop(k).z

                                        End If
                                    End If

                                ElseIf vertexCurveListBottom(k).x > posX + panelLXo - 100 Then     ' 100 is the length of the cut for the slope

                                    vertexCurveListBottom(k).x = vertexCurveListTop(k).x - dX0
                                    vertexCurveListTop(k).x = vertexCurveListTop(k).x - dX0

                                    If paneltest And (panelName = nameBenchtop Or panelName = nameSockelplatte Or panelName = nameBlendeOben) Then

                                        ' change the slope part here if necessary

                                        Dim ZSlope1 As Double = panelLZ / Cos(cabDimensions.srA / 180 * PI)
                                        Dim XSlope1 As Double = -1 * (cabDimensions.DtR / Cos(cabDimensions.srA / 180 * PI))

                                        ' As in the XZ slope case, vertex 1 adds only XSlope1
                                        ' while the other vertices also add ZSlope1. Top z is then
                                        ' copied from bottom.
                                        If k = 1 Then
                                            vertexCurveListBottom(k).z = maxHeightatXRight(vertexCurveListBottom(k).x, vertexCurveListBottom(k).x, 0, cabDimensions.DtR + panelLZ, cabDimensions.srSZ, cabDimensions.srA) + XSlope1
                                        Else
                                            vertexCurveListBottom(k).z = maxHeightatXRight(vertexCurveListBottom(k).x, vertexCurveListBottom(k).x, 0, cabDimensions.DtR + panelLZ, cabDimensions.srSZ, cabDimensions.srA) + XSlope1 + ZSlope1
                                        End If

                                        vertexCurveListTop(k).z = vertexCurveListBottom(k).z

                                    End If

                                End If

                            Next

                        ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then

                            For k = 0 To vertexCurveListBottom.Count - 1

                                ' panelLX still equals panelLXo at this point, so these edge tests
                                ' use the unsplit length.
                                If vertexCurveListBottom(k).y = -1 * (posX + panelLX) Then

                                    vertexCurveListBottom(k).y = vertexCurveListBottom(k).y + dX0
                                    vertexCurveListTop(k).y = vertexCurveListTop(k).y + dX0

                                End If

                            Next

                        ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 270 Then

                            For k = 0 To vertexCurveListBottom.Count - 1

                                If vertexCurveListBottom(k).y = -1 * (roomDepth1 - (posX + panelLX)) Then

                                    vertexCurveListBottom(k).y = vertexCurveListBottom(k).y - dX0
                                    vertexCurveListTop(k).y = vertexCurveListTop(k).y - dX0

                                End If

                            Next

                        End If

                        ' Width, panelLX and the segment loop are updated exactly as in the XZ X
                        ' split, but the extra pieces keep orientation "XY".
                        If partWidth = panelLX Then
                            partWidth = dX
                        End If

                        panelLX = dX

                        For i = 1 To n Step 1
                            drawPart(posX + panelLX * i, posY, posZ, dX, panelLY, panelLZ, panelAreaID, panelName, "XY", panelAreaID, "f99", 0, 0, 0, 0, 0, 0)
                        Next

                    End If

                ElseIf partOrientation = "YZ" And
            (panelName = nameSockel Or panelName = nameBlendeOben Or panelName = nameBlendeRechts Or panelName = nameBlendeLinks) Then

                    If panelLZ > cabParameterList(cabParameterActive).partType(partTyp).partTypePanel.panelRawLength - saumMass - saumMass And
                                cabParameterList(cabParameterActive).partType(partTyp).partTypePanel.panelRawLength > 100 Then

                        ' This uses the same n and dZ arithmetic as the other splits. It has no
                        ' check that resets n, so all n extra segments are always drawn.
                        Dim n As Integer = CInt(Int(panelLZ / (cabParameterList(cabParameterActive).partType(partTyp).partTypePanel.panelRawLength - saumMass - saumMass)))
                        Dim dZ = panelLZ / (n + 1)

                        Dim dZ0 As Double = panelLZ - dZ

                        If cabParameterList(cabParameterActive).cabAngleZprop = 0 Then

                            For k = 0 To vertexCurveListBottom.Count - 1

                                If vertexCurveListBottom(k).z = posZ + panelLZ Then

                                    vertexCurveListBottom(k).z = vertexCurveListBottom(k).z - dZ0
                                    vertexCurveListTop(k).z = vertexCurveListTop(k).z - dZ0

                                End If

                            Next

                        ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then

                            For k = 0 To vertexCurveListBottom.Count - 1

                                If vertexCurveListBottom(k).z = -1 * (posZ + panelLZ) Then

                                    vertexCurveListBottom(k).z = vertexCurveListBottom(k).z + dZ0
                                    vertexCurveListTop(k).z = vertexCurveListTop(k).z + dZ0

                                End If

                            Next

                        ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 270 Then

                            For k = 0 To vertexCurveListBottom.Count - 1

                                If vertexCurveListBottom(k).z = -1 * (roomDepth1 - (posZ + panelLZ)) Then

                                    vertexCurveListBottom(k).z = vertexCurveListBottom(k).z - dZ0
                                    vertexCurveListTop(k).z = vertexCurveListTop(k).z - dZ0

                                End If

                            Next

                        End If

                        ' Here partWidth, not partLength, is compared with panelLZ and replaced by
                        ' dZ.
                        If partWidth = panelLZ Then
                            partWidth = dZ
                        End If

                        panelLZ = dZ

                        ' Extra YZ segments are stacked at posZ + dZ * i with the "f0" argument
                        ' and unchanged X/Y.
                        For i = 1 To n Step 1
                            drawPart(posX, posY, posZ + panelLZ * i, panelLX, panelLY, dZ, panelAreaID, panelName, "YZ", panelAreaID, "f0", 0, 0, 0, 0, 0, 0)
                        Next

                    End If

                End If


            End If  '--------- check Versionnumer if panel should be shortened if larger than available plank

        End If '-------- check partTyp

        ' Any exception while building the mesh is caught below. The sub then returns without
        ' drawing this part.
        Try

            ' With drawLast set, the part goes to cabPartListAddMesh, which gets rotAngle twice
            ' and panelAreaID in several slots. The texture is not passed on this path.
            If drawLast Then

                Call cabPartListAddMesh(vertexCurveListBottom, vertexCurveListTop, panelAreaID, panelAreaID, partLength, partWidth, partThickness,
                    posX, posY, posZ, 0, rotAngle, 0, panelLX, panelLY, panelLZ, panelID, panelName, partTyp, panelAreaID, rotAngle, 0, 0, 0)


            ElseIf panelName.ToUpper.StartsWith("FRONTW") Then

                ' Names starting with "FRONTW" in any case are drawn only when panelLX exceeds 1.
                ' Narrower ones are skipped without any message.
                If panelLX > 1 Then

                    TelteDex2017.drawPanel3DMergeMesh(vertexCurveListBottom, vertexCurveListTop, partOrientation, partLength, partWidth, partThickness, angleL, angleR, angleF, angleB, posX, posY, posZ, panelLX, panelLY, panelLZ, panelID, panelName, partTyp, partSubType, panelAreaID, 0, 0, 0, 0, panelTexture)

                End If
            Else
                ' Every other panel goes to the mesh builder with zero rotation and the texture
                ' taken from the part type.
                TelteDex2017.drawPanel3DMergeMesh(vertexCurveListBottom, vertexCurveListTop, partOrientation, partLength, partWidth, partThickness, angleL, angleR, angleF, angleB, posX, posY, posZ, panelLX, panelLY, panelLZ, panelID, panelName, partTyp, partSubType, panelAreaID, 0, 0, 0, 0, panelTexture)
            End If
        Catch ex As Exception
            ' The error box appears only when the MeshError key in iniTelteDex is "1" or
            ' serialNumberHTTP equals the fixed string in the condition. Otherwise, the failure
            ' leaves no visible trace.
            If INI.Lesen("Message", "MeshError", iniTelteDex) = "1" Or (serialNumberHTTP = "SERIAL-NUMBER-PLACEHOLDER") Then
                MsgBox(panelName & " (" & panelID & ")" & vbCrLf & ex.Message)
            End If
            Exit Sub
        End Try
    End Sub

End Module
