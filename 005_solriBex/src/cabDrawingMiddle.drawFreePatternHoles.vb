' Places the drillings of one free hole pattern on the parts around a cabinet area, and may book
' the pattern as hardware in the parts list. In some cases a TIPON pattern that is booked in the
' parts list gets up to three holes in the first top part, and the method then returns. Otherwise
' each hole gets a name and a target code TB, built from its reference ID, holePartDrilled and
' direction. It then goes either to a drawNewPart routine or, by its reference-ID family, to the
' left, right, top, bottom, back or front parts. Direction x, which can change during a pass, is
' put back after each hole.
Option Strict Off
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports devDept.Geometry
Imports devDept.Graphics
Imports devDept.Eyeshot

Partial Module cabDrawingMiddle

    ''' <summary>
    ''' cabAreaIN gives the position, size and neighbouring part ids of the area, and pattern gives
    ''' the holes, name, type and parts-list data. mirrorInX measures X from the right bound instead
    ''' of the left and swaps the left and right target codes. changeMinX and changeMaxX replace the
    ''' area's left and right X bounds when they are not -1, so -1 itself can never be passed as a
    ''' real bound. Nothing is returned. All results are drillings handed to the parts and entries
    ''' added to the parts list.
    ''' </summary>
    Public Sub drawFreePatternHoles(cabAreaIN As cabArea, pattern As cncFreePattern, Optional mirrorInX As Boolean = False, Optional changeMinX As Double = -1, Optional changeMaxX As Double = -1)

        ' einzeichnen von freien Löchern
        If cabMath.checkVersionOK(202428) = False AndAlso cabAreaIN.idCI > 0 Then Exit Sub

        ' These six values are the bounding box of the part being tested. Each branch calls
        ' getPartXYZMinMax with the current part id and hole, and reads them only after that call.
        ' They are shared across all parts and holes, so a value left over from an earlier part or
        ' hole is never read before that call.
        Dim minXTeil As Double, minYteil As Double, minZteil As Double
        Dim maxXTeil As Double, maxYteil As Double, maxZteil As Double

        ' holeName is the working name. The parts-list path may append _L or _R, and the hole loop
        ' later replaces it for every hole with holeBaseName plus a bracketed position text.
        ' holeBaseName keeps the unchanged pattern name. The TIPON fallback on top parts and the
        ' comparisons with cabBackWallMount read holeBaseName, so neither decoration affects those
        ' tests.
        Dim holeName As String = pattern.freePatternName
        Dim holeBaseName As String = pattern.freePatternName

        ' ab hier Version 04.04
        If pattern.freePatternPartList = True Then
            ' startPelraTo chooses between two booking paths. When it is set, the pattern is
            ' booked with the area width, and the fronts are examined for the TIPON drilling
            ' below. When it is clear, the pattern is booked with width 0 and all holes are left
            ' to the general loop further down.
            If startPelraTo = True Then
                ' A TIPON pattern on an area without fronts skips this whole block. It is then
                ' neither booked nor drilled here, and reaches the general loop unchanged. Every
                ' other pattern, or a TIPON pattern on an area that has fronts, is booked below
                ' and may take the early TIPON path.
                If cabAreaIN.cabAreaParameters.fronts.Count > 0 Or holeName.ToUpper.Contains("TIPON") = False Then
                    'hier muss man differenzieren der Beschlag 3-69 für Tipon und Normal unterscheidet
                    ' geht aber nur bei einer Frontenart (in vielen Fällen sowieso)
                    If pattern.freePatternType = "Schloss" And holeName.ToUpper.Contains("TIPON") = False Then
                        ' bei Tipon wird nix am namen gemacht
                        If mirrorInX = True Then
                            ' A mirrored fitting gets _L and an unmirrored one gets _R. The suffix
                            ' only reaches the parts-list entries. The TIPON drilling below needs
                            ' TIPON in the name, which this branch excludes, and the hole loop
                            ' rebuilds holeName from holeBaseName for every hole.
                            holeName = holeName + "_L"
                        Else
                            holeName = holeName + "_R"
                        End If
                    End If
                    ' One parts-list entry is added per unit. The amount is text read with Val,
                    ' which reads leading digits only, so "3" gives three calls and any value
                    ' below 1 gives none. Option Strict Off lets the Double from Val serve as the
                    ' Integer loop bound.
                    For counter As Integer = 1 To Val(pattern.freePatternAmountInPartList)
                        ' Each entry carries the pattern's price and description and the area
                        ' width twice, once as a number and once as text, with True as the last
                        ' argument. The frontArt 2 booking below passes the width, an empty text
                        ' and False. The old path passes 0, an empty text and False.
                        cabDrawing.addHWtoPartList(holeName, pattern.freePatternPrice, pattern.freePatternDescription, cabAreaIN.widthprop, CStr(cabAreaIN.widthprop), True)
                    Next

                    ' jetzt noch die Löcher für die Fronten einzeichnen

                    ' von der Front die Art die die Loecher machen holen
                    Dim frontArt As Integer = 0
                    ' This Y offset moves the TIPON holes backward by the thickness of an inlay
                    ' front plus its distance. It stays 0 unless the area has fronts and its
                    ' Fronttype is 2, so areas with other front kinds get holes measured from the
                    ' area front itself.
                    Dim distFrontThickness As Double = 0
                    If cabAreaIN.cabAreaParameters.fronts.Count > 0 Then
                        ' Only the first front is inspected, which matches the German note that
                        ' only one front kind is handled. typeID 1 gives frontArt 1, which
                        ' measures the hole from the right edge. typeID 3 gives frontArt 2, which
                        ' places a pair of holes around the middle. Any other typeID, and an area
                        ' without fronts, leaves 0, which measures from the left edge.
                        If cabAreaIN.cabAreaParameters.fronts(0).typeID = 1 Then
                            frontArt = 1
                        ElseIf cabAreaIN.cabAreaParameters.fronts(0).typeID = 3 Then
                            frontArt = 2
                        End If

                        ' noch die Glasstärke aufrechnen wenn eingelegte Front
                        If cabAreaIN.cabAreaParameters.Fronttype = 2 Then
                            ' eingelegte Front die Einlegstärke berücksichtigen (cabDistInlayFront)
                            Dim distInlayfront As Double = cabParameterList(cabParameterActive).cabDistInlayFront
                            ' The parent area's offsetInlayFront replaces the global
                            ' cabDistInlayFront whenever it is not 0. The parent is looked up by
                            ' idParentCAprop in cabAreaList of the active parameter set. Example:
                            ' front thickness 19 and cabDistInlayFront 2 give 21. With a parent
                            ' offset of 5 the result is 24.
                            If cabParameterList(cabParameterActive).cabAreaList(cabAreaIN.idParentCAprop).cabAreaParameters.offsetInlayFront <> 0 Then
                                distInlayfront = cabParameterList(cabParameterActive).cabAreaList(cabAreaIN.idParentCAprop).cabAreaParameters.offsetInlayFront
                            End If
                            distFrontThickness = cabAreaIN.cabAreaParameters.fronts(0).useFrontThickness + distInlayfront
                        End If

                    End If


                    ' das Loch fürs Topfscharnier einzeichnen
                    If holeName.ToUpper.Contains("TIPON") = True And cabAreaIN.idTopprop.Count > 0 And (frontArt = 0 Or frontArt = 1 Or frontArt = 2) Then ' oder dann wenn es links oder rechts kein seitenteil gibt?
                        ' Only the first top part receives these drillings, even when the area
                        ' lists several. The block also needs at least one top part. A TIPON
                        ' pattern on an area without top parts falls through to the general loop,
                        ' where the reference-ID branches handle it.
                        Dim idSeitenteil As Integer = cabAreaIN.idTopprop(0)
                        ' Hole 0 of the pattern fixes the start point. X is measured from the
                        ' area's left edge. Y is the area front plus hole Y plus the inlay offset.
                        ' Z is measured from the area's top face, because posZprop plus heightprop
                        ' is the top. Diameter and depth also come from hole 0.
                        Dim posX As Double = cabAreaIN.posXprop + pattern.freePatternHoles(0).holePosX
                        Dim posY As Double = cabAreaIN.posYprop + pattern.freePatternHoles(0).holePosY + distFrontThickness
                        Dim posZ As Double = cabAreaIN.posZprop + cabAreaIN.heightprop + pattern.freePatternHoles(0).holePosZ
                        Dim diameter As Double = pattern.freePatternHoles(0).holeDiameter
                        Dim depth As Double = pattern.freePatternHoles(0).holeDepth

                        ' frontArt moves the X reference. Example with posXprop 0, width 600 and
                        ' hole X 40: frontArt 0 keeps 40, frontArt 1 gives 600 - 40 = 560, and
                        ' frontArt 2 gives 300 - 40 = 260. The rotation correction below starts
                        ' from these values.
                        If frontArt = 1 Then
                            posX = cabAreaIN.posXprop + cabAreaIN.widthprop - pattern.freePatternHoles(0).holePosX
                        ElseIf frontArt = 2 Then
                            posX = cabAreaIN.posXprop + cabAreaIN.widthprop / 2 - pattern.freePatternHoles(0).holePosX
                        End If

                        ' das ganze ist jetzt nur in den außen fällen gelöst wenn rotiert wird um die x-Achse muss das hier noch genauer berechnet werden

                        ' jetzt den Winkel beachten wenn risse schräg stehen
                        If cabParameterList(cabParameterActive).cabPartList(idSeitenteil).rotateYprop <> 0 And cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                            ' This correction runs only when the first top part has a rotateYprop
                            ' that is not 0 and the active parameter set's cabAngleZprop is 0.
                            ' rotateYprop goes through calcDegToRad, and the result is used as the
                            ' angle for Sin and Cos.
                            Dim angleTurnY As Double = calcDegToRad(cabParameterList(cabParameterActive).cabPartList(idSeitenteil).rotateYprop)
                            ' heightOfPart is the distance from the top face of this area up to
                            ' cabParaHeightprop of the active parameter set. It is passed with
                            ' xAreaTemp, slSZ and slA to maxHeightatXLeft, whose result becomes
                            ' the base of the corrected Z instead of the area top.
                            Dim heightOfPart As Double = cabParameterList(cabParameterActive).cabParaHeightprop - (cabAreaIN.posZprop + cabAreaIN.heightprop)

                            ' xAreaTemp removes the unrotated hole offset again, so the offset can
                            ' be added back as rotated components. For frontArt 0 it equals
                            ' posXprop. For frontArt 1 it is posXprop + width - 2 * hole X. For
                            ' frontArt 2 it is posXprop + width / 2 - 2 * hole X.
                            Dim xAreaTemp As Double = posX - pattern.freePatternHoles(0).holePosX
                            ' Hole X and hole Z are turned through the angle. Example with
                            ' angleTurnY 0.5236 (30 degrees in radians), hole X 10 and hole Z 0:
                            ' xAdd = 8.66, zHoleAdd = 5, zAdd = 0 and zAdd2 = 0. X becomes
                            ' xAreaTemp + 8.66, and Z becomes the maxHeightatXLeft result + 5
                            ' minus half the diameter.
                            Dim xAdd As Double = Math.Cos(angleTurnY) * pattern.freePatternHoles(0).holePosX
                            Dim zHoleAdd As Double = Math.Sin(angleTurnY) * pattern.freePatternHoles(0).holePosX

                            Dim zAdd As Double = Math.Sin(angleTurnY) * pattern.freePatternHoles(0).holePosZ
                            Dim zAdd2 As Double = Math.Cos(angleTurnY) * pattern.freePatternHoles(0).holePosZ

                            posX = xAreaTemp + xAdd + zAdd
                            posZ = maxHeightatXLeft(xAreaTemp, xAreaTemp, 1, heightOfPart, slSZ, slA) + zHoleAdd + zAdd2 - pattern.freePatternHoles(0).holeDiameter / 2
                        End If

                        ' Hole 0 is drilled along +Y into the first top part. Start and end share
                        ' X and Z, and the end lies depth further in Y. The arguments are start X,
                        ' Y and Z, end X, Y and Z, diameter, depth, name and a last value, which
                        ' is 1001 for every drilling in this block.
                        changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idSeitenteil,
                                           New cabParts.Drilling(posX,
                                                           posY,
                                                           posZ,
                                                           posX,
                                                           posY + depth,
                                                           posZ,
                                                           diameter,
                                                           depth,
                                                           holeName,
                                                           1001))
                        ' frontArt 2 books the fitting a second time, with an empty width text and
                        ' False. It also drills a second hole at the middle plus hole X, mirrored
                        ' about the middle. Example: width 600 and hole X 40 give 260 for the
                        ' first hole and 340 for this one.
                        If frontArt = 2 Then
                            For counter As Integer = 1 To Val(pattern.freePatternAmountInPartList)
                                cabDrawing.addHWtoPartList(holeName, pattern.freePatternPrice, pattern.freePatternDescription, cabAreaIN.widthprop, "", False)
                            Next
                            ' This is the mirror hole. Y, Z, diameter and depth are the values of
                            ' the first hole, including any rotation correction, so both holes of
                            ' the pair share height and depth. posX keeps this value, and holes 1
                            ' and 2 below step from it.
                            posX = cabAreaIN.posXprop + cabAreaIN.widthprop / 2 + pattern.freePatternHoles(0).holePosX
                            changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idSeitenteil,
                                           New cabParts.Drilling(posX,
                                                           posY,
                                                           posZ,
                                                           posX,
                                                           posY + depth,
                                                           posZ,
                                                           diameter,
                                                           depth,
                                                           holeName,
                                                           1001))
                        End If
                        ' Hole 1 is placed by its offset from hole 0, added to the last hole
                        ' drilled, and is drilled along +Z, unlike hole 0. With frontArt 2 the
                        ' last hole is the mirror hole, so hole 1 follows it. Example: hole 0 at X
                        ' 40 and hole 1 at X 52 move X by 12, from 340 to 352.
                        If pattern.freePatternHoles.Count > 1 Then
                            posX = posX + pattern.freePatternHoles(1).holePosX - pattern.freePatternHoles(0).holePosX
                            posY = posY + pattern.freePatternHoles(1).holePosY - pattern.freePatternHoles(0).holePosY
                            posZ = posZ + pattern.freePatternHoles(1).holePosZ - pattern.freePatternHoles(0).holePosZ
                            diameter = pattern.freePatternHoles(1).holeDiameter
                            depth = pattern.freePatternHoles(1).holeDepth
                            changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idSeitenteil,
                                           New cabParts.Drilling(posX,
                                                           posY,
                                                           posZ,
                                                           posX,
                                                           posY,
                                                           posZ + depth,
                                                           diameter,
                                                           depth,
                                                           holeName,
                                                           1001))
                        End If
                        ' Hole 2 steps from hole 1 in the same way. Pattern holes after the third
                        ' are not drilled by this block. The block ends with Exit Sub, so the loop
                        ' further down does not drill them either.
                        If pattern.freePatternHoles.Count > 2 Then
                            posX = posX + pattern.freePatternHoles(2).holePosX - pattern.freePatternHoles(1).holePosX
                            posY = posY + pattern.freePatternHoles(2).holePosY - pattern.freePatternHoles(1).holePosY
                            posZ = posZ + pattern.freePatternHoles(2).holePosZ - pattern.freePatternHoles(1).holePosZ
                            diameter = pattern.freePatternHoles(2).holeDiameter
                            depth = pattern.freePatternHoles(2).holeDepth
                            changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idSeitenteil,
                                           New cabParts.Drilling(posX,
                                                           posY,
                                                           posZ,
                                                           posX,
                                                           posY,
                                                           posZ + depth,
                                                           diameter,
                                                           depth,
                                                           holeName,
                                                           1001))
                        End If

                        ' For frontArt 2 the left hole of the pair gets its own holes 1 and 2. X
                        ' restarts at the middle minus hole X and steps by the same offset. Y and
                        ' Z are rebuilt from the area and each hole's own values, so the rotation
                        ' correction above is not used here. Example: 260 + 12 = 272, beside 352
                        ' on the mirror side.
                        If frontArt = 2 Then
                            posX = cabAreaIN.posXprop + cabAreaIN.widthprop / 2 - pattern.freePatternHoles(0).holePosX
                            If pattern.freePatternHoles.Count > 1 Then
                                posX = posX + pattern.freePatternHoles(1).holePosX - pattern.freePatternHoles(0).holePosX
                                posY = cabAreaIN.posYprop + pattern.freePatternHoles(1).holePosY + distFrontThickness
                                posZ = cabAreaIN.posZprop + cabAreaIN.heightprop + pattern.freePatternHoles(1).holePosZ
                                diameter = pattern.freePatternHoles(1).holeDiameter
                                depth = pattern.freePatternHoles(1).holeDepth
                                changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idSeitenteil,
                                           New cabParts.Drilling(posX,
                                                           posY,
                                                           posZ,
                                                           posX,
                                                           posY,
                                                           posZ + depth,
                                                           diameter,
                                                           depth,
                                                           holeName,
                                                           1001))

                                ' Hole 2 of the left side steps from hole 1 in X, while its Y and
                                ' Z again come straight from the area and hole 2's own values.
                                ' This gives the left side three drillings in all, the same as the
                                ' mirror side.
                                If pattern.freePatternHoles.Count > 2 Then
                                    posX = posX + pattern.freePatternHoles(2).holePosX - pattern.freePatternHoles(1).holePosX
                                    posY = cabAreaIN.posYprop + pattern.freePatternHoles(2).holePosY + distFrontThickness
                                    posZ = cabAreaIN.posZprop + cabAreaIN.heightprop + pattern.freePatternHoles(2).holePosZ
                                    diameter = pattern.freePatternHoles(2).holeDiameter
                                    depth = pattern.freePatternHoles(2).holeDepth
                                    changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idSeitenteil,
                                           New cabParts.Drilling(posX,
                                                           posY,
                                                           posZ,
                                                           posX,
                                                           posY,
                                                           posZ + depth,
                                                           diameter,
                                                           depth,
                                                           holeName,
                                                           1001))
                                End If
                            End If
                        End If

                        ' Once the TIPON drillings are placed, the method returns, so the general
                        ' loop never handles this pattern. Without this exit the same holes would
                        ' also pass through the name building, TB remapping and reference-ID
                        ' branches below.
                        Exit Sub
                    End If
                End If
            Else
                ' alte 4.03 Version wenn keine pelrato-Version
                For counter As Integer = 1 To Val(pattern.freePatternAmountInPartList)
                    ' Without startPelraTo the parts list gets the amount with width 0, and the
                    ' holes are then placed by the general loop.
                    cabDrawing.addHWtoPartList(holeName, pattern.freePatternPrice, pattern.freePatternDescription, 0, "", False)
                Next
            End If

        End If

        ' die Größen der Bereiche definieren
        Dim stdPartHeight As Double = cabParameterList(cabParameterActive).partType(9).partTypeThicknessGes

        ' These are the area bounds that the branches use as reference edges. minx and maxx serve
        ' left- and right-based X. maxz and minz are the bases for Z values that come from
        ' equations. miny and maxy are only read in the reference 5 family, for the area's middle
        ' depth.
        Dim minx As Double = cabAreaIN.posXprop
        Dim maxx As Double = cabAreaIN.posXprop + cabAreaIN.widthprop
        Dim miny As Double = cabAreaIN.posYprop
        Dim maxy As Double = cabAreaIN.posYprop + cabAreaIN.depthprop
        Dim minz As Double = cabAreaIN.posZprop
        Dim maxz As Double = cabAreaIN.posZprop + cabAreaIN.heightprop

        ' -1 is the sentinel for keeping the area's own bound. Example: changeMinX 250 on an area
        ' from 0 to 600 narrows the X reference to 250..600. This moves every left-based X, every
        ' mirrored right-based X and the middle used by the reference 5 family.
        If changeMinX <> -1 Then minx = changeMinX
        If changeMaxX <> -1 Then maxx = changeMaxX

        Dim usePatternName As Boolean = False
        ' Decorated hole names depend on checkVersionOK(202428). The guard at the top calls
        ' cabMath.checkVersionOK with the same value and leaves early for areas with idCI above 0
        ' when it returns False.
        If checkVersionOK(202428) = True Then usePatternName = True

        ' wenn ich an einem Konstruktionsbereich bin wo z.B. nur block 2 vorhanden ist (aufwärtsklappen etc.)
        Dim cabAreaBack As cabArea = cabAreaIN
        ' When this area lists no back parts, the area just before it in cabAreaList (index
        ' idCAprop - 1) stands in. Only the back branches of the reference 1 and 2 families read
        ' cabAreaBack; the other families use this area's own back list. The idCAprop > 0 test
        ' keeps the index at 0 or above.
        If cabAreaIN.idBackprop.Count = 0 And cabParameterList(cabParameterActive).cabAreaList.Count > 1 And cabAreaIN.idCAprop > 0 Then
            cabAreaBack = cabParameterList(cabParameterActive).cabAreaList(cabAreaIN.idCAprop - 1)
        End If
        Dim cabAreaFront As cabArea = cabAreaIN
        ' wenn bei einer Konstruktionsgruppe keine Front drin ist die Front von oben nehmen
        If cabAreaIN.idFrontprop.Count = 0 And cabParameterList(cabParameterActive).cabAreaList.Count > 1 And cabAreaIN.idCAprop > 0 Then
            ' Without fronts of its own, the parent area's fronts are drilled. All front branches
            ' iterate cabAreaFront.idFrontprop. Only the reference 1 family also takes its
            ' equation context, base Y and base Z from cabAreaFront; the other families keep this
            ' area's position.
            cabAreaFront = cabParameterList(cabParameterActive).cabAreaList(cabAreaIN.idParentCAprop)
        End If

        ' These flags only look at reference 6 holes. frontBackType0 becomes True when the pattern
        ' has reference 6 holes with positive Z and also with negative Z. The reference 6 branches
        ' then leave out the cabHandleDistHoles shift. Example: Z values 16 and -16 set it, while
        ' 16 and 32 do not.
        Dim frontBackType0 As Boolean = False
        Dim frontBackType1 As Boolean = False
        Dim frontBackType2 As Boolean = False
        For Each holes As cncHoles In pattern.freePatternHoles
            If holes.holePosZ > 0 And holes.holeReferenceID = 6 Then frontBackType1 = True
            If holes.holePosZ < 0 And holes.holeReferenceID = 6 Then frontBackType2 = True
        Next
        If frontBackType1 = True And frontBackType2 = True Then frontBackType0 = True
        ' This is the main loop over all pattern holes. The body changes holes.holeDirection in
        ' several places, and the pattern owns those objects. The saved x is written back at the
        ' end of every pass, so the next hole and any later call see the original direction x.
        For Each holes As cncHoles In pattern.freePatternHoles
            ' Befehle für x-Evaluations
            Dim posXEval As String = ""
            If holes.holePosXEval <> "" Then
                posXEval = posXEval + "X" + holes.holePosXEval + " ; "
            Else
                ' The & operator formats the Double with the current culture. Under a culture with
                ' a decimal comma, a value such as 2.5 therefore appears as 2,5 in the hole name.
                posXEval = posXEval + "X=" & holes.holePosX & " ; "
            End If
            If holes.holePosYEval <> "" Then
                posXEval = posXEval + "Y" + holes.holePosYEval + " ; "
            Else
                posXEval = posXEval + "Y=" & holes.holePosY & " ; "
            End If
            If holes.holePosZEval <> "" Then
                posXEval = posXEval + "Z" + holes.holePosZEval + " ; "
            Else
                posXEval = posXEval + "Z=" & holes.holePosZ & " ; "
            End If
            If holes.holePosDepthEval <> "" Then
                posXEval = posXEval + "D" + holes.holePosDepthEval + " ; "
            Else
                posXEval = posXEval + "D=" & holes.holeDepth & " ; "
            End If

            ' Every value always adds text, so posXEval is never empty here, and the name depends
            ' on usePatternName alone. Example: base Hinge and the text above give "Hinge(X=32 ;
            ' Y=-37 ; Z=0 ; D=12 ; )". The StartsWith tests against doorLockName still match,
            ' because the base name stays at the front.
            If posXEval <> "" And usePatternName Then
                holeName = holeBaseName + "(" + posXEval + ")"
            Else
                holeName = holeBaseName
            End If

            ' aufgrund der drehung der Loecher muss das richtige Bohrloch angenommen werden.
            Dim x As Integer = CInt(holes.holeDirection.x)
            ' y is saved for the reference 3 front branch. In sub-areas that branch reverses
            ' direction y for each front part and writes y back after each one, so every part
            ' starts from the hole's own direction.
            Dim y As Double = holes.holeDirection.y
            ' depth is a local copy. It is passed to getPartXYZMinMax with every part and then
            ' used as the drill length, so each drilling uses the value present after that call
            ' rather than holes.holeDepth read afresh.
            Dim depth As Double = holes.holeDepth
            ' TB starts as the hole's holePartDrilled and is rewritten by the rules below. In the
            ' dispatch it picks the neighbour list: 11 left, 12 right, 13 top, 14 bottom, 15 back
            ' and 16 front. 0 and 1 lead only to certain branches of certain families.
            Dim TB As Integer = holes.holePartDrilled

            ' es kann sein das die teiletypen alle auf 16 sind und nur bestimmte referenzen ganz bestimmte bohrungen haben
            '  dann nur für diese referenz bohrungsart auf 16 anpassen
            If holes.holeReferenceID = 6 And TB = 16 And holes.holeDirection.x = -1 Then
                TB = 11
            ElseIf holes.holeReferenceID = 1 And TB = 16 And holes.holeDirection.z = 1 And holes.holePosZ = 0 Then
                TB = 12
            ElseIf holes.holeReferenceID = 14 And TB = 1 And holes.holeDirection.x = -1 Then
                TB = 11
            ElseIf holes.holeReferenceID = 21 And TB = 1 And holes.holeDirection.x = -1 Then
                TB = 11
            ElseIf holes.holeReferenceID = 11 And TB = 1 And holes.holeDirection.x = -1 Then
                TB = 11
            ElseIf holes.holeReferenceID = 13 And TB = 0 And holes.holeDirection.x = 1 Then
                TB = 12
            ElseIf holes.holeReferenceID = 4 And TB = 1 And holes.holeDirection.x = 1 Then
                TB = 12
            ElseIf holes.holeReferenceID = 24 And TB = 1 And holes.holeDirection.x = 1 Then
                TB = 12
            ElseIf holes.holeReferenceID = 2 And TB = 16 And holes.holeDirection.y = 1 And holeName.ToUpper.Contains("TIPON") = True Then
                TB = 13
            ElseIf holes.holeReferenceID = 21 And TB = 0 And holes.holeDirection.y = 1 Then
                TB = 15
            ElseIf holes.holeReferenceID = 1 And TB = 0 And holes.holeDirection.y = 1 Then
                TB = 13
            ElseIf holes.holeReferenceID = 22 And TB = 1 And holes.holeDirection.y = 1 Then
                TB = 15
            ElseIf holes.holeReferenceID = 23 And TB = 0 And holes.holeDirection.y = 1 Then
                TB = 15
            ElseIf holes.holeReferenceID = 24 And TB = 1 And holes.holeDirection.y = 1 Then
                TB = 15
            ElseIf holes.holeReferenceID = 31 And TB = 0 And holes.holeDirection.y = -1 Then
                TB = 15
            ElseIf holes.holeReferenceID = 31 And TB = 13 And holes.holeDirection.y = -1 Then
                TB = 15
            ElseIf holes.holeReferenceID = 32 And TB = 1 And holes.holeDirection.y = -1 Then
                TB = 15
            ElseIf holes.holeReferenceID = 33 And TB = 11 And holes.holeDirection.y = -1 Then
                TB = 15
            ElseIf holes.holeReferenceID = 31 And TB = 11 And holes.holeDirection.y = -1 Then
                TB = 15
            ElseIf holes.holeReferenceID = 1 And TB = 0 And holes.holeDirection.y = -1 Then
                TB = 16
            ElseIf holes.holeReferenceID = 1 And TB = 1 And holes.holeDirection.x = -1 Then
                TB = 11
            End If

            ' sachen spiegeln in X-Richtung
            If mirrorInX = True Then
                ' Mirroring swaps the left and right codes. Going from 11 to 12 also negates
                ' direction x, while going from 12 to 11 keeps it. The ElseIf swaps a code only
                ' once per hole. Example: TB 11 with direction x -1 becomes TB 12 with direction x
                ' 1.
                If TB = 11 Then
                    TB = 12
                    holes.holeDirection.x = -1 * holes.holeDirection.x
                ElseIf TB = 12 Then
                    TB = 11
                End If
            End If

            ' suchen nach Punkten die eine y-Referenz in der Unterseite haben
            If holes.holeReferenceID > 10 And holes.holeReferenceID < 20 And holes.holeDirection.y = 1 Then
                ' Any reference ID from 11 to 19 with direction y 1 ends on the back list. Because
                ' this runs after the table and the mirror swap, it overrides both. Example:
                ' reference 13, TB 0 and direction y 1 become TB 15.
                TB = 15
            End If

            ' wenn bei der oberseite eine Bohrung mit der höhe kommt die an einer Stelle im Seitenteil komme ich mit referenz 21 nicht drüber An.
            '   Einfach TB auf 13 ändern und fertig
            If TB = 0 And (holes.holeReferenceID = 1 Or holes.holeReferenceID = 21) And holes.holeDirection.z = 1 Then
                ' Holes still at TB 0 with reference 1 or 21 go to the top list when drilled in +Z
                ' or +X. These rules run after the mirror step and test for 0, so a code already
                ' set by the table or the swap is never changed by them.
                TB = 13
            End If

            If TB = 0 And (holes.holeReferenceID = 1 Or holes.holeReferenceID = 21) And holes.holeDirection.x = 1 Then
                TB = 13
            End If


            ' This is the matching rule for references 3 and 23. TB 0 drilled in -Z goes to the
            ' bottom list, which the reference 3 family serves with its TB 14 branch.
            If TB = 0 And (holes.holeReferenceID = 3 Or holes.holeReferenceID = 23) And holes.holeDirection.z = -1 Then
                TB = 14
            End If

            ' Hole types 5 to 10 bypass the reference dispatch. Each type is handed, with the
            ' area, its bounds, the hole and the pattern, to one drawNewPart routine named by a
            ' pair of axes, XY, YX, XZ, ZX, YZ or ZY. Processing then continues at the restore
            ' step and the next hole.
            If holes.holeType = 5 Then
                drawNewPartXY(cabAreaIN, minx, miny, minz, maxx, maxy, maxz, holes, pattern)
                GoTo nextDrillingPoint
            End If
            If holes.holeType = 6 Then
                drawNewPartYX(cabAreaIN, minx, miny, minz, maxx, maxy, maxz, holes, pattern)
                GoTo nextDrillingPoint
            End If
            If holes.holeType = 7 Then
                drawNewPartXZ(cabAreaIN, minx, miny, minz, maxx, maxy, maxz, holes, pattern)
                GoTo nextDrillingPoint
            End If
            If holes.holeType = 8 Then
                drawNewPartZX(cabAreaIN, minx, miny, minz, maxx, maxy, maxz, holes, pattern)
                GoTo nextDrillingPoint
            End If
            If holes.holeType = 9 Then
                drawNewPartYZ(cabAreaIN, minx, miny, minz, maxx, maxy, maxz, holes, pattern)
                GoTo nextDrillingPoint
            End If
            If holes.holeType = 10 Then
                drawNewPartZY(cabAreaIN, minx, miny, minz, maxx, maxy, maxz, holes, pattern)
                GoTo nextDrillingPoint
            End If


            ' In the reference ID, the ones digit picks the family and the tens digit the Y rule:
            ' x1 measures from the area front, 1x from the area back (posYprop + depthprop), 2x
            ' uses maxWert or minWert with the part's back, and 3x adds stdPartHeight. The
            ' reference 1 family measures X from minx and Z from the area top.
            If holes.holeReferenceID = 1 Or holes.holeReferenceID = 11 Or holes.holeReferenceID = 21 Or holes.holeReferenceID = 31 Then
                ' schleifentuerme am Seitenteil
                If TB = 11 And cabAreaIN.idLeftprop.Count > 0 Then ' oder dann wenn es links oder rechts kein seitenteil gibt?
                    ' Each left part is drilled in turn. A negative id, or the connector exclusion
                    ' below, ends the whole hole through GoTo nextDrillingPoint, so later parts in
                    ' the list are not drilled either.
                    For Each idTeil As Integer In cabAreaIN.idLeftprop
                        If idTeil < 0 Then GoTo nextDrillingPoint
                        ' excludeConnectorMSL = Stift raussetzen und Schliesmöglichkeitsbohrungen unterlassen um Platz zu schaffen
                        '   nur TipOn soll ohne Bohrung in die Rückseitenwand kommen, die Bohrkappen kommen mit unterseite
                        If cabAreaIN.cabAreaParameters.noConnectorsMSL And holeBaseName = cabParameterList(cabParameterActive).cabBackWallMount Then GoTo nextDrillingPoint
                        ' After this call the min/max variables are read as the current left
                        ' part's extent. Every overlap test below compares the hole's extent, its
                        ' centre plus or minus half the diameter, against them.
                        getPartXYZMinMax(minXTeil, minYteil, minZteil, maxXTeil, maxYteil, maxZteil, depth, idTeil, holes)

                        ' Mirroring measures the same distance from the right bound instead.
                        ' Example with minx 0, maxx 600 and hole X 32: 32 normally and 568
                        ' mirrored. In this branch X has no equation or fraction rule.
                        Dim posXAdd As Double = minx + holes.holePosX
                        If mirrorInX = True Then
                            posXAdd = maxx - holes.holePosX
                        End If

                        Dim posYAdd As Double = cabAreaIN.posYprop + holes.holePosY
                        Dim posZAdd As Double = cabAreaIN.posZprop + cabAreaIN.heightprop + holes.holePosZ
                        ' The Z eval text goes through cabMath.replaceVarInString with this area's
                        ' idCAprop. When the result starts with "=", it is solved with
                        ' cabMath.solveEquation and counted from maxz, the area top. Val reads
                        ' only a period as decimal separator, so commas are replaced first; "12,5"
                        ' would otherwise give 12.
                        Dim posZStr As String = cabMath.replaceVarInString(holes.holePosZEval, cabAreaIN.idCAprop, cabParameterActive, -1)
                        If posZStr.StartsWith("=") Then
                            Dim result = cabMath.solveEquation(posZStr)
                            posZAdd = maxz + Val(Replace(result.ToString, ",", "."))
                        ElseIf holes.holePosX <= 1 And holes.holePosX > 0 Then
                            posZAdd = minz + (maxZteil - minZteil) * holes.holePosZ
                        End If

                        If holes.holeReferenceID = 11 Then
                            ' Example of the Y rules with posYprop 0, depthprop 560, hole Y -37,
                            ' stdPartHeight 19 and maxYteil 580. Reference 1 gives -37, reference
                            ' 11 gives 523, reference 21 gives maxWert(523, 543), and reference 31
                            ' gives 542.
                            posYAdd = cabAreaIN.posYprop + cabAreaIN.depthprop + holes.holePosY
                        ElseIf holes.holeReferenceID = 21 Then
                            posYAdd = maxWert(cabAreaIN.posYprop + cabAreaIN.depthprop + holes.holePosY, maxYteil + holes.holePosY)
                        ElseIf holes.holeReferenceID = 31 Then
                            posYAdd = cabAreaIN.posYprop + cabAreaIN.depthprop + stdPartHeight + holes.holePosY
                        End If

                        ' über Tiefe suchen
                        If minYteil < posYAdd + holes.holeDiameter / 2 And maxYteil > posYAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.x) = 1 Then
                            ' Drilling along X needs the hole's Y band to overlap the part's Y
                            ' range. Example: Y 543 and diameter 8 give 539..547, which overlaps a
                            ' part from 0 to 580. The end point lies depth further along direction
                            ' x, at the same Y and Z.
                            cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                               New cabParts.Drilling(posXAdd,
                                                               posYAdd,
                                                               posZAdd,
                                                               posXAdd + holes.holeDirection.x * depth,
                                                               posYAdd,
                                                               posZAdd,
                                                               holes.holeDiameter,
                                                               depth,
                                                               holeName,
                                                               1001))
                            ' über Höhe suchen
                        ElseIf minZteil < posZAdd + holes.holeDiameter / 2 And maxZteil > posZAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.y) = 1 Then
                            ' Drilling along Y needs the Z band to overlap the part's height
                            ' instead. The axes are tried in the order X, Y, Z, and only the first
                            ' passing test adds a drilling. This Y drilling carries 270 as its
                            ' last value, the other two carry 1001.
                            cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                               New cabParts.Drilling(posXAdd,
                                                               posYAdd,
                                                               posZAdd,
                                                               posXAdd,
                                                               posYAdd + holes.holeDirection.y * depth,
                                                               posZAdd,
                                                               holes.holeDiameter,
                                                               depth,
                                                               holeName,
                                                               270))
                            ' Tiefe suchen wenn Fachboden in der breite ist
                        ElseIf minYteil < posYAdd + holes.holeDiameter / 2 And maxYteil > posYAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.z) = 1 Then
                            ' Along Z the start moves to the part face the drill enters: the top
                            ' for -Z and the bottom for +Z. Example: maxZteil 720, depth 12 and
                            ' direction -1 give a drilling from 720 down to 708.
                            If holes.holeDirection.z = -1 Then
                                posZAdd = maxZteil
                            ElseIf holes.holeDirection.z = 1 Then
                                posZAdd = minZteil
                            End If

                            cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                               New cabParts.Drilling(posXAdd,
                                                               posYAdd,
                                                               posZAdd,
                                                               posXAdd,
                                                               posYAdd,
                                                               posZAdd + holes.holeDirection.z * depth,
                                                               holes.holeDiameter,
                                                               depth,
                                                               holeName,
                                                               1001))
                        End If
                    Next

                    ' After the left parts the hole is finished. The other reference 1 branches
                    ' are not tried, even when no left part passed an overlap test.
                    GoTo nextDrillingPoint

                ElseIf (TB = 13 Or (TB = 12 And Math.Abs(holes.holeDirection.z) = 1)) And (cabAreaIN.idTopprop.Count > 0 Or cabParameterList(cabParameterActive).cabAreaList(cabAreaIN.idParentCAprop).idTopprop.Count > 0) Then
                    ' Oberseite am Seitenteil bohren, oder unterseite von oben

                    Dim idTopProp As List(Of Integer) = cabAreaIN.idTopprop
                    ' When this area has no top parts, the parent's list is used. This matches the
                    ' branch condition, which accepts top parts on either this area or its parent.
                    If idTopProp.Count = 0 Then idTopProp = cabParameterList(cabParameterActive).cabAreaList(cabAreaIN.idParentCAprop).idTopprop

                    For Each idTeil As Integer In idTopProp
                        If idTeil < 0 Then GoTo nextDrillingPoint
                        getPartXYZMinMax(minXTeil, minYteil, minZteil, maxXTeil, maxYteil, maxZteil, depth, idTeil, holes)
                        Dim posXAdd As Double = minx + holes.holePosX
                        ' X follows three rules in order. An eval text starting with "=" is solved
                        ' and counted from minx. Otherwise a hole X above 0 and up to 1 is taken
                        ' as a share of the part's width. Otherwise the raw offset from minx
                        ' stays. Example: X 0.5 on a part 400 wide gives minx + 200.
                        Dim posXStr As String = cabMath.replaceVarInString(holes.holePosXEval, cabAreaIN.idCAprop, cabParameterActive, -1)
                        If posXStr.StartsWith("=") Then
                            Dim result = cabMath.solveEquation(posXStr)
                            posXAdd = minx + Val(Replace(result.ToString, ",", "."))
                        ElseIf holes.holePosX <= 1 And holes.holePosX > 0 Then
                            posXAdd = minx + (maxXTeil - minXTeil) * holes.holePosX
                        End If
                        ' Mirroring runs last here. It replaces an equation or fraction result
                        ' with maxx minus the raw hole X, so a mirrored fraction of 0.5 gives maxx
                        ' - 0.5.
                        If mirrorInX = True Then
                            posXAdd = maxx - holes.holePosX
                        End If

                        Dim posYAdd As Double = cabAreaIN.posYprop + holes.holePosY
                        Dim posYStr As String = cabMath.replaceVarInString(holes.holePosYEval, cabAreaIN.idCAprop, cabParameterActive, -1)

                        ' front offset dazureichnen wenn notwendig
                        If cabAreaIN.cabAreaParameters.Fronttype = 2 And cabAreaIN.cabAreaParameters.fronts.Count > 0 Then
                            ' With an inlay front (Fronttype 2), the Y start moves back by the
                            ' front thickness plus cabDistInlayFront, or plus the area's own
                            ' offsetInlayFront when that is not 0. In this branch both arms, lock
                            ' fitting or not, add the same amounts. Example: 19 + 2 = 21.
                            If holeName.StartsWith(cabAreaIN.cabAreaParameters.fronts(0).doorLockName) And cabAreaIN.cabAreaParameters.fronts(0).doorLockName.Length > 2 Then ' muss ein Schloss sein
                                If cabAreaIN.cabAreaParameters.offsetInlayFront = 0 Then
                                    posYAdd += cabAreaIN.cabAreaParameters.fronts(0).useFrontThickness + cabParameterList(cabParameterActive).cabDistInlayFront
                                Else
                                    posYAdd += cabAreaIN.cabAreaParameters.fronts(0).useFrontThickness + cabAreaIN.cabAreaParameters.offsetInlayFront
                                End If
                            Else
                                If cabAreaIN.cabAreaParameters.offsetInlayFront = 0 Then
                                    posYAdd += cabAreaIN.cabAreaParameters.fronts(0).useFrontThickness + cabParameterList(cabParameterActive).cabDistInlayFront
                                Else
                                    posYAdd += cabAreaIN.cabAreaParameters.fronts(0).useFrontThickness + cabAreaIN.cabAreaParameters.offsetInlayFront
                                End If
                            End If
                        End If

                        Dim posZAdd As Double = cabAreaIN.posZprop + cabAreaIN.heightprop + holes.holePosZ
                        ' Z starts at the area top plus hole Z. An eval text replaces it with maxz
                        ' plus the solved value. This branch has no fractional rule for Z.
                        Dim posZStr As String = cabMath.replaceVarInString(holes.holePosZEval, cabAreaIN.idCAprop, cabParameterActive, -1)
                        If posZStr.StartsWith("=") Then
                            Dim result = cabMath.solveEquation(posZStr)
                            posZAdd = maxz + Val(Replace(result.ToString, ",", "."))
                        End If

                        If holes.holeReferenceID = 11 Then
                            ' These Y rules overwrite the inlay offset added above for references
                            ' 11, 21 and 31. Only plain reference 1 keeps that offset.
                            posYAdd = cabAreaIN.posYprop + cabAreaIN.depthprop + holes.holePosY
                        ElseIf holes.holeReferenceID = 21 Then
                            ' stattdessen nirgends bohren wenn nicht bei Zarge
                            posYAdd = minWert(cabAreaIN.posYprop + cabAreaIN.depthprop + holes.holePosY, maxYteil)
                            ' Reference 21 takes minWert of the area back and the part's maxYteil.
                            ' A part whose partName equals nameRail keeps the area back instead.
                            ' Example: area back plus hole Y of 523 with maxYteil 300 gives
                            ' minWert(523, 300), or 523 on a nameRail part.
                            If cabParameterList(cabParameterActive).cabPartList(idTeil).partName = nameRail Then
                                posYAdd = cabAreaIN.posYprop + cabAreaIN.depthprop + holes.holePosY
                            End If
                        ElseIf holes.holeReferenceID = 31 Then
                            posYAdd = cabAreaIN.posYprop + cabAreaIN.depthprop + stdPartHeight + holes.holePosY
                        End If

                        ' Unlike Z, the Y eval result is added to the Y found so far instead of
                        ' replacing it. A fraction adds that share of the part's depth. Example: Y
                        ' 0.25 on a part 560 deep adds 140 to the reference Y.
                        If posYStr.StartsWith("=") Then
                            Dim result = cabMath.solveEquation(posYStr)
                            posYAdd += Val(Replace(result.ToString, ",", "."))
                        ElseIf holes.holePosY <= 1 And holes.holePosY > 0 Then
                            posYAdd += (maxYteil - minYteil) * holes.holePosY
                        End If

                        ' The three axes are tried in the order X, Y, Z, each with its own overlap
                        ' test. A top part that passes none gets no drilling, and the loop moves
                        ' on to the next top part.
                        If minYteil < posYAdd + holes.holeDiameter / 2 And maxYteil > posYAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.x) = 1 Then
                            cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                               New cabParts.Drilling(posXAdd,
                                                               posYAdd,
                                                               posZAdd,
                                                               posXAdd + holes.holeDirection.x * depth,
                                                               posYAdd,
                                                               posZAdd,
                                                               holes.holeDiameter,
                                                               depth,
                                                               holeName,
                                                               1001))
                            ' nuten in der Tiefe
                        ElseIf minZteil < posZAdd + holes.holeDiameter / 2 And maxZteil > posZAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.y) = 1 Then
                            cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                               New cabParts.Drilling(posXAdd,
                                                               posYAdd,
                                                               posZAdd,
                                                               posXAdd,
                                                               posYAdd + holes.holeDirection.y * depth,
                                                               posZAdd,
                                                               holes.holeDiameter,
                                                               depth,
                                                               holeName,
                                                               270))
                        ElseIf minYteil < posYAdd + holes.holeDiameter / 2 And maxYteil > posYAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.z) = 1 Then
                            cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                               New cabParts.Drilling(posXAdd,
                                                               posYAdd,
                                                               posZAdd,
                                                               posXAdd,
                                                               posYAdd,
                                                               posZAdd + holes.holeDirection.z * depth,
                                                               holes.holeDiameter,
                                                               depth,
                                                               holeName,
                                                               1001))
                        End If
                    Next
                    GoTo nextDrillingPoint

                ElseIf TB = 16 And cabAreaFront.idFrontprop.Count > 0 Then
                    ' yPosVeri holds the left X of the first front part, as an Integer. It is the
                    ' base for X equations that begin with =$PLX$. It is set only when the first
                    ' id comes up, so later front parts reuse that value.
                    Dim yPosVeri As Integer = -1
                    For Each idTeil As Integer In cabAreaFront.idFrontprop
                        If idTeil < 0 Then GoTo nextDrillingPoint
                        getPartXYZMinMax(minXTeil, minYteil, minZteil, maxXTeil, maxYteil, maxZteil, depth, idTeil, holes)
                        If idTeil = cabAreaFront.idFrontprop(0) Then yPosVeri = CInt(minXTeil)
                        Dim posXAdd As Double = minx + holes.holePosX
                        ' Here the part id is passed as the last replaceVarInString argument,
                        ' where most branches pass -1 or -2. The equation context is cabAreaFront
                        ' rather than this area.
                        Dim posXStr As String = cabMath.replaceVarInString(holes.holePosXEval, cabAreaFront.idCAprop, cabParameterActive, idTeil)
                        If posXStr.StartsWith("=") Then
                            Dim result = cabMath.solveEquation(posXStr)
                            ' Equations that begin with =$PLX$ count from the first front's left
                            ' edge, and all others count from minx. Example: first front at X 3
                            ' and result 37 give 40 with =$PLX$, or minx + 37 otherwise.
                            If holes.holePosXEval.StartsWith("=$PLX$") Then
                                posXAdd = yPosVeri + Val(Replace(result.ToString, ",", "."))
                            Else
                                posXAdd = minx + Val(Replace(result.ToString, ",", "."))
                            End If
                        ElseIf holes.holePosX <= 1 And holes.holePosX > 0 Then
                            posXAdd = minx + (maxXTeil - minXTeil) * holes.holePosX
                        End If
                        ' Mirroring replaces any equation or fraction result with maxx minus the
                        ' raw hole X, as in the top branch.
                        If mirrorInX = True Then
                            posXAdd = maxx - holes.holePosX
                        End If

                        ' With exactly four fronts and REVEGO in the name, the third and fourth
                        ' fronts mirror X about the right edge: maxx plus partType(6)'s thickness
                        ' minus cabGapRightprop, minus X. Example: maxx 1000, thickness 19, gap 2
                        ' and X 150 give 867.
                        If cabAreaFront.idFrontprop.Count = 4 And holeName.ToUpper.Contains("REVEGO") Then
                            If idTeil = cabAreaFront.idFrontprop(2) Or idTeil = cabAreaFront.idFrontprop(3) Then
                                posXAdd = maxx + (cabParameterList(cabParameterActive).partType(6).partTypeThicknessGes - cabParameterList(cabParameterActive).cabGapRightprop) - posXAdd
                            End If
                        End If

                        ' Y starts at the front area's Y plus hole Y. A +Y hole on a front that
                        ' does not start before the area's Y starts at the front's min Y. A -Y
                        ' hole at or before the front's min Y starts at its max Y, so the drill
                        ' starts on the face it runs into.
                        Dim posYAdd As Double = cabAreaFront.posYprop + holes.holePosY
                        If cabAreaFront.posYprop <= minYteil And holes.holeDirection.y = 1 Then posYAdd = minYteil
                        If posYAdd <= minYteil And holes.holeDirection.y = -1 Then posYAdd = maxYteil

                        ' Parts whose partName equals nameSlidingDoor take the face chosen by
                        ' direction y alone, without the position tests above.
                        If cabParameterList(cabParameterActive).cabPartList(idTeil).partName = nameSlidingDoor Then
                            If holes.holeDirection.y = 1 Then posYAdd = minYteil
                            If holes.holeDirection.y = -1 Then posYAdd = maxYteil
                        End If

                        ' Z counts from the top of the front area, cabAreaFront, which is the
                        ' parent when this area has no fronts.
                        Dim posZAdd As Double = cabAreaFront.posZprop + cabAreaFront.heightprop + holes.holePosZ

                        Dim rotdB As Integer = 1000
                        If Not (maxXTeil < posXAdd + holes.holeDiameter / 2 Or minXTeil > posXAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.y) = -1) Then
                            If minYteil < posYAdd + holes.holeDiameter / 2 And maxYteil > posYAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.x) = 1 Then
                                cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                                   New cabParts.Drilling(posXAdd,
                                                                   posYAdd,
                                                                   posZAdd,
                                                                   posXAdd + holes.holeDirection.x * depth,
                                                                   posYAdd,
                                                                   posZAdd,
                                                                   holes.holeDiameter,
                                                                   depth,
                                                                   holeName,
                                                                   90))
                            ElseIf minZteil < posZAdd + holes.holeDiameter / 2 And maxZteil > posZAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.y) = 1 Then
                                ' A Y drilling on a front is added only when the hole centre lies
                                ' strictly inside that front's X range, so each front of a row
                                ' gets only the holes that fall on it.
                                If posXAdd < maxXTeil And posXAdd > minXTeil Then
                                    cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                                       New cabParts.Drilling(posXAdd,
                                                                       posYAdd,
                                                                       posZAdd,
                                                                       posXAdd,
                                                                       posYAdd + holes.holeDirection.y * depth,
                                                                       posZAdd,
                                                                       holes.holeDiameter,
                                                                       depth,
                                                                       holeName,
                                                                       1001))
                                End If
                            ElseIf minYteil < posYAdd + holes.holeDiameter / 2 And maxYteil > posYAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.z) = 1 Then
                                ' For Z drillings the last value is 0 for +Z and 180 for -Z. In
                                ' this branch the X drilling carries 90 and the Y drilling 1001.
                                rotdB = 0
                                If holes.holeDirection.z = -1 Then
                                    rotdB = 180
                                End If
                                cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                                   New cabParts.Drilling(posXAdd,
                                                               posYAdd,
                                                               posZAdd,
                                                               posXAdd,
                                                               posYAdd,
                                                               posZAdd + holes.holeDirection.z * depth,
                                                               holes.holeDiameter,
                                                               depth,
                                                               holeName,
                                                               rotdB))
                            End If
                        End If
                    Next
                    GoTo nextDrillingPoint

                ElseIf TB = 15 And holes.holeReferenceID <> 1 And cabAreaBack.idBackprop.Count > 0 Then
                    ' backpart die ganze Lochgeschichten da draufhauen
                    Dim idBack As New List(Of Integer)
                    ' The back list merges the back area's parts with its parent's and skips
                    ' duplicates, so a part listed on both is drilled only once.
                    For Each idBackpart As Integer In cabAreaBack.idBackprop
                        If idBack.Contains(idBackpart) = False Then idBack.Add(idBackpart)
                    Next
                    If cabParameterList(cabParameterActive).cabAreaList(cabAreaBack.idParentCAprop).idBackprop.Count > 0 Then
                        For Each idBackpart As Integer In cabParameterList(cabParameterActive).cabAreaList(cabAreaBack.idParentCAprop).idBackprop
                            If idBack.Contains(idBackpart) = False Then idBack.Add(idBackpart)
                        Next
                    End If
                    ' A negative id ends the hole. When noConnectorsMSL is set on the back area, a
                    ' pattern whose base name equals cabBackWallMount is skipped entirely. The
                    ' test uses holeBaseName, so the decorated name does not matter.
                    For Each idTeil As Integer In idBack
                        If idTeil < 0 Then GoTo nextDrillingPoint
                        ' excludeConnectorMSL = Stift raussetzen und Schliesmöglichkeitsbohrungen unterlassen um Platz zu schaffen
                        '   nur TipOn soll ohne Bohrung in die Rückseitenwand kommen, die Bohrkappen kommen mit unterseite
                        If cabAreaBack.cabAreaParameters.noConnectorsMSL And holeBaseName = cabParameterList(cabParameterActive).cabBackWallMount Then GoTo nextDrillingPoint
                        getPartXYZMinMax(minXTeil, minYteil, minZteil, maxXTeil, maxYteil, maxZteil, depth, idTeil, holes)

                        Dim posXAdd As Double = minx + holes.holePosX
                        Dim posXStr As String = cabMath.replaceVarInString(holes.holePosXEval, cabAreaBack.idCAprop, cabParameterActive, -1)
                        If posXStr.StartsWith("=") Then
                            Dim result = cabMath.solveEquation(posXStr)
                            posXAdd = minx + Val(Replace(result.ToString, ",", "."))
                        ElseIf holes.holePosX <= 1 And holes.holePosX > 0 Then
                            ' The fraction here scales the area width, maxx - minx, not the part
                            ' width as in the top branch. Example: area 0..600 and X 0.5 give 300.
                            posXAdd = minx + (maxx - minx) * holes.holePosX
                        End If
                        If mirrorInX = True Then
                            posXAdd = maxx - holes.holePosX
                        End If

                        Dim posYAdd As Double = cabAreaBack.posYprop + holes.holePosY
                        ' Y comes from the back area, while Z comes from this area's top. When
                        ' cabAreaBack stands in for an area without backs, the two can therefore
                        ' come from different areas.
                        Dim posZAdd As Double = cabAreaIN.posZprop + cabAreaIN.heightprop + holes.holePosZ
                        Dim posZStr As String = cabMath.replaceVarInString(holes.holePosZEval, cabAreaBack.idCAprop, cabParameterActive, -1)
                        If posZStr.StartsWith("=") Then
                            Dim result = cabMath.solveEquation(posZStr)
                            posZAdd = maxz + Val(Replace(result.ToString, ",", "."))
                        ElseIf holes.holePosZ <= 1 And holes.holePosZ > 0 Then
                            posZAdd = minz + (maxZteil - minZteil) * holes.holePosZ
                        End If

                        If holes.holeReferenceID = 11 Then
                            posYAdd = cabAreaBack.posYprop + cabAreaBack.depthprop + holes.holePosY
                        ElseIf holes.holeReferenceID = 21 Then
                            posYAdd = maxWert(cabAreaBack.posYprop + cabAreaBack.depthprop + holes.holePosY, maxYteil)
                            ' For reference 21, a +Y drilling starts at the part's front face.
                            ' Other directions start at maxWert of the back area's back plus hole
                            ' Y and the part's back.
                            If holes.holeDirection.y = 1 Then posYAdd = minYteil
                        ElseIf holes.holeReferenceID = 31 Then
                            posYAdd = cabAreaBack.posYprop + cabAreaBack.depthprop + stdPartHeight + holes.holePosY
                        End If

                        ' über Tiefe suchen
                        If minYteil < posYAdd + holes.holeDiameter / 2 And maxYteil > posYAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.x) = 1 Then
                            cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                               New cabParts.Drilling(posXAdd,
                                                               posYAdd,
                                                               posZAdd,
                                                               posXAdd + holes.holeDirection.x * depth,
                                                               posYAdd,
                                                               posZAdd,
                                                               holes.holeDiameter,
                                                               depth,
                                                               holeName,
                                                               1001))
                            ' über Höhe suchen
                        Else
                            ' Only drillings that are not along X reach these skips. The first
                            ' skips a part for a Haengeschrankbeschlag pattern when all of these
                            ' hold: the back area's first left part has partType 8, the part
                            ' starts more than 20 left of the back area, the hole runs along Y,
                            ' and the area is neither first nor last in its row.
                            If cabAreaBack.idLeftprop.Count > 0 Then
                                If cabParameterList(cabParameterActive).cabPartList(cabAreaBack.idLeftprop.First).partType = 8 And pattern.freePatternType = "Haengeschrankbeschlag" Then
                                    If minXTeil + 20 < cabAreaBack.posXprop Then
                                        If Math.Abs(holes.holeDirection.y) = 1 Then
                                            If cabAreaBack.firstInRowprop = False And cabAreaBack.lastInRowprop = False Then
                                                ' Skipping jumps to nextHoleBackBacken, which
                                                ' continues with the next back part rather than the
                                                ' next hole.
                                                GoTo nextHoleBackBacken
                                            End If
                                        End If
                                    End If
                                End If
                                ' In a sub-area (idSubAreaprop 10 or more), a +Y drilling is left
                                ' out on back parts that start in front of the back area's Y.
                                If cabAreaBack.idSubAreaprop >= 10 Then
                                    If minYteil < cabAreaBack.posYprop And holes.holeDirection.y = 1 Then
                                        ' for fach andübeln
                                        GoTo nextHoleBackBacken
                                    End If
                                End If
                                If minZteil < posZAdd + holes.holeDiameter / 2 And maxZteil > posZAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.y) = 1 Then
                                    cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                                       New cabParts.Drilling(posXAdd,
                                                                       posYAdd,
                                                                       posZAdd,
                                                                       posXAdd,
                                                                       posYAdd + holes.holeDirection.y * depth,
                                                                       posZAdd,
                                                                       holes.holeDiameter,
                                                                       depth,
                                                                       holeName,
                                                                       1001))
                                    ' nuten in der Tiefe
                                ElseIf minYteil < posYAdd + holes.holeDiameter / 2 And maxYteil > posYAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.z) = 1 Then
                                    cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                                       New cabParts.Drilling(posXAdd,
                                                                       posYAdd,
                                                                       posZAdd,
                                                                       posXAdd,
                                                                       posYAdd,
                                                                       posZAdd + holes.holeDirection.z * depth,
                                                                       holes.holeDiameter,
                                                                       depth,
                                                                       holeName,
                                                                       1001))
                                End If

                            Else
                                ' Without left parts on the back area neither skip applies. The Y
                                ' and Z tests are otherwise the same.
                                If minZteil < posZAdd + holes.holeDiameter / 2 And maxZteil > posZAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.y) = 1 Then
                                    cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                                       New cabParts.Drilling(posXAdd,
                                                                       posYAdd,
                                                                       posZAdd,
                                                                       posXAdd,
                                                                       posYAdd + holes.holeDirection.y * depth,
                                                                       posZAdd,
                                                                       holes.holeDiameter,
                                                                       depth,
                                                                       holeName,
                                                                       1001))
                                    ' Tiefe suchen wenn Fachboden in der breite ist
                                ElseIf minYteil < posYAdd + holes.holeDiameter / 2 And maxYteil > posYAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.z) = 1 Then
                                    cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                                       New cabParts.Drilling(posXAdd,
                                                                       posYAdd,
                                                                       posZAdd,
                                                                       posXAdd,
                                                                       posYAdd,
                                                                       posZAdd + holes.holeDirection.z * depth,
                                                                       holes.holeDiameter,
                                                                       depth,
                                                                       holeName,
                                                                       1001))

                                End If
                            End If

                        End If
