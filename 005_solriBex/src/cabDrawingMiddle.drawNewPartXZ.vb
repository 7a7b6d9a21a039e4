' Draws one thin panel in the XZ plane, with its thickness along Y, for a cabinet area, and
' registers the joints it makes with neighbouring parts. drawNewPartXZ first chooses a starting
' corner from the area bounds and the hole record's reference ID. It then resolves length, height
' and X/Y/Z offsets, each from a formula string or from a plain number. It passes the result to
' cabDrawing.drawPart and treats the last entry of the active cabPartList as the new part.
' Connection areas are then added where that part exactly touches the area's first bottom, top,
' left or right part, and each one is rotated right after it is added.
Imports devDept.Geometry
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports devDept.Graphics
Imports Point2D = devDept.Geometry.Point2D


Partial Module cabDrawingMiddle

    ''' <summary>
    ''' Reads and changes the shared globalVars state for the active cabinet
    ''' (cabParameterList(cabParameterActive)). The area bounds set the starting corner, holeC
    ''' supplies the size and position, either as formula strings or as numbers, and pattern decides
    ''' whether three part-list fields of the new part are reset. A holeReferenceID outside the
    ''' back, left and right groups leaves the corner at (cabAreaMinX, cabAreaMinY, cabAreaMinZ).
    ''' </summary>
    Private Sub drawNewPartXZ(ByVal cabareaIN As cabArea, ByVal cabAreaMinX As Double, ByVal cabAreaMinY As Double, ByVal cabAreaMinZ As Double,
                              ByVal cabAreaMaxX As Double, ByVal cabAreaMaxY As Double, ByVal cabAreaMaxZ As Double, ByVal holeC As cncHoles, ByVal pattern As cncFreePattern)

        ' Without the pro flag nothing is drawn and no connection areas are added. The warning
        ' appears only on the first such call, because the flag is set on every pass through this
        ' branch before the early exit.
        If globalVars.isProVersion = False Then
            If globalVars.isProVersionMsgShown = False Then
                ' A new topmost Form is passed as the owner so the message box opens above the
                ' other windows.
                MessageBox.Show(New Form With {.TopMost = True}, globalVars.useLanguage.msgNoPro, globalVars.useLanguage.msgWarning)
            End If
            globalVars.isProVersionMsgShown = True
            Exit Sub
        End If

        ' x0, y0 and z0 hold the panel's corner. x1 later holds its length along X and y1 its
        ' height along Z.
        Dim x0, y0, z0 As Double
        Dim x1, y1 As Double

        x0 = cabAreaMinX
        y0 = cabAreaMinY
        z0 = cabAreaMinZ

        x1 = cabAreaMaxX - cabAreaMinX
        y1 = cabAreaMaxY - cabAreaMinY

        ' Uses the thickness of part type 28, the same type index later passed to drawPart. It is
        ' the panel's size along Y and also the depth of every connection area made below.
        Dim partThickness As Double = globalVars.cabParameterList(globalVars.cabParameterActive).partType(28).partTypeThickness

        '*** 20210217 *** VERIFICO IL CONTENUTO DEGLI EVALUATORS PER LE POSIZIONI DELLE PARETI ****

        Dim evalSTR As String

        'PROFONDITA FORO
        evalSTR = cabMath.replaceVarInString(holeC.holePosDepthEval, cabareaIN.idCAprop, globalVars.cabParameterActive, -1)

        '0 --> Plan sup.
        '1 --> Parete Back
        '2 --> Parete Left
        '3 --> Parete Left parte opposta
        '4 --> Parete Right
        '5 --> Parete Right parte opposta
        '6 --> Basamento
        '7 --> Top Left
        '8 --> Top Center
        '9 --> Top Right

        '3 = parete sinistra, coordinate riferite al piano in basso a sinistra
        '13 = parete sinistra, coordinate riferite al piano in alto a sinistra
        '23 = parete sinistra, coordinate riferite alla parete sinistra

        If holeC.holeReferenceID = 1 Or holeC.holeReferenceID = 11 Or holeC.holeReferenceID = 21 Or holeC.holeReferenceID = 31 Then      'PARETE BACK

            ' Back references put the panel's base at the area's maximum Z instead of its minimum.
            z0 = cabAreaMaxZ

            ' Reference 11 starts Y at the front of the area's depth. When the cabinet's
            ' cabDetailBack is 0 it uses the full cabinet depth less one thickness instead, e.g.
            ' posYprop 0, cabDepth 600 and thickness 18 give 582.
            If holeC.holeReferenceID = 11 Then
                y0 = cabareaIN.posYprop + cabareaIN.depthprop
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 0 Then
                    y0 = cabareaIN.posYprop + globalVars.cabDepth - partThickness
                End If
            ElseIf holeC.holeReferenceID = 21 Then
                ' Reference 21 starts Y at posYprop plus depthprop. When the area has no back
                ' part, it moves out to posYprop plus cabDepth.
                y0 = cabareaIN.posYprop + cabareaIN.depthprop
                If cabareaIN.idBackprop.Count = 0 Then
                    y0 = y0 + globalVars.cabDepth - cabareaIN.depthprop
                    ' A holePosY of -1 acts as a marker here, and when the Y value is not a
                    ' formula it is also added later. Example: posYprop 0, depthprop 560, cabDepth
                    ' 600, thickness 18, no back part gives 560, then 600, then 583. The later
                    ' +(-1) brings it to 582.
                    If holeC.holePosY = -1 Then
                        y0 = y0 - partThickness + 1.0
                    End If
                End If
            ElseIf holeC.holeReferenceID = 31 Then
                'parete opposta al back
                y0 = cabareaIN.posYprop + cabareaIN.depthprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(9).partTypeThickness
            End If


        ElseIf holeC.holeReferenceID = 3 Or holeC.holeReferenceID = 13 Or holeC.holeReferenceID = 23 Or holeC.holeReferenceID = 33 Then   'PARETE LEFT

            ' Left references use the area's minimum X and minimum Z as the corner, the same as
            ' the defaults set above.
            z0 = cabAreaMinZ
            x0 = cabAreaMinX

            If holeC.holeReferenceID = 13 Then
                y0 = cabareaIN.posYprop + cabareaIN.depthprop
            ElseIf holeC.holeReferenceID = 23 Then
                ' Reference 23 computes Y from the area depth and the -1 marker as reference 21
                ' does. The assignment just below then overwrites y0.
                y0 = cabareaIN.posYprop + cabareaIN.depthprop
                If cabareaIN.idBackprop.Count = 0 Then
                    y0 = y0 + globalVars.cabDepth - cabareaIN.depthprop
                    If holeC.holePosY = -1 Then
                        y0 = y0 - partThickness + 1.0
                    End If
                End If
                ' For reference 23, y0 leaves this block as the first cabinet area's posYprop plus
                ' cabDepth, and that value goes on to the offset step.
                y0 = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posYprop + globalVars.cabDepth
            ElseIf holeC.holeReferenceID = 33 Then
                'parete opposta left
                y0 = cabareaIN.posYprop + cabareaIN.depthprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(9).partTypeThickness
            End If

        ElseIf holeC.holeReferenceID = 4 Or holeC.holeReferenceID = 14 Or holeC.holeReferenceID = 24 Or holeC.holeReferenceID = 34 Then   'PARETE RIGHT

            ' Right references start X at the area's maximum X and Z at its minimum.
            z0 = cabAreaMinZ
            x0 = cabAreaMaxX

            ' Reference 14 starts Y at posYprop plus depthprop, as reference 13 does for the left
            ' side.
            If holeC.holeReferenceID = 14 Then
                y0 = cabareaIN.posYprop + cabareaIN.depthprop
            ElseIf holeC.holeReferenceID = 24 Then
                y0 = cabareaIN.posYprop + cabareaIN.depthprop
                ' For reference 24, y0 leaves this block as the first cabinet area's posYprop plus
                ' cabDepth, overwriting the value set on the line before.
                y0 = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posYprop + globalVars.cabDepth
            ElseIf holeC.holeReferenceID = 34 Then
                ' Reference 34 sets Y just past the area's depth by the thickness of part type 9,
                ' as 31 and 33 do.
                y0 = cabareaIN.posYprop + cabareaIN.depthprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(9).partTypeThickness
            End If
        End If

        '   SE C'é DIMENSIONE POSIZIONE di cncHoles SOSTITUISCO DIMENSIONI I IMPOSTO COME POSIZIONI DExyz
        If evalSTR.StartsWith("=") Then '   è una formula
            ' A string starting with "=" is solved as an equation after replaceVarInString has
            ' filled in the area's variables. The result replaces the area width as the panel
            ' length.
            Dim i As Double = cabMath.solveEquation(evalSTR)
            ' Val reads only a dot as the decimal separator, so a culture that formats 12.5 as
            ' "12,5" would give 12 without the Replace. With it, Val reads 12.5.
            x1 = Val(Replace(i.ToString(), ",", "."))
        Else
            ' A depth greater than 0 and up to 1 is a fraction of the area width, e.g. 0.5 on a
            ' widthprop of 800 gives 400, and 1 gives the full width. Other values, including 0
            ' and negatives, are taken as absolute lengths.
            If holeC.holeDepth > 0 And holeC.holeDepth <= 1 Then
                x1 = holeC.holeDepth * cabareaIN.widthprop
            Else
                x1 = holeC.holeDepth
            End If
        End If

        'DIAMETRO FORO
        evalSTR = cabMath.replaceVarInString(holeC.holePosDiameterEval, cabareaIN.idCAprop, globalVars.cabParameterActive, -1)
        '   SE C'é DIMENSIONE POSIZIONE di cncHoles SOSTITUISCO DIMENSIONI E IMPOSTO COME POSIZIONI DExyz
        If evalSTR.StartsWith("=") Then '   è una formula
            ' The diameter formula, once solved, sets the panel's height along Z, with the same
            ' comma-to-dot conversion as the length.
            Dim i As Double = cabMath.solveEquation(evalSTR)
            y1 = Val(Replace(i.ToString(), ",", "."))
        Else
            ' The same fraction rule applies against the area height, e.g. 0.25 on a heightprop of
            ' 720 gives 180. Values outside (0, 1] are absolute.
            If holeC.holeDiameter > 0 And holeC.holeDiameter <= 1 Then
                y1 = holeC.holeDiameter * cabareaIN.heightprop
            Else
                y1 = holeC.holeDiameter
            End If
        End If


        'POSIZIONE X FORO
        evalSTR = cabMath.replaceVarInString(holeC.holePosXEval, cabareaIN.idCAprop, globalVars.cabParameterActive, -1)
        ' Position values are offsets added to the corner chosen above, not absolute coordinates.
        ' A formula result and a plain number are both added the same way.
        If evalSTR.StartsWith("=") Then '   è una formula
            Dim i As Double = cabMath.solveEquation(evalSTR)
            x0 = x0 + Val(Replace(i.ToString(), ",", "."))
        Else
            x0 = x0 + holeC.holePosX
        End If

        evalSTR = cabMath.replaceVarInString(holeC.holePosYEval, cabareaIN.idCAprop, globalVars.cabParameterActive, -1)
        If evalSTR.StartsWith("=") Then '   è una formula
            Dim i As Double = cabMath.solveEquation(evalSTR)
            y0 = y0 + Val(Replace(i.ToString(), ",", "."))
        Else
            ' Adds holePosY to the Y corner. When it is -1, this also applies the -1 step that
            ' completes the 21 and 23 adjustments above.
            y0 = y0 + holeC.holePosY
        End If

        ' The Z offset is added to either the area's minimum or maximum Z, depending on which
        ' reference group set z0.
        evalSTR = cabMath.replaceVarInString(holeC.holePosZEval, cabareaIN.idCAprop, globalVars.cabParameterActive, -1)
        If evalSTR.StartsWith("=") Then '   è una formula
            Dim i As Double = cabMath.solveEquation(evalSTR)
            z0 = z0 + Val(Replace(i.ToString(), ",", "."))
        Else
            z0 = z0 + holeC.holePosZ
        End If


        ' The part name is nameRail with "__BB" appended.
        Dim namePart As String = cabConstants.nameRail & "__BB"

        ' Sizes are passed in X, Y, Z order as length x1, thickness and height y1, with plane "XZ"
        ' and part type 28. The connection code below takes the last entry of cabPartList as this
        ' part.
        cabDrawing.drawPart(x0, y0, z0, x1, partThickness, y1, 0, namePart, "XZ", cabareaIN.idCAprop, "", 28, 0, 0, 0, 0, 0)

        ' Bottom and top joints are registered only when the active cabinet has
        ' cabPlinthConnectorsTop set. Left and right joints below do not depend on this flag.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthConnectorsTop = True Then

            ' Only the area's first bottom part is checked. Its upper face is its posZprop plus
            ' lengthZprop, and a joint is made only when the panel's base Z equals it exactly as a
            ' Double.
            If cabareaIN.idBottomprop.Count > 0 AndAlso z0 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabareaIN.idBottomprop(0)).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabareaIN.idBottomprop(0)).lengthZprop Then
                ' The new panel's index is taken as the last position in cabPartList, which relies
                ' on drawPart having just appended it.
                Dim newpartnumber As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                ' The bottom joint is a flat XY rectangle at z0 covering the panel's footprint, x1
                ' by partThickness. It records the thickness and Y rotation of each part by their
                ' type, with angle 0.
                changeVarsUI.cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(x0, y0, z0, x0 + x1, y0 + partThickness, z0, newpartnumber, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(newpartnumber).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(newpartnumber).rotateYprop, cabareaIN.idBottomprop(0), globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabareaIN.idBottomprop(0)).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabareaIN.idBottomprop(0)).rotateYprop, 0, 0, False, "XY", x1, partThickness, 0, 0))
                ' The area just added is the last entry of cabConnectionAreas, so this rotation
                ' must run immediately after the add, before any other area is appended.
                cabDrawing.rotateConnectionAreaToWall(globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count - 1)
            End If
            ' The top joint needs the panel's upper edge, base Z plus height y1, to equal the
            ' first top part's posZprop exactly.
            If cabareaIN.idTopprop.Count > 0 AndAlso z0 + y1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabareaIN.idTopprop(0)).posZprop Then
                Dim newpartnumber As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                ' Same footprint as the bottom joint but placed at z0 + y1, with angle 180.
                changeVarsUI.cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(x0, y0, z0 + y1, x0 + x1, y0 + partThickness, z0 + y1, newpartnumber, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(newpartnumber).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(newpartnumber).rotateYprop, cabareaIN.idTopprop(0), globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabareaIN.idTopprop(0)).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabareaIN.idTopprop(0)).rotateYprop, 180, 0, False, "XY", x1, partThickness, 0, 0))
                cabDrawing.rotateConnectionAreaToWall(globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count - 1)
            End If

        End If

        ' Only the area's first left part is checked, and only cabinet Z angles 0, 90 and 270 are
        ' handled. Any other angle adds no left or right joints.
        If cabareaIN.idLeftprop.Count > 0 Then
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                ' At angle 0, a panel starting exactly at the left part's right face (posXprop +
                ' lengthXprop) gets a vertical joint at x0. It spans the panel's thickness in Y
                ' and its height in Z, with angle 90.
                If x0 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabareaIN.idLeftprop(0)).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabareaIN.idLeftprop(0)).lengthXprop Then
                    Dim newpartnumber As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                    changeVarsUI.cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(x0, y0, z0, x0, y0 + partThickness, z0 + y1, newpartnumber, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(newpartnumber).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(newpartnumber).rotateYprop, cabareaIN.idLeftprop(0), globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabareaIN.idLeftprop(0)).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabareaIN.idLeftprop(0)).rotateYprop, 90, 0, False, "XY", y1, partThickness, 0, 0))
                    cabDrawing.rotateConnectionAreaToWall(globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count - 1)
                ElseIf y0 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabareaIN.idLeftprop(0)).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabareaIN.idLeftprop(0)).lengthYprop Then
                    Dim newpartnumber As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                    changeVarsUI.cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(x0, y0, z0, x0 + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabareaIN.idLeftprop(0)).lengthXprop, y0, z0 + y1, newpartnumber, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(newpartnumber).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(newpartnumber).rotateYprop, cabareaIN.idLeftprop(0), globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabareaIN.idLeftprop(0)).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabareaIN.idLeftprop(0)).rotateYprop, 270, 0, False, "XY", y1, partThickness, 0, 0))
                    cabDrawing.rotateConnectionAreaToWall(globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count - 1)
                End If
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                ' At angle 90, the left part's coordinates are compared in the rotated frame. The
                ' panel's X corner is matched to the negated posYprop of the part.
                If x0 = -1 * globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabareaIN.idLeftprop(0)).posYprop Then
                    Dim newpartnumber As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                    changeVarsUI.cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(x0, y0, z0, x0, y0 + partThickness, z0 + y1, newpartnumber, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(newpartnumber).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(newpartnumber).rotateYprop, cabareaIN.idLeftprop(0), globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabareaIN.idLeftprop(0)).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabareaIN.idLeftprop(0)).rotateYprop, 270, 0, False, "XY", y1, partThickness, 0, 0))
                    cabDrawing.rotateConnectionAreaToWall(globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count - 1)
                ElseIf y0 = -1 * (cabDimensions.roomWidth - (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabareaIN.idLeftprop(0)).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabareaIN.idLeftprop(0)).lengthXprop)) Then
                    Dim newpartnumber As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                    changeVarsUI.cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(x0, y0, z0, x0 + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabareaIN.idLeftprop(0)).lengthXprop, y0, z0 + y1, newpartnumber, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(newpartnumber).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(newpartnumber).rotateYprop, cabareaIN.idLeftprop(0), globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabareaIN.idLeftprop(0)).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabareaIN.idLeftprop(0)).rotateYprop, 270, 0, False, "XY", y1, partThickness, 0, 0))
                    cabDrawing.rotateConnectionAreaToWall(globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count - 1)
                End If
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                ' At angle 270, X is matched to roomDepth1 plus the left part's far Y face, and
                ' the vertical joint uses angle 90.
                If x0 = cabDimensions.roomDepth1 + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabareaIN.idLeftprop(0)).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabareaIN.idLeftprop(0)).lengthYprop Then
                    Dim newpartnumber As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                    changeVarsUI.cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(x0, y0, z0, x0, y0 + partThickness, z0 + y1, newpartnumber, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(newpartnumber).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(newpartnumber).rotateYprop, cabareaIN.idLeftprop(0), globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabareaIN.idLeftprop(0)).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabareaIN.idLeftprop(0)).rotateYprop, 90, 0, False, "XY", y1, partThickness, 0, 0))
                    cabDrawing.rotateConnectionAreaToWall(globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count - 1)
                ElseIf y0 = -1 * globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabareaIN.idLeftprop(0)).posXprop Then
                    Dim newpartnumber As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                    changeVarsUI.cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(x0, y0, z0, x0 + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabareaIN.idLeftprop(0)).lengthXprop, y0, z0 + y1, newpartnumber, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(newpartnumber).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(newpartnumber).rotateYprop, cabareaIN.idLeftprop(0), globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabareaIN.idLeftprop(0)).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabareaIN.idLeftprop(0)).rotateYprop, 270, 0, False, "XY", y1, partThickness, 0, 0))
                    cabDrawing.rotateConnectionAreaToWall(globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count - 1)
                End If
            End If
        End If


        ' The right side mirrors the left one, but uses the panel's far X edge, x0 + x1, instead
        ' of x0.
        If cabareaIN.idRightprop.Count > 0 Then
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                ' At angle 0, the panel's far X edge must equal the right part's posXprop exactly.
                ' The joint then sits at x0 + x1 with angle 270.
                If x0 + x1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabareaIN.idRightprop(0)).posXprop Then
                    Dim newpartnumber As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                    changeVarsUI.cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(x0 + x1, y0, z0, x0 + x1, y0 + partThickness, z0 + y1, newpartnumber, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(newpartnumber).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(newpartnumber).rotateYprop, cabareaIN.idRightprop(0), globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabareaIN.idRightprop(0)).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabareaIN.idRightprop(0)).rotateYprop, 270, 0, False, "XY", y1, partThickness, 0, 0))
                    cabDrawing.rotateConnectionAreaToWall(globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count - 1)
                ElseIf y0 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabareaIN.idRightprop(0)).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabareaIN.idRightprop(0)).lengthYprop Then
                    Dim newpartnumber As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                    changeVarsUI.cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(x0 + x1 - globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabareaIN.idRightprop(0)).lengthXprop, y0, z0, x0 + x1, y0, z0 + y1, newpartnumber, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(newpartnumber).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(newpartnumber).rotateYprop, cabareaIN.idRightprop(0), globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabareaIN.idRightprop(0)).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabareaIN.idRightprop(0)).rotateYprop, 270, 0, False, "XY", y1, partThickness, 0, 0))
                    cabDrawing.rotateConnectionAreaToWall(globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count - 1)
                End If
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                ' At angle 90, the far X edge is matched to the negated far Y face of the right
                ' part, and the joint uses angle 90.
                If x0 + x1 = -1 * (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabareaIN.idRightprop(0)).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabareaIN.idRightprop(0)).lengthYprop) Then
                    Dim newpartnumber As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                    changeVarsUI.cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(x0 + x1, y0, z0, x0 + x1, y0 + partThickness, z0 + y1, newpartnumber, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(newpartnumber).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(newpartnumber).rotateYprop, cabareaIN.idRightprop(0), globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabareaIN.idRightprop(0)).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabareaIN.idRightprop(0)).rotateYprop, 90, 0, False, "XY", y1, partThickness, 0, 0))
                    cabDrawing.rotateConnectionAreaToWall(globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count - 1)
                ElseIf y0 = -1 * (cabDimensions.roomWidth - (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabareaIN.idRightprop(0)).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabareaIN.idRightprop(0)).lengthXprop)) Then
                    Dim newpartnumber As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                    changeVarsUI.cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(x0 + x1 - globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabareaIN.idRightprop(0)).lengthXprop, y0, z0, x0 + x1, y0, z0 + y1, newpartnumber, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(newpartnumber).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(newpartnumber).rotateYprop, cabareaIN.idRightprop(0), globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabareaIN.idRightprop(0)).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabareaIN.idRightprop(0)).rotateYprop, 270, 0, False, "XY", y1, partThickness, 0, 0))
                    cabDrawing.rotateConnectionAreaToWall(globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count - 1)
                End If
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                ' At angle 270, the far X edge is matched to roomDepth1 plus the right part's
                ' posYprop, without its lengthYprop.
                If x0 + x1 = cabDimensions.roomDepth1 + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabareaIN.idRightprop(0)).posYprop Then
                    Dim newpartnumber As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                    changeVarsUI.cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(x0 + x1, y0, z0, x0 + x1, y0 + partThickness, z0 + y1, newpartnumber, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(newpartnumber).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(newpartnumber).rotateYprop, cabareaIN.idRightprop(0), globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabareaIN.idRightprop(0)).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabareaIN.idRightprop(0)).rotateYprop, 270, 0, False, "XY", y1, partThickness, 0, 0))
                    cabDrawing.rotateConnectionAreaToWall(globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count - 1)
                ElseIf y0 = -1 * globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabareaIN.idRightprop(0)).posXprop Then
                    Dim newpartnumber As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                    changeVarsUI.cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(x0 + x1 - globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabareaIN.idRightprop(0)).lengthXprop, y0, z0, x0 + x1, y0, z0 + y1, newpartnumber, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(newpartnumber).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(newpartnumber).rotateYprop, cabareaIN.idRightprop(0), globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabareaIN.idRightprop(0)).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabareaIN.idRightprop(0)).rotateYprop, 270, 0, False, "XY", y1, partThickness, 0, 0))
                    cabDrawing.rotateConnectionAreaToWall(globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count - 1)
                End If
            End If
        End If

        ' When the pattern's freePatternPartList is False, the last part in the list, the panel
        ' drawn above, gets entries 2, 3 and 4 of its partListArray set to "0". Otherwise this
        ' method leaves them unchanged.
        If pattern.freePatternPartList = False Then
            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partListArray(2) = "0"
            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partListArray(3) = "0"
            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partListArray(4) = "0"

        End If

    End Sub

End Module
