' Places hardware clearance boxes in the 3D model and drills lid fittings and lid hinges for one
' area of the active cabinet. drawVolumeForHW looks up a box size and reference offset for a named
' hardware in HWVolume.ini in the startup folder, then adds a translucent grey mesh. drawLidMiddle
' picks a lid record from the global CNC lid list, sometimes by matching door height to a range in
' the record's name. It then chooses the part that carries the lid and calls drawLidHolesMiddle
' once for the fitting. After that it chooses a hinge name and type from how the door overlaps the
' area, spreads the hinges over the part's width and calls drawLidHolesHingeMiddle for each one.
' Both methods read globalVars.cabParameterList at cabParameterActive, so that index must point to
' a valid entry.
Partial Module cabDrawingMiddle

    ''' <summary>
    ''' Starts from a default box of 70 x 80 x 70 that sits 35 below the given Z. The INI section
    ''' only replaces these values when it has a DX key. Without that key the box is drawn with the
    ''' defaults only when isTB is set; otherwise nothing is drawn.
    ''' </summary>
    Public Sub drawVolumeForHW(nameHWVolume As String, isTB As Boolean, TBPos As Integer, posHWX As Double, posHWY As Double, posHWZ As Double)
        Dim DX As Integer = 70
        Dim DY As Integer = 80
        Dim DZ As Integer = 70
        Dim RefX As Integer = 0
        Dim RefY As Integer = 0
        Dim RefZ As Integer = -35

        Dim file As String = Application.StartupPath + "\" + "HWVolume.ini"

        ' Only DX decides whether the section exists. The other five keys are read without their
        ' own check.
        If INI.Lesen(nameHWVolume, "DX", file) <> "" Then
            DX = valFromString(INI.Lesen(nameHWVolume, "DX", file))
            DY = valFromString(INI.Lesen(nameHWVolume, "DY", file))
            DZ = valFromString(INI.Lesen(nameHWVolume, "DZ", file))
            RefX = valFromString(INI.Lesen(nameHWVolume, "RefX", file))
            RefY = valFromString(INI.Lesen(nameHWVolume, "RefY", file))
            RefZ = valFromString(INI.Lesen(nameHWVolume, "RefZ", file))
        Else
            If Not isTB Then Exit Sub
        End If

        Dim trBody = devDept.Eyeshot.Entities.Mesh.CreateBox(DX, DY, DZ)
        ' Position 1 adds the reference offset as is. Any other position mirrors the box: the
        ' whole width DX is moved to the left and RefY is subtracted. For example, with
        ' posHWX=500, RefX=10 and DX=70, the box starts at X 510 for position 1 and at X 440
        ' otherwise.
        If TBPos = 1 Then
            trBody.Translate(posHWX + RefX, posHWY + RefY, posHWZ + RefZ)
        Else
            trBody.Translate(posHWX + RefX - DX, posHWY - RefY, posHWZ + RefZ)
        End If
        ' An alpha of 55 keeps the box see-through, so the parts behind it stay visible.
        TelteDex2017.Model1EntitiesAddMesh(trBody, 0, Color.FromArgb(55, 122, 122, 122), "")

    End Sub

    ''' <summary>
    ''' doorHingePos 1 and 2 choose between the door's bottom edge (doorPosZ1) and its top edge
    ''' (doorPosZ2) for classifying the hinge. Values 3 and 4 are remapped to 2 after they set the
    ''' lid type.
    ''' </summary>
    Public Sub drawLidMiddle(cabAreaIn As cabArea, doorWidth As Double, doorPosX As Double, doorPosY As Double, doorPosZ1 As Double, doorPosZ2 As Double, doorHingePos As Integer)
        Dim lidOnlayName = globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeOnlayNameLid
        Dim lidHingeName As String
        Dim lidTypeSelect = 1

        ' Exact name match first. Names of the form base_(h1/h2) are narrowed below by door
        ' height.
        Dim listLid1 = globalVars.cabCNCLidList.Where(Function(x) x.lidName = lidOnlayName).ToList
        If lidOnlayName IsNot Nothing Then
            ' Takes the first record whose range holds the door height. For "Lid_(300/600)" and a
            ' door 450 high, h1 = Val("300/600)") = 300 and h2 = Val("600)") = 600. Since 300 <
            ' 450 <= 600, that record is chosen. If no range matches, the final lookup uses the
            ' bare base name.
            If lidOnlayName.Contains("_(") And checkVersionOK(202212) Then
                lidOnlayName = Mid(lidOnlayName, 1, InStr(lidOnlayName, "_(") - 1)
                listLid1 = globalVars.cabCNCLidList.Where(Function(x) x.lidName.StartsWith(lidOnlayName + "_(")).ToList


                For Each tmp In listLid1
                    Dim h1 = Val(Replace(tmp.lidName, lidOnlayName + "_(", ""))
                    Dim h2 = Val(Replace(tmp.lidName, lidOnlayName + "_(" + h1.ToString + "/", ""))
                    If h1 < (doorPosZ2 - doorPosZ1) And h2 >= (doorPosZ2 - doorPosZ1) Then
                        lidOnlayName = tmp.lidName
                        Exit For
                    End If
                Next

                listLid1 = globalVars.cabCNCLidList.Where(Function(x) x.lidName = lidOnlayName).ToList

            End If
        End If


        ' Defaults to the last cabinet part. With puffer drilling it uses the area's first front
        ' part, or the third-from-last part if the area has none. A last part whose id holds
        ' PROFILEE\ is skipped in favour of the one before it.
        Dim idLidPart = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1

        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPufferDrill Then
            If cabAreaIn.idFrontprop.Count > 0 Then
                idLidPart = cabAreaIn.idFrontprop(0)
            Else
                idLidPart -= 2
            End If

        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idLidPart).idPartStr.ToUpper.Contains("PROFILEE\") Then
            idLidPart = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 2
        End If

        If listLid1.Count = 0 Then
            Exit Sub
        End If
        ' Moves the Y position by the thickness of part type 53. This happens before both the lid
        ' holes and the hinge holes use it.
        doorPosY += globalVars.cabParameterList(globalVars.cabParameterActive).partType(53).partTypeThickness

        ' When several records match, the last one supplies the fitting and the default hinge
        ' name.
        drawLidHolesMiddle(cabAreaIn, listLid1.Last, doorPosZ1, doorPosZ2, cabAreaIn.posZprop, cabAreaIn.posZprop + cabAreaIn.heightprop, doorPosY, 0, doorHingePos)

        lidHingeName = listLid1.Last.lidHingeName
        lidTypeSelect = 1
        ' Compares the door's bottom edge with the area's bottom, posZprop. More than 8 below
        ' gives onlay (1), up to 8 below gives half onlay (2), and above gives inlay (3). Exactly
        ' level keeps type 1 and the lid's own hinge name. For example, with posZprop=100 and
        ' doorPosZ1=95, the result is half onlay.
        If doorHingePos = 1 Then
            If doorPosZ1 < cabAreaIn.posZprop - 8 Then
                If cabAreaIn.cabAreaParameters.areaHingeOnlayName <> "" Then
                    lidHingeName = cabAreaIn.cabAreaParameters.areaHingeOnlayName
                End If
                lidTypeSelect = 1
            Else
                If doorPosZ1 < cabAreaIn.posZprop Then
                    If cabAreaIn.cabAreaParameters.areaHingeHalfOnlayName <> "" Then
                        lidHingeName = cabAreaIn.cabAreaParameters.areaHingeHalfOnlayName
                    End If
                    lidTypeSelect = 2
                Else
                    If doorPosZ1 > cabAreaIn.posZprop Then
                        If cabAreaIn.cabAreaParameters.areaHingeInlayName <> "" Then
                            lidHingeName = cabAreaIn.cabAreaParameters.areaHingeInlayName
                        End If
                        lidTypeSelect = 3
                    End If

                End If
            End If
        ElseIf doorHingePos = 2 Then

            ' Mirrors the bottom-edge case, using the door's top edge against the area top,
            ' posZprop + heightprop.
            If doorPosZ2 > cabAreaIn.posZprop + cabAreaIn.heightprop + 8 Then
                If cabAreaIn.cabAreaParameters.areaHingeOnlayName <> "" Then
                    lidHingeName = cabAreaIn.cabAreaParameters.areaHingeOnlayName
                End If
                lidTypeSelect = 1
            Else
                If doorPosZ2 > cabAreaIn.posZprop + cabAreaIn.heightprop Then
                    If cabAreaIn.cabAreaParameters.areaHingeHalfOnlayName <> "" Then
                        lidHingeName = cabAreaIn.cabAreaParameters.areaHingeHalfOnlayName
                    End If
                    lidTypeSelect = 2
                Else
                    If doorPosZ2 < (cabAreaIn.posZprop + cabAreaIn.heightprop) Then
                        If cabAreaIn.cabAreaParameters.areaHingeInlayName <> "" Then
                            lidHingeName = cabAreaIn.cabAreaParameters.areaHingeInlayName
                        End If
                        lidTypeSelect = 3
                    End If

                End If
            End If
        ElseIf doorHingePos = 3 Then
            ' Folding hinges use type 7, or type 8 when startPelraTo is set or when the version
            ' check passes and the Design setting enables the new folding hinge. Holes are then
            ' placed as for position 2.
            lidTypeSelect = 7
            If startPelraTo Or (checkVersionOK(202619) And INI.Lesen("Design", "useFoldingHingeNew", iniTelteDex) = "1") Then
                lidTypeSelect = 8
            End If
            doorHingePos = 2
        ElseIf doorHingePos = 4 Then
            lidTypeSelect = 1
            doorHingePos = 2
        End If


        Dim tmpfX = doorWidth
        ' The hinges are spread over the X extent of the lid part, measured from its first two
        ' bottom polygon points.
        Dim partPointAX = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idLidPart).partPolygonBottom(0).x
        Dim partPointBX = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idLidPart).partPolygonBottom(1).x


        ' When the first two points differ in Z and the outline has more than six points, those
        ' two points need not be the ends. In that case the minimum and maximum X of all points
        ' are used.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idLidPart).partPolygonBottom(0).z <> globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idLidPart).partPolygonBottom(1).z And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idLidPart).partPolygonBottom.Count > 6 Then
            Dim xmin = 9999.0
            Dim xmax = -9999.0

            For iPP = 0 To globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idLidPart).partPolygonBottom.Count - 1
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idLidPart).partPolygonBottom(iPP).x < xmin Then
                    xmin = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idLidPart).partPolygonBottom(iPP).x
                End If
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idLidPart).partPolygonBottom(iPP).x > xmax Then
                    xmax = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idLidPart).partPolygonBottom(iPP).x
                End If
            Next

            partPointAX = xmin
            partPointBX = xmax
        End If


        ' The span runs from the door's X to the far edge of the part. Frame parts add their
        ' lengthZprop. Cabinets turned 90 or 270 degrees use the Y distance between the first two
        ' points instead.
        tmpfX = partPointBX - doorPosX
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idLidPart).partName.Contains(cabConstants.nameFrame) Then
            tmpfX += globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idLidPart).lengthZprop
        End If
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
            partPointAX = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idLidPart).partPolygonBottom(0).y
            partPointBX = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idLidPart).partPolygonBottom(1).y
            tmpfX = Math.Abs(partPointBX - partPointAX)
        End If

        Dim frontID As Integer = cabAreaIn.cabAreaParameters.fronts.Count - 1
        Dim listHinges = globalVars.cabCNCHingesList.Where(Function(x) x.hingeName = lidHingeName).ToList
        ' Counts the inner hinges that fit between the edge margins at the maximum spacing. For a
        ' span of 900, margins of 100 and 100, and a maximum of 300: Int(700/300) = 2. The loops
        ' below then draw 2 + 2 = 4 hinges.
        Dim hingeNumbers As Integer = Int((tmpfX - globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeDistBottom - globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeDistTop) / globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeMaxDist)

        ' An empty hinge name means no hinges at all.
        If lidHingeName = "" Then
            hingeNumbers = -1
        End If

        ' With two fronts of type 30 (the second may also be type 4) and only one front part, no
        ' hinges are drawn.
        If cabAreaIn.cabAreaParameters.fronts.Count = 2 Then
            If cabAreaIn.cabAreaParameters.fronts(0).typeID = 30 And (cabAreaIn.cabAreaParameters.fronts(1).typeID = 30 Or cabAreaIn.cabAreaParameters.fronts(1).typeID = 4) Then
                If cabAreaIn.idFrontprop.Count = 1 Then
                    hingeNumbers = -1
                End If
            End If
        End If

        If hingeNumbers > -1 Then

            ' Even spacing over the space between the margins. In the example, dr = 700/3 =
            ' 233.33, so the hinges sit at drStart + 0, 233.33, 466.67 and 700, running from the
            ' bottom margin to the span minus the top margin.
            Dim dr = Math.Round((tmpfX - globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeDistBottom - globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeDistTop) / (hingeNumbers + 1), 2)
            Dim drStart = doorPosX + globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeDistBottom

            If listHinges.Count > 0 Then
                For ihingeNumbersc = 0 To hingeNumbers + 1
                    ' The last front's doorHingeDistMoveZ shifts each hinge by index. CInt rounds
                    ' the shift, and the list must hold at least hingeNumbers + 2 entries.
                    Dim distX As Integer = CInt(cabAreaIn.cabAreaParameters.fronts(frontID).doorHingeDistMoveZ(ihingeNumbersc))
                    drawLidHolesHingeMiddle(cabAreaIn, listHinges(0), doorPosZ1, doorPosZ2, cabAreaIn.posZprop, cabAreaIn.posZprop + cabAreaIn.heightprop, doorPosY, drStart + distX + (dr) * ihingeNumbersc, doorHingePos)
                Next
            End If

            ' The same pairing with two front parts draws the hinge set a second time, using the
            ' same name and the same positions.
            If cabAreaIn.cabAreaParameters.fronts.Count = 2 Then
                If cabAreaIn.cabAreaParameters.fronts(0).typeID = 30 And (cabAreaIn.cabAreaParameters.fronts(1).typeID = 30 Or cabAreaIn.cabAreaParameters.fronts(1).typeID = 4) Then
                    If cabAreaIn.idFrontprop.Count = 2 Then
                        Dim listHingesBack = globalVars.cabCNCHingesList.Where(Function(x) x.hingeName = lidHingeName).ToList
                        If listHingesBack.Count > 0 Then
                            For ihingeNumbersc = 0 To hingeNumbers + 1
                                Dim distX As Integer = CInt(cabAreaIn.cabAreaParameters.fronts(frontID).doorHingeDistMoveZ(ihingeNumbersc))
                                drawLidHolesHingeMiddle(cabAreaIn, listHingesBack(0), doorPosZ1, doorPosZ2, cabAreaIn.posZprop, cabAreaIn.posZprop + cabAreaIn.heightprop, doorPosY, drStart + distX + (dr) * ihingeNumbersc, doorHingePos)
                            Next
                        End If
                    End If

                End If
            End If


        End If

    End Sub


End Module
