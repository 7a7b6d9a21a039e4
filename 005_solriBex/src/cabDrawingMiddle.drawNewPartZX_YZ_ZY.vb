' Three routines turn one hole entry of a free drilling pattern into a new technical part inside a
' cabinet area. drawNewPartZX makes a rail lying flat in X and Z. drawNewPartYZ and drawNewPartZY
' make a middle side standing in Y and Z. Each routine starts from the area's minimum corner and
' moves it to a reference corner chosen by holeC.holeReferenceID. It then takes the part's lengths
' and offsets from the hole's depth, diameter and X/Y/Z fields, solving a formula instead whenever
' the substituted string begins with "=". After cabDrawing.drawPart, each routine edits
' cabPartList.Last of the active parameter set, so drawPart must have appended the new part first.
' Without a Pro version, all three exit before any geometry work and show the warning only while
' isProVersionMsgShown is still False.
Imports System.Drawing.Drawing2D

Partial Module cabDrawingMiddle
    ''' <summary>
    ''' Builds a rail whose thickness comes from part type 28 and whose X width and Z length come
    ''' from the hole's diameter and depth. It also registers a connection area to the area's first
    ''' bottom part or first top part when the rail's face lies exactly on that part.
    ''' </summary>
    Private Sub drawNewPartZX(ByVal cabareaIN As cabArea, ByVal cabAreaMinX As Double, ByVal cabAreaMinY As Double, ByVal cabAreaMinZ As Double, ByVal cabAreaMaxX As Double, ByVal cabAreaMaxY As Double, ByVal cabAreaMaxZ As Double, holeC As cncHoles, pattern As cncFreePattern)

        ' The warning appears only while isProVersionMsgShown is False and the flag is then set,
        ' but the Exit Sub runs on every call, so nothing is drawn without Pro.
        If globalVars.isProVersion = False Then
            If globalVars.isProVersionMsgShown = False Then
                ' A new TopMost form is used as the message box owner so the warning opens above
                ' other windows.
                Dim topMost As New Form() With {.TopMost = True}
                MessageBox.Show(topMost, useLanguage.msgNoPro, useLanguage.msgWarning)
            End If
            globalVars.isProVersionMsgShown = True
            Exit Sub
        End If

        Dim partminX As Double = cabAreaMinX
        Dim partminY As Double = cabAreaMinY
        Dim partminZ As Double = cabAreaMinZ
        Dim partDepth As Double = cabAreaMaxZ - cabAreaMinZ
        Dim partWidth As Double = cabAreaMaxX - cabAreaMinX
        ' The rail's thickness is read from part type index 28 of the active parameter set, and
        ' the same index 28 is later passed to drawPart.
        Dim partHeight As Double = globalVars.cabParameterList(globalVars.cabParameterActive).partType(28).partTypeThickness
        Dim evalstring As String = ""
        ' The depth formula is substituted before the reference switch but is only tested after
        ' it, so the switch cannot change it.
        evalstring = cabMath.replaceVarInString(holeC.holePosDepthEval, cabareaIN.idCAprop, globalVars.cabParameterActive)
        ' The units digit of the reference ID picks the corner: 1 uses max Z and keeps min X, 2
        ' uses max Z and max X, 3 uses min Z and min X, 4 uses min Z and max X. The tens digit
        ' picks the Y base: 0 keeps cabAreaMinY, 1 is posY+depth of the area, 2 is
        ' posY+globalVars.cabDepth, and 3 is posY+depth plus the part type 9 thickness. Example:
        ' ID 12 with posY 0 and depth 560 gives X=maxX, Z=maxZ, Y=560 before the offsets. Any
        ' other ID keeps the minimum corner.
        If holeC.holeReferenceID = 1 Or holeC.holeReferenceID = 11 Or holeC.holeReferenceID = 21 Or holeC.holeReferenceID = 31 Then
            partminZ = cabAreaMaxZ

            If holeC.holeReferenceID = 11 Then
                partminY = cabareaIN.posYprop + cabareaIN.depthprop
            ElseIf holeC.holeReferenceID = 21 Then
                partminY = cabareaIN.posYprop + globalVars.cabDepth
            ElseIf holeC.holeReferenceID = 31 Then
                partminY = cabareaIN.posYprop + cabareaIN.depthprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(9).partTypeThickness
            End If

        ElseIf holeC.holeReferenceID = 2 Or holeC.holeReferenceID = 12 Or holeC.holeReferenceID = 22 Or holeC.holeReferenceID = 32 Then
            partminZ = cabAreaMaxZ
            partminX = cabAreaMaxX

            If holeC.holeReferenceID = 12 Then
                partminY = cabareaIN.posYprop + cabareaIN.depthprop
            ElseIf holeC.holeReferenceID = 22 Then
                partminY = cabareaIN.posYprop + globalVars.cabDepth
            ElseIf holeC.holeReferenceID = 32 Then
                partminY = cabareaIN.posYprop + cabareaIN.depthprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(9).partTypeThickness
            End If

        ElseIf holeC.holeReferenceID = 3 Or holeC.holeReferenceID = 13 Or holeC.holeReferenceID = 23 Or holeC.holeReferenceID = 33 Then
            partminZ = cabAreaMinZ
            partminX = cabAreaMinX

            If holeC.holeReferenceID = 13 Then
                partminY = cabareaIN.posYprop + cabareaIN.depthprop
            ElseIf holeC.holeReferenceID = 23 Then
                partminY = cabareaIN.posYprop + globalVars.cabDepth
            ElseIf holeC.holeReferenceID = 33 Then
                partminY = cabareaIN.posYprop + cabareaIN.depthprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(9).partTypeThickness
            End If

        ElseIf holeC.holeReferenceID = 4 Or holeC.holeReferenceID = 14 Or holeC.holeReferenceID = 24 Or holeC.holeReferenceID = 34 Then
            partminZ = cabAreaMinZ
            partminX = cabAreaMaxX

            If holeC.holeReferenceID = 14 Then
                partminY = cabareaIN.posYprop + cabareaIN.depthprop
            ElseIf holeC.holeReferenceID = 24 Then
                partminY = cabareaIN.posYprop + globalVars.cabDepth
            ElseIf holeC.holeReferenceID = 34 Then
                partminY = cabareaIN.posYprop + cabareaIN.depthprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(9).partTypeThickness
            End If

        End If
        ' A substituted string starting with "=" is solved as a formula. Otherwise a holeDepth in
        ' (0,1] is a fraction of the area height, for example 0.5 × 720 = 360. Any other value,
        ' including 0 or a negative number, is used as an absolute length.
        If evalstring.StartsWith("=") = True Then
            Dim result As Double = cabMath.solveEquation(evalstring)
            ' The solved number is turned into text with any comma changed to a dot before Val
            ' reads it. Val only accepts "." as a decimal mark, so 12,5 stays 12.5 and is not cut
            ' to 12.
            partDepth = Val(Replace(result.ToString, ",", "."))
        ElseIf holeC.holeDepth > 0 And holeC.holeDepth <= 1 Then
            partDepth = holeC.holeDepth * cabareaIN.heightprop
        Else
            partDepth = holeC.holeDepth
        End If

        ' The diameter field, or its formula, sets the rail's extent along X.
        evalstring = cabMath.replaceVarInString(holeC.holePosDiameterEval, cabareaIN.idCAprop, globalVars.cabParameterActive)
        If evalstring.StartsWith("=") = True Then
            Dim result As Double = cabMath.solveEquation(evalstring)
            partWidth = Val(Replace(result.ToString, ",", "."))
        Else
            partWidth = holeC.holeDiameter
        End If

        ' The X, Y and Z values are added to the reference corner chosen above, so they are
        ' offsets from that corner and not absolute positions.
        evalstring = cabMath.replaceVarInString(holeC.holePosXEval, cabareaIN.idCAprop, globalVars.cabParameterActive)
        If evalstring.StartsWith("=") = True Then
            Dim result As Double = cabMath.solveEquation(evalstring)
            partminX += Val(Replace(result.ToString, ",", "."))
        Else
            partminX += holeC.holePosX
        End If

        evalstring = cabMath.replaceVarInString(holeC.holePosYEval, cabareaIN.idCAprop, globalVars.cabParameterActive)
        If evalstring.StartsWith("=") = True Then
            Dim result As Double = cabMath.solveEquation(evalstring)
            partminY += Val(Replace(result.ToString, ",", "."))
        Else
            partminY += holeC.holePosY
        End If

        evalstring = cabMath.replaceVarInString(holeC.holePosZEval, cabareaIN.idCAprop, globalVars.cabParameterActive)
        If evalstring.StartsWith("=") = True Then
            Dim result As Double = cabMath.solveEquation(evalstring)
            partminZ += Val(Replace(result.ToString, ",", "."))
        Else
            partminZ += holeC.holePosZ
        End If
        ' drawPart receives X width, thickness as Y size, and Z length, with the rail name,
        ' orientation "XZ" and part type index 28.
        cabDrawing.drawPart(partminX, partminY, partminZ, partWidth, partHeight, partDepth, 0, cabConstants.nameRail, "XZ", cabareaIN.idCAprop, "", 28)
        ' The bottom connection needs the area to have at least one bottom part, and the rail's
        ' lower Z must exactly equal that part's top face, posZ + lengthZ. This is a plain Double
        ' equality, so an offset that differs only slightly skips the connection.
        If cabareaIN.idBottomprop.Count > 0 AndAlso partminZ = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabareaIN.idBottomprop(0)).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabareaIN.idBottomprop(0)).lengthZprop Then
            ' The rail is taken as the last entry of cabPartList, which holds only because
            ' drawPart has just appended it.
            Dim partIndex As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
            ' The connection area covers the rail's footprint at its lower face: X from partminX
            ' to partminX+partWidth, and Y across the rail thickness. It pairs the rail with the
            ' bottom part and gives each one's thickness and Y rotation, with 0 as the angle
            ' value.
            changeVarsUI.cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(partminX, partminY, partminZ, partminX + partWidth, partminY + partHeight, partminZ, partIndex, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partIndex).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partIndex).rotateYprop, cabareaIN.idBottomprop(0), globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabareaIN.idBottomprop(0)).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabareaIN.idBottomprop(0)).rotateYprop, 0, 0, False, "XY", partWidth, partHeight, 0, 0))

            ' Rotates the connection area that was just appended, found as the last index of
            ' cabConnectionAreas.
            cabDrawing.rotateConnectionAreaToWall(globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count - 1)
        End If
        ' The top connection mirrors the bottom one. It compares the rail's upper face,
        ' partminZ+partDepth, with the top part's posZ, places the area at that Z and passes 180
        ' where the bottom case passes 0.
        If cabareaIN.idTopprop.Count > 0 AndAlso partminZ + partDepth = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabareaIN.idTopprop(0)).posZprop Then
            Dim partIndex As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
            changeVarsUI.cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(partminX, partminY, partminZ + partDepth, partminX + partWidth, partminY + partHeight, partminZ + partDepth, partIndex, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partIndex).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partIndex).rotateYprop, cabareaIN.idTopprop(0), globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabareaIN.idTopprop(0)).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabareaIN.idTopprop(0)).rotateYprop, 180, 0, False, "XY", partWidth, partHeight, 0, 0))

            cabDrawing.rotateConnectionAreaToWall(globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count - 1)
        End If

        ' The connection areas above are registered whatever this flag is. Only entries 2 to 4 of
        ' the new part's partListArray are reset to "0" here.
        If pattern.freePatternPartList = False Then
            'remove technicalpart from cabinet in case the part is not part of the cabinet but part of the drilling pattern
            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partListArray(2) = "0"
            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partListArray(3) = "0"
            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partListArray(4) = "0"
        End If


    End Sub


    ''' <summary>
    ''' Builds a middle side whose thickness comes from part type 3, passed to drawPart with type
    ''' index 8. The hole depth sets its Y length and the diameter sets its Z length, the reverse of
    ''' the axis roles in drawNewPartZX. No connection areas are registered.
    ''' </summary>
    Private Sub drawNewPartYZ(ByVal cabareaIN As cabArea, ByVal cabAreaMinX As Double, ByVal cabAreaMinY As Double, ByVal cabAreaMinZ As Double, ByVal cabAreaMaxX As Double, ByVal cabAreaMaxY As Double, ByVal cabAreaMaxZ As Double, holeC As cncHoles, pattern As cncFreePattern)

        If globalVars.isProVersion = False Then
            If globalVars.isProVersionMsgShown = False Then
                Dim topMost As New Form() With {.TopMost = True}
                MessageBox.Show(topMost, useLanguage.msgNoPro, useLanguage.msgWarning)
            End If
            globalVars.isProVersionMsgShown = True
            Exit Sub
        End If

        Dim partminX As Double = cabAreaMinX
        Dim partminY As Double = cabAreaMinY
        Dim partminZ As Double = cabAreaMinZ
        ' The Y and Z extents of the area are the defaults. The thickness along X comes from part
        ' type 3.
        Dim partWidth As Double = cabAreaMaxY - cabAreaMinY
        Dim partDepth As Double = cabAreaMaxZ - cabAreaMinZ
        Dim partHeight As Double = globalVars.cabParameterList(globalVars.cabParameterActive).partType(3).partTypeThickness
        Dim evalstring As String = ""
        evalstring = cabMath.replaceVarInString(holeC.holePosDepthEval, cabareaIN.idCAprop, globalVars.cabParameterActive)
        ' The reference scheme matches drawNewPartZX but has no group for 2, 12, 22 or 32. Those
        ' IDs, like any other ID not listed, keep the full minimum corner including cabAreaMinY.
        If holeC.holeReferenceID = 1 Or holeC.holeReferenceID = 11 Or holeC.holeReferenceID = 21 Or holeC.holeReferenceID = 31 Then
            partminZ = cabAreaMaxZ

            If holeC.holeReferenceID = 11 Then
                partminY = cabareaIN.posYprop + cabareaIN.depthprop
            ElseIf holeC.holeReferenceID = 21 Then
                partminY = cabareaIN.posYprop + globalVars.cabDepth
            ElseIf holeC.holeReferenceID = 31 Then
                partminY = cabareaIN.posYprop + cabareaIN.depthprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(9).partTypeThickness
            End If

        ElseIf holeC.holeReferenceID = 3 Or holeC.holeReferenceID = 13 Or holeC.holeReferenceID = 23 Or holeC.holeReferenceID = 33 Then
            partminZ = cabAreaMinZ
            partminX = cabAreaMinX

            If holeC.holeReferenceID = 13 Then
                partminY = cabareaIN.posYprop + cabareaIN.depthprop
            ElseIf holeC.holeReferenceID = 23 Then
                partminY = cabareaIN.posYprop + globalVars.cabDepth
            ElseIf holeC.holeReferenceID = 33 Then
                partminY = cabareaIN.posYprop + cabareaIN.depthprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(9).partTypeThickness
            End If

        ElseIf holeC.holeReferenceID = 4 Or holeC.holeReferenceID = 14 Or holeC.holeReferenceID = 24 Or holeC.holeReferenceID = 34 Then
            partminZ = cabAreaMinZ
            partminX = cabAreaMaxX

            If holeC.holeReferenceID = 14 Then
                partminY = cabareaIN.posYprop + cabareaIN.depthprop
            ElseIf holeC.holeReferenceID = 24 Then
                partminY = cabareaIN.posYprop + globalVars.cabDepth
            ElseIf holeC.holeReferenceID = 34 Then
                partminY = cabareaIN.posYprop + cabareaIN.depthprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(9).partTypeThickness
            End If

        End If
        ' The depth field drives the Y length here. A fraction in (0,1] scales the area's
        ' depthprop, for example 0.25 × 560 = 140. Other values are used as they are.
        If evalstring.StartsWith("=") = True Then
            Dim result As Double = cabMath.solveEquation(evalstring)
            partWidth = Val(Replace(result.ToString, ",", "."))
        ElseIf holeC.holeDepth > 0 And holeC.holeDepth <= 1 Then
            partWidth = holeC.holeDepth * cabareaIN.depthprop
        Else
            partWidth = holeC.holeDepth
        End If

        ' The diameter field, or its formula, sets the Z length.
        evalstring = cabMath.replaceVarInString(holeC.holePosDiameterEval, cabareaIN.idCAprop, globalVars.cabParameterActive)
        If evalstring.StartsWith("=") = True Then
            Dim result As Double = cabMath.solveEquation(evalstring)
            partDepth = Val(Replace(result.ToString, ",", "."))
        Else
            partDepth = holeC.holeDiameter
        End If

        ' The offsets are again relative to the reference corner picked above.
        evalstring = cabMath.replaceVarInString(holeC.holePosXEval, cabareaIN.idCAprop, globalVars.cabParameterActive)
        If evalstring.StartsWith("=") = True Then
            Dim result As Double = cabMath.solveEquation(evalstring)
            partminX += Val(Replace(result.ToString, ",", "."))
        Else
            partminX += holeC.holePosX
        End If

        evalstring = cabMath.replaceVarInString(holeC.holePosYEval, cabareaIN.idCAprop, globalVars.cabParameterActive)
        If evalstring.StartsWith("=") = True Then
            Dim result As Double = cabMath.solveEquation(evalstring)
            partminY += Val(Replace(result.ToString, ",", "."))
        Else
            partminY += holeC.holePosY
        End If

        evalstring = cabMath.replaceVarInString(holeC.holePosZEval, cabareaIN.idCAprop, globalVars.cabParameterActive)
        If evalstring.StartsWith("=") = True Then
            Dim result As Double = cabMath.solveEquation(evalstring)
            partminZ += Val(Replace(result.ToString, ",", "."))
        Else
            partminZ += holeC.holePosZ
        End If
        ' Argument order is thickness as X size, then partWidth as Y size and partDepth as Z size,
        ' with the middle side name, orientation "YZ" and type index 8.
        cabDrawing.drawPart(partminX, partminY, partminZ, partHeight, partWidth, partDepth, 0, cabConstants.nameMittelSeite, "YZ", cabareaIN.idCAprop, "", 8)

        ' No connection areas are created before this step, so only the part-list entries are
        ' reset when the pattern does not keep its parts.
        If pattern.freePatternPartList = False Then
            'remove technicalpart from cabinet in case the part is not part of the cabinet but part of the drilling pattern
            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partListArray(2) = "0"
            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partListArray(3) = "0"
            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partListArray(4) = "0"
        End If

    End Sub

    ''' <summary>
    ''' Produces the same middle side call as drawNewPartYZ, but maps the hole fields as
    ''' drawNewPartZX does. Depth gives the Z length scaled by area height, and diameter gives the Y
    ''' length. The tens digit 2 of the reference ID also follows a different rule.
    ''' </summary>
    Private Sub drawNewPartZY(ByVal cabareaIN As cabArea, ByVal cabAreaMinX As Double, ByVal cabAreaMinY As Double, ByVal cabAreaMinZ As Double, ByVal cabAreaMaxX As Double, ByVal cabAreaMaxY As Double, ByVal cabAreaMaxZ As Double, holeC As cncHoles, pattern As cncFreePattern)

        If globalVars.isProVersion = False Then
            If globalVars.isProVersionMsgShown = False Then
                Dim topMost As New Form() With {.TopMost = True}
                MessageBox.Show(topMost, useLanguage.msgNoPro, useLanguage.msgWarning)
            End If
            globalVars.isProVersionMsgShown = True
            Exit Sub
        End If

        Dim partminX As Double = cabAreaMinX
        Dim partminY As Double = cabAreaMinY
        Dim partminZ As Double = cabAreaMinZ
        Dim partDepth As Double = cabAreaMaxZ - cabAreaMinZ
        Dim partWidth As Double = cabAreaMaxY - cabAreaMinY
        Dim partHeight As Double = globalVars.cabParameterList(globalVars.cabParameterActive).partType(3).partTypeThickness
        Dim evalstring As String = ""
        evalstring = cabMath.replaceVarInString(holeC.holePosDepthEval, cabareaIN.idCAprop, globalVars.cabParameterActive)
        ' For IDs 21, 23 and 24 the Y base is the area's back edge, posY+depth, and not
        ' posY+cabDepth. When cabDetailBack is 0, the part type 9 thickness is added, which makes
        ' them match the 3x IDs. Example: posY 0, depth 560 and type 9 thickness 8 give 560, or
        ' 568 when cabDetailBack is 0.
        If holeC.holeReferenceID = 1 Or holeC.holeReferenceID = 11 Or holeC.holeReferenceID = 21 Or holeC.holeReferenceID = 31 Then
            partminZ = cabAreaMaxZ

            If holeC.holeReferenceID = 11 Then
                partminY = cabareaIN.posYprop + cabareaIN.depthprop
            ElseIf holeC.holeReferenceID = 21 Then
                partminY = cabareaIN.posYprop + cabareaIN.depthprop
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 0 Then
                    partminY = cabareaIN.posYprop + cabareaIN.depthprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(9).partTypeThickness
                End If
            ElseIf holeC.holeReferenceID = 31 Then
                partminY = cabareaIN.posYprop + cabareaIN.depthprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(9).partTypeThickness
            End If

        ElseIf holeC.holeReferenceID = 3 Or holeC.holeReferenceID = 13 Or holeC.holeReferenceID = 23 Or holeC.holeReferenceID = 33 Then
            partminZ = cabAreaMinZ
            partminX = cabAreaMinX

            If holeC.holeReferenceID = 13 Then
                partminY = cabareaIN.posYprop + cabareaIN.depthprop
            ElseIf holeC.holeReferenceID = 23 Then
                partminY = cabareaIN.posYprop + cabareaIN.depthprop
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 0 Then
                    partminY = cabareaIN.posYprop + cabareaIN.depthprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(9).partTypeThickness
                End If
            ElseIf holeC.holeReferenceID = 33 Then
                partminY = cabareaIN.posYprop + cabareaIN.depthprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(9).partTypeThickness
            End If

        ElseIf holeC.holeReferenceID = 4 Or holeC.holeReferenceID = 14 Or holeC.holeReferenceID = 24 Or holeC.holeReferenceID = 34 Then
            partminZ = cabAreaMinZ
            partminX = cabAreaMaxX

            If holeC.holeReferenceID = 14 Then
                partminY = cabareaIN.posYprop + cabareaIN.depthprop
            ElseIf holeC.holeReferenceID = 24 Then
                partminY = cabareaIN.posYprop + cabareaIN.depthprop
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 0 Then
                    partminY = cabareaIN.posYprop + cabareaIN.depthprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(9).partTypeThickness
                End If
            ElseIf holeC.holeReferenceID = 34 Then
                partminY = cabareaIN.posYprop + cabareaIN.depthprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(9).partTypeThickness
            End If

        End If
        ' The depth field sets the Z length. A fraction in (0,1] scales heightprop, for example
        ' 0.25 × 720 = 180.
        If evalstring.StartsWith("=") = True Then
            Dim result As Double = cabMath.solveEquation(evalstring)
            partDepth = Val(Replace(result.ToString, ",", "."))
        ElseIf holeC.holeDepth > 0 And holeC.holeDepth <= 1 Then
            partDepth = holeC.holeDepth * cabareaIN.heightprop
        Else
            partDepth = holeC.holeDepth
        End If

        ' The diameter field sets partWidth, which drawPart receives as the Y size.
        evalstring = cabMath.replaceVarInString(holeC.holePosDiameterEval, cabareaIN.idCAprop, globalVars.cabParameterActive)
        If evalstring.StartsWith("=") = True Then
            Dim result As Double = cabMath.solveEquation(evalstring)
            partWidth = Val(Replace(result.ToString, ",", "."))
        Else
            partWidth = holeC.holeDiameter
        End If

        ' The X, Y and Z offsets add to the reference corner in the same way as in the other two
        ' routines.
        evalstring = cabMath.replaceVarInString(holeC.holePosXEval, cabareaIN.idCAprop, globalVars.cabParameterActive)
        If evalstring.StartsWith("=") = True Then
            Dim result As Double = cabMath.solveEquation(evalstring)
            partminX += Val(Replace(result.ToString, ",", "."))
        Else
            partminX += holeC.holePosX
        End If

        evalstring = cabMath.replaceVarInString(holeC.holePosYEval, cabareaIN.idCAprop, globalVars.cabParameterActive)
        If evalstring.StartsWith("=") = True Then
            Dim result As Double = cabMath.solveEquation(evalstring)
            partminY += Val(Replace(result.ToString, ",", "."))
        Else
            partminY += holeC.holePosY
        End If

        evalstring = cabMath.replaceVarInString(holeC.holePosZEval, cabareaIN.idCAprop, globalVars.cabParameterActive)
        If evalstring.StartsWith("=") = True Then
            Dim result As Double = cabMath.solveEquation(evalstring)
            partminZ += Val(Replace(result.ToString, ",", "."))
        Else
            partminZ += holeC.holePosZ
        End If
        ' partWidth, from the diameter, is the Y size and partDepth, from the depth field, is the
        ' Z size, with thickness as the X size.
        cabDrawing.drawPart(partminX, partminY, partminZ, partHeight, partWidth, partDepth, 0, cabConstants.nameMittelSeite, "YZ", cabareaIN.idCAprop, "", 8)
        ' The new part's name is set again after drawPart returns. This relies on Last being the
        ' entry drawPart just appended.
        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partName = cabConstants.nameMittelSeite
        ' As in the other routines, entries 2 to 4 of the new part's partListArray are reset when
        ' the pattern does not keep its parts in the part list.
        If pattern.freePatternPartList = False Then
            'remove technicalpart from cabinet in case the part is not part of the cabinet but part of the drilling pattern
            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partListArray(2) = "0"
            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partListArray(3) = "0"
            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partListArray(4) = "0"
        End If

    End Sub
End Module
