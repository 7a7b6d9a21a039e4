' Builds the right-hand cabinet's handles and fronts as 3D parts through cabDrawing.drawPart,
' driven by the active entry of cabParameterList. drawHandleRight picks a size order and a height
' for one handle from the handle type and orientation, and adds one handle hardware entry before
' drawing. drawFrontPartRight draws either a plain front panel or a four-bar frame with a filling.
' It then attaches optional puffer drillings to the last part-list entry, stores that entry's id
' on the front, and places the marker cubes around the front on the main form.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.ApplicationServices
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Translators
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports devDept.Graphics
Imports System
Imports devDept.Eyeshot.Control
Imports System.Data.SqlClient
Imports DevComponents.DotNetBar
Partial Module cabDrawingRight

    'updated 2014-12-06
    'hsizeHandleDepth: tiefe bei türgriffart = 0, griffhöhe bei türgriffart = 1,2 / tiefe bei türgriffart = 1
    'hsizeHandleThickness: griffhöhe bei türgriffart = 0, tiefe bei türgriffart = 1,2 / griffhöhe bei türgriffart = 1
    'hsizeHandleLength: griffbreite bei alle typen 0
    Public Sub drawHandleRight(ByVal hposXSFront As Double, ByVal hposWidthFront As Double, ByVal hdistHandleHorizontal As Double, ByVal hfrontYPos As Double, ByVal hsizeHandleDepth As Double, ByVal hdistHandleVertical As Double, ByVal hsizeHandleThickness As Double, ByVal hsizeHandleLength As Double, ByVal hcabAreaInidCAprop As Integer, ByVal hName As String, ByVal hAngleZ As Double, ByVal hOrientation As Integer, ByVal hUkFront As Double, ByVal hHeightFront As Double, ByVal hposHandleZMax As Double, Optional ByVal rotAngle As Double = 0, Optional ByVal rotAxisX As Double = 0, Optional ByVal rotAxisY As Double = 0, Optional ByVal rotAxisZ As Double = 0, Optional ByVal leftDoor As Boolean = False)
        'wenn griffart = 0 dann griff horizontal zwisch. gr. und gr.breite  (und nicht wenn hoehe > 0.5* griffbreite
        'fileName is empty because the 3d HandleTypes (feathers, ...) are not yet implemented.
        Dim filename As String = ""
        ' Both borders start at roomHeight; they replace frontBordery only when the handle's X
        ' lies outside the slSX..srSX range checked below.
        Dim frontBorderymin As Double = roomHeight
        Dim frontBorderymax As Double = roomHeight
        If cabParameterList(cabParameterActive).cabHandleType <> 0 Then

            'if the handle is not drawn horizontal... change the depth and length values
            If cabParameterList(cabParameterActive).cabHandleType = 1 Then
                ' For type 1 the thickness value becomes the handle length, so every later
                ' length-based height test uses the handle height.
                hsizeHandleLength = hsizeHandleThickness
            ElseIf (cabParameterList(cabParameterActive).cabHandleType = 3 And hOrientation = 0) Then
                ' For type 3 in the orientation-0 branch, length and thickness trade places. With
                ' length 128 and thickness 20, the handle becomes 20 long and 128 thick, and on a
                ' left door X moves back by 128.
                Dim hsizeHandleLength_old As Double = hsizeHandleLength
                hsizeHandleLength = hsizeHandleThickness
                hsizeHandleThickness = hsizeHandleLength_old
                If leftDoor = True Then
                    hposXSFront = hposXSFront - (hsizeHandleThickness)
                End If

            End If

            'Get Height of Doors
            Dim frontBordery As Double = hUkFront + hHeightFront
            ' Inside slSX..srSX the border is the front's own top (hUkFront + hHeightFront);
            ' outside that range the border is replaced.
            If hposXSFront < slSX Then
                frontBordery = frontBorderymin
            ElseIf hposXSFront > srSX Then
                frontBordery = frontBorderymax
            End If

            ' For sub-area ids of 10 or more, the handle plane moves outward by the part-type-12
            ' total thickness plus the handle depth. Because drawPart then subtracts
            ' hsizeHandleDepth, the net shift is the part-type-12 thickness.
            If cabParameterList(cabParameterActive).cabAreaList(hcabAreaInidCAprop).idSubAreaprop >= 10 Then
                hfrontYPos = hfrontYPos + cabParameterList(cabParameterActive).partType(12).partTypeThicknessGes + hsizeHandleDepth
            End If

            ' The handle hardware entry is added once per call whenever the handle type is
            ' non-zero, before and independent of which drawing branch runs.
            cabDrawing.addHWtoPartList(cabConstants.nameHandle, "0", "", 0, "", False)

            ' Orientation 0 picks one of three heights. Example: uk 0, height 720, vertical
            ' distance 50, length 128. Then 720 - 50 - 64 = 606; with hposHandleZMax 700 the
            ' handle goes at the top, starting at 720 - 50 - 128 = 542.
            If hOrientation = 0 Then
                If ((hUkFront + hHeightFront) - hdistHandleVertical - (hsizeHandleLength / 2)) <= hposHandleZMax Then

                    'handle drawn at tof
                    If Not (Dir(filename, FileAttribute.Normal) <> "" And Not filename = "") Then

                        ' When the front's top is above the border, the handle hangs below the
                        ' border instead of the front's top edge, keeping the same vertical
                        ' distance.
                        If ((hUkFront + hHeightFront)) > frontBordery Then
                            cabDrawing.drawPart(hfrontYPos - hsizeHandleDepth, hposXSFront, frontBordery - hdistHandleVertical - hsizeHandleLength _
                                                , hsizeHandleDepth, hsizeHandleThickness, hsizeHandleLength, hcabAreaInidCAprop, hName, "XZ", hcabAreaInidCAprop, CInt(0), rotAngle, rotAxisX, rotAxisY, rotAxisZ, 0, 0)
                        Else

                            cabDrawing.drawPart(hfrontYPos - hsizeHandleDepth, hposXSFront, hUkFront + hHeightFront - hdistHandleVertical - hsizeHandleLength _
                                                , hsizeHandleDepth, hsizeHandleThickness, hsizeHandleLength, hcabAreaInidCAprop, hName, "XZ", hcabAreaInidCAprop, CInt(0), rotAngle, rotAxisX, rotAxisY, rotAxisZ, 0, 0)
                        End If
                    End If

                Else

                    ' When the front starts above hposHandleZMax - length, a handle centred on
                    ' hposHandleZMax would reach below the front. It is therefore placed
                    ' hdistHandleVertical above the bottom edge.
                    If hUkFront > (hposHandleZMax - hsizeHandleLength) Then 'handle drawn at bif, because door height is too small for middle mounted handle
                        If Not (Dir(filename, FileAttribute.Normal) <> "" And Not filename = "") Then
                            cabDrawing.drawPart(hfrontYPos - hsizeHandleDepth, hposXSFront, hUkFront + hdistHandleVertical _
                                                , hsizeHandleDepth, hsizeHandleThickness, hsizeHandleLength, hcabAreaInidCAprop, hName, "XZ", hcabAreaInidCAprop, CInt(0), rotAngle, rotAxisX, rotAxisY, rotAxisZ, 0, 0)

                        End If

                    Else 'handle drawn at middle of door
                        ' The box is drawn only when filename does not name an existing file;
                        ' otherwise nothing is drawn in this branch.
                        If Not (Dir(filename, FileAttribute.Normal) <> "" And Not filename = "") Then

                            ' This checks hposHandleZMax + hsizeHandleLength / 2 > frontBordery. A
                            ' handle centred on hposHandleZMax would reach past the border, so it
                            ' is pinned below the border instead.
                            If hposHandleZMax + ((hsizeHandleLength / 2)) > frontBordery Then
                                cabDrawing.drawPart(hfrontYPos - hsizeHandleDepth, hposXSFront, frontBordery - hdistHandleVertical - hsizeHandleLength _
                                                , hsizeHandleDepth, hsizeHandleThickness, hsizeHandleLength, hcabAreaInidCAprop, hName, "XZ", hcabAreaInidCAprop, CInt(0), rotAngle, rotAxisX, rotAxisY, rotAxisZ, 0, 0)

                            Else
                                ' Centred on hposHandleZMax: with hposHandleZMax 400 and length
                                ' 128, the handle spans 336 to 464.
                                cabDrawing.drawPart(hfrontYPos - hsizeHandleDepth, hposXSFront, hposHandleZMax - (hsizeHandleLength / 2) _
                                                , hsizeHandleDepth, hsizeHandleThickness, hsizeHandleLength, hcabAreaInidCAprop, hName, "XZ", hcabAreaInidCAprop, CInt(0), rotAngle, rotAxisX, rotAxisY, rotAxisZ, 0, 0)

                            End If
                        End If

                    End If

                End If


            ElseIf hOrientation = 1 Then 'griff wird hoehenversetzt
                If Not (Dir(filename, FileAttribute.Normal) <> "" And Not filename = "") Then

                    ' Orientation 1 centres the handle on hposXSFront by starting half its length
                    ' to the left. It passes length and thickness in swapped order compared with
                    ' orientation 0, and hangs the handle hdistHandleVertical below the front's
                    ' top.
                    cabDrawing.drawPart(hfrontYPos - hsizeHandleDepth, hposXSFront - (hsizeHandleLength / 2), hUkFront + hHeightFront - hdistHandleVertical _
                                        , hsizeHandleDepth, hsizeHandleLength, hsizeHandleThickness, hcabAreaInidCAprop, hName, "XZ", hcabAreaInidCAprop, CInt(0), rotAngle, rotAxisX, rotAxisY, rotAxisZ, 0, 0)
                End If
            End If
        End If
    End Sub

    Public Sub drawFrontPartRight(ByVal posXSFront As Double, ByVal posYSFront As Double, ByVal ukFront As Double, ByVal posWidthFront As Double, ByVal frontThickness As Double, ByVal heightFront As Double, _
                          ByVal cabAreaidCAprop As Integer, ByVal namefront As String, ByVal orientationFront As String, ByVal frontC As Integer, ByVal partType As Integer)


        Dim frontPartIndex As Integer
        Dim cubeOffset As Double
        Dim frontPartListId As String
        Dim cubeSize As Double

        ' Sink and stove fronts are centred in the area and leave the sub early. They get no
        ' puffer drillings, no front part-list id and no marker cubes.
        If namefront = cabConstants.nameSpuele Or namefront = cabConstants.nameHerd Then
            ' Centring offset: an area 600 wide with a 560 front gives offsetX = 20; the Y offset
            ' is built the same way from area depth and front thickness.
            Dim offsetX As Double = (cabParameterList(cabParameterActive).cabAreaList(cabAreaidCAprop).widthprop - posWidthFront) / 2
            Dim offsetY As Double = (cabParameterList(cabParameterActive).cabAreaList(cabAreaidCAprop).depthprop - frontThickness) / 2
            cabDrawing.drawPart(posXSFront + offsetX, -offsetY - frontThickness, ukFront, posWidthFront, frontThickness, heightFront, cabAreaidCAprop, namefront, orientationFront, cabAreaidCAprop, frontC.ToString(), partType, 0, 0, 0, 0, 0)
            Exit Sub
        End If

        ' Moves the start by the part-type-12 thickness minus this part type's thickness. For
        ' example, 19 and 16 give +3, so thinner fronts are shifted by the difference.
        posYSFront = posYSFront + cabParameterList(cabParameterActive).partType(12).partTypeThickness - cabParameterList(cabParameterActive).partType(partType).partTypeThickness

        ' In frame mode the front becomes four bars plus a filling, all with partType 0, instead
        ' of one panel of the given partType.
        If cabParameterList(cabParameterActive).cabFrontFrame Then
            ' Each bar name replaces "front" or "blind" in the front name with the frame name plus
            ' a side letter. The filling name replaces only "front".
            Dim nameFrameTop As String = Replace(Replace(namefront, "front", cabConstants.nameFrame & "O"), "blind", cabConstants.nameFrame & "O")
            Dim nameFrameLeft As String = Replace(Replace(namefront, "front", cabConstants.nameFrame & "L"), "blind", cabConstants.nameFrame & "L")
            Dim nameFrameRight As String = Replace(Replace(namefront, "front", cabConstants.nameFrame & "R"), "blind", cabConstants.nameFrame & "R")
            Dim nameFrameBottom As String = Replace(Replace(namefront, "front", cabConstants.nameFrame & "U"), "blind", cabConstants.nameFrame & "U")
            Dim nameFrameFilling As String = Replace(namefront, "front", cabConstants.nameFilling)
            ' The frame bars take their thickness from part type 60, not from the partType
            ' argument.
            Dim frameThickness As Double = cabParameterList(cabParameterActive).partType(60).partTypeThickness

            ' The bar at posYSFront is named right and the bar at the far end of the width is
            ' named left. Both run the full front height.
            cabDrawing.drawPart(posXSFront, posYSFront, ukFront, frameThickness, cabParameterList(cabParameterActive).cabFrontFrameWidth, heightFront, cabAreaidCAprop, nameFrameRight, orientationFront, cabAreaidCAprop, frontC.ToString(), 0, 0, 0, 0, 0, 0)
            cabDrawing.drawPart(posXSFront, posYSFront + posWidthFront - cabParameterList(cabParameterActive).cabFrontFrameWidth, ukFront, frameThickness, cabParameterList(cabParameterActive).cabFrontFrameWidth, heightFront, cabAreaidCAprop, nameFrameLeft, orientationFront, cabAreaidCAprop, frontC.ToString(), 0, 0, 0, 0, 0, 0)
            ' Top and bottom bars fit between the side bars, so their length is the front width
            ' minus two frame widths.
            cabDrawing.drawPart(posXSFront, posYSFront + cabParameterList(cabParameterActive).cabFrontFrameWidth, ukFront + heightFront - cabParameterList(cabParameterActive).cabFrontFrameWidth, frameThickness, posWidthFront - 2 * cabParameterList(cabParameterActive).cabFrontFrameWidth, cabParameterList(cabParameterActive).cabFrontFrameWidth, cabAreaidCAprop, nameFrameTop, orientationFront, cabAreaidCAprop, frontC.ToString(), 0, 0, 0, 0, 0, 0)
            cabDrawing.drawPart(posXSFront, posYSFront + cabParameterList(cabParameterActive).cabFrontFrameWidth, ukFront, frameThickness, posWidthFront - 2 * cabParameterList(cabParameterActive).cabFrontFrameWidth, cabParameterList(cabParameterActive).cabFrontFrameWidth, cabAreaidCAprop, nameFrameBottom, orientationFront, cabAreaidCAprop, frontC.ToString(), 0, 0, 0, 0, 0, 0)
            ' The filling is centred in the frame's thickness and reaches under each bar by the
            ' overlap. With width 500, frame width 60 and overlap 10, the filling is 500 - 120 +
            ' 20 = 400 wide.
            cabDrawing.drawPart(posXSFront + (frameThickness - cabParameterList(cabParameterActive).partType(17).partTypeThickness) / 2, _
                                posYSFront + cabParameterList(cabParameterActive).cabFrontFrameWidth - cabParameterList(cabParameterActive).cabFrontFrameFillingOverlap, _
                                ukFront + cabParameterList(cabParameterActive).cabFrontFrameWidth - cabParameterList(cabParameterActive).cabFrontFrameFillingOverlap, _
                                cabParameterList(cabParameterActive).partType(17).partTypeThickness, _
                                posWidthFront - 2 * cabParameterList(cabParameterActive).cabFrontFrameWidth + 2 * cabParameterList(cabParameterActive).cabFrontFrameFillingOverlap, _
                                heightFront - 2 * cabParameterList(cabParameterActive).cabFrontFrameWidth + 2 * cabParameterList(cabParameterActive).cabFrontFrameFillingOverlap, _
                                cabAreaidCAprop, nameFrameFilling, orientationFront, cabAreaidCAprop, frontC.ToString(), 0, 0, 0, 0, 0, 0)
        Else
            cabDrawing.drawPart(posXSFront, posYSFront, ukFront, cabParameterList(cabParameterActive).partType(partType).partTypeThickness, posWidthFront, heightFront, cabAreaidCAprop, namefront, orientationFront, cabAreaidCAprop, frontC.ToString(), partType, 0, 0, 0, 0, 0)
        End If

        ' The drillings below are attached to the last entry of the part list after drawing. In
        ' frame mode that entry is the filling.
        frontPartIndex = cabParameterList(cabParameterActive).cabPartList.Count - 1

        ' Puffer holes are skipped only for fronts whose name starts with "frontDOL" outside area
        ' 0.
        If cabParameterList(cabParameterActive).cabPufferDrill And (Not namefront.StartsWith("frontDOL") Or cabAreaidCAprop = 0) Then
            Dim pufferYMin As Double = posYSFront
            Dim pufferYMax As Double = posYSFront + posWidthFront
            Dim pufferZMin As Double = ukFront
            Dim pufferZMax As Double = ukFront + heightFront
            Dim pufferDist As Double = cabParameterList(cabParameterActive).cabPufferDist
            Dim pufferDistY As Double = cabParameterList(cabParameterActive).cabPufferDistY
            Dim pufferDepth As Double = cabParameterList(cabParameterActive).cabPufferDepth
            Dim pufferDia As Double = cabParameterList(cabParameterActive).cabPufferDia

            ' When the front starts below the area's base, the lower hole is measured from the
            ' area base minus the part-type-2 thickness rather than from the front's bottom edge.
            If pufferZMin < cabParameterList(cabParameterActive).cabAreaList(cabAreaidCAprop).posZprop Then
                pufferZMin = cabParameterList(cabParameterActive).cabAreaList(cabAreaidCAprop).posZprop - cabParameterList(cabParameterActive).partType(2).partTypeThickness
            End If

            ' With the first front of type 1 or 3 in area 0, both holes go near the far Y edge,
            ' otherwise near the near Y edge. With width 500 and pufferDist 30 that is Y 470
            ' versus Y 30.
            If (cabParameterList(cabParameterActive).cabAreaList(cabAreaidCAprop).cabAreaParameters.fronts(0).typeID = 1 Or cabParameterList(cabParameterActive).cabAreaList(cabAreaidCAprop).cabAreaParameters.fronts(0).typeID = 3) And cabAreaidCAprop = 0 Then
                cabDrawing.addHWtoPartList(cabConstants.calcAnschlagpufferText, cabConstants.calcAnschlagpufferPrice, "", 0, "", False)
                ' Each hole starts at the front's back face (posX plus part thickness) and runs
                ' pufferDepth toward posX. The two holes sit pufferDistY above the bottom and
                ' below the top, and each is preceded by one puffer hardware entry.
                changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, frontPartIndex, New cabParts.Drilling(posXSFront + cabParameterList(cabParameterActive).partType(partType).partTypeThickness, pufferYMax - pufferDist, pufferZMin + pufferDistY, posXSFront + cabParameterList(cabParameterActive).partType(partType).partTypeThickness - pufferDepth, pufferYMax - pufferDist, pufferZMin + pufferDistY, pufferDia, pufferDepth, "Hole", 0, 0, 1, 0, 0, 0, 1000))
                cabDrawing.addHWtoPartList(cabConstants.calcAnschlagpufferText, cabConstants.calcAnschlagpufferPrice, "", 0, "", False)
                changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, frontPartIndex, New cabParts.Drilling(posXSFront + cabParameterList(cabParameterActive).partType(partType).partTypeThickness, pufferYMax - pufferDist, pufferZMax - pufferDistY, posXSFront + cabParameterList(cabParameterActive).partType(partType).partTypeThickness - pufferDepth, pufferYMax - pufferDist, pufferZMax - pufferDistY, pufferDia, pufferDepth, "Hole", 0, 0, 1, 0, 0, 0, 1000))
            Else
                cabDrawing.addHWtoPartList(cabConstants.calcAnschlagpufferText, cabConstants.calcAnschlagpufferPrice, "", 0, "", False)
                changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, frontPartIndex, New cabParts.Drilling(posXSFront + cabParameterList(cabParameterActive).partType(partType).partTypeThickness, pufferYMin + pufferDist, pufferZMin + pufferDistY, posXSFront + cabParameterList(cabParameterActive).partType(partType).partTypeThickness - pufferDepth, pufferYMin + pufferDist, pufferZMin + pufferDistY, pufferDia, pufferDepth, "Hole", 0, 0, 1, 0, 0, 0, 1000))
                cabDrawing.addHWtoPartList(cabConstants.calcAnschlagpufferText, cabConstants.calcAnschlagpufferPrice, "", 0, "", False)
                changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, frontPartIndex, New cabParts.Drilling(posXSFront + cabParameterList(cabParameterActive).partType(partType).partTypeThickness, pufferYMin + pufferDist, pufferZMax - pufferDistY, posXSFront + cabParameterList(cabParameterActive).partType(partType).partTypeThickness - pufferDepth, pufferYMin + pufferDist, pufferZMax - pufferDistY, pufferDia, pufferDepth, "Hole", 0, 0, 1, 0, 0, 0, 1000))
            End If
        End If

        cubeOffset = 0
        ' Fronts lower than 300 spread the bottom and top cubes 150 to either side of the width
        ' centre instead of stacking them on it.
        If heightFront < 300 Then
            cubeOffset = 150
        End If

        If cabParameterList(cabParameterActive).cabAreaList(cabAreaidCAprop).idSubAreaprop >= 10 Then
            ' The id joins the area's id string, the sub-area id for sub-areas of 10 or more, an
            ' underscore, the last part index and "p". Sub-area 12 with 8 parts gives areaIDString
            ' & "12_7p".
            frontPartListId = cabParameterList(cabParameterActive).cabAreaList(cabAreaidCAprop).cabAreaParameters.areaIDString & CStr(cabParameterList(cabParameterActive).cabAreaList(cabAreaidCAprop).idSubAreaprop) & "_" & CStr(cabParameterList(cabParameterActive).cabPartList.Count - 1) & "p"
        Else
            frontPartListId = cabParameterList(cabParameterActive).cabAreaList(cabAreaidCAprop).cabAreaParameters.areaIDString & "_" & CStr(cabParameterList(cabParameterActive).cabPartList.Count - 1) & "p"
        End If
        ' The id is stored on front frontC of the area, linking that front to the part-list entry
        ' counted above.
        cabParameterList(cabParameterActive).cabAreaList(cabAreaidCAprop).cabAreaParameters.fronts(frontC).idFrontPartList = frontPartListId

        cubeSize = 100
        If Mid(namefront, 1, 7) <> "profile" Then
            ' Cubes sit in front of the front, offset by the part-type-12 thickness, a gap of 10
            ' and one cube size. Names fronted "profile" get no bottom or top cube.
            My.Forms.TelteDex2017.drawCubeTCFront(posXSFront - cabParameterList(cabParameterActive).partType(12).partTypeThickness - 10 - cubeSize, posYSFront + posWidthFront / 2 - cubeOffset + cubeSize, ukFront, cubeSize, 0, 0, 2.356194490192345, "cubeFront_" & CStr(cabAreaidCAprop) & "_" & CStr(frontC) & "_u", cabAreaidCAprop, 0, 1)
            My.Forms.TelteDex2017.drawCubeTCFront(posXSFront - cabParameterList(cabParameterActive).partType(12).partTypeThickness - 10 - cubeSize, posYSFront + posWidthFront / 2 + cubeOffset + cubeSize, ukFront + heightFront, cubeSize, 0, 0, -0.7853981633974483, "cubeFront_" & CStr(cabAreaidCAprop) & "_" & CStr(frontC) & "_o", cabAreaidCAprop, 0, 1)
        End If
        ' The middle cube is drawn for every front that reaches this point, 50 above half height,
        ' with suffix "_m".
        My.Forms.TelteDex2017.drawCubeTCFront(posXSFront - cabParameterList(cabParameterActive).partType(12).partTypeThickness - 10 - cubeSize, posYSFront + posWidthFront / 2 + cubeSize, ukFront + heightFront / 2 + 50, cubeSize, 0, 0, -0.7853981633974483, "cubeFront_" & CStr(cabAreaidCAprop) & "_" & CStr(frontC) & "_m", cabAreaidCAprop, 0, 1)
        ' Names starting with "blind" add cubes at both side edges, each passed as its edge - 100
        ' + cubeSize; the opposite Y rotations in drawCubeTCFront make the pair symmetric.
        If Mid(namefront, 1, 5) = "blind" Then
            My.Forms.TelteDex2017.drawCubeTCFront(posXSFront - cabParameterList(cabParameterActive).partType(12).partTypeThickness - 10 - cubeSize, posYSFront - 100 + cubeSize, ukFront + heightFront / 2 + 50, cubeSize, 0, 0, -2.356194490192345, "cubeFront_" & CStr(cabAreaidCAprop) & "_" & CStr(frontC) & "_l", cabAreaidCAprop, 0, 1)
            My.Forms.TelteDex2017.drawCubeTCFront(posXSFront - cabParameterList(cabParameterActive).partType(12).partTypeThickness - 10 - cubeSize, posYSFront + posWidthFront - 100 + cubeSize, ukFront + heightFront / 2 + 50, cubeSize, 0, 0, 0.7853981633974483, "cubeFront_" & CStr(cabAreaidCAprop) & "_" & CStr(frontC) & "_r", cabAreaidCAprop, 0, 1)
        End If

    End Sub

End Module