' This label ends the back-part loop body, and jumping here continues with the next back part.
nextHoleBackBacken:
                    Next

                    GoTo nextDrillingPoint
                ElseIf TB = 12 And cabAreaIN.idRightprop.Count > 0 Then ' oder dann wenn es links oder rechts kein seitenteil gibt?
                    ' These are the right parts for the reference 1 family. X is taken from minx
                    ' like the left parts. The X and Z drillings carry 1000 as last value and the
                    ' Y drilling 270.
                    For Each idTeil As Integer In cabAreaIN.idRightprop
                        If idTeil < 0 Then GoTo nextDrillingPoint

                        getPartXYZMinMax(minXTeil, minYteil, minZteil, maxXTeil, maxYteil, maxZteil, depth, idTeil, holes)
                        Dim posXAdd As Double = minx + holes.holePosX
                        If mirrorInX = True Then
                            posXAdd = maxx - holes.holePosX
                        End If

                        Dim posYAdd As Double = cabAreaIN.posYprop + holes.holePosY
                        Dim posZAdd As Double = cabAreaIN.posZprop + cabAreaIN.heightprop + holes.holePosZ
                        If holes.holeReferenceID = 12 Then
                            posYAdd = cabAreaIN.posYprop + cabAreaIN.depthprop + holes.holePosY
                        ElseIf holes.holeReferenceID = 22 Then
                            posYAdd = maxWert(cabAreaIN.posYprop + cabAreaIN.depthprop + holes.holePosY, maxYteil)
                        ElseIf holes.holeReferenceID = 32 Then
                            posYAdd = cabAreaIN.posYprop + cabAreaIN.depthprop + stdPartHeight + holes.holePosY
                        End If

                        If minYteil < posYAdd + holes.holeDiameter / 2 And maxYteil > posYAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.x) = 1 Then
                            cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                               New cabParts.Drilling(posXAdd,
                                                               posYAdd,
                                                               posZAdd,
                                                               posXAdd + holes.holeDirection.x * depth,
                                                               posYAdd,
                                                               posZAdd,
                                                               holes.holeDiameter,
                                                               depth,
                                                               holeName,
                                                               1000))
                        ElseIf minZteil < posZAdd + holes.holeDiameter / 2 And maxZteil > posZAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.y) = 1 Then
                            cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                               New cabParts.Drilling(posXAdd,
                                                               posYAdd,
                                                               posZAdd,
                                                               posXAdd,
                                                               posYAdd + holes.holeDirection.y * depth,
                                                               posZAdd,
                                                               holes.holeDiameter,
                                                               depth,
                                                               holeName,
                                                               270))
                        ElseIf minYteil < posYAdd + holes.holeDiameter / 2 And maxYteil > posYAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.z) = 1 Then

                            cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                               New cabParts.Drilling(posXAdd,
                                                               posYAdd,
                                                               posZAdd,
                                                               posXAdd,
                                                               posYAdd,
                                                               posZAdd + holes.holeDirection.z * depth,
                                                               holes.holeDiameter,
                                                               depth,
                                                               holeName,
                                                               1000))
                        End If
                    Next

                    ' After the right parts the hole is finished. A hole whose TB matches none of
                    ' this family's branches also falls through to the restore step without
                    ' drilling.
                    GoTo nextDrillingPoint
                End If

                ' referenzpunkt von vorne unten links
            ElseIf holes.holeReferenceID = 2 Or holes.holeReferenceID = 12 Or holes.holeReferenceID = 22 Or holes.holeReferenceID = 32 Then
                ' TB == 13 das gleiche wie oben
                If holes.holeDirection.z = 1 And holes.holePosZ >= 0 Then
                    ' Any +Z hole at Z 0 or above is sent to the top list here, whatever the table
                    ' chose. Example: a TB 16 hole with direction z 1 and Z 10 goes to the top
                    ' parts.
                    TB = 13
                End If

                If holes.holeDirection.x = -1 And holes.holePosX = 0 And TB = 16 Then
                    ' A front hole lying exactly at X 0 and pointing in -X goes to the right parts
                    ' instead, pointing in +X.
                    TB = 12
                    holes.holeDirection.x = 1
                End If

                ' TB 1 is accepted as well as 12. Unremapped TB 1 holes of this family go to the
                ' right parts when there are any, and otherwise to the top parts in the next
                ' branch.
                If (TB = 12 Or TB = 1) And cabAreaIN.idRightprop.Count > 0 Then
                    For Each idTeil As Integer In cabAreaIN.idRightprop
                        If idTeil < 0 Then GoTo nextDrillingPoint
                        ' excludeConnectorMSL = Stift raussetzen und Schliesmöglichkeitsbohrungen unterlassen um Platz zu schaffen
                        '   nur TipOn soll ohne Bohrung in die Rückseitenwand kommen, die Bohrkappen kommen mit unterseite
                        If cabAreaIN.cabAreaParameters.noConnectorsMSR And holeBaseName = cabParameterList(cabParameterActive).cabBackWallMount Then GoTo nextDrillingPoint
                        getPartXYZMinMax(minXTeil, minYteil, minZteil, maxXTeil, maxYteil, maxZteil, depth, idTeil, holes)

                        ' The reference 2 family measures X from the right bound: maxx plus hole
                        ' X, or minx minus hole X when mirrored. Example: maxx 600 and X -32 give
                        ' 568, and mirrored with minx 0 they give 32.
                        Dim posXAdd As Double = maxx + holes.holePosX
                        If mirrorInX = True Then
                            posXAdd = minx - holes.holePosX
                        End If

                        Dim posYAdd As Double = cabAreaIN.posYprop + holes.holePosY
                        Dim posZAdd As Double = cabAreaIN.posZprop + cabAreaIN.heightprop + holes.holePosZ

                        Dim posZStr As String = cabMath.replaceVarInString(holes.holePosZEval, cabAreaIN.idCAprop, cabParameterActive, -1)
                        ' For +Z drillings, Z starts at the part's bottom face. An eval text still
                        ' replaces this with maxz plus the solved value.
                        If holes.holeDirection.z = 1 Then
                            posZAdd = minZteil
                        End If
                        If posZStr.StartsWith("=") Then
                            Dim result = cabMath.solveEquation(posZStr)
                            posZAdd = maxz + Val(Replace(result.ToString, ",", "."))
                        ElseIf holes.holePosX <= 1 And holes.holePosX > 0 Then
                            posZAdd = minz + (maxZteil - minZteil) * holes.holePosZ
                        End If

                        If holes.holeReferenceID = 12 Then
                            posYAdd = cabAreaIN.posYprop + cabAreaIN.depthprop + holes.holePosY
                        ElseIf holes.holeReferenceID = 22 Then
                            posYAdd = maxWert(cabAreaIN.posYprop + cabAreaIN.depthprop + holes.holePosY, maxYteil + holes.holePosY)
                        ElseIf holes.holeReferenceID = 32 Then
                            posYAdd = cabAreaIN.posYprop + cabAreaIN.depthprop + stdPartHeight + holes.holePosY
                        End If

                        ' Drillings on right parts carry 1000 as last value for X and Z, and 270
                        ' for Y.
                        If minYteil < posYAdd + holes.holeDiameter / 2 And maxYteil > posYAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.x) = 1 Then
                            cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                               New cabParts.Drilling(posXAdd,
                                                               posYAdd,
                                                               posZAdd,
                                                               posXAdd + holes.holeDirection.x * depth,
                                                               posYAdd,
                                                               posZAdd,
                                                               holes.holeDiameter,
                                                               depth,
                                                               holeName,
                                                               1000))
                        ElseIf minZteil < posZAdd + holes.holeDiameter / 2 And maxZteil > posZAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.y) = 1 Then
                            cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                               New cabParts.Drilling(posXAdd,
                                                               posYAdd,
                                                               posZAdd,
                                                               posXAdd,
                                                               posYAdd + holes.holeDirection.y * depth,
                                                               posZAdd,
                                                               holes.holeDiameter,
                                                               depth,
                                                               holeName,
                                                               270))
                        ElseIf minYteil < posYAdd + holes.holeDiameter / 2 And maxYteil > posYAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.z) = 1 Then
                            cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                               New cabParts.Drilling(posXAdd,
                                                               posYAdd,
                                                               posZAdd,
                                                               posXAdd,
                                                               posYAdd,
                                                               posZAdd + holes.holeDirection.z * depth,
                                                               holes.holeDiameter,
                                                               depth,
                                                               holeName,
                                                               1000))
                        End If
                    Next

                    GoTo nextDrillingPoint
                ElseIf (TB = 13 Or TB = 1) And cabAreaIN.idTopprop.Count > 0 Then

                    ' These are the top parts for TB 13 or 1. X is measured from the right bound,
                    ' as for the right parts of this family.
                    For Each idTeil As Integer In cabAreaIN.idTopprop
                        If idTeil < 0 Then GoTo nextDrillingPoint
                        getPartXYZMinMax(minXTeil, minYteil, minZteil, maxXTeil, maxYteil, maxZteil, depth, idTeil, holes)

                        Dim posXAdd As Double = maxx + holes.holePosX
                        If mirrorInX = True Then
                            posXAdd = minx - holes.holePosX
                        End If

                        Dim posYAdd As Double = cabAreaIN.posYprop + holes.holePosY
                        ' Here a lock fitting adds cabDistInlayFront when the area's offset is 0.
                        ' Any other fitting always adds the area's offsetInlayFront, even when it
                        ' is 0. Example: thickness 19, cabDistInlayFront 2 and offset 0 give 21
                        ' for a lock and 19 otherwise.
                        If cabAreaIN.cabAreaParameters.Fronttype = 2 And cabAreaIN.cabAreaParameters.fronts.Count > 0 Then
                            If holeName.StartsWith(cabAreaIN.cabAreaParameters.fronts(0).doorLockName) And cabAreaIN.cabAreaParameters.fronts(0).doorLockName.Length > 2 Then
                                If cabAreaIN.cabAreaParameters.offsetInlayFront = 0 Then
                                    posYAdd += cabAreaIN.cabAreaParameters.fronts(0).useFrontThickness + cabParameterList(cabParameterActive).cabDistInlayFront
                                Else
                                    posYAdd += cabAreaIN.cabAreaParameters.fronts(0).useFrontThickness + cabAreaIN.cabAreaParameters.offsetInlayFront
                                End If
                            Else
                                posYAdd += cabAreaIN.cabAreaParameters.fronts(0).useFrontThickness + cabAreaIN.cabAreaParameters.offsetInlayFront
                            End If
                        End If

                        Dim posZAdd As Double = cabAreaIN.posZprop + cabAreaIN.heightprop + holes.holePosZ
                        Dim posZaddEval As String = cabMath.replaceVarInString(holes.holePosZEval, cabAreaIN.idCAprop, cabParameterActive, -1)
                        If posZaddEval.StartsWith("=") Then
                            Dim result = cabMath.solveEquation(posZaddEval)
                            posZAdd = maxz + Val(Replace(result.ToString, ",", "."))
                        ElseIf holes.holePosX <= 1 And holes.holePosX > 0 Then
                            posZAdd = minz + (maxZteil - minZteil) * holes.holePosZ
                        End If

                        If holes.holeReferenceID = 12 Then
                            posYAdd = cabAreaIN.posYprop + cabAreaIN.depthprop + holes.holePosY
                        ElseIf holes.holeReferenceID = 22 Then
                            posYAdd = maxWert(cabAreaIN.posYprop + cabAreaIN.depthprop + holes.holePosY, maxYteil + holes.holePosY)
                            ' References 12, 22 and 32 then overwrite Y from the area back. For
                            ' reference 22, a part whose partName equals nameRail keeps the area
                            ' back, while other parts use maxWert of the area back and the part's
                            ' back, each plus hole Y.
                            If cabParameterList(cabParameterActive).cabPartList(idTeil).partName = nameRail Then
                                posYAdd = cabAreaIN.posYprop + cabAreaIN.depthprop + holes.holePosY
                            End If
                        ElseIf holes.holeReferenceID = 32 Then
                            posYAdd = cabAreaIN.posYprop + cabAreaIN.depthprop + stdPartHeight + holes.holePosY
                        End If

                        If minYteil < posYAdd + holes.holeDiameter / 2 And maxYteil > posYAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.x) = 1 Then

                            cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                               New cabParts.Drilling(posXAdd,
                                                               posYAdd,
                                                               posZAdd,
                                                               posXAdd + holes.holeDirection.x * depth,
                                                               posYAdd,
                                                               posZAdd,
                                                               holes.holeDiameter,
                                                               depth,
                                                               holeName,
                                                               1000))
                        ElseIf minZteil < posZAdd + holes.holeDiameter / 2 And maxZteil > posZAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.y) = 1 Then
                            cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                               New cabParts.Drilling(posXAdd,
                                                               posYAdd,
                                                               posZAdd,
                                                               posXAdd,
                                                               posYAdd + holes.holeDirection.y * depth,
                                                               posZAdd,
                                                               holes.holeDiameter,
                                                               depth,
                                                               holeName,
                                                               270))
                        ElseIf minYteil < posYAdd + holes.holeDiameter / 2 And maxYteil > posYAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.z) = 1 Then
                            ' This is the Z drilling. When it also fails, a pattern whose base
                            ' name contains TIPON still gets a Y drilling on this top part without
                            ' any overlap test.
                            cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                               New cabParts.Drilling(posXAdd,
                                                               posYAdd,
                                                               posZAdd,
                                                               posXAdd,
                                                               posYAdd,
                                                               posZAdd + holes.holeDirection.z * depth,
                                                               holes.holeDiameter,
                                                               depth,
                                                               holeName,
                                                               1001))
                        ElseIf holeBaseName.ToUpper.Contains("TIPON") Then
                            ' das Loch fürs Topfscharnier einzeichnen
                            cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                               New cabParts.Drilling(posXAdd,
                                                               posYAdd,
                                                               posZAdd,
                                                               posXAdd,
                                                               posYAdd + holes.holeDirection.y * depth,
                                                               posZAdd,
                                                               holes.holeDiameter,
                                                               depth,
                                                               holeName,
                                                               270))

                        End If
                    Next
                    GoTo nextDrillingPoint

                ElseIf TB = 16 And holes.holeReferenceID = 2 And cabAreaFront.idFrontprop.Count > 0 Then
                    ' These are the front parts for reference 2 itself. The position comes from
                    ' this area, not cabAreaFront, with X from the right bound and the inlay rule
                    ' of the top branch.
                    For Each idTeil As Integer In cabAreaFront.idFrontprop
                        If idTeil < 0 Then GoTo nextDrillingPoint
                        getPartXYZMinMax(minXTeil, minYteil, minZteil, maxXTeil, maxYteil, maxZteil, depth, idTeil, holes)

                        Dim posXAdd As Double = maxx + holes.holePosX
                        If mirrorInX = True Then
                            posXAdd = minx - holes.holePosX
                        End If

                        Dim posYAdd As Double = cabAreaIN.posYprop + holes.holePosY
                        If cabAreaIN.cabAreaParameters.Fronttype = 2 And cabAreaIN.cabAreaParameters.fronts.Count > 0 Then
                            If holeName.StartsWith(cabAreaIN.cabAreaParameters.fronts(0).doorLockName) And cabAreaIN.cabAreaParameters.fronts(0).doorLockName.Length > 2 Then
                                If cabAreaIN.cabAreaParameters.offsetInlayFront = 0 Then
                                    posYAdd += cabAreaIN.cabAreaParameters.fronts(0).useFrontThickness + cabParameterList(cabParameterActive).cabDistInlayFront
                                Else
                                    posYAdd += cabAreaIN.cabAreaParameters.fronts(0).useFrontThickness + cabAreaIN.cabAreaParameters.offsetInlayFront
                                End If
                            Else
                                posYAdd += cabAreaIN.cabAreaParameters.fronts(0).useFrontThickness + cabAreaIN.cabAreaParameters.offsetInlayFront
                            End If
                        End If

                        Dim posZAdd As Double = cabAreaIN.posZprop + cabAreaIN.heightprop + holes.holePosZ
                        Dim posZStr As String = cabMath.replaceVarInString(holes.holePosZEval, cabAreaIN.idCAprop, cabParameterActive, -1)
                        If posZStr.StartsWith("=") Then
                            Dim result = cabMath.solveEquation(posZStr)
                            posZAdd = maxz + Val(Replace(result.ToString, ",", "."))
                        ElseIf holes.holePosX <= 1 And holes.holePosX > 0 Then
                            posZAdd = minz + (maxZteil - minZteil) * holes.holePosZ
                        End If

                        If Not (maxXTeil < posXAdd + holes.holeDiameter / 2 Or minXTeil > posXAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.y) = -1) Then
                            If minYteil < posYAdd + holes.holeDiameter / 2 And maxYteil > posYAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.x) = 1 Then
                                cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                                   New cabParts.Drilling(posXAdd,
                                                                   posYAdd,
                                                                   posZAdd,
                                                                   posXAdd + holes.holeDirection.x * depth,
                                                                   posYAdd,
                                                                   posZAdd,
                                                                   holes.holeDiameter,
                                                                   depth,
                                                                   holeName,
                                                                   1001))
                            ElseIf minZteil < posZAdd + holes.holeDiameter / 2 And maxZteil > posZAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.y) = 1 Then
                                cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                                   New cabParts.Drilling(posXAdd,
                                                                   posYAdd,
                                                                   posZAdd,
                                                                   posXAdd,
                                                                   posYAdd + holes.holeDirection.y * depth,
                                                                   posZAdd,
                                                                   holes.holeDiameter,
                                                                   depth,
                                                                   holeName,
                                                                   1001))
                            ElseIf minYteil < posYAdd + holes.holeDiameter / 2 And maxYteil > posYAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.z) = 1 Then
                                cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                                   New cabParts.Drilling(posXAdd,
                                                                   posYAdd,
                                                                   posZAdd,
                                                                   posXAdd,
                                                                   posYAdd,
                                                                   posZAdd + holes.holeDirection.z * depth,
                                                                   holes.holeDiameter,
                                                                   depth,
                                                                   holeName,
                                                                   1001))
                            End If
                        End If
                    Next
                    GoTo nextDrillingPoint

                    ' backpart die ganze Lochgeschichten da draufhauen
                ElseIf TB = 15 And holes.holeReferenceID <> 1 And cabAreaBack.idBackprop.Count > 0 Then
                    ' These are the back parts for references 12, 22 and 32, gathered from the
                    ' back area and its parent as in the reference 1 back branch. This branch
                    ' checks noConnectorsMSR instead of noConnectorsMSL.
                    Dim idBack As New List(Of Integer)
                    For Each idBackpart As Integer In cabAreaBack.idBackprop
                        If idBack.Contains(idBackpart) = False Then idBack.Add(idBackpart)
                    Next
                    If cabParameterList(cabParameterActive).cabAreaList(cabAreaBack.idParentCAprop).idBackprop.Count > 0 Then
                        For Each idBackpart As Integer In cabParameterList(cabParameterActive).cabAreaList(cabAreaBack.idParentCAprop).idBackprop
                            If idBack.Contains(idBackpart) = False Then idBack.Add(idBackpart)
                        Next
                    End If

                    For Each idTeil As Integer In idBack
                        If idTeil < 0 Then GoTo nextDrillingPoint
                        ' excludeConnectorMSL = Stift raussetzen und Schliesmöglichkeitsbohrungen unterlassen um Platz zu schaffen
                        '   nur TipOn soll ohne Bohrung in die Rückseitenwand kommen, die Bohrkappen kommen mit unterseite
                        If cabAreaBack.cabAreaParameters.noConnectorsMSR And holeBaseName = cabParameterList(cabParameterActive).cabBackWallMount Then GoTo nextDrillingPoint
                        getPartXYZMinMax(minXTeil, minYteil, minZteil, maxXTeil, maxYteil, maxZteil, depth, idTeil, holes)

                        ' X is measured from the right bound here. Y comes from the back area, and
                        ' Z from this area's top.
                        Dim posXAdd As Double = maxx + holes.holePosX
                        If mirrorInX = True Then
                            posXAdd = minx - holes.holePosX
                        End If

                        Dim posYAdd As Double = cabAreaBack.posYprop + holes.holePosY
                        Dim posZAdd As Double = cabAreaIN.posZprop + cabAreaIN.heightprop + holes.holePosZ
                        Dim posZStr As String = cabMath.replaceVarInString(holes.holePosZEval, cabAreaBack.idCAprop, cabParameterActive, -1)
                        If posZStr.StartsWith("=") Then
                            Dim result = cabMath.solveEquation(posZStr)
                            posZAdd = maxz + Val(Replace(result.ToString, ",", "."))
                        ElseIf holes.holePosX <= 1 And holes.holePosX > 0 Then
                            posZAdd = minz + (maxZteil - minZteil) * holes.holePosZ
                        End If

                        If holes.holeReferenceID = 12 Then
                            posYAdd = cabAreaBack.posYprop + cabAreaBack.depthprop + holes.holePosY
                        ElseIf holes.holeReferenceID = 22 Then
                            posYAdd = maxWert(cabAreaBack.posYprop + cabAreaBack.depthprop + holes.holePosY, maxYteil)
                            ' For reference 22, a +Y drilling starts at the part's front face.
                            ' Other directions use maxWert of the back area's back plus hole Y and
                            ' the part's back.
                            If holes.holeDirection.y = 1 Then posYAdd = minYteil
                        ElseIf holes.holeReferenceID = 32 Then
                            posYAdd = cabAreaBack.posYprop + cabAreaBack.depthprop + stdPartHeight + holes.holePosY
                        End If

                        Dim rightPartType8 As Boolean = False
                        If cabAreaBack.idRightprop.Count > 0 And Math.Abs(holes.holeDirection.y) <> 1 Then
                            If cabParameterList(cabParameterActive).cabPartList(cabAreaBack.idRightprop(0)).partType = 8 Then
                                rightPartType8 = True
                            End If
                        End If

                        ' über Tiefe suchen
                        If minYteil < posYAdd + holes.holeDiameter / 2 And maxYteil > posYAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.x) = 1 Then
                            cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                               New cabParts.Drilling(posXAdd,
                                                               posYAdd,
                                                               posZAdd,
                                                               posXAdd + holes.holeDirection.x * depth,
                                                               posYAdd,
                                                               posZAdd,
                                                               holes.holeDiameter,
                                                               depth,
                                                               holeName,
                                                               1001))
                        Else
                            If rightPartType8 And pattern.freePatternType = "Haengeschrankbeschlag" And maxXTeil - 20 > cabAreaBack.posXprop + cabAreaBack.widthprop And Math.Abs(holes.holeDirection.y) = 1 And cabAreaBack.firstInRowprop = False And cabAreaBack.lastInRowprop = False Then
                                GoTo nextHoleBack
                            End If
                            ' In a sub-area, a +Y drilling is left out on back parts that start in
                            ' front of the back area. nextHoleBack continues with the next back
                            ' part.
                            If cabAreaBack.idSubAreaprop >= 10 And minYteil < cabAreaBack.posYprop And holes.holeDirection.y = 1 Then
                                GoTo nextHoleBack
                            End If
                            ' über Höhe suchen
                            If minZteil < posZAdd + holes.holeDiameter / 2 And maxZteil > posZAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.y) = 1 Then
                                cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                                   New cabParts.Drilling(posXAdd,
                                                                   posYAdd,
                                                                   posZAdd,
                                                                   posXAdd,
                                                                   posYAdd + holes.holeDirection.y * depth,
                                                                   posZAdd,
                                                                   holes.holeDiameter,
                                                                   depth,
                                                                   holeName,
                                                                   1001))
                                ' Tiefe suchen wenn Fachboden in der breite ist
                            ElseIf minYteil < posYAdd + holes.holeDiameter / 2 And maxYteil > posYAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.z) = 1 Then

                                cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                                   New cabParts.Drilling(posXAdd,
                                                                   posYAdd,
                                                                   posZAdd,
                                                                   posXAdd,
                                                                   posYAdd,
                                                                   posZAdd + holes.holeDirection.z * depth,
                                                                   holes.holeDiameter,
                                                                   depth,
                                                                   holeName,
                                                                   1001))
                            End If
                        End If
