' Draws clip hardware for a box into the shared Eyeshot model and records the matching drillings
' and part-list rows in the active cabinet parameter set. Both routines follow the same sequence.
' They read or seed dimensions from the Box section of the INI file, then build closed line
' profiles. They mirror those profiles about the Y axis when rotate is 180 and shift them by the
' pos arguments and diffToPalette. They extrude them into solids added to TelteDex2017.Model1,
' then append drillings to cabPartList(partIDFix) and add a hardware row. Both index
' globalVars.cabParameterList with cabParameterActive, so that set must have partType(7) and
' cabAreaList(0).
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry

Partial Module boxDrawing

    ''' <summary>
    ''' Draws a FastClip as two solids, adds its three holes to part partIDFix, and adds one
    ''' FastClip entry to the parts list. Only rotate = 180 mirrors the clip; any other value draws
    ''' it unrotated.
    ''' </summary>
    Public Sub drawFastClip(posXF As Double, posYF As Double, posZF As Double, rotate As Double, partIDFix As Integer, isBack As Integer)


        ' allEntitiesM is reused for every profile and is cleared before each new outline, so each
        ' CompositeCurve gets only its own closed loop.
        Dim allEntitiesM As New List(Of ICurve)
        Dim regionM As Region
        Dim compM As CompositeCurve
        Dim solM As Solid
        Dim extrudeType As Integer = 1

        ' The thickness of part type 7 is used as the default hole depth.
        Dim panelDepthF As Double = globalVars.cabParameterList.Item(globalVars.cabParameterActive).partType(7).partTypeThickness
        ' Area 0's posXprop minus the part type 7 thickness is added to every hole X in the
        ' mirrored case; the unrotated branch sets it to 0.
        Dim posXFast As Double = globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabAreaList(0).posXprop - globalVars.cabParameterList.Item(globalVars.cabParameterActive).partType(7).partTypeThickness
        Dim lengthFC As Double = 107
        Dim depthFC As Double = 40
        Dim diaFixC1 As Double = 5
        Dim diaFixC2 As Double = 12.5
        Dim depthFixC As Double = panelDepthF
        ' Val returns 0 for a missing or non-numeric entry, so the else branch writes the default
        ' back. The comma is swapped for a dot because ToString may use a comma under the current
        ' culture, while Val only reads a dot as decimal separator.
        If Val(INI.Lesen("Box", "dia_FastClip1", globalVars.iniTelteDex)) > 0 Then
            diaFixC1 = Val(INI.Lesen("Box", "dia_FastClip1", globalVars.iniTelteDex))
        Else
            INI.Schreiben("Box", "dia_FastClip1", Replace(diaFixC1.ToString, ",", "."), globalVars.iniTelteDex)
        End If
        If Val(INI.Lesen("Box", "dia_FastClip2", globalVars.iniTelteDex)) > 0 Then
            diaFixC2 = Val(INI.Lesen("Box", "dia_FastClip2", globalVars.iniTelteDex))
        Else
            INI.Schreiben("Box", "dia_FastClip2", Replace(diaFixC2.ToString, ",", "."), globalVars.iniTelteDex)
        End If
        ' The depth needs a value above 1, not above 0, so a stored depth of 1 or less is replaced
        ' by the panel thickness and rewritten.
        If Val(INI.Lesen("Box", "depth_FastClip", globalVars.iniTelteDex)) > 1 Then
            depthFixC = Val(INI.Lesen("Box", "depth_FastClip", globalVars.iniTelteDex))
        Else
            INI.Schreiben("Box", "depth_FastClip", Replace(depthFixC.ToString, ",", "."), globalVars.iniTelteDex)
        End If


        ' New Double starts at 0, so any box type other than SMART, ECO or PREMIUM gets no height
        ' offset.
        Dim diffBoxHeight As New Double
        If nameBoxTyp = "SMART" Or nameBoxTyp = "ECO" Then
            diffBoxHeight = 1
        ElseIf nameBoxTyp = "PREMIUM" Then
            diffBoxHeight = 2.5
        End If

        ' These four values shape the notch on the clip outline's right edge.
        Dim lW As Double = 11
        Dim lW2 As Double = 15
        Dim tieflage As Double = 9
        Dim tieflage2 As Double = 10

        ' Closed 13-line outline in the XZ plane at Y 0: a 107 by 40 rectangle whose right edge
        ' has a zigzag notch. The notch goes in at z 17.5 and 22.5, reaches x 92 (lengthFC - lW2)
        ' and spreads to z 7.5 and 32.5.
        allEntitiesM.Add(New Line(0, 0, 0, lengthFC, 0, 0))
        allEntitiesM.Add(New Line(lengthFC, 0, 0, lengthFC, 0, (depthFC - 5) / 2))
        allEntitiesM.Add(New Line(lengthFC, 0, (depthFC - 5) / 2, lengthFC - 5, 0, (depthFC - 5) / 2))
        allEntitiesM.Add(New Line(lengthFC - 5, 0, (depthFC - 5) / 2, lengthFC - lW, 0, (depthFC - 5) / 2 - tieflage2))
        allEntitiesM.Add(New Line(lengthFC - lW, 0, (depthFC - 5) / 2 - tieflage2, lengthFC - lW2, 0, (depthFC - 5) / 2 - tieflage))
        allEntitiesM.Add(New Line(lengthFC - lW2, 0, (depthFC - 5) / 2 - tieflage, lengthFC - lW, 0, (depthFC - 0) / 2 - 0))
        allEntitiesM.Add(New Line(lengthFC - lW, 0, (depthFC - 0) / 2 - 0, lengthFC - lW2, 0, (depthFC + 5) / 2 + tieflage))
        allEntitiesM.Add(New Line(lengthFC - lW2, 0, (depthFC + 5) / 2 + tieflage, lengthFC - lW, 0, (depthFC + 5) / 2 + tieflage2))
        allEntitiesM.Add(New Line(lengthFC - lW, 0, (depthFC + 5) / 2 + tieflage2, lengthFC - 5, 0, (depthFC + 5) / 2))
        allEntitiesM.Add(New Line(lengthFC - 5, 0, (depthFC + 5) / 2, lengthFC, 0, (depthFC + 5) / 2))
        allEntitiesM.Add(New Line(lengthFC, 0, (depthFC + 5) / 2, lengthFC, 0, depthFC))
        allEntitiesM.Add(New Line(lengthFC, 0, depthFC, 0, 0, depthFC))
        allEntitiesM.Add(New Line(0, 0, depthFC, 0, 0, 0))

        Dim drillName As String = "Clip"
        ' The three X values are hole offsets from posXF; posZPos and posZPos2 are hole depths
        ' below posZF.
        Dim posXPos As Double = 51.5
        Dim posZPos As Double = 30
        Dim posXPos2 As Double = 94.5

        compM = New CompositeCurve(allEntitiesM)
        regionM = New Region(compM)


        Dim posXPos3 As Double = 67.75
        Dim posZPos2 As Double = 39.75

        ' Rotating by pi about Y maps (x, z) to (-x, -z), and the shift by (posXF, 0, depthFC)
        ' then gives x' = posXF - x and z' = depthFC - z, so the outline still spans z 0 to 40.
        ' Hole offsets are subtracted here: with posXF 500 they become 448.5, 405.5 and 432.25,
        ' against 551.5, 594.5 and 567.75 unrotated.
        If rotate = 180 Then
            regionM.Rotate(Math.PI, Vector3D.AxisY)
            regionM.Translate(New Vector3D(posXF, 0, depthFC))

            posXPos = posXF - posXPos
            posXPos2 = posXF - posXPos2
            posXPos3 = posXF - posXPos3
        Else
            posXPos = posXF + posXPos
            posXPos2 = posXF + posXPos2
            posXPos3 = posXF + posXPos3
            posXFast = 0
        End If

        ' isBack 0 places the outline relative to posYF; isBack 1 ignores posYF and uses a fixed Y
        ' offset.
        If isBack = 0 Then
            regionM.Translate(New Vector3D(0, -2 + posYF, 0))
        Else
            regionM.Translate(New Vector3D(0, 1, 0))
        End If

        ' Applies the palette offset on X and -Y and raises the outline to start at posZF -
        ' depthFC + diffBoxHeight - 20. For example, posZF 300 with SMART gives 300 - 40 + 1 - 20
        ' = 241, so it spans z 241 to 281. The same shift is reused for every later outline so the
        ' pieces line up.
        regionM.Translate(New Vector3D(diffToPalette, -diffToPalette, posZF - depthFC + diffBoxHeight - 20))
        ' This solid is the base that the next two outlines are merged into with ExtrudeAdd.
        solM = regionM.ExtrudeAsMesh(-1, 1, extrudeType).ConvertToSolid

        ' Second outline: a 40 by depthFC rectangle in the YZ plane at x 0, merged into solM along
        ' -X.
        allEntitiesM.Clear()
        allEntitiesM.Add(New Line(0, 0, 0, 0, 40, 0))
        allEntitiesM.Add(New Line(0, 40, 0, 0, 40, depthFC))
        allEntitiesM.Add(New Line(0, 40, depthFC, 0, 0, depthFC))
        allEntitiesM.Add(New Line(0, 0, depthFC, 0, 0, 0))

        compM = New CompositeCurve(allEntitiesM)
        regionM = New Region(compM)

        ' For isBack 0 this sits one unit further toward -Y than the first outline.
        If isBack = 0 Then
            regionM.Translate(New Vector3D(0, -2 + posYF - 1, 0))
        Else
            regionM.Translate(New Vector3D(0, -37, 0))
        End If

        ' The mirror shift here uses posXF + 1 rather than posXF.
        If rotate = 180 Then
            regionM.Rotate(Math.PI, Vector3D.AxisY)
            regionM.Translate(New Vector3D(posXF + 1, 0, depthFC))
        End If
        regionM.Translate(New Vector3D(diffToPalette, -diffToPalette, posZF - depthFC + diffBoxHeight - 20))
        solM.ExtrudeAdd(regionM, New Vector3D(-1, 0, 0), 0.1)
        ' When both startBox and openFront are set, the solids are hidden but still added to the
        ' model.
        If globalVars.startBox And globalVars.openFront Then
            solM.Visible = False
        End If
        ' solM is added to the model here, and the ExtrudeAdd below is applied to this same object
        ' afterwards.
        TelteDex2017.Model1.Entities.Add(solM, 0, System.Drawing.Color.LightSlateGray)

        ' Third outline: a 70 by 60 rectangle from x 40 to 110 in the XZ plane, merged into solM
        ' along -Y; mirroring shifts z by 60 to keep it in 0 to 60.
        allEntitiesM.Clear()
        allEntitiesM.Add(New Line(40, 0, 0, 110, 0, 0))
        allEntitiesM.Add(New Line(110, 0, 0, 110, 0, 60))
        allEntitiesM.Add(New Line(110, 0, 60, 40, 0, 60))
        allEntitiesM.Add(New Line(40, 0, 60, 40, 0, 0))

        compM = New CompositeCurve(allEntitiesM)
        regionM = New Region(compM)

        If isBack = 0 Then
            regionM.Translate(New Vector3D(0, 0 + posYF, 0))
        Else
            regionM.Translate(New Vector3D(0, 1, 0))
        End If

        If rotate = 180 Then
            regionM.Rotate(Math.PI, Vector3D.AxisY)
            regionM.Translate(New Vector3D(posXF + 1, 0, 60))
        End If
        regionM.Translate(New Vector3D(diffToPalette, -diffToPalette, posZF - depthFC + diffBoxHeight - 20))
        solM.ExtrudeAdd(regionM, New Vector3D(0, -1, 0), 0.1)
        If globalVars.startBox And globalVars.openFront Then
            solM.Visible = False
        End If


        ' Fourth outline: a 70 by 40 rectangle that becomes a separate solid, the second entity
        ' this routine adds.
        allEntitiesM.Clear()
        allEntitiesM.Add(New Line(40, 0, 0, 110, 0, 0))
        allEntitiesM.Add(New Line(110, 0, 0, 110, 0, 40))
        allEntitiesM.Add(New Line(110, 0, 40, 40, 0, 40))
        allEntitiesM.Add(New Line(40, 0, 40, 40, 0, 0))

        compM = New CompositeCurve(allEntitiesM)
        regionM = New Region(compM)
        If isBack = 0 Then
            regionM.Translate(New Vector3D(0, 0 + posYF, 0))
        Else
            regionM.Translate(New Vector3D(0, -18, 0))
        End If

        If rotate = 180 Then
            regionM.Rotate(Math.PI, Vector3D.AxisY)
            regionM.Translate(New Vector3D(posXF + 1, 0, 40))
        End If
        regionM.Translate(New Vector3D(diffToPalette, -diffToPalette, posZF - depthFC + diffBoxHeight - 20))
        solM = regionM.ExtrudeAsMesh(-1, 1, extrudeType).ConvertToSolid
        If globalVars.startBox And globalVars.openFront Then
            solM.Visible = False
        End If
        TelteDex2017.Model1.Entities.Add(solM, 0, System.Drawing.Color.LightSlateGray)

        ' isBack 1 starts each hole at y = -diffToPalette and runs depthFixC toward -Y; otherwise
        ' holes start at posYF - diffToPalette and run toward +Y. Two holes of diaFixC1 sit at
        ' posZF - 30 and one of diaFixC2 at posZF - 39.75. posXFast shifts each X only in the
        ' mirrored case.
        If isBack = 1 Then

            Dim posY As Double = -diffToPalette
            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partIDFix).partDrillings.Add(New cabParts.Drilling(posXPos + posXFast, posY, posZF - posZPos, posXPos + posXFast, posY - depthFixC, posZF - posZPos, diaFixC1, depthFixC, drillName, 1000))
            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partIDFix).partDrillings.Add(New cabParts.Drilling(posXPos2 + posXFast, posY, posZF - posZPos, posXPos2 + posXFast, posY - depthFixC, posZF - posZPos, diaFixC1, depthFixC, drillName, 1000))
            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partIDFix).partDrillings.Add(New cabParts.Drilling(posXPos3 + posXFast, posY, posZF - posZPos2, posXPos3 + posXFast, posY - depthFixC, posZF - posZPos2, diaFixC2, depthFixC, drillName, 1000))
        Else
            Dim posY As Double = posYF - diffToPalette
            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partIDFix).partDrillings.Add(New cabParts.Drilling(posXPos + posXFast, posY, posZF - posZPos, posXPos + posXFast, posY + depthFixC, posZF - posZPos, diaFixC1, depthFixC, drillName, 1000))
            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partIDFix).partDrillings.Add(New cabParts.Drilling(posXPos2 + posXFast, posY, posZF - posZPos, posXPos2 + posXFast, posY + depthFixC, posZF - posZPos, diaFixC1, depthFixC, drillName, 1000))
            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partIDFix).partDrillings.Add(New cabParts.Drilling(posXPos3 + posXFast, posY, posZF - posZPos2, posXPos3 + posXFast, posY + depthFixC, posZF - posZPos2, diaFixC2, depthFixC, drillName, 1000))
        End If


        ' Registers a FastClip hardware row and tags the fixed part's partListArray(7) with
        ' "FastClip".
        cabDrawing.addHWtoPartList("FastClip", "0", "", 0, "", False)
        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partIDFix).partListArray(7) = "FastClip"
        ' Fields 2 to 4 are set on whichever entry is last in cabPartList after addHWtoPartList.
        ' Anything appended between that call and these lines would receive them instead.
        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partListArray(2) = "1"
        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partListArray(3) = "1"
        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partListArray(4) = "1"

    End Sub
    ''' <summary>
    ''' Draws a side-panel fixing clip as two gray solids, one 15 by 15 and one 35 by 15, plus one
    ''' hole and one hardware row. It uses the same mirror, isBack and palette placement steps as
    ''' drawFastClip.
    ''' </summary>
    Sub drawFixClipKSeite(posXF As Double, posYF As Double, posZF As Double, rotate As Double, partIDFix As Integer, isBack As Integer)

        '----------- Fixclip für k-seiten     
        Dim extrudeType As Integer = 1
        Dim allEntitiesM As New List(Of ICurve)
        Dim compM As CompositeCurve
        Dim solM As Solid
        Dim regionM As Region
        Dim panelDepthF As Double = globalVars.cabParameterList.Item(globalVars.cabParameterActive).partType(7).partTypeThickness
        ' Plays the same role as posXFast: added to the hole X and zeroed unless mirrored.
        Dim posxclip As Double = globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabAreaList(0).posXprop - globalVars.cabParameterList.Item(globalVars.cabParameterActive).partType(7).partTypeThickness
        ' posXFC, posYFC and posZFC size the outlines. posXFX is the hole diameter, posYFX the
        ' hole's Y offset and posZFX the hole depth.
        Dim posXFC As Double = 15
        Dim posYFC As Double = 35
        Dim posZFC As Double = 15
        Dim posXFX As Double = 5
        Dim posYFX As Double = 23
        Dim posZFX As Double = panelDepthF
        Dim distToFP As Double = 40

        ' Same read-or-seed INI pattern as drawFastClip; the depth and distance keys need a value
        ' above 1.
        If Val(INI.Lesen("Box", "dia_FixClip1", globalVars.iniTelteDex)) > 0 Then posXFX = Val(INI.Lesen("Box", "dia_FixClip1", globalVars.iniTelteDex)) Else INI.Schreiben("Box", "dia_FixClip1", Replace(posXFX.ToString, ",", "."), globalVars.iniTelteDex)
        If Val(INI.Lesen("Box", "pos_FixClip", globalVars.iniTelteDex)) > 0 Then posYFX = Val(INI.Lesen("Box", "pos_FixClip", globalVars.iniTelteDex)) Else INI.Schreiben("Box", "pos_FixClip", Replace(posYFX.ToString, ",", "."), globalVars.iniTelteDex)
        If Val(INI.Lesen("Box", "depth_FixClip", globalVars.iniTelteDex)) > 1 Then posZFX = Val(INI.Lesen("Box", "depth_FixClip", globalVars.iniTelteDex)) Else INI.Schreiben("Box", "depth_FixClip", Replace(posZFX.ToString, ",", "."), globalVars.iniTelteDex)
        If Val(INI.Lesen("Box", "dist_FProfil", globalVars.iniTelteDex)) > 1 Then distToFP = Val(INI.Lesen("Box", "dist_FProfil", globalVars.iniTelteDex)) Else INI.Schreiben("Box", "dist_FProfil", Replace(distToFP.ToString, ",", "."), globalVars.iniTelteDex)

        ' First outline: a 15 by 15 square in the XZ plane at Y 0.
        allEntitiesM.Add(New Line(0, 0, 0, posXFC, 0, 0))
        allEntitiesM.Add(New Line(posXFC, 0, 0, posXFC, 0, posZFC))
        allEntitiesM.Add(New Line(posXFC, 0, posZFC, 0, 0, posZFC))
        allEntitiesM.Add(New Line(0, 0, posZFC, 0, 0, 0))

        Dim drillName As String = "Clip"
        Dim posXPos As Double = 51.5
        Dim posXPos2 As Double = 94.5
        Dim posXPos3 As Double = 67.75

        compM = New CompositeCurve(allEntitiesM)
        regionM = New Region(compM)

        ' The posXF + 1 and posZFC shift after the pi rotation keep the square between z 0 and 15.
        If rotate = 180 Then
            regionM.Rotate(Math.PI, Vector3D.AxisY)
            regionM.Translate(New Vector3D(posXF + 1, 0, posZFC))

            posXPos = posXF - posXPos
            posXPos2 = posXF - posXPos2
            posXPos3 = posXF - posXPos3
        Else
            posXPos = posXF + posXPos
            posXPos2 = posXF + posXPos2
            posXPos3 = posXF + posXPos3
            posxclip = 0
        End If

        ' isBack 1 ignores posYF and places the square at panelDepthF + 1.
        If isBack = 0 Then
            regionM.Translate(New Vector3D(0, -1 + posYF, 0))
        Else
            regionM.Translate(New Vector3D(0, panelDepthF + 1, 0))
        End If
        ' Drops the square so its top is at posZF (z posZF - 15 to posZF) and moves it panelDepthF
        ' + 1 further toward -Y.
        regionM.Translate(New Vector3D(diffToPalette, -diffToPalette - panelDepthF - 1, posZF - posZFC))
        solM = regionM.ExtrudeAsMesh(-1, 1, extrudeType).ConvertToSolid
        ' Added without the startBox/openFront check, so this solid stays visible when the second
        ' one is hidden.
        TelteDex2017.Model1.Entities.Add(solM, 0, System.Drawing.Color.Gray)

        ' Second outline: a 35 by 15 rectangle in the YZ plane at x 0. For isBack 1 it is shifted
        ' by -posYFC + panelDepthF + 1, so it ends at panelDepthF + 1.
        allEntitiesM.Clear()
        allEntitiesM.Add(New Line(0, 0, 0, 0, posYFC, 0))
        allEntitiesM.Add(New Line(0, posYFC, 0, 0, posYFC, posZFC))
        allEntitiesM.Add(New Line(0, posYFC, posZFC, 0, 0, posZFC))
        allEntitiesM.Add(New Line(0, 0, posZFC, 0, 0, 0))

        compM = New CompositeCurve(allEntitiesM)
        regionM = New Region(compM)

        If isBack = 0 Then
            regionM.Translate(New Vector3D(0, -1 + posYF - 1, 0))
        Else
            regionM.Translate(New Vector3D(0, -posYFC + panelDepthF + 1, 0))
        End If

        If rotate = 180 Then
            regionM.Rotate(Math.PI, Vector3D.AxisY)
            regionM.Translate(New Vector3D(posXF + 1, 0, posZFC))
        End If

        ' The Y offset here is -panelDepthF, one unit less than the first solid's.
        regionM.Translate(New Vector3D(diffToPalette, -diffToPalette - panelDepthF, posZF - posZFC))
        solM = regionM.ExtrudeAsMesh(-1, 1, extrudeType).ConvertToSolid
        If globalVars.startBox And globalVars.openFront Then
            solM.Visible = False
        End If
        TelteDex2017.Model1.Entities.Add(solM, 0, System.Drawing.Color.Gray)

        ' A mirrored clip drills along -X from posXF + posxclip with tag 1001; an unrotated clip
        ' drills along +X with tag 1000. The hole sits at mid-height, posZF - posZFC / 2, e.g.
        ' 192.5 for posZF 200.
        If rotate = 180 Then
            If isBack = 1 Then
                ' For isBack 1 the hole Y is measured back from area 0's far edge (posYprop +
                ' depthprop) by posYFX.
                Dim posY As Double = globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabAreaList(0).posYprop + globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabAreaList(0).depthprop
                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partIDFix).partDrillings.Add(New cabParts.Drilling(posXF + posxclip, posY - posYFX, posZF - (posZFC / 2), posXF + posxclip - posZFX, posY - posYFX, posZF - (posZFC / 2), posXFX, posZFX, drillName, 1001))
            Else
                ' For isBack 0 the hole Y is posYF - diffToPalette - 1 + posYFX; with posYF 50 and
                ' diffToPalette 10 that gives 62.
                Dim posY As Double = posYF - diffToPalette - 1

                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partIDFix).partDrillings.Add(New cabParts.Drilling(posXF + posxclip, posY + posYFX, posZF - (posZFC / 2), posXF + posxclip - posZFX, posY + posYFX, posZF - (posZFC / 2), posXFX, posZFX, drillName, 1001))
            End If
        Else
            If isBack = 1 Then
                Dim posY As Double = globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabAreaList(0).posYprop + globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabAreaList(0).depthprop
                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partIDFix).partDrillings.Add(New cabParts.Drilling(posXF + posxclip, posY - posYFX, posZF - (posZFC / 2), posXF + posxclip + posZFX, posY - posYFX, posZF - (posZFC / 2), posXFX, posZFX, drillName, 1000))
            Else
                Dim posY As Double = posYF - diffToPalette - 1

                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partIDFix).partDrillings.Add(New cabParts.Drilling(posXF + posxclip, posY + posYFX, posZF - (posZFC / 2), posXF + posxclip + posZFX, posY + posYFX, posZF - (posZFC / 2), posXFX, posZFX, drillName, 1000))
            End If
        End If

        ' The row name carries the panel thickness, e.g. "Fix-19" for 19. The following writes to
        ' cabPartList.Last rely on the same call order as in drawFastClip.
        cabDrawing.addHWtoPartList("Fix-" & panelDepthF, "0", "", 0, "", False)
        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partIDFix).partListArray(7) = "FixClip"
        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partListArray(2) = "1"
        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partListArray(3) = "1"
        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partListArray(4) = "1"

    End Sub
End Module
