' Draws two kinds of box hardware into the 3D model and records matching drillings for the part
' list. drawFixClipLSeite builds a small square clip and a rail from planar line profiles. Each
' profile is extruded and added to TelteDex2017.Model1.Entities in gray. drawSchubriegel, which
' only runs for PREMIUM boxes, adds two rectangular pocket solids and four screw holes. Both
' routines take their dimensions from INI keys under "Box", writing the default back when the
' stored value is missing or too small. Both then add drillings to cabPartList(partIDFix) of the
' active cabinet parameter set and call cabDrawing.addHWtoPartList, after which they write to the
' last cabPartList entry.
#Region "Imports"

Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Translators
Imports devDept.Graphics
Imports devDept.Geometry
Imports devDept.Eyeshot.Labeling

#End Region

Partial Module boxDrawing

    ''' <summary>
    ''' Draws one fix clip and its rail at (posXF, posYF, posZF) and adds one drilling for it to
    ''' part partIDFix. rotate = 180 mirrors the layout so it works from posXF toward smaller X; any
    ''' other value uses the plain layout. isBack = 1 places the parts using the back coordinates of
    ''' cabAreaList(0); any other value uses posYF. Only these two cases are distinguished, so
    ''' isBack values other than 0 and 1 give a mixed placement: the isBack = 0 offsets are skipped,
    ''' but the posYF-based drilling is still used.
    ''' </summary>
    Sub drawFixClipLSeite(posXF As Double, posYF As Double, posZF As Double, rotate As Double, partIDFix As Integer, isBack As Integer)
        Dim regionList As List(Of ICurve) = New List(Of ICurve)
        Dim solidAus As Solid
        Dim regionAus As Region
        Dim liC As CompositeCurve
        Dim facetted As Integer = 1
        ' The thickness of partType(7) is used both as the default drilling depth (zDepth) and in
        ' the hardware name "Fix-" & depth. The & operator formats the Double with the current
        ' culture, so a thickness of 18.5 could appear as "Fix-18,5".
        Dim depth As Double = cabParameterList(cabParameterActive).partType(7).partTypeThickness

        Dim posX As Double = cabParameterList(cabParameterActive).cabAreaList(0).posXprop 'cabDepth
        Dim thi As Double = cabParameterList(cabParameterActive).partType(7).partTypeThickness
        Dim lengthFP As Double = 15.0
        Dim depthFP As Double = 35.0
        Dim heightFP As Double = 15.0
        Dim diaFproh As Double = 5.0
        Dim distFright As Double = 23.0
        ' The default hole height is half the clip height, 15 / 2 = 7.5, so the drilling ends up
        ' at the clip's vertical centre.
        Dim posZ As Double = heightFP / 2.0
        Dim zDepth As Double = depth
        Dim distFP As Double = 40

        ' Each setting follows the same pattern. Val parses the INI text, always using a dot as
        ' the decimal separator and returning 0 for empty or non-numeric text. A positive result
        ' replaces the default. Otherwise the default is written back with commas changed to dots,
        ' so that Val can read it back the next time even under a culture that prints decimal
        ' commas.
        If Val(INI.Lesen("Box", "dia_FixClip1", iniTelteDex)) > 0 Then
            diaFproh = Val(INI.Lesen("Box", "dia_FixClip1", iniTelteDex))
        Else
            INI.Schreiben("Box", "dia_FixClip1", Replace(diaFproh.ToString, ",", "."), iniTelteDex)
        End If
        If Val(INI.Lesen("Box", "pos_FixClip", iniTelteDex)) > 0 Then
            distFright = Val(INI.Lesen("Box", "pos_FixClip", iniTelteDex))
        Else
            INI.Schreiben("Box", "pos_FixClip", Replace(distFright.ToString, ",", "."), iniTelteDex)
        End If
        If Val(INI.Lesen("Box", "posZ_FixClip", iniTelteDex)) > 0 Then
            posZ = Val(INI.Lesen("Box", "posZ_FixClip", iniTelteDex))
        Else
            INI.Schreiben("Box", "posZ_FixClip", Replace(posZ.ToString, ",", "."), iniTelteDex)
        End If
        ' The depth and profile-distance keys use > 1 rather than > 0, so a stored value such as
        ' 0.8 or 1 is ignored and overwritten with the default.
        If Val(INI.Lesen("Box", "depth_FixClip", iniTelteDex)) > 1 Then
            zDepth = Val(INI.Lesen("Box", "depth_FixClip", iniTelteDex))
        Else
            INI.Schreiben("Box", "depth_FixClip", Replace(zDepth.ToString, ",", "."), iniTelteDex)
        End If

        If Val(INI.Lesen("Box", "dist_FProfil", iniTelteDex)) > 1 Then
            distFP = Val(INI.Lesen("Box", "dist_FProfil", iniTelteDex))
        Else
            INI.Schreiben("Box", "dist_FProfil", Replace(distFP.ToString, ",", "."), iniTelteDex)
        End If

        ' The clip profile is a 15 x 15 square in the XZ plane at Y = 0, starting from the origin.
        ' Each line begins where the previous one ends, so the CompositeCurve is closed and can
        ' bound a Region.
        regionList.Add(New Line(0.0, 0.0, 0.0, lengthFP, 0.0, 0.0))
        regionList.Add(New Line(lengthFP, 0.0, 0.0, lengthFP, 0.0, heightFP))
        regionList.Add(New Line(lengthFP, 0.0, heightFP, 0.0, 0.0, heightFP))
        regionList.Add(New Line(0.0, 0.0, heightFP, 0.0, 0.0, 0.0))

        Dim dKlammerName As String = "Clip"
        Dim nailPosX As Double = 51.5
        Dim nailPosY As Double = 94.5
        Dim nailPosZ As Double = 67.75

        liC = New CompositeCurve(regionList)
        regionAus = New Region(liC)
        ' Rotating 180° about X maps Z 0..15 to -15..0, and the translation by +heightFP lifts it
        ' back to 0..15. The result is that the square moves only in X, to posXF - thi .. posXF -
        ' thi + 15. In the plain case the X span stays 0..15 and only Y is shifted by -1.
        If rotate = 180 Then
            regionAus.Rotate(180 / 180.0 * Math.PI, New Vector3D(1, 0, 0))
            regionAus.Translate(New Vector3D(posXF - thi, 0, heightFP))
            nailPosX = posXF - nailPosX
            nailPosY = posXF - nailPosY
            nailPosZ = posXF - nailPosZ
        Else
            nailPosX += posXF
            nailPosY += posXF
            nailPosZ += posXF
            regionAus.Translate(New Vector3D(0, -1, 0))
        End If
        ' Trace of the total Y offset, including the shift on the next line but one. With rotate =
        ' 0 and isBack = 0: -1 + (posYF - 1) + (-diffToPalette + 1) = posYF - diffToPalette - 1,
        ' which equals fPVY used for the drilling below. With rotate = 0 and isBack = 1 the offset
        ' is just -diffToPalette.
        If isBack = 0 Then
            regionAus.Translate(New Vector3D(0, -1 + posYF, 0))
        Else
            regionAus.Translate(New Vector3D(0, 0, 0))
        End If
        ' Lowering by heightFP puts the clip's top edge at posZF. With posZF = 100 the clip spans
        ' Z 85..100 in both rotate cases.
        regionAus.Translate(New Vector3D(diffToPalette, -diffToPalette - 0 + 1, posZF - heightFP))
        ' The planar region is extruded as a mesh with amount -1.0 and converted to a Solid before
        ' being added, so the clip is drawn as a thin plate.
        solidAus = regionAus.ExtrudeAsMesh(-1.0, 1.0, facetted).ConvertToSolid
        TelteDex2017.Model1.Entities.Add(solidAus, 0, Color.Gray)


        'Schiene
        regionList.Clear()
        ' The rail profile is a 35 x 15 rectangle in the YZ plane at X = 0, again drawn as a
        ' closed loop, reusing the cleared regionList.
        regionList.Add(New Line(0.0, 0.0, 0.0, 0.0, depthFP, 0.0))
        regionList.Add(New Line(0.0, depthFP, 0.0, 0.0, depthFP, heightFP))
        regionList.Add(New Line(0.0, depthFP, heightFP, 0.0, 0.0, heightFP))
        regionList.Add(New Line(0.0, 0.0, heightFP, 0.0, 0.0, 0.0))

        liC = New CompositeCurve(regionList)
        regionAus = New Region(liC)
        ' For the back case the rail is shifted by -35 + 1, so it spans Y -34..1 before the common
        ' offset. The front case starts at posYF - 1.
        If isBack = 0 Then
            regionAus.Translate(New Vector3D(0, posYF - 1, 0))
        Else
            regionAus.Translate(New Vector3D(0, -depthFP + 0 + 1, 0))
        End If

        ' Rotating 180° about Y leaves X = 0 in place and flips Z to -15..0. The translation then
        ' moves the rail to X = posXF and Z 0..15. The final shift below places the rail, like the
        ' clip, at Z posZF - 15 .. posZF.
        If rotate = 180 Then
            regionAus.Rotate(180 / 180.0 * Math.PI, New Vector3D(0, 1, 0))
            regionAus.Translate(New Vector3D(posXF, 0, heightFP))
        End If
        regionAus.Translate(New Vector3D(diffToPalette, -diffToPalette - 0, posZF - heightFP))
        solidAus = regionAus.ExtrudeAsMesh(-1.0, 1.0, facetted).ConvertToSolid
        ' The rail solid is still added to the model when startBox and openFront are both set, but
        ' it is hidden.
        If startBox And openFront Then
            solidAus.Visible = False
        End If
        TelteDex2017.Model1.Entities.Add(solidAus, 0, Color.Gray)

        ' Every branch adds one hole whose axis runs along +Y from the start point for zDepth, at
        ' height posZF - posZ (92.5 for posZF = 100 with default values). X is posXF - distFright
        ' with code 1001 for rotate = 180, and posXF + distFright with code 1000 otherwise. With
        ' posXF = 500 and the default 23, this gives 477 or 523.
        If rotate = 180 Then
            If isBack = 1 Then
                ' The back hole starts at cabAreaList(0).posYprop + depthprop, independent of
                ' posYF.
                Dim holeY As Double = cabParameterList(cabParameterActive).cabAreaList(0).posYprop + cabParameterList(cabParameterActive).cabAreaList(0).depthprop
                cabParameterList(cabParameterActive).cabPartList(partIDFix).partDrillings.Add(New cabParts.Drilling(posXF - distFright, holeY, posZF - posZ, posXF - distFright, holeY + zDepth, posZF - posZ, diaFproh, zDepth, dKlammerName, 1001))
            Else
                ' The front hole starts at posYF - diffToPalette - 1, the same Y the clip reaches
                ' for rotate = 0 and isBack = 0.
                Dim fPVY As Double = posYF - diffToPalette - 1
                cabParameterList(cabParameterActive).cabPartList(partIDFix).partDrillings.Add(New cabParts.Drilling(posXF - distFright, fPVY, posZF - posZ, posXF - distFright, fPVY + zDepth, posZF - posZ, diaFproh, zDepth, dKlammerName, 1001))
            End If
        Else
            If isBack = 1 Then
                Dim holeY As Double = cabParameterList(cabParameterActive).cabAreaList(0).posYprop + cabParameterList(cabParameterActive).cabAreaList(0).depthprop
                cabParameterList(cabParameterActive).cabPartList(partIDFix).partDrillings.Add(New cabParts.Drilling(posXF + distFright, holeY, posZF - posZ, posXF + distFright, holeY + zDepth, posZF - posZ, diaFproh, zDepth, dKlammerName, 1000))
            Else
                Dim fPVY As Double = posYF - diffToPalette - 1
                cabParameterList(cabParameterActive).cabPartList(partIDFix).partDrillings.Add(New cabParts.Drilling(posXF + distFright, fPVY, posZF - posZ, posXF + distFright, fPVY + zDepth, posZF - posZ, diaFproh, zDepth, dKlammerName, 1000))
            End If
        End If

        ' The part at partIDFix is labelled "FixClip". The three assignments after it target
        ' whatever entry is last in cabPartList once addHWtoPartList has returned, so they must
        ' stay after that call.
        cabDrawing.addHWtoPartList("Fix-" & depth, "0", "", 0, "", False)
        cabParameterList(cabParameterActive).cabPartList(partIDFix).partListArray(7) = "FixClip"
        cabParameterList(cabParameterActive).cabPartList.Last.partListArray(2) = "1"
        cabParameterList(cabParameterActive).cabPartList.Last.partListArray(3) = "1"
        cabParameterList(cabParameterActive).cabPartList.Last.partListArray(4) = "1"
    End Sub

    ''' <summary>
    ''' Adds the pockets and screw holes for a bolt fitting on part partIDFix. rotate and isBack
    ''' select the layout in the same way as in drawFixClipLSeite. For any nameBoxTyp other than
    ''' "PREMIUM" the method does nothing: no geometry, no drillings and no part-list entry.
    ''' </summary>
    Sub drawSchubriegel(posXF As Double, posYF As Double, posZF As Double, rotate As Double, partIDFix As Integer, isBack As Integer)
        If nameBoxTyp = "PREMIUM" Then
            Dim regionList As List(Of ICurve) = New List(Of ICurve)
            Dim solidAus As Solid
            Dim thi As Double = cabParameterList(cabParameterActive).partType(7).partTypeThickness
            ' posX is cabAreaList(0).posXprop minus the partType(7) thickness. It is used as an X
            ' offset added to posXF for the screw-hole start points.
            Dim posX As Double = cabParameterList(cabParameterActive).cabAreaList(0).posXprop - cabParameterList(cabParameterActive).partType(7).partTypeThickness
            Dim diaSchubriegelL As Double = 8
            Dim depSchubriegelL As Double = 10
            Dim posSchubriegelL As Double = 15
            Dim diaSchubriegelK As Double = 3
            Dim depSchubriegelK As Double = 10
            Dim posSchubriegelK As Double = 33
            Dim posSchubriegelK2 As Double = 133
            Dim posSchubriegelKz As Double = 7
            Dim posSchubriegelTascheY As Double = 66
            Dim posSchubriegelTascheZ As Double = 22
            Dim posSchubriegelTaschel As Double = 155
            Dim posSchubriegelTascheB As Double = 27
            Dim posSchubriegelTascheT As Double = 5
            Dim posSchubriegelTascheL2 As Double = 125
            Dim posSchubriegelTascheB2 As Double = 17
            Dim posSchubriegelTascheT2 As Double = 15
            ' The same INI pattern as in drawFixClipLSeite applies to every key here: a positive
            ' stored value replaces the default, and otherwise the default is written back with
            ' dot decimals. The two depth keys again need a value above 1.
            If Val(INI.Lesen("Box", "dia_SchubriegelL", iniTelteDex)) > 0 Then
                diaSchubriegelL = Val(INI.Lesen("Box", "dia_SchubriegelL", iniTelteDex))
            Else
                INI.Schreiben("Box", "dia_SchubriegelL", Replace(diaSchubriegelL.ToString, ",", "."), iniTelteDex)
            End If
            If Val(INI.Lesen("Box", "depth_SchubriegelL", iniTelteDex)) > 1 Then
                depSchubriegelL = Val(INI.Lesen("Box", "depth_SchubriegelL", iniTelteDex))
            Else
                INI.Schreiben("Box", "depth_SchubriegelL", Replace(depSchubriegelL.ToString, ",", "."), iniTelteDex)
            End If
            If Val(INI.Lesen("Box", "pos_SchubriegelL", iniTelteDex)) > 0 Then
                posSchubriegelL = Val(INI.Lesen("Box", "pos_SchubriegelL", iniTelteDex))
            Else
                INI.Schreiben("Box", "pos_SchubriegelL", Replace(posSchubriegelL.ToString, ",", "."), iniTelteDex)
            End If
            If Val(INI.Lesen("Box", "dia_SchubriegelK", iniTelteDex)) > 0 Then
                diaSchubriegelK = Val(INI.Lesen("Box", "dia_SchubriegelK", iniTelteDex))
            Else
                INI.Schreiben("Box", "dia_SchubriegelK", Replace(diaSchubriegelK.ToString, ",", "."), iniTelteDex)
            End If
            If Val(INI.Lesen("Box", "depth_SchubriegelK", iniTelteDex)) > 1 Then
                depSchubriegelK = Val(INI.Lesen("Box", "depth_SchubriegelK", iniTelteDex))
            Else
                INI.Schreiben("Box", "depth_SchubriegelK", Replace(depSchubriegelK.ToString, ",", "."), iniTelteDex)
            End If
            If Val(INI.Lesen("Box", "pos_SchubriegelK1", iniTelteDex)) > 0 Then
                posSchubriegelK = Val(INI.Lesen("Box", "pos_SchubriegelK1", iniTelteDex))
            Else
                INI.Schreiben("Box", "pos_SchubriegelK1", Replace(posSchubriegelK.ToString, ",", "."), iniTelteDex)
            End If
            If Val(INI.Lesen("Box", "pos_SchubriegelK2", iniTelteDex)) > 0 Then
                posSchubriegelK2 = Val(INI.Lesen("Box", "pos_SchubriegelK2", iniTelteDex))
            Else
                INI.Schreiben("Box", "pos_SchubriegelK2", Replace(posSchubriegelK2.ToString, ",", "."), iniTelteDex)
            End If
            If Val(INI.Lesen("Box", "pos_SchubriegelKz", iniTelteDex)) > 0 Then
                posSchubriegelKz = Val(INI.Lesen("Box", "pos_SchubriegelKz", iniTelteDex))
            Else
                INI.Schreiben("Box", "pos_SchubriegelKz", Replace(posSchubriegelKz.ToString, ",", "."), iniTelteDex)
            End If
            If Val(INI.Lesen("Box", "pos_SchubriegelTascheY", iniTelteDex)) > 0 Then
                posSchubriegelTascheY = Val(INI.Lesen("Box", "pos_SchubriegelTascheY", iniTelteDex))
            Else
                INI.Schreiben("Box", "pos_SchubriegelTascheY", Replace(posSchubriegelTascheY.ToString, ",", "."), iniTelteDex)
            End If
            If Val(INI.Lesen("Box", "pos_SchubriegelTascheZ", iniTelteDex)) > 0 Then
                posSchubriegelTascheZ = Val(INI.Lesen("Box", "pos_SchubriegelTascheZ", iniTelteDex))
            Else
                INI.Schreiben("Box", "pos_SchubriegelTascheZ", Replace(posSchubriegelTascheZ.ToString, ",", "."), iniTelteDex)
            End If
            If Val(INI.Lesen("Box", "pos_SchubriegelTascheL", iniTelteDex)) > 0 Then
                posSchubriegelTaschel = Val(INI.Lesen("Box", "pos_SchubriegelTascheL", iniTelteDex))
            Else
                INI.Schreiben("Box", "pos_SchubriegelTascheL", Replace(posSchubriegelTaschel.ToString, ",", "."), iniTelteDex)
            End If
            If Val(INI.Lesen("Box", "pos_SchubriegelTascheB", iniTelteDex)) > 0 Then
                posSchubriegelTascheB = Val(INI.Lesen("Box", "pos_SchubriegelTascheB", iniTelteDex))
            Else
                INI.Schreiben("Box", "pos_SchubriegelTascheB", Replace(posSchubriegelTascheB.ToString, ",", "."), iniTelteDex)
            End If
            If Val(INI.Lesen("Box", "pos_SchubriegelTascheT", iniTelteDex)) > 0 Then
                posSchubriegelTascheT = Val(INI.Lesen("Box", "pos_SchubriegelTascheT", iniTelteDex))
            Else
                INI.Schreiben("Box", "pos_SchubriegelTascheT", Replace(posSchubriegelTascheT.ToString, ",", "."), iniTelteDex)
            End If
            If Val(INI.Lesen("Box", "pos_SchubriegelTascheL2", iniTelteDex)) > 0 Then
                posSchubriegelTascheL2 = Val(INI.Lesen("Box", "pos_SchubriegelTascheL2", iniTelteDex))
            Else
                INI.Schreiben("Box", "pos_SchubriegelTascheL2", Replace(posSchubriegelTascheL2.ToString, ",", "."), iniTelteDex)
            End If
            If Val(INI.Lesen("Box", "pos_SchubriegelTascheB2", iniTelteDex)) > 0 Then
                posSchubriegelTascheB2 = Val(INI.Lesen("Box", "pos_SchubriegelTascheB2", iniTelteDex))
            Else
                INI.Schreiben("Box", "pos_SchubriegelTascheB2", Replace(posSchubriegelTascheB2.ToString, ",", "."), iniTelteDex)
            End If
            If Val(INI.Lesen("Box", "pos_SchubriegelTascheT2", iniTelteDex)) > 0 Then
                posSchubriegelTascheT2 = Val(INI.Lesen("Box", "pos_SchubriegelTascheT2", iniTelteDex))
            Else
                INI.Schreiben("Box", "pos_SchubriegelTascheT2", Replace(posSchubriegelTascheT2.ToString, ",", "."), iniTelteDex)
            End If


            Dim dScrewName As String = "Clip"

            ' holeYVeti is the pocket's Y start relative to its centre line: 66 - 155 / 2 = -11.5
            ' with default values.
            Dim holeYVeti As Double = posSchubriegelTascheY - posSchubriegelTaschel / 2.0
            ' The box is created with its corner at the origin and extends T = 5 in X, L = 155 in
            ' Y and B = 27 in Z.
            solidAus = Solid.CreateBox(posSchubriegelTascheT, posSchubriegelTaschel, posSchubriegelTascheB)
            ' Moving X by thi - T makes the pocket end flush at X = thi. Subtracting half its
            ' height centres it vertically on posZF - TascheZ, for example 100 - 22 = 78 for posZF
            ' = 100.
            solidAus.Translate(thi - posSchubriegelTascheT, 0, posZF - posSchubriegelTascheZ - (posSchubriegelTascheB / 2.0))

            ' For isBack = 1 the shift is 11.5 - 155 = -143.5, so Y spans -143.5..11.5, centred on
            ' -66 = -TascheY. Otherwise Y spans -cabDepth - 11.5 .. -cabDepth + 143.5, centred on
            ' -cabDepth + 66. These centres match holeY used for the screws below.
            If isBack = 1 Then
                solidAus.Translate(0, -holeYVeti - posSchubriegelTaschel, 0)
            Else
                solidAus.Translate(0, -cabDepth + holeYVeti, 0)
            End If
            ' With rotate = 180 the pocket moves from X thi - T .. thi to X posXF - thi .. posXF -
            ' thi + T.
            If rotate = 180 Then
                solidAus.Translate(posXF - 2 * thi + posSchubriegelTascheT, 0, 0)
            End If
            TelteDex2017.Model1.Entities.Add(solidAus, 0, Color.Gray)

            ' The second pocket (15 x 125 x 17 by default) uses the same centring: 66 - 125 / 2 =
            ' 3.5. It ends up centred on the same Y and Z as the first pocket.
            Dim holeYVeti1 As Double = posSchubriegelTascheY - posSchubriegelTascheL2 / 2.0
            solidAus = Solid.CreateBox(posSchubriegelTascheT2, posSchubriegelTascheL2, posSchubriegelTascheB2)
            ' This pocket starts at X = posXF and extends T2 toward larger X. For rotate = 180 it
            ' is moved back by thi.
            solidAus.Translate(posXF, 0, posZF - posSchubriegelTascheZ - (posSchubriegelTascheB2 / 2.0))

            ' For isBack = 1 the shift is -3.5 - 125 = -128.5, so Y spans -128.5 .. -3.5, again
            ' centred on -66.
            If isBack = 1 Then
                solidAus.Translate(0, -holeYVeti1 - posSchubriegelTascheL2, 0)
            Else
                solidAus.Translate(0, -cabDepth + holeYVeti1, 0)
            End If
            If rotate = 180 Then
                solidAus.Translate(-thi, 0, 0)
            End If
            TelteDex2017.Model1.Entities.Add(solidAus, 0, Color.Gray)
            ' Each branch adds four holes, all with code 1001. They sit at holeY ± K2 / 2 (±66.5
            ' with the default 133) and at posZF - TascheZ ± Kz (±7). Each hole starts at X =
            ' posXF + posX and runs depSchubriegelK toward smaller X for rotate = 180, and toward
            ' larger X otherwise.
            If rotate = 180 Then
                If isBack = 1 Then
                    ' Back placement centres the screw pattern on Y = -TascheY, the same centre as
                    ' the pockets for isBack = 1.
                    Dim holeY As Double = -posSchubriegelTascheY
                    cabParameterList(cabParameterActive).cabPartList(partIDFix).partDrillings.Add(New cabParts.Drilling(posXF + posX, holeY - posSchubriegelK2 / 2, posZF - posSchubriegelTascheZ + posSchubriegelKz, posXF + posX - depSchubriegelK, holeY - posSchubriegelK2 / 2, posZF - posSchubriegelTascheZ + posSchubriegelKz, diaSchubriegelK, depSchubriegelK, dScrewName, 1001))
                    cabParameterList(cabParameterActive).cabPartList(partIDFix).partDrillings.Add(New cabParts.Drilling(posXF + posX, holeY + posSchubriegelK2 / 2, posZF - posSchubriegelTascheZ + posSchubriegelKz, posXF + posX - depSchubriegelK, holeY + posSchubriegelK2 / 2, posZF - posSchubriegelTascheZ + posSchubriegelKz, diaSchubriegelK, depSchubriegelK, dScrewName, 1001))
                    cabParameterList(cabParameterActive).cabPartList(partIDFix).partDrillings.Add(New cabParts.Drilling(posXF + posX, holeY - posSchubriegelK2 / 2, posZF - posSchubriegelTascheZ - posSchubriegelKz, posXF + posX - depSchubriegelK, holeY - posSchubriegelK2 / 2, posZF - posSchubriegelTascheZ - posSchubriegelKz, diaSchubriegelK, depSchubriegelK, dScrewName, 1001))
                    cabParameterList(cabParameterActive).cabPartList(partIDFix).partDrillings.Add(New cabParts.Drilling(posXF + posX, holeY + posSchubriegelK2 / 2, posZF - posSchubriegelTascheZ - posSchubriegelKz, posXF + posX - depSchubriegelK, holeY + posSchubriegelK2 / 2, posZF - posSchubriegelTascheZ - posSchubriegelKz, diaSchubriegelK, depSchubriegelK, dScrewName, 1001))
                Else
                    ' Front placement centres the screws on -cabDepth + TascheY. With cabDepth =
                    ' 500 and default values this is -434, giving holes at Y -500.5 and -367.5.
                    Dim holeY As Double = -cabDepth + posSchubriegelTascheY
                    cabParameterList(cabParameterActive).cabPartList(partIDFix).partDrillings.Add(New cabParts.Drilling(posXF + posX, holeY - posSchubriegelK2 / 2, posZF - posSchubriegelTascheZ + posSchubriegelKz, posXF + posX - depSchubriegelK, holeY - posSchubriegelK2 / 2, posZF - posSchubriegelTascheZ + posSchubriegelKz, diaSchubriegelK, depSchubriegelK, dScrewName, 1001))
                    cabParameterList(cabParameterActive).cabPartList(partIDFix).partDrillings.Add(New cabParts.Drilling(posXF + posX, holeY + posSchubriegelK2 / 2, posZF - posSchubriegelTascheZ + posSchubriegelKz, posXF + posX - depSchubriegelK, holeY + posSchubriegelK2 / 2, posZF - posSchubriegelTascheZ + posSchubriegelKz, diaSchubriegelK, depSchubriegelK, dScrewName, 1001))
                    cabParameterList(cabParameterActive).cabPartList(partIDFix).partDrillings.Add(New cabParts.Drilling(posXF + posX, holeY - posSchubriegelK2 / 2, posZF - posSchubriegelTascheZ - posSchubriegelKz, posXF + posX - depSchubriegelK, holeY - posSchubriegelK2 / 2, posZF - posSchubriegelTascheZ - posSchubriegelKz, diaSchubriegelK, depSchubriegelK, dScrewName, 1001))
                    cabParameterList(cabParameterActive).cabPartList(partIDFix).partDrillings.Add(New cabParts.Drilling(posXF + posX, holeY + posSchubriegelK2 / 2, posZF - posSchubriegelTascheZ - posSchubriegelKz, posXF + posX - depSchubriegelK, holeY + posSchubriegelK2 / 2, posZF - posSchubriegelTascheZ - posSchubriegelKz, diaSchubriegelK, depSchubriegelK, dScrewName, 1001))
                End If
            Else
                ' Same pattern as above, but each hole end point is at + depSchubriegelK, so the
                ' holes run toward larger X.
                If isBack = 1 Then
                    Dim holeY As Double = -posSchubriegelTascheY
                    cabParameterList(cabParameterActive).cabPartList(partIDFix).partDrillings.Add(New cabParts.Drilling(posXF + posX, holeY - posSchubriegelK2 / 2, posZF - posSchubriegelTascheZ + posSchubriegelKz, posXF + posX + depSchubriegelK, holeY - posSchubriegelK2 / 2, posZF - posSchubriegelTascheZ + posSchubriegelKz, diaSchubriegelK, depSchubriegelK, dScrewName, 1001))
                    cabParameterList(cabParameterActive).cabPartList(partIDFix).partDrillings.Add(New cabParts.Drilling(posXF + posX, holeY + posSchubriegelK2 / 2, posZF - posSchubriegelTascheZ + posSchubriegelKz, posXF + posX + depSchubriegelK, holeY + posSchubriegelK2 / 2, posZF - posSchubriegelTascheZ + posSchubriegelKz, diaSchubriegelK, depSchubriegelK, dScrewName, 1001))
                    cabParameterList(cabParameterActive).cabPartList(partIDFix).partDrillings.Add(New cabParts.Drilling(posXF + posX, holeY - posSchubriegelK2 / 2, posZF - posSchubriegelTascheZ - posSchubriegelKz, posXF + posX + depSchubriegelK, holeY - posSchubriegelK2 / 2, posZF - posSchubriegelTascheZ - posSchubriegelKz, diaSchubriegelK, depSchubriegelK, dScrewName, 1001))
                    cabParameterList(cabParameterActive).cabPartList(partIDFix).partDrillings.Add(New cabParts.Drilling(posXF + posX, holeY + posSchubriegelK2 / 2, posZF - posSchubriegelTascheZ - posSchubriegelKz, posXF + posX + depSchubriegelK, holeY + posSchubriegelK2 / 2, posZF - posSchubriegelTascheZ - posSchubriegelKz, diaSchubriegelK, depSchubriegelK, dScrewName, 1001))
                Else
                    Dim holeY As Double = -cabDepth + posSchubriegelTascheY
                    cabParameterList(cabParameterActive).cabPartList(partIDFix).partDrillings.Add(New cabParts.Drilling(posXF + posX, holeY - posSchubriegelK2 / 2, posZF - posSchubriegelTascheZ + posSchubriegelKz, posXF + posX + depSchubriegelK, holeY - posSchubriegelK2 / 2, posZF - posSchubriegelTascheZ + posSchubriegelKz, diaSchubriegelK, depSchubriegelK, dScrewName, 1001))
                    cabParameterList(cabParameterActive).cabPartList(partIDFix).partDrillings.Add(New cabParts.Drilling(posXF + posX, holeY + posSchubriegelK2 / 2, posZF - posSchubriegelTascheZ + posSchubriegelKz, posXF + posX + depSchubriegelK, holeY + posSchubriegelK2 / 2, posZF - posSchubriegelTascheZ + posSchubriegelKz, diaSchubriegelK, depSchubriegelK, dScrewName, 1001))
                    cabParameterList(cabParameterActive).cabPartList(partIDFix).partDrillings.Add(New cabParts.Drilling(posXF + posX, holeY - posSchubriegelK2 / 2, posZF - posSchubriegelTascheZ - posSchubriegelKz, posXF + posX + depSchubriegelK, holeY - posSchubriegelK2 / 2, posZF - posSchubriegelTascheZ - posSchubriegelKz, diaSchubriegelK, depSchubriegelK, dScrewName, 1001))
                    cabParameterList(cabParameterActive).cabPartList(partIDFix).partDrillings.Add(New cabParts.Drilling(posXF + posX, holeY + posSchubriegelK2 / 2, posZF - posSchubriegelTascheZ - posSchubriegelKz, posXF + posX + depSchubriegelK, holeY + posSchubriegelK2 / 2, posZF - posSchubriegelTascheZ - posSchubriegelKz, diaSchubriegelK, depSchubriegelK, dScrewName, 1001))
                End If
            End If

            ' As with the fix clip, the writes to partListArray on cabPartList.Last depend on
            ' running after addHWtoPartList.
            cabDrawing.addHWtoPartList("Schubriegel", "0", "", 0, "", False)
            cabParameterList(cabParameterActive).cabPartList(partIDFix).partListArray(7) = "Schubriegel"
            cabParameterList(cabParameterActive).cabPartList.Last.partListArray(2) = "1"
            cabParameterList(cabParameterActive).cabPartList.Last.partListArray(3) = "1"
            cabParameterList(cabParameterActive).cabPartList.Last.partListArray(4) = "1"
        End If
    End Sub

    ''' <summary>
    ''' Pairs an X and a Y coordinate as public Double fields. Being a Structure, it is copied by
    ''' value on assignment.
    ''' </summary>
    Public Structure nailPos
        Public npX As Double
        Public npY As Double
    End Structure

End Module