' This label ends the loop body, so a skipped back part only drops that part.
nextHoleBack:
                    Next
                    GoTo nextDrillingPoint

                    ' relevant für Ab/Anrasten und pencil 2
                ElseIf TB = 11 And cabAreaIN.idLeftprop.Count > 0 Then
                    ' These are the left parts for the reference 2 family. X is still taken from
                    ' the right bound maxx, or from minx minus hole X when mirrored, and Z is
                    ' measured from the area top.
                    For Each idTeil As Integer In cabAreaIN.idLeftprop
                        If idTeil < 0 Then GoTo nextDrillingPoint
                        getPartXYZMinMax(minXTeil, minYteil, minZteil, maxXTeil, maxYteil, maxZteil, depth, idTeil, holes)

                        Dim posXAdd As Double = maxx + holes.holePosX
                        If mirrorInX = True Then
                            posXAdd = minx - holes.holePosX
                        End If

                        Dim posYAdd As Double = cabAreaIN.posYprop + holes.holePosY
                        Dim posZAdd As Double = cabAreaIN.posZprop + cabAreaIN.heightprop + holes.holePosZ
                        If holes.holeReferenceID = 11 Then
                            posYAdd = cabAreaIN.posYprop + cabAreaIN.depthprop + holes.holePosY
                        ElseIf holes.holeReferenceID = 21 Then
                            posYAdd = maxWert(cabAreaIN.posYprop + cabAreaIN.depthprop + holes.holePosY, maxYteil)
                        ElseIf holes.holeReferenceID = 31 Then
                            posYAdd = cabAreaIN.posYprop + cabAreaIN.depthprop + stdPartHeight + holes.holePosY
                        End If

                        If minYteil < posYAdd + holes.holeDiameter / 2 And maxYteil > posYAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.x) = 1 Then
                            cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                           New cabParts.Drilling(posXAdd,
                                                           posYAdd,
                                                           posZAdd,
                                                           posXAdd + holes.holeDirection.x * depth,
                                                           posYAdd,
                                                           posZAdd,
                                                           holes.holeDiameter,
                                                           depth,
                                                           holeName,
                                                           1001))
                        ElseIf minZteil < posZAdd + holes.holeDiameter / 2 And maxZteil > posZAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.y) = 1 Then
                            cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                           New cabParts.Drilling(posXAdd,
                                                           posYAdd,
                                                           posZAdd,
                                                           posXAdd,
                                                           posYAdd + holes.holeDirection.y * depth,
                                                           posZAdd,
                                                           holes.holeDiameter,
                                                           depth,
                                                           holeName,
                                                           1001))
                        ElseIf minYteil < posYAdd + holes.holeDiameter / 2 And maxYteil > posYAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.z) = 1 Then
                            cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                           New cabParts.Drilling(posXAdd,
                                                           posYAdd,
                                                           posZAdd,
                                                           posXAdd,
                                                           posYAdd,
                                                           posZAdd + holes.holeDirection.z * depth,
                                                           holes.holeDiameter,
                                                           depth,
                                                           holeName,
                                                           1001))
                        End If
                    Next
                    GoTo nextDrillingPoint
                End If

                ' referenzpunkt von vorne unten rechts 
            ElseIf holes.holeReferenceID = 3 Or holes.holeReferenceID = 13 Or holes.holeReferenceID = 23 Or holes.holeReferenceID = 33 Then
                ' The reference 3 family measures X from minx and Z from the area bottom
                ' (posZprop) instead of the top, and equation results for Z count from minz. TB 1
                ' or 11 sends the hole to the left parts.
                If (TB = 1 Or TB = 11) And cabAreaIN.idLeftprop.Count > 0 Then
                    ' seitlich naber bohren
                    For Each idTeil As Integer In cabAreaIN.idLeftprop
                        If idTeil < 0 Then GoTo nextDrillingPoint

                        getPartXYZMinMax(minXTeil, minYteil, minZteil, maxXTeil, maxYteil, maxZteil, depth, idTeil, holes)

                        Dim posXAdd As Double = minx + holes.holePosX

                        ' X is solved from its equation relative to minx, or taken as a share of
                        ' the part's width. Mirroring afterwards replaces either result with maxx
                        ' minus the raw hole X.
                        Dim posXAddEval As String = cabMath.replaceVarInString(holes.holePosXEval, cabAreaIN.idCAprop, cabParameterActive, -1)
                        If posXAddEval.StartsWith("=") Then
                            Dim result = cabMath.solveEquation(posXAddEval)
                            posXAdd = minx + Val(Replace(result.ToString, ",", "."))
                        ElseIf holes.holePosX <= 1 And holes.holePosX > 0 Then
                            posXAdd = minx + (maxXTeil - minXTeil) * holes.holePosX
                        End If

                        If mirrorInX = True Then
                            posXAdd = maxx - holes.holePosX
                        End If

                        Dim posYAdd As Double = cabAreaIN.posYprop + holes.holePosY
                        Dim posYAddEval As String = cabMath.replaceVarInString(holes.holePosYEval, cabAreaIN.idCAprop, cabParameterActive, -1)

                        ' front offset dazureichnen wenn notwendig
                        If cabAreaIN.cabAreaParameters.Fronttype = 2 And cabAreaIN.cabAreaParameters.fronts.Count > 0 Then
                            If holeName.StartsWith(cabAreaIN.cabAreaParameters.fronts(0).doorLockName) And cabAreaIN.cabAreaParameters.fronts(0).doorLockName.Length > 2 Then
                                If cabAreaIN.cabAreaParameters.offsetInlayFront = 0 Then
                                    posYAdd += cabAreaIN.cabAreaParameters.fronts(0).useFrontThickness + cabParameterList(cabParameterActive).cabDistInlayFront
                                Else
                                    posYAdd += cabAreaIN.cabAreaParameters.fronts(0).useFrontThickness + cabAreaIN.cabAreaParameters.offsetInlayFront
                                End If
                            Else
                                posYAdd += cabAreaIN.cabAreaParameters.fronts(0).useFrontThickness + cabAreaIN.cabAreaParameters.offsetInlayFront
                            End If
                        End If

                        ' Z counts from the area bottom. Example: posZprop 100 and hole Z 37 give
                        ' 137. A fraction Z of 0.5 on a part 700 high gives minz + 350.
                        Dim posZAdd As Double = cabAreaIN.posZprop + holes.holePosZ
                        Dim posZAddEval As String = cabMath.replaceVarInString(holes.holePosZEval, cabAreaIN.idCAprop, cabParameterActive, -1)
                        If posZAddEval.StartsWith("=") Then
                            Dim result = cabMath.solveEquation(posZAddEval)
                            posZAdd = minz + Val(Replace(result.ToString, ",", "."))
                        ElseIf holes.holePosZ <= 1 And holes.holePosZ > 0 Then
                            posZAdd = minz + (maxZteil - minZteil) * holes.holePosZ
                        End If

                        If holes.holeReferenceID = 13 Then
                            posYAdd = cabAreaIN.posYprop + cabAreaIN.depthprop + holes.holePosY
                        ElseIf holes.holeReferenceID = 23 Then
                            posYAdd = maxWert(cabAreaIN.posYprop + cabAreaIN.depthprop + holes.holePosY, maxYteil + holes.holePosY)
                        ElseIf holes.holeReferenceID = 33 Then
                            posYAdd = cabAreaIN.posYprop + cabAreaIN.depthprop + stdPartHeight + holes.holePosY
                        End If

                        ' wenn bei der posYaddeval bei der horizontalen eine zahl größer als 1 eingesetzt wird, dann einfach draufhauen
                        If posYAddEval.StartsWith("=") Then
                            Dim result = cabMath.solveEquation(posYAddEval)
                            posYAdd = posYAdd + Val(Replace(result.ToString, ",", "."))
                        ElseIf holes.holePosX <= 1 And holes.holePosX > 0 Then
                            posYAdd = posYAdd + (maxYteil - minYteil) * holes.holePosY
                        End If


                        ' über Tiefe suchen
                        If minYteil < posYAdd + holes.holeDiameter / 2 And maxYteil > posYAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.x) = 1 Then
                            cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                               New cabParts.Drilling(posXAdd,
                                                               posYAdd,
                                                               posZAdd,
                                                               posXAdd + holes.holeDirection.x * depth,
                                                               posYAdd,
                                                               posZAdd,
                                                               holes.holeDiameter,
                                                               depth,
                                                               holeName,
                                                               1001))
                        ElseIf minZteil < posZAdd + holes.holeDiameter / 2 And maxZteil > posZAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.y) = 1 Then
                            cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                               New cabParts.Drilling(posXAdd,
                                                               posYAdd,
                                                               posZAdd,
                                                               posXAdd,
                                                               posYAdd + holes.holeDirection.y * depth,
                                                               posZAdd,
                                                               holes.holeDiameter,
                                                               depth,
                                                               holeName,
                                                               1001))

                        ElseIf minYteil < posYAdd + holes.holeDiameter / 2 And maxYteil > posYAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.z) = 1 Then
                            ' Along Z the start moves to the part face the drill enters. Example:
                            ' minZteil 0, depth 12 and direction 1 give a drilling from 0 to 12.
                            If holes.holeDirection.z = -1 Then
                                posZAdd = maxZteil
                            ElseIf holes.holeDirection.z = 1 Then
                                posZAdd = minZteil
                            End If
                            changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                           New cabParts.Drilling(posXAdd,
                                                           posYAdd,
                                                           posZAdd,
                                                           posXAdd,
                                                           posYAdd,
                                                           posZAdd + holes.holeDirection.z * depth,
                                                           holes.holeDiameter,
                                                           depth,
                                                           holeName,
                                                           1001))
                        End If
                    Next
                    GoTo nextDrillingPoint

                ElseIf TB = 14 And cabAreaIN.idBottomprop.Count > 0 Then
                    ' These are the bottom parts for TB 14, with X from minx and Z from the area
                    ' bottom. Y uses the inlay rule and the same rules for references 13, 23 and
                    ' 33.
                    For Each idTeil As Integer In cabAreaIN.idBottomprop
                        If idTeil < 0 Then GoTo nextDrillingPoint

                        getPartXYZMinMax(minXTeil, minYteil, minZteil, maxXTeil, maxYteil, maxZteil, depth, idTeil, holes)

                        Dim posXAdd As Double = minx + holes.holePosX
                        Dim posXAddEval As String = cabMath.replaceVarInString(holes.holePosXEval, cabAreaIN.idCAprop, cabParameterActive, -1)
                        If posXAddEval.StartsWith("=") Then
                            Dim result = cabMath.solveEquation(posXAddEval)
                            posXAdd = minx + Val(Replace(result.ToString, ",", "."))
                        ElseIf holes.holePosX <= 1 And holes.holePosX > 0 Then
                            posXAdd = minx + (maxXTeil - minXTeil) * holes.holePosX
                        End If
                        If mirrorInX = True Then
                            posXAdd = maxx - holes.holePosX
                        End If

                        Dim posYAdd As Double = cabAreaIN.posYprop + holes.holePosY
                        Dim posYAddEval As String = cabMath.replaceVarInString(holes.holePosYEval, cabAreaIN.idCAprop, cabParameterActive, -1)

                        ' front offset dazureichnen wenn notwendig
                        If cabAreaIN.cabAreaParameters.Fronttype = 2 And cabAreaIN.cabAreaParameters.fronts.Count > 0 Then
                            If holeName.StartsWith(cabAreaIN.cabAreaParameters.fronts(0).doorLockName) And cabAreaIN.cabAreaParameters.fronts(0).doorLockName.Length > 2 Then
                                If cabAreaIN.cabAreaParameters.offsetInlayFront = 0 Then
                                    posYAdd += cabAreaIN.cabAreaParameters.fronts(0).useFrontThickness + cabParameterList(cabParameterActive).cabDistInlayFront
                                Else
                                    posYAdd += cabAreaIN.cabAreaParameters.fronts(0).useFrontThickness + cabAreaIN.cabAreaParameters.offsetInlayFront
                                End If
                            Else
                                posYAdd += cabAreaIN.cabAreaParameters.fronts(0).useFrontThickness + cabAreaIN.cabAreaParameters.offsetInlayFront
                            End If
                        End If

                        ' Z counts from the area bottom, and this branch has no equation or
                        ' fraction rule for Z.
                        Dim posZAdd As Double = cabAreaIN.posZprop + holes.holePosZ

                        If cabAreaIN.cabAreaParameters.Fronttype = 2 And cabAreaIN.cabAreaParameters.fronts.Count > 0 Then
                            If holeName.StartsWith(cabAreaIN.cabAreaParameters.fronts(0).doorLockName) And cabAreaIN.cabAreaParameters.fronts(0).doorLockName.Length > 2 Then
                                If cabAreaIN.cabAreaParameters.offsetInlayFront = 0 Then
                                    posYAdd += cabAreaIN.cabAreaParameters.fronts(0).useFrontThickness + cabParameterList(cabParameterActive).cabDistInlayFront
                                Else
                                    posYAdd += cabAreaIN.cabAreaParameters.fronts(0).useFrontThickness + cabAreaIN.cabAreaParameters.offsetInlayFront
                                End If
                            End If
                        End If

                        If holes.holeReferenceID = 13 Then
                            posYAdd = cabAreaIN.posYprop + cabAreaIN.depthprop + holes.holePosY
                        ElseIf holes.holeReferenceID = 23 Then
                            posYAdd = maxWert(cabAreaIN.posYprop + cabAreaIN.depthprop + holes.holePosY, maxYteil) + holes.holePosY
                        ElseIf holes.holeReferenceID = 33 Then
                            posYAdd = cabAreaIN.posYprop + cabAreaIN.depthprop + stdPartHeight + holes.holePosY
                        End If

                        If posYAddEval.StartsWith("=") Then
                            Dim result = cabMath.solveEquation(posYAddEval)
                            posYAdd += Val(Replace(result.ToString, ",", "."))
                        ElseIf holes.holePosY <= 1 And holes.holePosY > 0 Then
                            posYAdd += (maxYteil - minYteil) * holes.holePosY
                        End If

                        If minYteil < posYAdd + holes.holeDiameter / 2 And maxYteil > posYAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.x) = 1 Then
                            cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                               New cabParts.Drilling(posXAdd,
                                                               posYAdd,
                                                               posZAdd,
                                                               posXAdd + holes.holeDirection.x * depth,
                                                               posYAdd,
                                                               posZAdd,
                                                               holes.holeDiameter,
                                                               depth,
                                                               holeName,
                                                               1001))
                        ElseIf minZteil < posZAdd + holes.holeDiameter / 2 And maxZteil > posZAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.y) = 1 Then
                            cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                               New cabParts.Drilling(posXAdd,
                                                               posYAdd,
                                                               posZAdd,
                                                               posXAdd,
                                                               posYAdd + holes.holeDirection.y * depth,
                                                               posZAdd,
                                                               holes.holeDiameter,
                                                               depth,
                                                               holeName,
                                                               270))

                        ElseIf minYteil < posYAdd + holes.holeDiameter / 2 And maxYteil > posYAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.z) = 1 Then
                            cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                               New cabParts.Drilling(posXAdd,
                                                               posYAdd,
                                                               posZAdd,
                                                               posXAdd,
                                                               posYAdd,
                                                               posZAdd + holes.holeDirection.z * depth,
                                                               holes.holeDiameter,
                                                               depth,
                                                               holeName,
                                                               1001))
                        End If
                    Next

                    GoTo nextDrillingPoint

                    ' relevant für Sichtsscheibenstift
                ElseIf (TB = 16 Or (TB = 0 And holes.holeDirection.y = -1)) And (holes.holeReferenceID = 1 Or holes.holeReferenceID = 3) And cabAreaFront.idFrontprop.Count > 0 Then
                    ' This branch drills the fronts of cabAreaFront for TB 16, or for TB 0 drilled
                    ' in -Y. Positions still come from this area, with Z measured from its bottom.
                    For Each idTeil As Integer In cabAreaFront.idFrontprop
                        If idTeil < 0 Then GoTo nextDrillingPoint
                        getPartXYZMinMax(minXTeil, minYteil, minZteil, maxXTeil, maxYteil, maxZteil, depth, idTeil, holes)

                        Dim posXAdd As Double = minx + holes.holePosX
                        Dim posXAddEval As String = cabMath.replaceVarInString(holes.holePosXEval, cabAreaIN.idCAprop, cabParameterActive, -1)
                        If posXAddEval.StartsWith("=") Then
                            Dim result = cabMath.solveEquation(posXAddEval)
                            posXAdd = minx + Val(Replace(result.ToString, ",", "."))
                        ElseIf holes.holePosX <= 1 And holes.holePosX > 0 Then
                            posXAdd = minx + (maxXTeil - minXTeil) * holes.holePosX
                        End If
                        ' Mirroring here keeps the computed offset, whether from an equation or a
                        ' fraction, and measures it from maxx. Example: minx 0, maxx 600 and
                        ' computed X 150 give 450.
                        If mirrorInX = True Then
                            posXAdd = maxx - (posXAdd - minx)
                        End If

                        Dim posYAdd As Double = cabAreaIN.posYprop + holes.holePosY
                        ' front offset dazureichnen wenn notwendig
                        If cabAreaIN.cabAreaParameters.Fronttype = 2 And cabAreaIN.cabAreaParameters.fronts.Count > 0 Then
                            If holeName.StartsWith(cabAreaIN.cabAreaParameters.fronts(0).doorLockName) And cabAreaIN.cabAreaParameters.fronts(0).doorLockName.Length > 2 Then
                                If cabAreaIN.cabAreaParameters.offsetInlayFront = 0 Then
                                    posYAdd += cabAreaIN.cabAreaParameters.fronts(0).useFrontThickness + cabParameterList(cabParameterActive).cabDistInlayFront
                                Else
                                    posYAdd += cabAreaIN.cabAreaParameters.fronts(0).useFrontThickness + cabAreaIN.cabAreaParameters.offsetInlayFront
                                End If
                            Else
                                posYAdd += cabAreaIN.cabAreaParameters.fronts(0).useFrontThickness + cabAreaIN.cabAreaParameters.offsetInlayFront
                            End If
                        End If

                        ' A -Y hole that starts exactly on the front's min Y starts at its max Y
                        ' instead. Parts whose partName equals nameSlidingDoor choose the face by
                        ' direction y alone.
                        If posYAdd = minYteil And holes.holeDirection.y = -1 Then posYAdd = maxYteil
                        If cabParameterList(cabParameterActive).cabPartList(idTeil).partName = nameSlidingDoor Then
                            If holes.holeDirection.y = 1 Then posYAdd = minYteil
                            If holes.holeDirection.y = -1 Then posYAdd = maxYteil
                        End If

                        ' In sub-areas the entry faces swap: -Y holes start at minYteil, +Y holes
                        ' at maxYteil, and direction y is reversed for this front part.
                        If cabAreaIN.idSubAreaprop >= 10 Then
                            If holes.holeDirection.y = -1 Then posYAdd = minYteil
                            If holes.holeDirection.y = 1 Then posYAdd = maxYteil
                            holes.holeDirection.y = -1 * holes.holeDirection.y
                        End If

                        Dim posZAdd As Double = cabAreaIN.posZprop + holes.holePosZ

                        Dim posZAddEval As String = cabMath.replaceVarInString(holes.holePosZEval, cabAreaIN.idCAprop, cabParameterActive, -1)
                        If posZAddEval.StartsWith("=") Then
                            Dim result = cabMath.solveEquation(posZAddEval)
                            posZAdd = minz + Val(Replace(result.ToString, ",", "."))
                        ElseIf holes.holePosZ <= 1 And holes.holePosZ > 0 Then
                            posZAdd = minz + (maxZteil - minZteil) * holes.holePosZ
                        End If

                        ' In this branch 270 is the last value for X and Y drillings. Z drillings
                        ' use 0 for +Z and 180 for -Z.
                        Dim rotdB As Integer = 270
                        If Not (maxXTeil < posXAdd + holes.holeDiameter / 2 Or minXTeil > posXAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.y) = -1) Then
                            If minYteil < posYAdd + holes.holeDiameter / 2 And maxYteil > posYAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.x) = 1 Then
                                cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                                   New cabParts.Drilling(posXAdd,
                                                                   posYAdd,
                                                                   posZAdd,
                                                                   posXAdd + holes.holeDirection.x * depth,
                                                                   posYAdd,
                                                                   posZAdd,
                                                                   holes.holeDiameter,
                                                                   depth,
                                                                   holeName,
                                                                   rotdB))
                            ElseIf minZteil < posZAdd + holes.holeDiameter / 2 And maxZteil > posZAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.y) = 1 Then
                                ' There are two Y cases: the whole diameter inside the front's X
                                ' range, or only the centre inside it. Both add the same drilling.
                                ' Example: front 0..400 and diameter 8: centre 398 fails the first
                                ' test, since 402 > 400, but passes the second.
                                If maxXTeil > posXAdd + holes.holeDiameter / 2 And minXTeil < posXAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.y) = 1 Then
                                    cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                                       New cabParts.Drilling(posXAdd,
                                                                       posYAdd,
                                                                       posZAdd,
                                                                       posXAdd,
                                                                       posYAdd + holes.holeDirection.y * depth,
                                                                       posZAdd,
                                                                       holes.holeDiameter,
                                                                       depth,
                                                                       holeName,
                                                                       rotdB))
                                ElseIf maxXTeil > posXAdd And minXTeil < posXAdd And Math.Abs(holes.holeDirection.y) = 1 Then
                                    ' das ist das Andübeln an Front
                                    cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                                       New cabParts.Drilling(posXAdd,
                                                                       posYAdd,
                                                                       posZAdd,
                                                                       posXAdd,
                                                                       posYAdd + holes.holeDirection.y * depth,
                                                                       posZAdd,
                                                                       holes.holeDiameter,
                                                                       depth,
                                                                       holeName,
                                                                       rotdB))
                                End If

                            ElseIf minYteil < posYAdd + holes.holeDiameter / 2 And maxYteil > posYAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.z) = 1 Then
                                rotdB = 0
                                If holes.holeDirection.z = -1 Then
                                    rotdB = 180
                                End If
                                cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                                   New cabParts.Drilling(posXAdd,
                                                                   posYAdd,
                                                                   posZAdd,
                                                                   posXAdd,
                                                                   posYAdd,
                                                                   posZAdd + holes.holeDirection.z * depth,
                                                                   holes.holeDiameter,
                                                                   depth,
                                                                   holeName,
                                                                   rotdB))
                            End If
                        End If
                        holes.holeDirection.y = y ' the next front part starts from the hole's own direction
                    Next

                    GoTo nextDrillingPoint

                    ' backpart die ganze Lochgeschichten da draufhauen
                ElseIf TB = 15 And holes.holeReferenceID <> 1 And cabAreaIN.idBackprop.Count > 0 Then
                    ' These are back parts for this area. The parent's back parts are added only
                    ' when visibleBackPanel is set and this is a sub-area (idSubAreaprop 10 or
                    ' more).
                    Dim idBack As New List(Of Integer)
                    For Each idBackpart As Integer In cabAreaIN.idBackprop
                        If idBack.Contains(idBackpart) = False Then idBack.Add(idBackpart)
                    Next
                    If cabParameterList(cabParameterActive).cabAreaList(cabAreaIN.idParentCAprop).idBackprop.Count > 0 And cabParameterList(cabParameterActive).visibleBackPanel = True And cabAreaIN.idSubAreaprop >= 10 Then
                        For Each idBackpart As Integer In cabParameterList(cabParameterActive).cabAreaList(cabAreaIN.idParentCAprop).idBackprop
                            If idBack.Contains(idBackpart) = False Then idBack.Add(idBackpart)
                        Next
                    End If
                    For Each idTeil As Integer In idBack
                        If idTeil < 0 Then GoTo nextDrillingPoint
                        getPartXYZMinMax(minXTeil, minYteil, minZteil, maxXTeil, maxYteil, maxZteil, depth, idTeil, holes)

                        Dim posXAdd As Double = minx + holes.holePosX
                        ' Here mirroring runs before the equation and fraction rules, so either of
                        ' them replaces the mirrored X. Only a hole without them keeps maxx minus
                        ' hole X.
                        If mirrorInX = True Then
                            posXAdd = maxx - holes.holePosX
                        End If
                        Dim posXAddEval As String = cabMath.replaceVarInString(holes.holePosXEval, cabAreaIN.idCAprop, cabParameterActive, -1)
                        If posXAddEval.StartsWith("=") Then
                            Dim result = cabMath.solveEquation(posXAddEval)
                            posXAdd = minx + Val(Replace(result.ToString, ",", "."))
                        ElseIf holes.holePosX <= 1 And holes.holePosX > 0 Then
                            posXAdd = minx + (maxXTeil - minXTeil) * holes.holePosX
                        End If

                        Dim posYAdd As Double = cabAreaIN.posYprop + holes.holePosY
                        Dim posZAdd As Double = cabAreaIN.posZprop + holes.holePosZ

                        If holes.holeReferenceID = 13 Then
                            posYAdd = cabAreaIN.posYprop + cabAreaIN.depthprop + holes.holePosY
                        ElseIf holes.holeReferenceID = 23 Then
                            posYAdd = maxWert(cabAreaIN.posYprop + cabAreaIN.depthprop + holes.holePosY, maxYteil)
                            ' For reference 23, a +Y drilling starts at the part's front face.
                            If holes.holeDirection.y = 1 Then posYAdd = minYteil
                        ElseIf holes.holeReferenceID = 33 Then
                            posYAdd = cabAreaIN.posYprop + cabAreaIN.depthprop + stdPartHeight + holes.holePosY
                        End If

                        posZAdd = cabAreaIN.posZprop + holes.holePosZ
                        Dim posZaddEval As String = cabMath.replaceVarInString(holes.holePosZEval, cabAreaIN.idCAprop, cabParameterActive, -1)
                        If posZaddEval.StartsWith("=") Then
                            Dim result = cabMath.solveEquation(posZaddEval)
                            posZAdd = minz + Val(Replace(result.ToString, ",", "."))
                        ElseIf holes.holePosZ <= 1 And holes.holePosZ > 0 Then
                            posZAdd = minz + (maxZteil - minZteil) * holes.holePosZ
                        End If

                        If minYteil < posYAdd + holes.holeDiameter / 2 And maxYteil > posYAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.x) = 1 Then
                            cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                               New cabParts.Drilling(posXAdd,
                                                               posYAdd,
                                                               posZAdd,
                                                               posXAdd + holes.holeDirection.x * depth,
                                                               posYAdd,
                                                               posZAdd,
                                                               holes.holeDiameter,
                                                               depth,
                                                               holeName,
                                                               1001))
                        ElseIf minZteil < posZAdd + holes.holeDiameter / 2 And maxZteil > posZAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.y) = 1 Then
                            cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                               New cabParts.Drilling(posXAdd,
                                                               posYAdd,
                                                               posZAdd,
                                                               posXAdd,
                                                               posYAdd + holes.holeDirection.y * depth,
                                                               posZAdd,
                                                               holes.holeDiameter,
                                                               depth,
                                                               holeName,
                                                               1001))
                        ElseIf minYteil < posYAdd + holes.holeDiameter / 2 And maxYteil > posYAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.z) = 1 Then
                            cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                               New cabParts.Drilling(posXAdd,
                                                               posYAdd,
                                                               posZAdd,
                                                               posXAdd,
                                                               posYAdd,
                                                               posZAdd + holes.holeDirection.z * depth,
                                                               holes.holeDiameter,
                                                               depth,
                                                               holeName,
                                                               1001))
                        End If
                    Next
                    GoTo nextDrillingPoint

                ElseIf TB = 12 And cabAreaIN.idRightprop.Count > 0 Then ' oder dann wenn es links oder rechts kein seitenteil gibt?
                    ' These are the right parts for the reference 3 family. Mirroring also flips
                    ' direction x for the rest of this pass. The X drilling always ends at start
                    ' plus depth, along +X, whatever the sign of direction x.
                    For Each idTeil As Integer In cabAreaIN.idRightprop
                        If idTeil < 0 Then GoTo nextDrillingPoint

                        getPartXYZMinMax(minXTeil, minYteil, minZteil, maxXTeil, maxYteil, maxZteil, depth, idTeil, holes)

                        Dim posXAdd As Double = minx + holes.holePosX
                        If mirrorInX = True Then
                            posXAdd = maxx - holes.holePosX
                            holes.holeDirection.x = -1 * holes.holeDirection.x
                        End If

                        Dim posYAdd As Double = cabAreaIN.posYprop + holes.holePosY


                        ' front offset dazureichnen wenn notwendig
                        Dim posYAddEval As String = cabMath.replaceVarInString(holes.holePosYEval, cabAreaIN.idCAprop, cabParameterActive, -1)
                        If cabAreaIN.cabAreaParameters.Fronttype = 2 And cabAreaIN.cabAreaParameters.fronts.Count > 0 Then
                            If holeName.StartsWith(cabAreaIN.cabAreaParameters.fronts(0).doorLockName) And cabAreaIN.cabAreaParameters.fronts(0).doorLockName.Length > 2 Then
                                If cabAreaIN.cabAreaParameters.offsetInlayFront = 0 Then
                                    posYAdd += cabAreaIN.cabAreaParameters.fronts(0).useFrontThickness + cabParameterList(cabParameterActive).cabDistInlayFront
                                Else
                                    posYAdd += cabAreaIN.cabAreaParameters.fronts(0).useFrontThickness + cabAreaIN.cabAreaParameters.offsetInlayFront
                                End If
                            Else
                                posYAdd += cabAreaIN.cabAreaParameters.fronts(0).useFrontThickness + cabAreaIN.cabAreaParameters.offsetInlayFront
                            End If
                        End If

                        ' Z counts from the area bottom, and equation results count from minz.
                        Dim posZAdd As Double = cabAreaIN.posZprop + holes.holePosZ

                        Dim posZaddEval As String = cabMath.replaceVarInString(holes.holePosZEval, cabAreaIN.idCAprop, cabParameterActive, -1)
                        If posZaddEval.StartsWith("=") Then
                            Dim result = cabMath.solveEquation(posZaddEval)
                            posZAdd = minz + Val(Replace(result.ToString, ",", "."))
                        ElseIf holes.holePosZ <= 1 And holes.holePosZ > 0 Then
                            posZAdd = minz + (maxZteil - minZteil) * holes.holePosZ
                        End If

                        If holes.holeReferenceID = 12 Then
                            posYAdd = cabAreaIN.posYprop + cabAreaIN.depthprop + holes.holePosY
                        ElseIf holes.holeReferenceID = 22 Then
                            posYAdd = maxWert(cabAreaIN.posYprop + cabAreaIN.depthprop + holes.holePosY, maxYteil)
                        ElseIf holes.holeReferenceID = 32 Then
                            posYAdd = cabAreaIN.posYprop + cabAreaIN.depthprop + stdPartHeight + holes.holePosY
                        End If


                        If minYteil < posYAdd + holes.holeDiameter / 2 And maxYteil > posYAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.x) = 1 Then
                            cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                               New cabParts.Drilling(posXAdd,
                                                               posYAdd,
                                                               posZAdd,
                                                               posXAdd + System.Math.Abs(holes.holeDirection.x) * depth,
                                                               posYAdd,
                                                               posZAdd,
                                                               holes.holeDiameter,
                                                               depth,
                                                               holeName,
                                                               1000))
                        ElseIf minZteil < posZAdd + holes.holeDiameter / 2 And maxZteil > posZAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.y) = 1 Then
                            cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                               New cabParts.Drilling(posXAdd,
                                                               posYAdd,
                                                               posZAdd,
                                                               posXAdd,
                                                               posYAdd + holes.holeDirection.y * depth,
                                                               posZAdd,
                                                               holes.holeDiameter,
                                                               depth,
                                                               holeName,
                                                               1000))

                        ElseIf minYteil < posYAdd + holes.holeDiameter / 2 And maxYteil > posYAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.z) = 1 Then
                            cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                               New cabParts.Drilling(posXAdd,
                                                               posYAdd,
                                                               posZAdd,
                                                               posXAdd,
                                                               posYAdd,
                                                               posZAdd + holes.holeDirection.z * depth,
                                                               holes.holeDiameter,
                                                               depth,
                                                               holeName,
                                                               1000))
                        End If
                    Next

                End If

                ' referenzpunkt von hinten unten links
            ElseIf holes.holeReferenceID = 4 Or holes.holeReferenceID = 14 Or holes.holeReferenceID = 24 Or holes.holeReferenceID = 34 Then
                ' In the reference 4 family, a -Z hole is forced to TB 1 whatever the table chose.
                ' This sends it to the bottom branch when bottom parts exist.
                If holes.holeDirection.z = -1 Then
                    TB = 1
                End If

                If TB = 12 And cabAreaIN.idRightprop.Count > 0 Then ' oder dann wenn es links oder rechts kein seitenteil gibt?
                    For Each idTeil As Integer In cabAreaIN.idRightprop
                        If idTeil < 0 Then GoTo nextDrillingPoint

                        getPartXYZMinMax(minXTeil, minYteil, minZteil, maxXTeil, maxYteil, maxZteil, depth, idTeil, holes)

                        ' X is measured from the right bound maxx. Before solving, $PDX$ in the
                        ' equation is replaced by the part's width, and replaceVarInString gets -2
                        ' as its last argument. Example: =$PDX$/2 on a part 18 wide becomes =18/2
                        ' before solving.
                        Dim posXAdd As Double = maxx + holes.holePosX

                        Dim posXaddEval As String = cabMath.replaceVarInString(holes.holePosXEval, cabAreaIN.idCAprop, cabParameterActive, -2)
                        If InStr(posXaddEval, "$PDX$") > 0 Then posXaddEval = Replace(posXaddEval, "$PDX$", CStr(maxXTeil - minXTeil))
                        If posXaddEval.StartsWith("=") Then
                            Dim result = cabMath.solveEquation(posXaddEval)
                            posXAdd = maxx + Val(Replace(result.ToString, ",", "."))
                        ElseIf holes.holePosX <= 1 And holes.holePosX > 0 Then
                            posXAdd = maxx + (maxXTeil - minXTeil) * holes.holePosX
                        End If

                        If mirrorInX = True Then
                            posXAdd = minx - holes.holePosX
                        End If

                        Dim posYAdd As Double = cabAreaIN.posYprop + holes.holePosY
                        Dim posYAddEval As String = cabMath.replaceVarInString(holes.holePosYEval, cabAreaIN.idCAprop, cabParameterActive, -1)

                        ' front offset dazureichnen wenn notwendig
                        If cabAreaIN.cabAreaParameters.Fronttype = 2 And cabAreaIN.cabAreaParameters.fronts.Count > 0 Then
                            If holeName.StartsWith(cabAreaIN.cabAreaParameters.fronts(0).doorLockName) And cabAreaIN.cabAreaParameters.fronts(0).doorLockName.Length > 2 Then
                                If cabAreaIN.cabAreaParameters.offsetInlayFront = 0 Then
                                    posYAdd += cabAreaIN.cabAreaParameters.fronts(0).useFrontThickness + cabParameterList(cabParameterActive).cabDistInlayFront
                                Else
                                    posYAdd += cabAreaIN.cabAreaParameters.fronts(0).useFrontThickness + cabAreaIN.cabAreaParameters.offsetInlayFront
                                End If
                            Else
                                posYAdd += cabAreaIN.cabAreaParameters.fronts(0).useFrontThickness + cabAreaIN.cabAreaParameters.offsetInlayFront
                            End If
                        End If

                        ' Z counts from the area bottom. An equation counts from minz, and a
                        ' fraction takes that share of the part's height.
                        Dim posZAdd As Double = cabAreaIN.posZprop + holes.holePosZ

                        Dim posZaddEval As String = cabMath.replaceVarInString(holes.holePosZEval, cabAreaIN.idCAprop, cabParameterActive, -1)
                        If posZaddEval.StartsWith("=") Then
                            Dim result = cabMath.solveEquation(posZaddEval)
                            posZAdd = minz + Val(Replace(result.ToString, ",", "."))
                        ElseIf holes.holePosZ <= 1 And holes.holePosZ > 0 Then
                            posZAdd = minz + (maxZteil - minZteil) * holes.holePosZ
                        End If

                        If holes.holeReferenceID = 14 Then
                            posYAdd = cabAreaIN.posYprop + cabAreaIN.depthprop + holes.holePosY
                        ElseIf holes.holeReferenceID = 24 Then
                            posYAdd = maxWert(cabAreaIN.posYprop + cabAreaIN.depthprop + holes.holePosY, maxYteil + holes.holePosY)
                        ElseIf holes.holeReferenceID = 34 Then
                            posYAdd = cabAreaIN.posYprop + cabAreaIN.depthprop + stdPartHeight + holes.holePosY
                        End If

                        ' The Y eval result is added on top of the reference Y, as in the
                        ' reference 3 family.
                        If posYAddEval.StartsWith("=") Then
                            Dim result = cabMath.solveEquation(posYAddEval)
                            posYAdd = posYAdd + Val(Replace(result.ToString, ",", "."))
                        ElseIf holes.holePosX <= 1 And holes.holePosX > 0 Then
                            posYAdd = posYAdd + (maxYteil - minYteil) * holes.holePosY
                        End If

                        ' A Z above 20000 adds no drilling for this part. Otherwise the usual X, Y
                        ' and Z tests follow.
                        If posZAdd > 20000 Then
                            posZAdd = posZAdd
                        ElseIf minYteil < posYAdd + holes.holeDiameter / 2 And maxYteil > posYAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.x) = 1 Then
                            cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                                   New cabParts.Drilling(posXAdd,
                                                                   posYAdd,
                                                                   posZAdd,
                                                                   posXAdd + holes.holeDirection.x * depth,
                                                                   posYAdd,
                                                                   posZAdd,
                                                                   holes.holeDiameter,
                                                                   depth,
                                                                   holeName,
                                                                   1001))
                        ElseIf minZteil < posZAdd + holes.holeDiameter / 2 And maxZteil > posZAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.y) = 1 Then
                            cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                                   New cabParts.Drilling(posXAdd,
                                                                   posYAdd,
                                                                   posZAdd,
                                                                   posXAdd,
                                                                   posYAdd + holes.holeDirection.y * depth,
                                                                   posZAdd,
                                                                   holes.holeDiameter,
                                                                   depth,
                                                                   holeName,
                                                                   270))

                        ElseIf minYteil < posYAdd + holes.holeDiameter / 2 And maxYteil > posYAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.z) = 1 Then
                            ' Along Z the start moves to the part's top for -Z and its bottom for
                            ' +Z.
                            If holes.holeDirection.z = -1 Then
                                posZAdd = maxZteil
                            ElseIf holes.holeDirection.z = 1 Then
                                posZAdd = minZteil
                            End If

                            changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                               New cabParts.Drilling(posXAdd,
                                                               posYAdd,
                                                               posZAdd,
                                                               posXAdd,
                                                               posYAdd,
                                                               posZAdd + holes.holeDirection.z * depth,
                                                               holes.holeDiameter,
                                                               depth,
                                                               holeName,
                                                               1001))
                        End If
                    Next

                    GoTo nextDrillingPoint
                    ' für die Haltedinger für Breitengeräte mit einem Bodenteil
                    ' oder auch für Haltedinger Teileboden machen
                ElseIf (TB = 14 Or TB = 1) And cabAreaIN.idBottomprop.Count > 0 Then

                    ' These are the bottom parts for TB 14 or 1, which includes every -Z hole of
                    ' this family. X is measured from maxx.
                    For Each idTeil As Integer In cabAreaIN.idBottomprop
                        If idTeil < 0 Then GoTo nextDrillingPoint

                        getPartXYZMinMax(minXTeil, minYteil, minZteil, maxXTeil, maxYteil, maxZteil, depth, idTeil, holes)

                        Dim posXAdd As Double = maxx + holes.holePosX

                        Dim posXaddEval As String = cabMath.replaceVarInString(holes.holePosXEval, cabAreaIN.idCAprop, cabParameterActive, -1)
                        If posXaddEval.StartsWith("=") Then
                            Dim result = cabMath.solveEquation(posXaddEval)
                            posXAdd = maxx + Val(Replace(result.ToString, ",", "."))
                        ElseIf holes.holePosX <= 1 And holes.holePosX > 0 Then
                            posXAdd = maxx + (maxXTeil - minXTeil) * holes.holePosX
                        End If

                        If mirrorInX = True Then
                            posXAdd = minx - holes.holePosX
                        End If

                        Dim posYAdd As Double = cabAreaIN.posYprop + holes.holePosY
                        Dim posZAdd As Double = cabAreaIN.posZprop + holes.holePosZ

                        ' $PDZ$ in the Z equation is replaced by the part's height before solving,
                        ' and -2 is again the last argument of replaceVarInString.
                        Dim posZAddEval As String = cabMath.replaceVarInString(holes.holePosZEval, cabAreaIN.idCAprop, cabParameterActive, -2)
                        If InStr(posZAddEval, "$PDZ$") > 0 Then posZAddEval = Replace(posZAddEval, "$PDZ$", CStr(maxZteil - minZteil))
                        If posZAddEval.StartsWith("=") Then
                            Dim result = cabMath.solveEquation(posZAddEval)
                            posZAdd = minz + Val(Replace(result.ToString, ",", "."))
                        ElseIf holes.holePosZ <= 1 And holes.holePosZ > 0 Then
                            posZAdd = minz + (maxZteil - minZteil) * holes.holePosZ
                        End If

                        If holes.holeReferenceID = 14 Then
                            posYAdd = cabAreaIN.posYprop + cabAreaIN.depthprop + holes.holePosY
                        ElseIf holes.holeReferenceID = 24 Then
                            posYAdd = maxWert(cabAreaIN.posYprop + cabAreaIN.depthprop + holes.holePosY, maxYteil) + holes.holePosY
                        ElseIf holes.holeReferenceID = 34 Then
                            posYAdd = cabAreaIN.posYprop + cabAreaIN.depthprop + stdPartHeight + holes.holePosY
                        End If

                        ' X drillings whose Z lies above the part's top are left out before the
                        ' axis tests.
                        If maxZteil < posZAdd And Math.Abs(holes.holeDirection.x) = 1 Then
                            ' nichts machen
                        Else
                            If minYteil < posYAdd + holes.holeDiameter / 2 And maxYteil > posYAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.x) = 1 Then
                                cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                                       New cabParts.Drilling(posXAdd,
                                                                       posYAdd,
                                                                       posZAdd,
                                                                       posXAdd + holes.holeDirection.x * depth,
                                                                       posYAdd,
                                                                       posZAdd,
                                                                       holes.holeDiameter,
                                                                       depth,
                                                                       holeName,
                                                                       1001))
                            ElseIf minZteil < posZAdd + holes.holeDiameter / 2 And maxZteil > posZAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.y) = 1 Then
                                cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                                       New cabParts.Drilling(posXAdd,
                                                                       posYAdd,
                                                                       posZAdd,
                                                                       posXAdd,
                                                                       posYAdd + holes.holeDirection.y * depth,
                                                                       posZAdd,
                                                                       holes.holeDiameter,
                                                                       depth,
                                                                       holeName,
                                                                       270))

                            ElseIf minYteil < posYAdd + holes.holeDiameter / 2 And maxYteil > posYAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.z) = 1 Then
                                cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                                       New cabParts.Drilling(posXAdd,
                                                                       posYAdd,
                                                                       posZAdd,
                                                                       posXAdd,
                                                                       posYAdd,
                                                                       posZAdd + holes.holeDirection.z * depth,
                                                                       holes.holeDiameter,
                                                                       depth,
                                                                       holeName,
                                                                       1001))
                            End If
                        End If
                    Next
                    GoTo nextDrillingPoint
                ElseIf TB = 16 And holes.holeReferenceID = 4 And cabAreaFront.idFrontprop.Count > 0 Then
                    ' These are the front parts for reference 4 itself. X comes from the right
                    ' bound and Z from the area bottom, and the inlay rule of the top branches
                    ' applies.
                    For Each idTeil As Integer In cabAreaFront.idFrontprop
                        If idTeil < 0 Then GoTo nextDrillingPoint
                        getPartXYZMinMax(minXTeil, minYteil, minZteil, maxXTeil, maxYteil, maxZteil, depth, idTeil, holes)

                        Dim posXAdd As Double = maxx + holes.holePosX
                        If mirrorInX = True Then
                            posXAdd = minx - holes.holePosX
                        End If

                        Dim posYAdd As Double = cabAreaIN.posYprop + holes.holePosY
                        If cabAreaIN.cabAreaParameters.Fronttype = 2 And cabAreaIN.cabAreaParameters.fronts.Count > 0 Then
                            If holeName.StartsWith(cabAreaIN.cabAreaParameters.fronts(0).doorLockName) And cabAreaIN.cabAreaParameters.fronts(0).doorLockName.Length > 2 Then
                                If cabAreaIN.cabAreaParameters.offsetInlayFront = 0 Then
                                    posYAdd += cabAreaIN.cabAreaParameters.fronts(0).useFrontThickness + cabParameterList(cabParameterActive).cabDistInlayFront
                                Else
                                    posYAdd += cabAreaIN.cabAreaParameters.fronts(0).useFrontThickness + cabAreaIN.cabAreaParameters.offsetInlayFront
                                End If
                            Else
                                posYAdd += cabAreaIN.cabAreaParameters.fronts(0).useFrontThickness + cabAreaIN.cabAreaParameters.offsetInlayFront
                            End If
                        End If

                        Dim posZAdd As Double = cabAreaIN.posZprop + holes.holePosZ
                        Dim posZAddEval As String = cabMath.replaceVarInString(holes.holePosZEval, cabAreaIN.idCAprop, cabParameterActive, -1)
                        If posZAddEval.StartsWith("=") Then
                            Dim result = cabMath.solveEquation(posZAddEval)
                            posZAdd = minz + Val(Replace(result.ToString, ",", "."))
                        ElseIf holes.holePosZ <= 1 And holes.holePosZ > 0 Then
                            posZAdd = minz + (maxZteil - minZteil) * holes.holePosZ
                        End If

                        ' 90 is the last value for X and Y drillings. Z drillings switch to 0 or
                        ' 180 by direction.
                        Dim rotdB As Integer = 90
                        If Not (maxXTeil < posXAdd + holes.holeDiameter / 2 Or minXTeil > posXAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.y) = -1) Then
                            If minYteil < posYAdd + holes.holeDiameter / 2 And maxYteil > posYAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.x) = 1 Then
                                cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                                   New cabParts.Drilling(posXAdd,
                                                                   posYAdd,
                                                                   posZAdd,
                                                                   posXAdd + holes.holeDirection.x * depth,
                                                                   posYAdd,
                                                                   posZAdd,
                                                                   holes.holeDiameter,
                                                                   depth,
                                                                   holeName,
                                                                   rotdB))
                            ElseIf minZteil < posZAdd + holes.holeDiameter / 2 And maxZteil > posZAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.y) = 1 Then
                                cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                                   New cabParts.Drilling(posXAdd,
                                                                   posYAdd,
                                                                   posZAdd,
                                                                   posXAdd,
                                                                   posYAdd + holes.holeDirection.y * depth,
                                                                   posZAdd,
                                                                   holes.holeDiameter,
                                                                   depth,
                                                                   holeName,
                                                                   rotdB))
                            ElseIf minYteil < posYAdd + holes.holeDiameter / 2 And maxYteil > posYAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.z) = 1 Then
                                rotdB = 0
                                If holes.holeDirection.z = -1 Then
                                    rotdB = 180
                                End If
                                cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                                   New cabParts.Drilling(posXAdd,
                                                                   posYAdd,
                                                                   posZAdd,
                                                                   posXAdd,
                                                                   posYAdd,
                                                                   posZAdd + holes.holeDirection.z * depth,
                                                                   holes.holeDiameter,
                                                                   depth,
                                                                   holeName,
                                                                   rotdB))
                            End If
                        End If
                    Next


                    GoTo nextDrillingPoint
                ElseIf TB = 11 And cabAreaIN.idLeftprop.Count > 0 Then
                    ' These are the left parts for the reference 4 family. X is taken from maxx
                    ' and Z from the area bottom.
                    For Each idTeil As Integer In cabAreaIN.idLeftprop
                        If idTeil < 0 Then GoTo nextDrillingPoint

                        getPartXYZMinMax(minXTeil, minYteil, minZteil, maxXTeil, maxYteil, maxZteil, depth, idTeil, holes)

                        Dim posXAdd As Double = maxx + holes.holePosX
                        If mirrorInX = True Then
                            posXAdd = minx - holes.holePosX
                        End If

                        Dim posYAdd As Double = cabAreaIN.posYprop + holes.holePosY

                        Dim posZAdd As Double = cabAreaIN.posZprop + holes.holePosZ
                        If holes.holeReferenceID = 11 Then
                            posYAdd = cabAreaIN.posYprop + cabAreaIN.depthprop + holes.holePosY
                        ElseIf holes.holeReferenceID = 21 Then
                            posYAdd = maxWert(cabAreaIN.posYprop + cabAreaIN.depthprop + holes.holePosY, maxYteil)
                        ElseIf holes.holeReferenceID = 31 Then
                            posYAdd = cabAreaIN.posYprop + cabAreaIN.depthprop + stdPartHeight + holes.holePosY
                        End If

                        If minYteil < posYAdd + holes.holeDiameter / 2 And maxYteil > posYAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.x) = 1 Then
                            cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                               New cabParts.Drilling(posXAdd,
                                                               posYAdd,
                                                               posZAdd,
                                                               posXAdd + holes.holeDirection.x * depth,
                                                               posYAdd,
                                                               posZAdd,
                                                               holes.holeDiameter,
                                                               depth,
                                                               holeName,
                                                               1001))
                        ElseIf minZteil < posZAdd + holes.holeDiameter / 2 And maxZteil > posZAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.y) = 1 Then
                            cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                               New cabParts.Drilling(posXAdd,
                                                               posYAdd,
                                                               posZAdd,
                                                               posXAdd,
                                                               posYAdd + holes.holeDirection.y * depth,
                                                               posZAdd,
                                                               holes.holeDiameter,
                                                               depth,
                                                               holeName,
                                                               1001))
                        ElseIf minYteil < posYAdd + holes.holeDiameter / 2 And maxYteil > posYAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.z) = 1 Then
                            cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                               New cabParts.Drilling(posXAdd,
                                                               posYAdd,
                                                               posZAdd,
                                                               posXAdd,
                                                               posYAdd,
                                                               posZAdd + holes.holeDirection.z * depth,
                                                               holes.holeDiameter,
                                                               depth,
                                                               holeName,
                                                               1001))
                        End If
                    Next

                    GoTo nextDrillingPoint

                ElseIf TB = 15 And holes.holeReferenceID <> 1 And cabAreaIN.idBackprop.Count > 0 Then
                    ' These are the back parts for the reference 4 family. The parent's back parts
                    ' are added only for a sub-area with visibleBackPanel set.
                    Dim idBack As New List(Of Integer)
                    For Each idBackpart As Integer In cabAreaIN.idBackprop
                        If idBack.Contains(idBackpart) = False Then idBack.Add(idBackpart)
                    Next
                    If cabParameterList(cabParameterActive).cabAreaList(cabAreaIN.idParentCAprop).idBackprop.Count > 0 And cabParameterList(cabParameterActive).visibleBackPanel = True And cabAreaIN.idSubAreaprop >= 10 Then
                        For Each idBackpart As Integer In cabParameterList(cabParameterActive).cabAreaList(cabAreaIN.idParentCAprop).idBackprop
                            If idBack.Contains(idBackpart) = False Then idBack.Add(idBackpart)
                        Next
                    End If

                    For Each idTeil As Integer In idBack
                        If idTeil < 0 Then GoTo nextDrillingPoint
                        getPartXYZMinMax(minXTeil, minYteil, minZteil, maxXTeil, maxYteil, maxZteil, depth, idTeil, holes)

                        ' The mirrored X is set first. An equation or fraction result then
                        ' replaces it, counted from maxx.
                        Dim posXAdd As Double = maxx + holes.holePosX
                        If mirrorInX = True Then
                            posXAdd = minx - holes.holePosX
                        End If

                        Dim posXaddEval As String = cabMath.replaceVarInString(holes.holePosXEval, cabAreaIN.idCAprop, cabParameterActive, -1)
                        If posXaddEval.StartsWith("=") Then
                            Dim result = cabMath.solveEquation(posXaddEval)
                            posXAdd = maxx + Val(Replace(result.ToString, ",", "."))
                        ElseIf holes.holePosX <= 1 And holes.holePosX > 0 Then
                            posXAdd = maxx + (maxXTeil - minXTeil) * holes.holePosX
                        End If


                        Dim posYAdd As Double = cabAreaIN.posYprop + holes.holePosY
                        Dim posZAdd As Double = cabAreaIN.posZprop + holes.holePosZ

                        Dim posZaddEval As String = cabMath.replaceVarInString(holes.holePosZEval, cabAreaIN.idCAprop, cabParameterActive, -1)
                        If posZaddEval.StartsWith("=") Then
                            Dim result = cabMath.solveEquation(posZaddEval)
                            posZAdd = minz + Val(Replace(result.ToString, ",", "."))
                        ElseIf holes.holePosZ <= 1 And holes.holePosZ > 0 Then
                            posZAdd = minz + (maxZteil - minZteil) * holes.holePosZ
                        End If

                        If holes.holeReferenceID = 14 Then
                            posYAdd = cabAreaIN.posYprop + cabAreaIN.depthprop + holes.holePosY
                        ElseIf holes.holeReferenceID = 24 Then
                            posYAdd = maxWert(cabAreaIN.posYprop + cabAreaIN.depthprop + holes.holePosY, maxYteil)
                            ' For reference 24, a +Y drilling starts at the part's front face.
                            If holes.holeDirection.y = 1 Then posYAdd = minYteil
                        ElseIf holes.holeReferenceID = 34 Then
                            posYAdd = cabAreaIN.posYprop + cabAreaIN.depthprop + stdPartHeight + holes.holePosY
                        End If

                        If minYteil < posYAdd + holes.holeDiameter / 2 And maxYteil > posYAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.x) = 1 Then
                            cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                                   New cabParts.Drilling(posXAdd,
                                                                   posYAdd,
                                                                   posZAdd,
                                                                   posXAdd + holes.holeDirection.x * depth,
                                                                   posYAdd,
                                                                   posZAdd,
                                                                   holes.holeDiameter,
                                                                   depth,
                                                                   holeName,
                                                                   1001))
                        ElseIf minZteil < posZAdd + holes.holeDiameter / 2 And maxZteil > posZAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.y) = 1 Then
                            cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                                   New cabParts.Drilling(posXAdd,
                                                                   posYAdd,
                                                                   posZAdd,
                                                                   posXAdd,
                                                                   posYAdd + holes.holeDirection.y * depth,
                                                                   posZAdd,
                                                                   holes.holeDiameter,
                                                                   depth,
                                                                   holeName,
                                                                   1001))
                        ElseIf minYteil < posYAdd + holes.holeDiameter / 2 And maxYteil > posYAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.z) = 1 Then
                            cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                                   New cabParts.Drilling(posXAdd,
                                                                   posYAdd,
                                                                   posZAdd,
                                                                   posXAdd,
                                                                   posYAdd,
                                                                   posZAdd + holes.holeDirection.z * depth,
                                                                   holes.holeDiameter,
                                                                   depth,
                                                                   holeName,
                                                                   1001))
                        End If
                    Next
                    GoTo nextDrillingPoint

                End If

                ' referenzpunkt von hinten unten Mitte
            ElseIf holes.holeReferenceID = 5 Or holes.holeReferenceID = 15 Or holes.holeReferenceID = 25 Then
                ' The reference 5 family centres X between minx and maxx and Z on the area's
                ' mid-height. Example: minx 100, maxx 700, posZprop 0, height 600, hole X 20 and Z
                ' -10 give X 420 and Z 290. Mirrored, X is 380.
                If TB = 16 And holes.holeReferenceID = 5 And cabAreaFront.idFrontprop.Count > 0 Then
                    For Each idTeil As Integer In cabAreaFront.idFrontprop
                        If idTeil < 0 Then GoTo nextDrillingPoint
                        getPartXYZMinMax(minXTeil, minYteil, minZteil, maxXTeil, maxYteil, maxZteil, depth, idTeil, holes)

                        Dim posXAdd As Double = minx + (maxx - minx) / 2 + holes.holePosX
                        If mirrorInX = True Then
                            posXAdd = minx + (maxx - minx) / 2 - holes.holePosX
                        End If

                        Dim posYAdd As Double = cabAreaIN.posYprop + holes.holePosY
                        If cabAreaIN.cabAreaParameters.Fronttype = 2 And cabAreaIN.cabAreaParameters.fronts.Count > 0 Then
                            If holeName.StartsWith(cabAreaIN.cabAreaParameters.fronts(0).doorLockName) And cabAreaIN.cabAreaParameters.fronts(0).doorLockName.Length > 2 Then
                                If cabAreaIN.cabAreaParameters.offsetInlayFront = 0 Then
                                    posYAdd += cabAreaIN.cabAreaParameters.fronts(0).useFrontThickness + cabParameterList(cabParameterActive).cabDistInlayFront
                                Else
                                    posYAdd += cabAreaIN.cabAreaParameters.fronts(0).useFrontThickness + cabAreaIN.cabAreaParameters.offsetInlayFront
                                End If
                            Else
                                posYAdd += cabAreaIN.cabAreaParameters.fronts(0).useFrontThickness + cabAreaIN.cabAreaParameters.offsetInlayFront
                            End If
                        End If

                        ' Z is the area's mid-height plus hole Z, with no equation rule in this
                        ' branch.
                        Dim posZAdd As Double = cabAreaIN.posZprop + cabAreaIN.heightprop / 2 + holes.holePosZ

                        If Not (maxXTeil < posXAdd + holes.holeDiameter / 2 Or minXTeil > posXAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.y) = -1) Then
                            If minYteil < posYAdd + holes.holeDiameter / 2 And maxYteil > posYAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.x) = 1 Then
                                cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                                   New cabParts.Drilling(posXAdd,
                                                                   posYAdd,
                                                                   posZAdd,
                                                                   posXAdd + holes.holeDirection.x * depth,
                                                                   posYAdd,
                                                                   posZAdd,
                                                                   holes.holeDiameter,
                                                                   depth,
                                                                   holeName,
                                                                   1001))
                            ElseIf minZteil < posZAdd + holes.holeDiameter / 2 And maxZteil > posZAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.y) = 1 Then
                                cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                                   New cabParts.Drilling(posXAdd,
                                                                   posYAdd,
                                                                   posZAdd,
                                                                   posXAdd,
                                                                   posYAdd + holes.holeDirection.y * depth,
                                                                   posZAdd,
                                                                   holes.holeDiameter,
                                                                   depth,
                                                                   holeName,
                                                                   1001))
                            ElseIf minYteil < posYAdd + holes.holeDiameter / 2 And maxYteil > posYAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.z) = 1 Then
                                cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                                   New cabParts.Drilling(posXAdd,
                                                                   posYAdd,
                                                                   posZAdd,
                                                                   posXAdd,
                                                                   posYAdd,
                                                                   posZAdd + holes.holeDirection.z * depth,
                                                                   holes.holeDiameter,
                                                                   depth,
                                                                   holeName,
                                                                   1001))
                            End If
                        End If
                    Next
                    GoTo nextDrillingPoint
                ElseIf TB = 15 And holes.holeReferenceID <> 1 And cabAreaIN.idBackprop.Count > 0 Then
                    ' This branch drills the back parts of this area only, without the parent's
                    ' list or the duplicate filter used elsewhere.
                    For Each idTeil As Integer In cabAreaIN.idBackprop
                        If idTeil < 0 Then GoTo nextDrillingPoint

                        getPartXYZMinMax(minXTeil, minYteil, minZteil, maxXTeil, maxYteil, maxZteil, depth, idTeil, holes)

                        Dim posXAdd As Double = minx + (maxx - minx) / 2 + holes.holePosX
                        If mirrorInX = True Then
                            posXAdd = minx + (maxx - minx) / 2 - holes.holePosX
                        End If

                        Dim posYAdd As Double = cabAreaIN.posYprop + holes.holePosY
                        Dim posZAdd As Double = cabAreaIN.posZprop + cabAreaIN.heightprop / 2 + holes.holePosZ
                        If holes.holeReferenceID = 15 Then
                            posYAdd = cabAreaIN.posYprop + cabAreaIN.depthprop + holes.holePosY
                        ElseIf holes.holeReferenceID = 25 Then
                            posYAdd = maxWert(cabAreaIN.posYprop + cabAreaIN.depthprop + holes.holePosY, maxYteil)
                        ElseIf holes.holeReferenceID = 35 Then
                            posYAdd = cabAreaIN.posYprop + cabAreaIN.depthprop + stdPartHeight + holes.holePosY
                        End If

                        If minYteil < posYAdd + holes.holeDiameter / 2 And maxYteil > posYAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.x) = 1 Then
                            cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                                   New cabParts.Drilling(posXAdd,
                                                                   posYAdd,
                                                                   posZAdd,
                                                                   posXAdd + holes.holeDirection.x * depth,
                                                                   posYAdd,
                                                                   posZAdd,
                                                                   holes.holeDiameter,
                                                                   depth,
                                                                   holeName,
                                                                   1001))
                        ElseIf minZteil < posZAdd + holes.holeDiameter / 2 And maxZteil > posZAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.y) = 1 Then
                            cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                                   New cabParts.Drilling(posXAdd,
                                                                   posYAdd,
                                                                   posZAdd,
                                                                   posXAdd,
                                                                   posYAdd + holes.holeDirection.y * depth,
                                                                   posZAdd,
                                                                   holes.holeDiameter,
                                                                   depth,
                                                                   holeName,
                                                                   1001))
                        ElseIf minYteil < posYAdd + holes.holeDiameter / 2 And maxYteil > posYAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.z) = 1 Then
                            cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                                   New cabParts.Drilling(posXAdd,
                                                                   posYAdd,
                                                                   posZAdd,
                                                                   posXAdd,
                                                                   posYAdd,
                                                                   posZAdd + holes.holeDirection.z * depth,
                                                                   holes.holeDiameter,
                                                                   depth,
                                                                   holeName,
                                                                   1001))
                        End If
                    Next
                    GoTo nextDrillingPoint

                ElseIf TB = 0 And holes.holeReferenceID <> 1 And cabAreaIN.idLeftprop.Count > 0 Then
                    '  die löcher vom linken seitenteil kopieren nehmen
                    For Each idTeil As Integer In cabAreaIN.idLeftprop
                        ' TB 0 puts the hole on the side parts. Each left id is drilled. When the
                        ' last part in cabPartList is named nameSichtseiteRechts and right parts
                        ' exist, the first right part is drilled instead.
                        If idTeil < 0 Then GoTo nextDrillingPoint
                        ' suchen nach right prop
                        Dim idTeil2 As Integer
                        If cabParameterList(cabParameterActive).cabPartList.Last.partName = nameSichtseiteRechts And cabAreaIN.idRightprop.Count > 0 Then
                            idTeil2 = cabAreaIN.idRightprop.Item(0)
                        Else
                            idTeil2 = idTeil
                        End If

                        getPartXYZMinMax(minXTeil, minYteil, minZteil, maxXTeil, maxYteil, maxZteil, depth, idTeil2, holes)

                        ' X counts from the part's own left edge, not from minx. Mirrored, it is
                        ' the part's left edge minus hole X.
                        Dim posXAdd As Double = minXTeil + holes.holePosX
                        If mirrorInX = True Then
                            posXAdd = minXTeil - holes.holePosX
                        End If

                        ' Y starts at the area front plus half of globalVars.cabDepth. An equation
                        ' or fraction replaces it with the area's mid-depth, (miny + maxy) / 2,
                        ' plus the result.
                        Dim posYAdd As Double = cabAreaIN.posYprop + globalVars.cabDepth / 2 + holes.holePosY
                        Dim posZAdd As Double = cabAreaIN.posZprop + cabAreaIN.heightprop / 2 + holes.holePosZ
                        Dim posZStr As String = cabMath.replaceVarInString(holes.holePosZEval, cabAreaIN.idCAprop, cabParameterActive, -1)
                        Dim posYStr As String

                        ' An equation leaves Z at the area's mid-height plus the solved value. A
                        ' fraction counts from minz.
                        If posZStr.StartsWith("=") Then
                            Dim result = cabMath.solveEquation(posZStr)
                            posZAdd = minz + Val(Replace(result.ToString, ",", "."))
                            posZAdd = cabAreaIN.posZprop + cabAreaIN.heightprop / 2 + Val(Replace(result.ToString, ",", "."))
                        ElseIf holes.holePosZ <= 1 And holes.holePosZ > 0 Then
                            posZAdd = minz + (maxZteil - minZteil) * holes.holePosZ
                        End If

                        If holes.holeReferenceID = 15 Then
                            posYAdd = cabAreaIN.posYprop + cabAreaIN.depthprop + holes.holePosY
                        ElseIf holes.holeReferenceID = 25 Then
                            posYAdd = maxWert(cabAreaIN.posYprop + cabAreaIN.depthprop + holes.holePosY, maxYteil)
                        ElseIf holes.holeReferenceID = 35 Then
                            posYAdd = cabAreaIN.posYprop + cabAreaIN.depthprop + stdPartHeight + holes.holePosY
                        End If

                        posYStr = cabMath.replaceVarInString(holes.holePosYEval, cabAreaIN.idCAprop, cabParameterActive, -1)

                        If posYStr.StartsWith("=") Then
                            Dim result = cabMath.solveEquation(posYStr)
                            posYAdd = miny + (maxy - miny) / 2 + Val(Replace(result.ToString, ",", "."))
                        ElseIf holes.holePosY <= 1 And holes.holePosY > 0 Then
                            posYAdd = miny + (maxy - miny) / 2 + (maxYteil - minYteil) * holes.holePosY
                        End If

                        ' Loch in die Breitseite bohren
                        If minYteil < posYAdd + holes.holeDiameter / 2 And maxYteil > posYAdd - holes.holeDiameter / 2 And holes.holeDirection.x = 1 Then
                            ' Only +X holes are drilled here. On the nameSichtseiteRechts case the
                            ' drilling starts at the part's right face and runs in -X. Otherwise
                            ' it starts at the computed X and runs in +X. Example: maxXTeil 619
                            ' and depth 12 give 619 to 607.
                            If cabParameterList(cabParameterActive).cabPartList.Last.partName = nameSichtseiteRechts And cabAreaIN.idRightprop.Count > 0 Then
                                posXAdd = maxXTeil

                                cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil2,
                                   New cabParts.Drilling(posXAdd,
                                                   posYAdd,
                                                   posZAdd,
                                                   posXAdd - holes.holeDirection.x * depth,
                                                   posYAdd,
                                                   posZAdd,
                                                   holes.holeDiameter,
                                                   depth,
                                                   holeName,
                                                   1000))
                            Else
                                cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil2,
                                   New cabParts.Drilling(posXAdd,
                                                   posYAdd,
                                                   posZAdd,
                                                   posXAdd + holes.holeDirection.x * depth,
                                                   posYAdd,
                                                   posZAdd,
                                                   holes.holeDiameter,
                                                   depth,
                                                   holeName,
                                                   1000))
                            End If

                        End If
                    Next
                    GoTo nextDrillingPoint

                ElseIf TB = 1 And holes.holeReferenceID <> 1 And cabAreaIN.idLeftprop.Count > 0 Then
                    ' TB 1 targets the last part in cabPartList, and only holes in -X are drilled.
                    ' X counts from that part's right edge.
                    Dim idTeil As Integer = cabParameterList(cabParameterActive).cabPartList.Count() - 1


                    ' suchen nach right prop
                    If holes.holeDirection.x = -1 Then
                        getPartXYZMinMax(minXTeil, minYteil, minZteil, maxXTeil, maxYteil, maxZteil, depth, idTeil, holes)

                        Dim posXAdd As Double = maxXTeil + holes.holePosX
                        If mirrorInX = True Then
                            posXAdd = maxXTeil - holes.holePosX
                        End If

                        Dim posYAdd As Double = cabAreaIN.posYprop + globalVars.cabDepth / 2 + holes.holePosY
                        Dim posZAdd As Double = cabAreaIN.posZprop + cabAreaIN.heightprop / 2 + holes.holePosZ
                        Dim posZStr As String = cabMath.replaceVarInString(holes.holePosZEval, cabAreaIN.idCAprop, cabParameterActive, -1)
                        Dim posYStr As String

                        If posZStr.StartsWith("=") Then
                            Dim result = cabMath.solveEquation(posZStr)
                            posZAdd = minz + Val(Replace(result.ToString, ",", "."))
                            posZAdd = cabAreaIN.posZprop + cabAreaIN.heightprop / 2 + Val(Replace(result.ToString, ",", "."))
                        ElseIf holes.holePosZ <= 1 And holes.holePosZ > 0 Then
                            posZAdd = minz + (maxZteil - minZteil) * holes.holePosZ
                        End If

                        If holes.holeReferenceID = 15 Then
                            posYAdd = cabAreaIN.posYprop + cabAreaIN.depthprop + holes.holePosY
                        ElseIf holes.holeReferenceID = 25 Then
                            posYAdd = maxWert(cabAreaIN.posYprop + cabAreaIN.depthprop + holes.holePosY, maxYteil)
                        ElseIf holes.holeReferenceID = 35 Then
                            posYAdd = cabAreaIN.posYprop + cabAreaIN.depthprop + stdPartHeight + holes.holePosY
                        End If

                        posYStr = cabMath.replaceVarInString(holes.holePosYEval, cabAreaIN.idCAprop, cabParameterActive, -1)

                        If posYStr.StartsWith("=") Then
                            Dim result = cabMath.solveEquation(posYStr)
                            posYAdd = miny + (maxy - miny) / 2 + Val(Replace(result.ToString, ",", "."))
                        ElseIf holes.holePosY <= 1 And holes.holePosY > 0 Then
                            posYAdd = miny + (maxy - miny) / 2 + (maxYteil - minYteil) * holes.holePosY
                        End If

                        ' Loch in die Breitseite bohren
                        If minYteil < posYAdd + holes.holeDiameter / 2 And maxYteil > posYAdd - holes.holeDiameter / 2 Then
                            ' Only the Y overlap is tested. On a nameSichtseiteRechts part the
                            ' drilling starts at its left face and, with direction x -1, runs
                            ' depth in +X. On other parts it runs in -X.
                            If cabParameterList(cabParameterActive).cabPartList(idTeil).partName = nameSichtseiteRechts Then
                                posXAdd = minXTeil
                                cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                   New cabParts.Drilling(posXAdd,
                                                   posYAdd,
                                                   posZAdd,
                                                   posXAdd - holes.holeDirection.x * depth,
                                                   posYAdd,
                                                   posZAdd,
                                                   holes.holeDiameter,
                                                   depth,
                                                   holeName,
                                                   1001))
                            Else
                                cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                   New cabParts.Drilling(posXAdd,
                                                   posYAdd,
                                                   posZAdd,
                                                   posXAdd + holes.holeDirection.x * depth,
                                                   posYAdd,
                                                   posZAdd,
                                                   holes.holeDiameter,
                                                   depth,
                                                   holeName,
                                                   1001))
                            End If
                        End If

                    End If
                End If

                ' referenzpunkt von hinten oben links (wie bei HST-Schraublöcher oben links)
            ElseIf holes.holeReferenceID = 6 Or holes.holeReferenceID = 16 Or holes.holeReferenceID = 26 Then
                ' The reference 6 family ties Z to the first front's posHandleZ, so it needs at
                ' least one front on the area. Right parts here take X from minx.
                If TB = 12 And cabAreaIN.idRightprop.Count > 0 Then
                    For Each idTeil As Integer In cabAreaIN.idRightprop
                        If idTeil < 0 Then GoTo nextDrillingPoint
                        getPartXYZMinMax(minXTeil, minYteil, minZteil, maxXTeil, maxYteil, maxZteil, depth, idTeil, holes)

                        Dim posXAdd As Double = minx + holes.holePosX
                        If mirrorInX = True Then
                            posXAdd = maxx - holes.holePosX
                        End If

                        Dim posYAdd As Double = cabAreaIN.posYprop + holes.holePosY
                        If cabAreaIN.cabAreaParameters.Fronttype = 2 And cabAreaIN.cabAreaParameters.fronts.Count > 0 Then
                            If holeName.StartsWith(cabAreaIN.cabAreaParameters.fronts(0).doorLockName) And cabAreaIN.cabAreaParameters.fronts(0).doorLockName.Length > 2 Then
                                ' For a lock fitting on an inlay front, three offsets are added:
                                ' front thickness, the area's offsetInlayFront and
                                ' cabDistInlayFront. Example: 19 + 0 + 2 = 21, or 26 with an
                                ' offset of 5.
                                posYAdd += cabAreaIN.cabAreaParameters.fronts(0).useFrontThickness + cabAreaIN.cabAreaParameters.offsetInlayFront + cabParameterList(cabParameterActive).cabDistInlayFront
                            End If
                        End If

                        Dim posZAdd As Double = cabAreaIN.cabAreaParameters.fronts(0).posHandleZ
                        Dim partHeight As Double = holes.holePosZ

                        ' posZAdd2 is the Z used by all three drillings below. It starts at
                        ' posHandleZ plus hole Z and is adjusted by handle type.
                        Dim posZAdd2 As Double = cabAreaIN.cabAreaParameters.fronts(0).posHandleZ + holes.holePosZ
                        ' bei einstemmgriffen oder allgemein innengriffen von oben Zeichnungen können die Bohrungen innerhalb eines Radius gesetzt sein -> Add
                        If holes.holePosZ > 0 And cabParameterList(cabParameterActive).cabHandleType <> 0 And cabParameterList(cabParameterActive).cabHandleType <> 1 Then
                            ' For handle types other than 0 and 1 and a positive hole Z,
                            ' cabHandleDistHoles is added. This does not happen when the Z text
                            ' ends in .05, when frontBackType0 is set, or when the handle type is
                            ' 3. Example: Z 32 adds it and Z 32.05 does not; commas are replaced
                            ' so the test works under a decimal-comma culture.
                            If Replace(holes.holePosZ.ToString, ",", ".").EndsWith(".05") = False And frontBackType0 = False And cabParameterList(cabParameterActive).cabHandleType <> 3 Then
                                posZAdd2 = cabAreaIN.cabAreaParameters.fronts(0).posHandleZ + cabParameterList(cabParameterActive).cabHandleDistHoles + holes.holePosZ
                            Else
                                posZAdd2 = cabAreaIN.cabAreaParameters.fronts(0).posHandleZ + holes.holePosZ
                            End If
                        ElseIf holes.holePosZ > 0 And cabParameterList(cabParameterActive).cabHandleType = 1 Then
                            ' Handle type 1 lowers Z by 4 whatever the sign of hole Z.
                            posZAdd2 = cabAreaIN.cabAreaParameters.fronts(0).posHandleZ + holes.holePosZ - 4
                        ElseIf cabParameterList(cabParameterActive).cabHandleType = 1 Then
                            posZAdd2 = cabAreaIN.cabAreaParameters.fronts(0).posHandleZ + holes.holePosZ - 4
                        End If


                        If cabAreaIN.cabAreaParameters.fronts(0).posHandleZ < cabParameterList(cabParameterActive).cabHandlePosHandleZMax And cabParameterList(cabParameterActive).cabHandleType <> 2 And cabParameterList(cabParameterActive).cabHandleType <> 0 Then
                            ' 4 is added back when posHandleZ is below cabHandlePosHandleZMax and
                            ' the handle type is neither 2 nor 0. Example for type 1 with
                            ' posHandleZ 100 below the maximum and hole Z 16: 100 + 16 - 4 + 4 =
                            ' 116.
                            posZAdd2 += 4
                        End If

                        If holes.holeReferenceID = 16 Then
                            posYAdd = cabAreaIN.posYprop + cabAreaIN.depthprop + holes.holePosY
                        ElseIf holes.holeReferenceID = 26 Then
                            posYAdd = maxWert(cabAreaIN.posYprop + cabAreaIN.depthprop + holes.holePosY, maxYteil)
                        ElseIf holes.holeReferenceID = 36 Then
                            posYAdd = cabAreaIN.posYprop + cabAreaIN.depthprop + stdPartHeight + holes.holePosY
                        End If


                        ' A part that starts right of the drill's end point, start X plus
                        ' direction x times depth, is skipped. The label continues with the next
                        ' right part.
                        If minXTeil > posXAdd + holes.holeDirection.x * depth Then
                            GoTo nextHolesHalteleisteLinksRechts
                        End If

                        If minYteil < posYAdd + holes.holeDiameter / 2 And maxYteil > posYAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.x) = 1 Then
                            cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                               New cabParts.Drilling(posXAdd,
                                                               posYAdd,
                                                               posZAdd2,
                                                               posXAdd + holes.holeDirection.x * depth,
                                                               posYAdd,
                                                               posZAdd2,
                                                               holes.holeDiameter,
                                                               depth,
                                                               holeName,
                                                               1000))
                        ElseIf minZteil < posZAdd2 + holes.holeDiameter / 2 And maxZteil > posZAdd2 - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.y) = 1 Then
                            cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                               New cabParts.Drilling(posXAdd,
                                                               posYAdd,
                                                               posZAdd2,
                                                               posXAdd,
                                                               posYAdd + holes.holeDirection.y * depth,
                                                               posZAdd2,
                                                               holes.holeDiameter,
                                                               depth,
                                                               holeName,
                                                               1000))
                        ElseIf minYteil < posYAdd + holes.holeDiameter / 2 And maxYteil > posYAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.z) = 1 Then
                            cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                               New cabParts.Drilling(posXAdd,
                                                               posYAdd,
                                                               posZAdd2,
                                                               posXAdd,
                                                               posYAdd,
                                                               posZAdd2 + holes.holeDirection.z * depth,
                                                               holes.holeDiameter,
                                                               depth,
                                                               holeName,
                                                               1000))
                        End If
