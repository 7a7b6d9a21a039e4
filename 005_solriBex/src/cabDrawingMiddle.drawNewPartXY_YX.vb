' Two routines add an intermediate part inside a cabinet area, working out its corner and size
' from the area bounds, a hole record and the active cabinet parameters, then drawing it with
' drawPart. A reference ID on the hole record picks the anchor corner, and each depth, diameter
' and position value is either a formula from the record or a fixed number. When the pattern is
' kept out of the part list, both routines then zero three columns of the newest part list row.
' drawNewPartXY goes on to import a model file, fit it into the drawn part's bounding box and hide
' the drawn part. drawPart must run before these steps, because they rely on its entity and row
' being the last ones.
Imports devDept.Eyeshot
Imports devDept.Geometry
Imports devDept.Graphics
Imports Newtonsoft.Json

Partial Module cabDrawingMiddle
    ''' <summary>
    ''' Starts from the area's minimum corner, its X and Y extents and the thickness of part type 3,
    ''' and passes these to drawPart as position, then width, depth and thickness.
    ''' </summary>
    Private Sub drawNewPartXY(ByVal cabareaIN As cabArea, ByVal cabAreaMinX As Double, ByVal cabAreaMinY As Double, ByVal cabAreaMinZ As Double, ByVal cabAreaMaxX As Double, ByVal cabAreaMaxY As Double, ByVal cabAreaMaxZ As Double, ByVal holeC As cncHoles, pattern As cncFreePattern)
        ' Without the pro flag nothing is drawn. The warning appears only once, because the flag
        ' is set on every blocked call, even when the message was shown before.
        If isProVersion = False Then
            If isProVersionMsgShown = False Then
                ' A new TopMost form is passed as the owner of the message box.
                Dim f As New Form With {.TopMost = True}
                MessageBox.Show(f, useLanguage.msgNoPro, useLanguage.msgWarning)
            End If
            isProVersionMsgShown = True
            Exit Sub
        End If

        Dim dim1 As Double = cabAreaMinX
        Dim dim2 As Double = cabAreaMinY
        Dim dim3 As Double = cabAreaMinZ
        Dim dim4 As Double = cabAreaMaxX - cabAreaMinX
        Dim dim5 As Double = cabAreaMaxY - cabAreaMinY
        Dim dim6 As Double = cabParameterList(cabParameterActive).partType(3).partTypeThickness

        ' The depth formula is resolved here, with variables filled in for this area's id. It is
        ' only evaluated after the anchor has been chosen below.
        Dim result As String = cabMath.replaceVarInString(holeC.holePosDepthEval, cabareaIN.idCAprop, cabParameterActive, -1)
        ' IDs 1, 11, 21 and 31 put Z at the top of the area. 11 puts Y at the area's posY plus
        ' depth, 21 at posY plus cabDepth, and 31 adds the thickness of part type 9 to the 11
        ' value. ID 1 keeps the minimum Y. Any ID not listed here keeps the minimum corner.
        If (holeC.holeReferenceID = 1) Or (holeC.holeReferenceID = 11) Or (holeC.holeReferenceID = 21) Or (holeC.holeReferenceID = 31) Then
            dim3 = cabAreaMaxZ
            If holeC.holeReferenceID = 11 Then
                dim2 = (cabareaIN.posYprop + cabareaIN.depthprop)
            ElseIf holeC.holeReferenceID = 21 Then
                dim2 = cabareaIN.posYprop + cabDepth
            ElseIf holeC.holeReferenceID = 31 Then
                dim2 = (cabareaIN.posYprop + cabareaIN.depthprop) + cabParameterList(cabParameterActive).partType(9).partTypeThickness
            End If
        ElseIf (holeC.holeReferenceID = 4) Or (holeC.holeReferenceID = 14) Or (holeC.holeReferenceID = 24) Or (holeC.holeReferenceID = 34) Then
            ' IDs 4, 14, 24 and 34 keep Z at the minimum but move X to the area's maximum. Their Y
            ' choices match those of 1, 11, 21 and 31.
            dim3 = cabAreaMinZ
            dim1 = cabAreaMaxX
            If holeC.holeReferenceID = 14 Then
                dim2 = (cabareaIN.posYprop + cabareaIN.depthprop)
            ElseIf holeC.holeReferenceID = 24 Then
                dim2 = cabareaIN.posYprop + cabDepth
            ElseIf holeC.holeReferenceID = 34 Then
                dim2 = (cabareaIN.posYprop + cabareaIN.depthprop) + cabParameterList(cabParameterActive).partType(9).partTypeThickness
            End If
        End If


        ' A leading "=" marks a formula. The solved number goes through ToString, commas become
        ' dots, and Val reads it back, because Val only accepts a dot as the decimal mark. For
        ' example, "12,5" becomes "12.5", which reads as 12.5.
        If result.StartsWith("=") Then
            Dim holeNewDepth As Double = cabMath.solveEquation(result)
            dim4 = Val(Replace(holeNewDepth.ToString, ",", "."))
        Else
            ' A fixed depth above 0 and up to 1 counts as a fraction of the area width, so 0.5 on
            ' a 600 wide area gives 300. A value of exactly 1 means the full width, not one unit.
            ' Zero, negative values and values above 1 are used as they stand.
            If holeC.holeDepth > 0 And holeC.holeDepth <= 1 Then
                dim4 = holeC.holeDepth * cabareaIN.widthprop
            Else
                dim4 = holeC.holeDepth
            End If
        End If
        ' A diameter formula or value replaces the Y extent set at the start. Without a formula,
        ' holeDiameter is used as it is, even when it is zero.
        result = cabMath.replaceVarInString(holeC.holePosDiameterEval, cabareaIN.idCAprop, cabParameterActive, -1)
        If result.StartsWith("=") Then
            Dim holeNewDiameter As Double = cabMath.solveEquation(result)
            dim5 = Val(Replace(holeNewDiameter.ToString, ",", "."))
        Else
            dim5 = holeC.holeDiameter
        End If

        ' Offsets are added to the anchor chosen above, so the reference handling must come first.
        ' For example, ID 4 with an area maximum X of 800 and holePosX of -18 gives X 782.
        result = cabMath.replaceVarInString(holeC.holePosXEval, cabareaIN.idCAprop, cabParameterActive, -1)
        If result.StartsWith("=") Then
            Dim holePos As Double = cabMath.solveEquation(result)
            dim1 = dim1 + Val(Replace(holePos.ToString, ",", "."))
        Else
            dim1 = dim1 + holeC.holePosX
        End If
        result = cabMath.replaceVarInString(holeC.holePosYEval, cabareaIN.idCAprop, cabParameterActive, -1)
        If result.StartsWith("=") Then
            Dim holePos As Double = cabMath.solveEquation(result)
            dim2 = dim2 + Val(Replace(holePos.ToString, ",", "."))
        Else
            dim2 = dim2 + holeC.holePosY
        End If
        result = cabMath.replaceVarInString(holeC.holePosZEval, cabareaIN.idCAprop, cabParameterActive, -1)
        If result.StartsWith("=") Then
            Dim holePos As Double = cabMath.solveEquation(result)
            dim3 = dim3 + Val(Replace(holePos.ToString, ",", "."))
        Else
            dim3 = dim3 + holeC.holePosZ
        End If

        ' After this call the new entity is the last one in the model and the new row is the last
        ' in cabPartList. The code below depends on both.
        drawPart(dim1, dim2, dim3, dim4, dim5, dim6, 0, cabConstants.nameZwischenBoden, "XY", cabareaIN.idCAprop, "", 3, 0, 0, 0, 0, 0)
        'update partlist 
        If pattern.freePatternPartList = False Then
            ' Columns 2 to 4 of the part list row just added are set to "0" when the pattern is
            ' excluded from the part list.
            cabParameterList(cabParameterActive).cabPartList.Last.partListArray(2) = "0"
            cabParameterList(cabParameterActive).cabPartList.Last.partListArray(3) = "0"
            cabParameterList(cabParameterActive).cabPartList.Last.partListArray(4) = "0"
        End If

        'draw free pattern
        Dim objectName As String = ""
        ' An optional height override is read from the INI under the pattern name with "_D"
        ' appended. A positive value replaces the drawn part's Z size as the target height.
        Dim cableCoveringOverride As Double = cabMath.valFromString(INI.Lesen("PelraTo", pattern.freePatternName & "_D", iniTelteDex))
        ' These counts are taken before the import. actualModel is the index the first imported
        ' entity will receive, and lastPart is the part drawDrawn just above.
        Dim actualModel As Integer = TelteDex2017.Model1.Entities.Count
        Dim lastPart As Integer = TelteDex2017.Model1.Entities.Count - 1
        Dim endPart As Integer = TelteDex2017.Model1.Entities.Count - 1
        ' A set description is used as the file path. Otherwise the path comes from the INI entry
        ' named after the pattern.
        If pattern.freePatternDescription Is Nothing Then
            objectName = INI.Lesen("PelraTo", pattern.freePatternName, iniTelteDex)
        Else
            objectName = pattern.freePatternDescription
        End If
        ' If no file exists at the path, nothing is imported and the drawn part stays visible.
        If IO.File.Exists(objectName) = True Then
            If objectName <> "" Then
                Dim PosX As Double = TelteDex2017.Model1.Entities(lastPart).BoxMin.X
                Dim PosY As Double = TelteDex2017.Model1.Entities(lastPart).BoxMin.Y
                Dim PosZ As Double = TelteDex2017.Model1.Entities(lastPart).BoxMin.Z
                Dim objectWidth As Double = TelteDex2017.Model1.Entities(lastPart).BoxSize.X
                Dim objectDepth As Double = TelteDex2017.Model1.Entities(lastPart).BoxSize.Y
                Dim objectHeight As Double = TelteDex2017.Model1.Entities(lastPart).BoxSize.Z
                If cableCoveringOverride > 0 Then objectHeight = cableCoveringOverride
                Dim modelAngle As Double = 0.0
                ' A cabinet rotated 270 degrees gives the model +90 degrees in radians, and 90
                ' degrees gives -90 degrees. Any other angle leaves the model unrotated.
                If cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                    modelAngle = (Math.PI / 180) * 90
                ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                    modelAngle = (Math.PI / 180) * -90
                End If
                TelteDex2017.importOBJ(objectName, pattern.freePatternName, 0.0, 0.0, modelAngle, PosX, PosY, PosZ, objectWidth, objectDepth, objectHeight, Color.FromArgb(255, 222, 100, 100))

                endPart = TelteDex2017.Model1.Entities.Count - 1
                ' The fitting below runs only if the import added at least one entity.
                If actualModel <= endPart Then
                    ' The seeds of ±9999 are replaced by the combined bounding box of all imported
                    ' entities. This assumes their coordinates lie within that range.
                    Dim nBoxMinX As Double = 9999
                    Dim nBoxMinY As Double = 9999
                    Dim nBoxMinZ As Double = 9999
                    Dim nBoxMaxX As Double = -9999
                    Dim nBoxMaxY As Double = -9999
                    Dim nBoxMaxZ As Double = -9999

                    For id = actualModel To endPart
                        Dim posXMin As Double = TelteDex2017.Model1.Entities(id).BoxMin.X
                        Dim posYMin As Double = TelteDex2017.Model1.Entities(id).BoxMin.Y
                        Dim posZMin As Double = TelteDex2017.Model1.Entities(id).BoxMin.Z
                        Dim posXMax As Double = TelteDex2017.Model1.Entities(id).BoxMax.X
                        Dim posYMax As Double = TelteDex2017.Model1.Entities(id).BoxMax.Y
                        Dim posZMax As Double = TelteDex2017.Model1.Entities(id).BoxMax.Z

                        If posXMin < nBoxMinX Then nBoxMinX = posXMin
                        If posYMin < nBoxMinY Then nBoxMinY = posYMin
                        If posZMin < nBoxMinZ Then nBoxMinZ = posZMin
                        If posXMax > nBoxMaxX Then nBoxMaxX = posXMax
                        If posYMax > nBoxMaxY Then nBoxMaxY = posYMax
                        If posZMax > nBoxMaxZ Then nBoxMaxZ = posZMax
                    Next

                    ' Every imported entity is moved by the same offset, so the combined minimum
                    ' corner lands on the drawn part's minimum corner. Each is then scaled about
                    ' that corner by target size over combined size. For example, a combined width
                    ' of 50 against a target of 600 gives a scale of 12. An axis with zero size
                    ' keeps a scale of 1.
                    For id = actualModel To endPart
                        Dim modelSizeX As Double = nBoxMaxX - nBoxMinX
                        Dim modelSizeY As Double = nBoxMaxY - nBoxMinY
                        Dim modelSizeZ As Double = nBoxMaxZ - nBoxMinZ

                        TelteDex2017.Model1.Entities(id).Translate(New Vector3D(PosX - nBoxMinX, PosY - nBoxMinY, PosZ - nBoxMinZ))
                        Dim scaleX As Double = If(modelSizeX > 0, objectWidth / modelSizeX, 1.0)
                        Dim scaleY As Double = If(modelSizeY > 0, objectDepth / modelSizeY, 1.0)
                        Dim scaleZ As Double = If(modelSizeZ > 0, objectHeight / modelSizeZ, 1.0)
                        TelteDex2017.Model1.Entities(id).Scale(New Point3D(PosX, PosY, PosZ), scaleX, scaleY, scaleZ)
                    Next

                    ' The drawn part is hidden but stays in the model, so only the fitted model
                    ' shows in its place.
                    TelteDex2017.Model1.Entities.Item(lastPart).Visible = False
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' This variant swaps the roles of the extents. dim4 starts as the Y extent and dim5 as the X
    ''' extent. Because drawPart receives dim5 before dim4, the depth value sets the Y size and the
    ''' diameter sets the X size.
    ''' </summary>
    Private Sub drawNewPartYX(ByVal cabareaIN As cabArea, ByVal cabAreaMinX As Double, ByVal cabAreaMinY As Double, ByVal cabAreaMinZ As Double, ByVal cabAreaMaxX As Double, ByVal cabAreaMaxY As Double, ByVal cabAreaMaxZ As Double, ByVal holeC As cncHoles, pattern As cncFreePattern)
        If isProVersion = False Then
            If isProVersionMsgShown = False Then
                Dim f As New Form With {.TopMost = True}
                MessageBox.Show(f, useLanguage.msgNoPro, useLanguage.msgWarning)
            End If
            isProVersionMsgShown = True
            Exit Sub
        End If

        Dim dim1 As Double = cabAreaMinX
        Dim dim2 As Double = cabAreaMinY
        Dim dim3 As Double = cabAreaMinZ
        Dim dim4 As Double = cabAreaMaxY - cabAreaMinY
        Dim dim5 As Double = cabAreaMaxX - cabAreaMinX
        Dim dim6 As Double = cabParameterList(cabParameterActive).partType(3).partTypeThickness

        Dim result As String = cabMath.replaceVarInString(holeC.holePosDepthEval, cabareaIN.idCAprop, cabParameterActive, -1)
        If (holeC.holeReferenceID = 1) Or (holeC.holeReferenceID = 11) Or (holeC.holeReferenceID = 21) Or (holeC.holeReferenceID = 31) Then
            dim3 = cabAreaMaxZ
            If holeC.holeReferenceID = 11 Then
                dim2 = (cabareaIN.posYprop + cabareaIN.depthprop)
            ElseIf holeC.holeReferenceID = 21 Then
                dim2 = cabareaIN.posYprop + cabDepth
            ElseIf holeC.holeReferenceID = 31 Then
                dim2 = (cabareaIN.posYprop + cabareaIN.depthprop) + cabParameterList(cabParameterActive).partType(9).partTypeThickness
            End If
        ElseIf (holeC.holeReferenceID = 4) Or (holeC.holeReferenceID = 14) Or (holeC.holeReferenceID = 24) Or (holeC.holeReferenceID = 34) Then
            dim3 = cabAreaMinZ
            dim1 = cabAreaMaxX
            If holeC.holeReferenceID = 14 Then
                dim2 = (cabareaIN.posYprop + cabareaIN.depthprop)
            ElseIf holeC.holeReferenceID = 24 Then
                dim2 = cabareaIN.posYprop + cabDepth
            ElseIf holeC.holeReferenceID = 34 Then
                dim2 = (cabareaIN.posYprop + cabareaIN.depthprop) + cabParameterList(cabParameterActive).partType(9).partTypeThickness
            End If
        End If

        If result.StartsWith("=") Then
            Dim holeNewDepth As Double = cabMath.solveEquation(result)
            dim4 = Val(Replace(holeNewDepth.ToString, ",", "."))
        Else
            ' Here a fractional depth scales the area depth instead of the width, so 0.25 on a
            ' depth of 500 gives 125.
            If holeC.holeDepth > 0 And holeC.holeDepth <= 1 Then
                dim4 = holeC.holeDepth * cabareaIN.depthprop
            Else
                dim4 = holeC.holeDepth
            End If
        End If
        result = cabMath.replaceVarInString(holeC.holePosDiameterEval, cabareaIN.idCAprop, cabParameterActive, -1)
        If result.StartsWith("=") Then
            Dim holeNewDiameter As Double = cabMath.solveEquation(result)
            dim5 = Val(Replace(holeNewDiameter.ToString, ",", "."))
        Else
            dim5 = holeC.holeDiameter
        End If

        result = cabMath.replaceVarInString(holeC.holePosXEval, cabareaIN.idCAprop, cabParameterActive, -1)
        If result.StartsWith("=") Then
            Dim holePos As Double = cabMath.solveEquation(result)
            dim1 = dim1 + Val(Replace(holePos.ToString, ",", "."))
        Else
            dim1 = dim1 + holeC.holePosX
        End If
        result = cabMath.replaceVarInString(holeC.holePosYEval, cabareaIN.idCAprop, cabParameterActive, -1)
        If result.StartsWith("=") Then
            Dim holePos As Double = cabMath.solveEquation(result)
            dim2 = dim2 + Val(Replace(holePos.ToString, ",", "."))
        Else
            dim2 = dim2 + holeC.holePosY
        End If
        result = cabMath.replaceVarInString(holeC.holePosZEval, cabareaIN.idCAprop, cabParameterActive, -1)
        If result.StartsWith("=") Then
            Dim holePos As Double = cabMath.solveEquation(result)
            dim3 = dim3 + Val(Replace(holePos.ToString, ",", "."))
        Else
            dim3 = dim3 + holeC.holePosZ
        End If

        ' dim5 and dim4 are passed in swapped order compared with drawNewPartXY, which matches the
        ' swapped starting extents.
        drawPart(dim1, dim2, dim3, dim5, dim4, dim6, 0, cabConstants.nameZwischenBoden, "XY", cabareaIN.idCAprop, "", 3, 0, 0, 0, 0, 0)
        'update partlist
        If pattern.freePatternPartList = False Then
            ' The same part list rule applies as in drawNewPartXY. No model import follows in this
            ' routine.
            cabParameterList(cabParameterActive).cabPartList.Last.partListArray(2) = "0"
            cabParameterList(cabParameterActive).cabPartList.Last.partListArray(3) = "0"
            cabParameterList(cabParameterActive).cabPartList.Last.partListArray(4) = "0"
        End If

    End Sub


End Module