nextHolesHalteleisteLinksRechts:
                    Next

                    GoTo nextDrillingPoint
                ElseIf TB = 13 And cabAreaIN.idTopprop.Count > 0 Then
                    ' These are the top parts for the reference 6 family. X is measured from maxx,
                    ' and Z sits exactly at posHandleZ with hole Z not added.
                    For Each idTeil As Integer In cabAreaIN.idTopprop
                        If idTeil < 0 Then GoTo nextDrillingPoint
                        getPartXYZMinMax(minXTeil, minYteil, minZteil, maxXTeil, maxYteil, maxZteil, depth, idTeil, holes)

                        Dim posXAdd As Double = maxx + holes.holePosX
                        If mirrorInX = True Then
                            posXAdd = minx - holes.holePosX
                        End If

                        Dim posYAdd As Double = cabAreaIN.posYprop + holes.holePosY

                        Dim posZAdd As Double = cabAreaIN.cabAreaParameters.fronts(0).posHandleZ

                        If holes.holeReferenceID = 16 Then
                            posYAdd = cabAreaIN.posYprop + cabAreaIN.depthprop + holes.holePosY
                        ElseIf holes.holeReferenceID = 26 Then
                            posYAdd = maxWert(cabAreaIN.posYprop + cabAreaIN.depthprop + holes.holePosY, maxYteil)
                        ElseIf holes.holeReferenceID = 36 Then
                            posYAdd = cabAreaIN.posYprop + cabAreaIN.depthprop + stdPartHeight + holes.holePosY
                        End If


                        If minYteil < posYAdd + holes.holeDiameter / 2 And maxYteil > posYAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.x) = 1 Then
                            cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                               New cabParts.Drilling(posXAdd,
                                                               posYAdd,
                                                               posZAdd,
                                                               posXAdd + holes.holeDirection.x * depth,
                                                               posYAdd,
                                                               posZAdd,
                                                               holes.holeDiameter,
                                                               depth,
                                                               holeName,
                                                               1000))
                        ElseIf minZteil < posZAdd + holes.holeDiameter / 2 And maxZteil > posZAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.y) = 1 Then
                            cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                               New cabParts.Drilling(posXAdd,
                                                               posYAdd,
                                                               posZAdd,
                                                               posXAdd,
                                                               posYAdd + holes.holeDirection.y * depth,
                                                               posZAdd,
                                                               holes.holeDiameter,
                                                               depth,
                                                               holeName,
                                                               1000))
                        ElseIf minYteil < posYAdd + holes.holeDiameter / 2 And maxYteil > posYAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.z) = 1 Then
                            cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                               New cabParts.Drilling(posXAdd,
                                                               posYAdd,
                                                               posZAdd,
                                                               posXAdd,
                                                               posYAdd,
                                                               posZAdd + holes.holeDirection.z * depth,
                                                               holes.holeDiameter,
                                                               depth,
                                                               holeName,
                                                               1000))

                        End If
                    Next
                    GoTo nextDrillingPoint
                ElseIf TB = 16 And holes.holeReferenceID = 6 And cabAreaFront.idFrontprop.Count > 0 Then
                    ' These are the front parts for reference 6 itself. X is measured from minx, Y
                    ' from this area's front moved onto the front's faces, and Z from posHandleZ
                    ' adjusted by handle type.
                    For Each idTeil As Integer In cabAreaFront.idFrontprop
                        If idTeil < 0 Then GoTo nextDrillingPoint
                        getPartXYZMinMax(minXTeil, minYteil, minZteil, maxXTeil, maxYteil, maxZteil, depth, idTeil, holes)

                        Dim posXAdd As Double = minx + holes.holePosX
                        If mirrorInX = True Then
                            posXAdd = maxx - holes.holePosX
                        End If

                        Dim posYAdd As Double = cabAreaIN.posYprop + holes.holePosY

                        ' A -Y hole at or before the front's min Y starts from its max Y, and a +Y
                        ' hole before it starts at its min Y.
                        If posYAdd <= minYteil And holes.holeDirection.y = -1 Then posYAdd = maxYteil
                        If posYAdd < minYteil And holes.holeDirection.y = 1 Then posYAdd = minYteil

                        Dim posZAdd As Double = cabAreaIN.cabAreaParameters.fronts(0).posHandleZ + holes.holePosZ


                        If holes.holePosZ > 0 And cabParameterList(cabParameterActive).cabHandleType <> 0 And cabParameterList(cabParameterActive).cabHandleType <> 1 Then
                            If Replace(holes.holePosZ.ToString, ",", ".").EndsWith(".05") = False And frontBackType0 = False And cabParameterList(cabParameterActive).cabHandleType <> 3 Then
                                ' Above cabHandlePosHandleZMax the shift goes downward: posHandleZ
                                ' minus cabHandleDistHoles minus hole Z. Example: posHandleZ 900
                                ' above the maximum, distance 32 and hole Z 16 give 852. Below the
                                ' maximum the result is 948.
                                If cabAreaIN.cabAreaParameters.fronts(0).posHandleZ > cabParameterList(cabParameterActive).cabHandlePosHandleZMax And cabParameterList(cabParameterActive).cabHandleType <> 0 Then
                                    posZAdd = cabAreaIN.cabAreaParameters.fronts(0).posHandleZ - cabParameterList(cabParameterActive).cabHandleDistHoles - holes.holePosZ
                                Else
                                    posZAdd = cabAreaIN.cabAreaParameters.fronts(0).posHandleZ + cabParameterList(cabParameterActive).cabHandleDistHoles + holes.holePosZ
                                End If
                            Else
                                posZAdd = cabAreaIN.cabAreaParameters.fronts(0).posHandleZ + holes.holePosZ
                            End If
                        ElseIf holes.holePosZ > 0 And cabParameterList(cabParameterActive).cabHandleType = 1 Then
                            posZAdd = cabAreaIN.cabAreaParameters.fronts(0).posHandleZ + holes.holePosZ - 4
                        ElseIf cabParameterList(cabParameterActive).cabHandleType = 1 Then
                            posZAdd = cabAreaIN.cabAreaParameters.fronts(0).posHandleZ + holes.holePosZ - 4
                        ElseIf holes.holePosZ < 0 And cabParameterList(cabParameterActive).cabHandleType = 2 Then
                            ' For handle type 2 with a negative hole Z, the offset is flipped
                            ' upward to posHandleZ minus hole Z when posHandleZ minus
                            ' cabHandleDistHoles minus posZprop is below
                            ' cabHandleDistHandleVertical. Example: 150 - 32 - 100 = 18 < 64, so
                            ' hole Z -16 gives 166.
                            If cabAreaIN.cabAreaParameters.fronts(0).posHandleZ - cabParameterList(cabParameterActive).cabHandleDistHoles - cabAreaIN.posZprop < cabParameterList(cabParameterActive).cabHandleDistHandleVertical Then
                                posZAdd = cabAreaIN.cabAreaParameters.fronts(0).posHandleZ - holes.holePosZ
                            End If
                        End If

                        If cabAreaIN.cabAreaParameters.fronts(0).posHandleZ < cabParameterList(cabParameterActive).cabHandlePosHandleZMax And cabParameterList(cabParameterActive).cabHandleType <> 2 And cabParameterList(cabParameterActive).cabHandleType <> 3 And cabParameterList(cabParameterActive).cabHandleType <> 5 And cabParameterList(cabParameterActive).cabHandleType <> 0 Then
                            ' The +4 step leaves out handle types 0, 2, 3 and 5 here. With type 1
                            ' it cancels the -4 from above.
                            posZAdd += 4
                        End If

                        If Not (maxXTeil < posXAdd + holes.holeDiameter / 2 Or minXTeil > posXAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.y) = -1) Then
                            If minYteil < posYAdd + holes.holeDiameter / 2 And maxYteil > posYAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.x) = 1 Then
                                cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                                   New cabParts.Drilling(posXAdd,
                                                                   posYAdd,
                                                                   posZAdd,
                                                                   posXAdd + holes.holeDirection.x * depth,
                                                                   posYAdd,
                                                                   posZAdd,
                                                                   holes.holeDiameter,
                                                                   depth,
                                                                   holeName,
                                                                   1001))
                            ElseIf minZteil < posZAdd + holes.holeDiameter / 2 And maxZteil > posZAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.y) = 1 Then
                                cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                                   New cabParts.Drilling(posXAdd,
                                                                   posYAdd,
                                                                   posZAdd,
                                                                   posXAdd,
                                                                   posYAdd + holes.holeDirection.y * depth,
                                                                   posZAdd,
                                                                   holes.holeDiameter,
                                                                   depth,
                                                                   holeName,
                                                                   1001))
                            ElseIf minYteil < posYAdd + holes.holeDiameter / 2 And maxYteil > posYAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.z) = 1 Then
                                cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                                   New cabParts.Drilling(posXAdd,
                                                                   posYAdd,
                                                                   posZAdd,
                                                                   posXAdd,
                                                                   posYAdd,
                                                                   posZAdd + holes.holeDirection.z * depth,
                                                                   holes.holeDiameter,
                                                                   depth,
                                                                   holeName,
                                                                   1001))
                            End If
                        End If
                    Next
                    GoTo nextDrillingPoint

                    ' backpart die ganze Lochgeschichten da draufhauen
                ElseIf TB = 15 And holes.holeReferenceID <> 1 And cabAreaIN.idBackprop.Count > 0 Then
                    ' These are the back parts for the reference 6 family. X is measured from
                    ' maxx, and Z sits at posHandleZ without hole Z.
                    For Each idTeil As Integer In cabAreaIN.idBackprop
                        If idTeil < 0 Then GoTo nextDrillingPoint
                        getPartXYZMinMax(minXTeil, minYteil, minZteil, maxXTeil, maxYteil, maxZteil, depth, idTeil, holes)

                        Dim posXAdd As Double = maxx + holes.holePosX
                        If mirrorInX = True Then
                            posXAdd = minx - holes.holePosX
                        End If

                        Dim posYAdd As Double = cabAreaIN.posYprop + holes.holePosY

                        Dim posZAdd As Double = cabAreaIN.cabAreaParameters.fronts(0).posHandleZ

                        If holes.holeReferenceID = 16 Then
                            posYAdd = cabAreaIN.posYprop + cabAreaIN.depthprop + holes.holePosY
                        ElseIf holes.holeReferenceID = 26 Then
                            posYAdd = maxWert(cabAreaIN.posYprop + cabAreaIN.depthprop + holes.holePosY, maxYteil)
                        ElseIf holes.holeReferenceID = 36 Then
                            posYAdd = cabAreaIN.posYprop + cabAreaIN.depthprop + stdPartHeight + holes.holePosY
                        End If


                        If minYteil < posYAdd + holes.holeDiameter / 2 And maxYteil > posYAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.x) = 1 Then
                            cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                               New cabParts.Drilling(posXAdd,
                                                               posYAdd,
                                                               posZAdd,
                                                               posXAdd + holes.holeDirection.x * depth,
                                                               posYAdd,
                                                               posZAdd,
                                                               holes.holeDiameter,
                                                               depth,
                                                               holeName,
                                                               1001))
                        ElseIf minZteil < posZAdd + holes.holeDiameter / 2 And maxZteil > posZAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.y) = 1 Then
                            cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                               New cabParts.Drilling(posXAdd,
                                                               posYAdd,
                                                               posZAdd,
                                                               posXAdd,
                                                               posYAdd + holes.holeDirection.y * depth,
                                                               posZAdd,
                                                               holes.holeDiameter,
                                                               depth,
                                                               holeName,
                                                               1001))
                        ElseIf minYteil < posYAdd + holes.holeDiameter / 2 And maxYteil > posYAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.z) = 1 Then
                            cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                               New cabParts.Drilling(posXAdd,
                                                               posYAdd,
                                                               posZAdd,
                                                               posXAdd,
                                                               posYAdd,
                                                               posZAdd + holes.holeDirection.z * depth,
                                                               holes.holeDiameter,
                                                               depth,
                                                               holeName,
                                                               1001))
                        End If
                    Next
                    GoTo nextDrillingPoint

                    ' ab/anrasten und pencil 2 am oberen Seitenteil
                ElseIf TB = 11 And cabAreaIN.idLeftprop.Count > 0 Then
                    ' These are the left parts for the reference 6 family. X is measured from
                    ' minx, with the lock inlay offset only for the door lock fitting.
                    For Each idTeil As Integer In cabAreaIN.idLeftprop
                        If idTeil < 0 Then GoTo nextDrillingPoint
                        getPartXYZMinMax(minXTeil, minYteil, minZteil, maxXTeil, maxYteil, maxZteil, depth, idTeil, holes)

                        Dim posXAdd As Double = minx + holes.holePosX
                        If mirrorInX = True Then
                            posXAdd = maxx - holes.holePosX
                        End If

                        Dim posYAdd As Double = cabAreaIN.posYprop + holes.holePosY
                        If cabAreaIN.cabAreaParameters.Fronttype = 2 And cabAreaIN.cabAreaParameters.fronts.Count > 0 Then
                            If holeName.StartsWith(cabAreaIN.cabAreaParameters.fronts(0).doorLockName) And cabAreaIN.cabAreaParameters.fronts(0).doorLockName.Length > 2 Then
                                ' das ist eine eingelegte front und nur weiters wenn das der Schlossbeschlag ist
                                If cabAreaIN.cabAreaParameters.offsetInlayFront = 0 Then
                                    posYAdd += cabAreaIN.cabAreaParameters.fronts(0).useFrontThickness + cabParameterList(cabParameterActive).cabDistInlayFront
                                Else
                                    posYAdd += cabAreaIN.cabAreaParameters.fronts(0).useFrontThickness + cabAreaIN.cabAreaParameters.offsetInlayFront
                                End If
                            End If
                        End If

                        ' Without fronts, Z is the raw hole Z, taken as an absolute height. With
                        ' fronts, it is posHandleZ plus hole Z.
                        Dim posZAdd As Double = holes.holePosZ
                        If cabAreaIN.cabAreaParameters.fronts.Count > 0 Then
                            posZAdd = cabAreaIN.cabAreaParameters.fronts(0).posHandleZ + holes.holePosZ
                        End If


                        If holes.holeReferenceID = 11 Then
                            posYAdd = cabAreaIN.posYprop + cabAreaIN.depthprop + holes.holePosY
                        ElseIf holes.holeReferenceID = 21 Then
                            posYAdd = maxWert(cabAreaIN.posYprop + cabAreaIN.depthprop + holes.holePosY, maxYteil)
                        ElseIf holes.holeReferenceID = 31 Then
                            posYAdd = cabAreaIN.posYprop + cabAreaIN.depthprop + stdPartHeight + holes.holePosY
                        End If

                        ' A -X hole whose start lies right of the part is skipped for that part.
                        ' nextholetoplaenge3 moves on to the next left part.
                        If maxXTeil < posXAdd And holes.holeDirection.x = -1 Then
                            GoTo nextholetoplaenge3
                        End If

                        If minYteil < posYAdd + holes.holeDiameter / 2 And maxYteil > posYAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.x) = 1 Then
                            ' The X drilling always runs in -X, by minus the absolute value of
                            ' direction x times depth, whatever the sign of direction x.
                            cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                           New cabParts.Drilling(posXAdd,
                                                           posYAdd,
                                                           posZAdd,
                                                           posXAdd + (-1 * Math.Abs(holes.holeDirection.x)) * depth,
                                                           posYAdd,
                                                           posZAdd,
                                                           holes.holeDiameter,
                                                           depth,
                                                           holeName,
                                                           1001))
                        ElseIf minZteil < posZAdd + holes.holeDiameter / 2 And maxZteil > posZAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.y) = 1 Then
                            cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                           New cabParts.Drilling(posXAdd,
                                                           posYAdd,
                                                           posZAdd,
                                                           posXAdd,
                                                           posYAdd + holes.holeDirection.y * depth,
                                                           posZAdd,
                                                           holes.holeDiameter,
                                                           depth,
                                                           holeName,
                                                           1001))
                        ElseIf minYteil < posYAdd + holes.holeDiameter / 2 And maxYteil > posYAdd - holes.holeDiameter / 2 And Math.Abs(holes.holeDirection.z) = 1 Then
                            cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTeil,
                                           New cabParts.Drilling(posXAdd,
                                                           posYAdd,
                                                           posZAdd,
                                                           posXAdd,
                                                           posYAdd,
                                                           posZAdd + holes.holeDirection.z * depth,
                                                           holes.holeDiameter,
                                                           depth,
                                                           holeName,
                                                           1001))
                        End If
nextholetoplaenge3:
                    Next

                End If

            End If

' Holes that match no branch of their family, or whose reference ID belongs to none of the six
' families, also arrive here without any drilling.
nextDrillingPoint:

            ' Direction x is put back here (y after each front part), to the value read when this
            ' hole started. This undoes the flips made above: the left-to-right mirror swap, the
            ' reference-2 remap from -X to +X, and the mirrored right-side branch. It must stay the
            ' last statement of the loop body. Every GoTo nextDrillingPoint lands just before it, so
            ' a hole that leaves early is restored too.
            holes.holeDirection.x = x ' die originaldrehung wieder ausgleichen
        Next

    End Sub


End Module
