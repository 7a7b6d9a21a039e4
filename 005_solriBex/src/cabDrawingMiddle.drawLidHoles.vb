' Places the drilling pattern of a lid fitting for one cabinet area and lists that fitting as
' hardware. drawLidHolesMiddle first finds the area's side, top, bottom and front parts. It may
' swap the lid for a named variant, chosen by front height or by a field of the front's part row.
' It then adds the hardware line, either with a slash-separated data string for PelraTo or with a
' numeric description. Next it copies the lid's open info into the active parameter set. Finally
' it walks the chosen lid's pattern holes, working out reference positions for each hole and
' adding Drilling entries to the part that the hole's direction points at.
Partial Module cabDrawingMiddle


    ''' <summary>
    ''' Picks the lid fitting variant for the front of this area, lists it as hardware (with a data
    ''' string for PelraTo when startPelraTo is set), then places each pattern hole of the chosen
    ''' fitting in the side, top, bottom or front parts. referencePosY1 is the fixed Y reference for
    ''' all holes. doorHingePos decides how hole Z offsets are applied: downward from Z2 for 1,
    ''' upward from Z1 for 2 to 4. Other values list the hardware but drill nothing.
    ''' </summary>
    Public Sub drawLidHolesMiddle(cabAreaIn As cabArea, createLid As cncLid, referencePosZL1 As Double, referencePosZR1 As Double, referencePosZL2 As Double, referencePosZR2 As Double, referencePosY1 As Double, referencePosX1 As Double, doorHingePos As Integer)
        ' These reference values are only starting points. Most hole branches below overwrite
        ' them, and so is the parameter referencePosX1. Whatever one hole leaves behind carries
        ' over to the next. A hole whose reference id matches no branch, or a branch that sets
        ' only some values (the doorHingePos 3 branch), therefore uses the values from earlier
        ' holes.
        Dim referencePosZ2 = referencePosZL1 'to fix ZR to use HoleReference L1 or R1
        Dim referencePosZ1 = referencePosZR1 'to fix ZR to use HoleReference L1 or R1
        Dim referencePosY2 = referencePosY1  'to fix ZR to use HoleReference L1 or R1
        Dim referencePosX2 = referencePosX1  'to fix ZR to use HoleReference L1 or R1
        ' -1 means the area has no part on that side. Only the first id of each side list is used.
        ' idF is the exception: it is picked by position below, and several hole branches later
        ' reassign it for the rest of the loop.
        Dim idL As Integer = -1
        Dim idR As Integer = -1
        Dim idF As Integer = -1
        Dim idT As Integer = -1
        Dim idB As Integer = -1
        ' hTyp is set to 1000 or 1001 just before each drilling, depending on the hole direction,
        ' and is passed to every Drilling. index counts pattern holes, so each drilling is named
        ' lidName_n.
        Dim hTyp As Integer
        Dim index As Integer = 0
        ' Each side id is filled only when its list is non-empty. Otherwise the -1 from above is
        ' passed on to the drilling calls for that side.
        If cabAreaIn.idRightprop.Count >= 1 Then idR = cabAreaIn.idRightprop(0)
        If cabAreaIn.idLeftprop.Count >= 1 Then idL = cabAreaIn.idLeftprop(0)
        If cabAreaIn.idTopprop.Count >= 1 Then idT = cabAreaIn.idTopprop(0)
        If cabAreaIn.idBottomprop.Count >= 1 Then idB = cabAreaIn.idBottomprop(0)
        ' All later work happens only inside this block: variant choice, hardware listing and
        ' every drilling. An area with no fronts returns after the id lookup with nothing added.
        If cabAreaIn.idFrontprop.Count >= 1 Then
            ' Picks the front whose bottom Z equals referencePosZL1 within 0.01 and whose X span
            ' strictly contains referencePosX1. The loop does not stop at a match, so the last
            ' match in list order wins. Example: fronts at Z 0 and Z 400, referencePosZL1 = 400,
            ' referencePosX1 = 300, and the second front spans X 0 to 600; only the second front
            ' passes.
            For Each nr In cabAreaIn.idFrontprop
                If Math.Abs(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(nr).posZprop - referencePosZL1) < 0.01 And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(nr).posXprop < referencePosX1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(nr).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(nr).lengthXprop > referencePosX1 Then
                    idF = nr
                End If
            Next
            ' When no front sits at the reference height and X, the first front of the area is
            ' used. This keeps idF valid for every index into cabPartList below.
            If idF = -1 Then
                idF = cabAreaIn.idFrontprop(0)
            End If
            ' Variant choice happens only for lid names with '>'. The part before the first '>' is
            ' the base name. Every lid in cabCNCLidList whose name contains that base is a
            ' candidate, including the current lid and names without '>'.
            If createLid.lidName.Contains(">") Then
                Dim temp() As String = Split(createLid.lidName, ">")
                If temp.Length > 0 Then
                    Dim templist = (From elem In globalVars.cabCNCLidList Where elem.lidName.Contains(temp(0))).ToList
                    Dim stList = (From e In templist Order By e.lidName).ToList
                    ' valFromString of field 38 of the front's part row is the limit used for
                    ' variants whose limit text contains "KG". Other variants are compared against
                    ' the front height.
                    Dim lidmax = valFromString(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).partListArray(38))
                    ' Every variant that passes its limit check overwrites createLid, so the
                    ' last passing entry in name order wins. The sort is by string, so the list
                    ' order decides which variant is chosen. Example: front height 500 with
                    ' variants "X>300" and "X>450": both limits are below 500, and "X>450" sorts
                    ' last, so it is used.
                    For Each elem In stList
                        ' temp1(1) is the limit text after the first '>'. A candidate without '>'
                        ' gives one element and is never chosen.
                        Dim temp1() As String = Split((elem.lidName), ">")
                        ' The "KG" check uses ToUpper, so case does not matter. The KG comparison
                        ' also needs checkVersionOK(202316). If that fails, a KG variant falls
                        ' through to the height comparison in the Else branch.
                        If temp1.Length > 1 AndAlso temp1(1).ToUpper.Contains("KG") And checkVersionOK(202316) Then
                            If temp1.Length > 1 Then
                                If valFromString(temp1(1)) < lidmax Then
                                    createLid = elem
                                End If
                            End If
                        Else
                            If temp1.Length > 1 Then
                                ' For a frame front (name contains nameFrame), the height is read
                                ' from the part just before it in cabPartList, at idF - 1, not
                                ' from the frame itself.
                                Dim highlid = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).lengthZprop
                                If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).partName.Contains(nameFrame) Then highlid = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF - 1).lengthZprop
                                ' Strict less-than: a variant whose limit equals the front height
                                ' is not chosen. Example: height 450 and variant "X>450" leave
                                ' createLid unchanged by that entry.
                                If valFromString(temp1(1)) < highlid Then
                                    createLid = elem
                                End If
                            End If
                        End If
                    Next
                End If
            End If
            ' With PelraTo, a data string is built from the front's thickness, width, height,
            ' field 38 and optionally a top offset. Without PelraTo, only the plain hardware line
            ' below is added.
            If globalVars.startPelraTo Then
                ' lFT stays 0 for a flap front when the area parameters do not list exactly two
                ' fronts. In that case no HOF part is appended.
                Dim lFT = 0.0
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).partName = nameKlappe Then
                    If cabAreaIn.cabAreaParameters.fronts.Count = 2 Then
                        ' For a flap with two fronts, lFT is the space from the front's top edge
                        ' to the area top, minus the inner gap, plus the top part height minus the
                        ' top gap when a top exists. Example: area Z 0, height 720; front Z 300,
                        ' height 400; gap 2 gives 18. With a top of 19 and top gap 3 this gives
                        ' 34, so "/HOF=34" is appended.
                        lFT = (cabAreaIn.posZprop + cabAreaIn.heightprop) - (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).lengthZprop)
                        lFT -= globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop
                        If idT >= 0 Then lFT = lFT + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idT).lengthZprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapTopprop
                    End If
                Else
                    ' For any non-flap front the HOF value is simply the front height. It is
                    ' appended because it is above 0.
                    lFT = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).lengthZprop
                End If
                ' The string starts as thickness/width. Example before replacements:
                ' "19/596/716/GEW=8".
                Dim gewicht As String = CStr(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).partThickness)
                gewicht &= "/" & CStr(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).lengthXprop)
                ' With several fronts, the height part is the chosen front's height plus the
                ' height of the second listed front. Field 38 is then read from that second front,
                ' not from idF.
                If cabAreaIn.idFrontprop.Count > 1 Then
                    gewicht &= "/" & CStr(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).lengthZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idFrontprop(1)).lengthZprop)
                    ' When the configured lid hinge name contains the HF fitting name checked
                    ' here, field 38 is parsed with CDbl and doubled. Example: "6" becomes "12".
                    ' CDbl throws if the field is not numeric; the other branch copies the field
                    ' text unchanged.
                    If Not globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeOnlayNameLid.Contains("Blum Aventos HF") Then
                        gewicht &= "/GEW=" & globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idFrontprop(1)).partListArray(38)
                    Else
                        gewicht &= "/GEW=" & (CStr(CDbl(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idFrontprop(1)).partListArray(38)) * 2))
                    End If
                Else
                    gewicht &= "/" & CStr(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).lengthZprop)
                    If Not globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeOnlayNameLid.Contains("Blum Aventos HF") Then
                        gewicht &= "/GEW=" & globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).partListArray(38)
                    Else
                        gewicht &= "/GEW=" & (CStr(CDbl(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).partListArray(38)) * 2))

                    End If

                End If
                ' HOF is appended only for a positive lFT. A zero or negative top offset leaves
                ' the string without it.
                If lFT > 0 Then gewicht &= "/HOF=" & lFT

                ' The order matters. Decimal commas from CStr become dots first, then any ';'
                ' becomes ','. Reversing the two steps would turn the semicolons into dots too.
                ' Example: "19/596,5" becomes "19/596.5".
                gewicht = Replace(gewicht, ",", ".")
                gewicht = Replace(gewicht, ";", ",")
                ' When startPelraTo is set, the fitting is added to the hardware list only inside
                ' this block: flaps (nameKlappe) with the switch on or ShowVolume set to "1" in
                ' the ini file.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).partName = nameKlappe And (TelteDex2017.SwitchButtonItem1.Value = True Or INI.Lesen("PelraTo", "ShowVolume", globalVars.iniTelteDex) = "1") Then
                    Dim yFront = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).posZprop
                    Dim hFront = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).lengthZprop
                    Dim yVA = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).idParentAreaprop).posZprop
                    Dim hVA = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).idParentAreaprop).heightprop
                    ' The hardware is added unless there is a single front and the HF name
                    ' matches. In that single-front HF case the sub returns below before any hole
                    ' is drilled.
                    If cabAreaIn.idFrontprop.Count > 1 Or Not globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeOnlayNameLid.Contains("Blum Aventos HF") Then
                        addHWtoPartList(createLid.lidName, createLid.lidPrice, createLid.lidDescription, 0, gewicht, True)
                        ' This reads the last entry of the part list. It must be the hardware line
                        ' that addHWtoPartList just added above. '#' is treated like ',' and
                        ' m3OBJStr is stripped before splitting, and at least ten fields are
                        ' needed before PelraTo.findKlappen is called.
                        Dim ha() As String = Split(Replace(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partListArray(globalVars.m3OBJIDPartlist), "#", ","), globalVars.m3OBJStr, ""), ",")
                        ' findKlappen is skipped while the mouse is moving. It receives the first
                        ' ten fields of the hardware line, the area id, the chosen lid, the front
                        ' width, 0.0, and the front height and Z.
                        If globalVars.movingMouse = False And ha.Length >= 10 Then
                            PelraTo.findKlappen(New String() {ha(0), ha(1), ha(2), ha(3), ha(4), ha(5), ha(6), ha(7), ha(8), ha(9)}, cabAreaIn.idCAprop, createLid, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).partWidth, 0.0, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).lengthZprop, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).posZprop)

                        End If

                    Else
                        ' This test always holds in this Else, since the condition above only
                        ' fails for a single front with the HF name. The Exit Sub leaves the hole
                        ' loop unrun and the open info unset.
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeOnlayNameLid.Contains("Blum Aventos HF") Then

                            Exit Sub
                        End If
                    End If
                End If
            Else
                ' Without PelraTo the description is also passed as a number, so CDbl throws if
                ' lidDescription is not numeric.
                addHWtoPartList(createLid.lidName, createLid.lidPrice, createLid.lidDescription, CDbl(createLid.lidDescription), "", False)
            End If

            ' ignorePart is reset per hole. Each reference branch may set it so that the hole only
            ' updates the shared reference values without drilling.
            Dim ignorePart As Boolean = False
            ' The open info of the finally chosen variant is stored before the loop. It is stored
            ' even if every hole is later skipped.
            globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeOnlayNameLidOpenAngle = createLid.lidOpenInfo
            ' For each hole, holeReferenceID picks how X1, X2, Z1 and Z2 are set, and
            ' holeDirection picks the target part. Ids of 20 and above also add a second, mirrored
            ' drilling measured from X2.
            For Each holes In createLid.patternHoles
                ignorePart = False
                ' Holes without a direction are skipped here. The drilling code reads
                ' holeDirection.x, .y and .z and needs a value.
                If holes.holeDirection Is Nothing Then ignorePart = True
                ' Reset per hole because the subarea handling below subtracts the front thickness
                ' from referencePosY2. Without the reset, each hole in a subarea would move
                ' another thickness further.
                referencePosY2 = referencePosY1
                ' Ids 0/20 measure from the area: X spans the area width and Z1 is the area top. A
                ' Z formula starting with '=' moves Z1 in one of three ways. Plain formulas that
                ' do not match standaloneHalf keep the area top. Formulas matching standaloneHalf
                ' are taken relative to the front top. Formulas with '$' go relative to the front
                ' top, or to the area top when $CLZ$ or $PDZ$ appears.
                If holes.holeReferenceID = 0 Or holes.holeReferenceID = 20 Then
                    referencePosZ2 = referencePosZL2
                    referencePosZ1 = cabAreaIn.posZprop + cabAreaIn.heightprop
                    referencePosX1 = cabAreaIn.posXprop
                    referencePosX2 = cabAreaIn.posXprop + cabAreaIn.widthprop
                    If holes.holePosZEval.StartsWith("=") Then
                        If Not holes.holePosZEval.Contains("$") And Not standaloneHalf.IsMatch(holes.holePosZEval) Then

                        ElseIf Not holes.holePosZEval.Contains("$") And standaloneHalf.IsMatch(holes.holePosZEval) Then
                            ' The standaloneHalf matches are replaced by half the front height
                            ' before solving; for a 400 high front that is 200. The result is
                            ' added to the front's top edge, its posZ plus lengthZ.
                            referencePosZ1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).lengthZprop + solveEquation(standaloneHalf.Replace(holes.holePosZEval, CStr(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).lengthZprop / 2)))

                        Else
                            If Not holes.holePosZEval.Contains("$CLZ$") And Not holes.holePosZEval.Contains("$PDZ$") Then
                                referencePosZ1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).lengthZprop + solveEquation(replaceVarInString(holes.holePosZEval, cabAreaIn.idCAprop, globalVars.cabParameterActive, idF))
                            Else
                                referencePosZ1 = cabAreaIn.posZprop + cabAreaIn.heightprop + solveEquation(replaceVarInString(holes.holePosZEval, cabAreaIn.idCAprop, globalVars.cabParameterActive, idF))
                            End If
                        End If

                    End If
                ElseIf holes.holeReferenceID = 1 Or holes.holeReferenceID = 21 Then
                    ' Ids 1/21 set the same area defaults as 0/20. Here, however, every plain '='
                    ' formula is taken relative to the front top. The Replace has no effect when
                    ' there is nothing to match. Formulas with '$' have no $CLZ$ case.
                    referencePosZ2 = referencePosZL2
                    referencePosZ1 = cabAreaIn.posZprop + cabAreaIn.heightprop
                    referencePosX1 = cabAreaIn.posXprop
                    referencePosX2 = cabAreaIn.posXprop + cabAreaIn.widthprop

                    If holes.holePosZEval.StartsWith("=") Then
                        If Not holes.holePosZEval.Contains("$") Then
                            referencePosZ1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).lengthZprop + solveEquation(standaloneHalf.Replace(holes.holePosZEval, CStr(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).lengthZprop / 2)))

                        Else
                            referencePosZ1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).lengthZprop + solveEquation(replaceVarInString(holes.holePosZEval, cabAreaIn.idCAprop, globalVars.cabParameterActive, idF))
                        End If

                    End If
                ElseIf (holes.holeReferenceID = 2 Or holes.holeReferenceID = 22) And Not doorHingePos = 4 Then
                    ' Ids 2/22 measure from the chosen front itself: Z2 is its top, Z1 its bottom,
                    ' and X its own span. Formulas are added to the front bottom, not the top.
                    referencePosZ2 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).lengthZprop
                    referencePosZ1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).posZprop
                    referencePosX1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).posXprop
                    referencePosX2 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).lengthXprop
                    If holes.holePosZEval.StartsWith("=") Then
                        If Not holes.holePosZEval.Contains("$") Then
                            referencePosZ1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).posZprop + solveEquation(standaloneHalf.Replace(holes.holePosZEval, CStr(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).lengthZprop / 2)))
                        Else
                            referencePosZ1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).posZprop + solveEquation(replaceVarInString(holes.holePosZEval, cabAreaIn.idCAprop, globalVars.cabParameterActive, idF))
                        End If

                    End If
                    ' With exactly two fronts in the area parameters this hole is not drilled. The
                    ' front-based reference values set above still carry over to the next hole.
                    If cabAreaIn.cabAreaParameters.fronts.Count = 2 Then ignorePart = True
                ElseIf (holes.holeReferenceID = 2 Or holes.holeReferenceID = 22) And doorHingePos = 4 And idF > -1 Then
                    ' With doorHingePos 4, ids 2/22 only set front-based references and are never
                    ' drilled. Later holes without their own branch inherit these values.
                    referencePosZ2 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).lengthZprop
                    referencePosZ1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).posZprop
                    referencePosX1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).posXprop
                    referencePosX2 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).lengthXprop
                    If holes.holePosZEval.StartsWith("=") Then
                        If Not holes.holePosZEval.Contains("$") Then
                            referencePosZ1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).posZprop + solveEquation(standaloneHalf.Replace(holes.holePosZEval, CStr(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).lengthZprop / 2)))
                        Else
                            referencePosZ1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).posZprop + solveEquation(replaceVarInString(holes.holePosZEval, cabAreaIn.idCAprop, globalVars.cabParameterActive, idF))
                        End If

                    End If
                    ignorePart = True
                ElseIf (holes.holeReferenceID = 3 Or holes.holeReferenceID = 23) And (doorHingePos = 4 Or doorHingePos = 2) Then
                    '23 referencePosZR2 ist doorHingePos 1=oP,2= uP,3=oRecht,4=uRecht,5=oLinks,6=uLinks,7=oMuLinks,8=uMuLinks,9=oMuRechts,10=uMuRechts
                    '   0 = links oben 1 = oben rechts 2 = oben links 3 = unten rechts 4 unten links 5 MUlden oben links 6 MUlden unten links 7 MUlden oben rechts 8 MUlden unten rechts
                    idF = cabAreaIn.idFrontprop.Last
                    ' idF now points at the last front for all remaining holes, since idF is not
                    ' reset in the loop. checkID keeps that last front for the '$' formula below,
                    ' even when idF moves two entries back for a frame.
                    Dim checkID = cabAreaIn.idFrontprop.Last
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).idPartStr.Contains("RahmenOLIDo") Then
                        ' For a front whose id string contains "RahmenOLIDo", the references come
                        ' from the part two entries earlier. X2 ends at the posX plus partWidth of
                        ' the part right after that one.
                        idF = idF - 2
                        referencePosZ2 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).posZprop
                        referencePosZ1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).posZprop
                        referencePosX1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).posXprop
                        referencePosX2 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF + 1).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF + 1).partWidth
                    Else
                        referencePosZ2 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).posZprop
                        referencePosZ1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).posZprop
                        referencePosX1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).posXprop
                        referencePosX2 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).lengthXprop
                    End If


                    ' On a cabinet turned by 90, X is rebuilt from the cabinet X, its width and
                    ' the front's Y position, and spans the front's Y length. A right trim of type
                    ' 2 or 3 shortens the width first. A left trim of type 2 shifts both ends.
                    ' Example: cabinet X 1000, width 600, right trim type 2 of 20, front Y 18 and
                    ' Y length 19 give X1 = 1598 and X2 = 1617.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                        Dim roomGeneralX = globalVars.cabParameterList(globalVars.cabParameterActive).cabParaWidthprop
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightType = 2 Then
                            roomGeneralX -= globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightHeight
                        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightType = 3 Then
                            roomGeneralX -= globalVars.cabParameterList(globalVars.cabParameterActive).partType(50).partTypeThickness
                        End If
                        referencePosX1 = 0 + (globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop + roomGeneralX + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).posYprop)
                        referencePosX2 = referencePosX1 + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).lengthYprop
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftType = 2 Then
                            referencePosX1 += globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftHeight
                            referencePosX2 += globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftHeight
                        End If

                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                        ' On a cabinet turned by 270, X starts at roomDepth1 plus the front's Y
                        ' position and spans its Y length. No trim is applied.
                        referencePosX1 = 0 + (cabDimensions.roomDepth1 + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).posYprop)
                        referencePosX2 = referencePosX1 + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).lengthYprop
                    End If
                    If holes.holePosZEval.StartsWith("=") Then
                        If Not holes.holePosZEval.Contains("$") Then
                            referencePosZ1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).posZprop + solveEquation(standaloneHalf.Replace(holes.holePosZEval, CStr(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).lengthZprop / 2)))
                        Else
                            ' A formula with '$' is added to the bottom of checkID, the last
                            ' listed front, while its variables are resolved with idF. For a
                            ' "RahmenOLIDo" front these are different parts.
                            referencePosZ1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(checkID).posZprop + solveEquation(replaceVarInString(holes.holePosZEval, cabAreaIn.idCAprop, globalVars.cabParameterActive, idF))
                        End If
                    End If

                ElseIf (holes.holeReferenceID = 3 Or holes.holeReferenceID = 23) And doorHingePos = 3 Then
                    ' Ids 3/23 with doorHingePos 3 move idF to the last front for the remaining
                    ' holes. Only Z2 is set here; Z1 and the X values keep whatever earlier holes
                    ' left.
                    idF = cabAreaIn.idFrontprop.Last
                    ' -9999 works as a marker. Unless a '=' formula replaces it with the front
                    ' bottom plus the solved value, the drilling block skips this hole through its
                    ' referencePosZ2 <> -9999 test.
                    referencePosZ2 = -9999

                    If holes.holePosZEval.StartsWith("=") Then
                        If Not holes.holePosZEval.Contains("$") Then
                            referencePosZ2 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).posZprop + solveEquation(standaloneHalf.Replace(holes.holePosZEval, CStr(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).lengthZprop / 2)))
                        Else
                            referencePosZ2 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).posZprop + solveEquation(replaceVarInString(holes.holePosZEval, cabAreaIn.idCAprop, globalVars.cabParameterActive, idF))
                        End If
                    End If
                    ' With more than one front in the area parameters, this hole is skipped
                    ' whatever Z2 became.
                    If cabAreaIn.cabAreaParameters.fronts.Count > 1 Then
                        ignorePart = True
                    End If
                    '             -Blum Aventos HK
                    '        -Blum Aventos HK-S
                    '        -Blum Aventos HK-SX
                    '        -Blum Aventos HK-XS
                    '        -Blum Aventos HS top
                    '        -Blum Aventos HS-F
                    '        -Blum Aventos HS-LR
                    '        -Blum Aventos HS-RL
                    '        -Blum Aventos HS-V

                ElseIf holes.holeReferenceID = 4 Or holes.holeReferenceID = 24 Then
                    ' Ids 4/24 use the whole area as the frame: Z1 is the area bottom, Z2 the area
                    ' top, and X the area width. A '=' formula moves Z1 relative to the front top,
                    ' or relative to the cabinet's own Z when $CLZ$ appears.
                    referencePosZ2 = cabAreaIn.posZprop + cabAreaIn.heightprop
                    referencePosZ1 = cabAreaIn.posZprop
                    referencePosX1 = cabAreaIn.posXprop
                    referencePosX2 = cabAreaIn.posXprop + cabAreaIn.widthprop
                    If holes.holePosZEval.StartsWith("=") Then
                        If Not holes.holePosZEval.Contains("$") Then
                            referencePosZ1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).lengthZprop + solveEquation(standaloneHalf.Replace(holes.holePosZEval, CStr(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).lengthZprop / 2)))
                        Else
                            If Not holes.holePosZEval.Contains("$CLZ$") Then
                                referencePosZ1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).lengthZprop + solveEquation(replaceVarInString(holes.holePosZEval, cabAreaIn.idCAprop, globalVars.cabParameterActive, idF))
                            Else
                                referencePosZ1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop + solveEquation(replaceVarInString(holes.holePosZEval, cabAreaIn.idCAprop, globalVars.cabParameterActive, idF))
                            End If
                        End If

                    End If
                ElseIf holes.holeReferenceID = 5 Or holes.holeReferenceID = 25 Then
                    ' Ids 5/25 put both Z references at the front top and take X from the area.
                    ' Formulas follow the same rules as ids 4/24.
                    referencePosZ2 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).lengthZprop
                    referencePosZ1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).lengthZprop
                    referencePosX1 = cabAreaIn.posXprop
                    referencePosX2 = cabAreaIn.posXprop + cabAreaIn.widthprop
                    If holes.holePosZEval.StartsWith("=") Then
                        If Not holes.holePosZEval.Contains("$") Then
                            referencePosZ1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).lengthZprop + solveEquation(standaloneHalf.Replace(holes.holePosZEval, CStr(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).lengthZprop / 2)))
                        Else
                            If Not holes.holePosZEval.Contains("$CLZ$") Then
                                referencePosZ1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).lengthZprop + solveEquation(replaceVarInString(holes.holePosZEval, cabAreaIn.idCAprop, globalVars.cabParameterActive, idF))
                            Else
                                referencePosZ1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop + solveEquation(replaceVarInString(holes.holePosZEval, cabAreaIn.idCAprop, globalVars.cabParameterActive, idF))
                            End If
                        End If

                    End If
                ElseIf holes.holeReferenceID = 6 Or holes.holeReferenceID = 26 Then
                    ' Ids 6/26 inset X on both sides by the front's offset from the area's left
                    ' edge. Example: area X 0, width 600, front X 2 give X1 = 2 and X2 = 598. Z
                    ' and formulas follow ids 5/25.
                    referencePosZ2 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).lengthZprop
                    referencePosZ1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).lengthZprop
                    Dim moveBaseX = (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).posXprop - cabAreaIn.posXprop)
                    referencePosX1 = cabAreaIn.posXprop + moveBaseX
                    referencePosX2 = (cabAreaIn.posXprop + cabAreaIn.widthprop) - moveBaseX
                    If holes.holePosZEval.StartsWith("=") Then
                        If Not holes.holePosZEval.Contains("$") Then
                            referencePosZ1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).lengthZprop + solveEquation(standaloneHalf.Replace(holes.holePosZEval, CStr(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).lengthZprop / 2)))
                        Else
                            If Not holes.holePosZEval.Contains("$CLZ$") Then
                                referencePosZ1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).lengthZprop + solveEquation(replaceVarInString(holes.holePosZEval, cabAreaIn.idCAprop, globalVars.cabParameterActive, idF))
                            Else
                                referencePosZ1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop + solveEquation(replaceVarInString(holes.holePosZEval, cabAreaIn.idCAprop, globalVars.cabParameterActive, idF))
                            End If
                        End If
                    End If

                End If
                ' Only doorHingePos 1 to 4 drill; other values drop every hole. For doorHingePos
                ' 1, Z offsets are subtracted from Z2, except top drillings, which use Z1.
                If Not ignorePart Then
                    If doorHingePos = 1 Then
                        ' A hole pointing toward -X goes into the left part at X1 + holePosX and
                        ' ends one depth further left. Its mirror, for ids of 20 and above, goes
                        ' into the right part at X2 + holePosX with the direction reversed. A hole
                        ' pointing toward +X swaps the two parts.
                        If Math.Abs(holes.holeDirection.x) = 1 Then
                            If holes.holeDirection.x = -1 Then
                                hTyp = 1000
                                cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idL, New cabParts.Drilling(referencePosX1 + holes.holePosX, referencePosY2 + holes.holePosY, referencePosZ2 - holes.holePosZ, CDbl(referencePosX1 + holes.holePosX + holes.holeDirection.x * holes.holeDepth), referencePosY2 + holes.holePosY, referencePosZ2 - holes.holePosZ, holes.holeDiameter, holes.holeDepth, createLid.lidName & "_" & CStr(index), hTyp))
                                If holes.holeReferenceID >= 20 Then cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idR, New cabParts.Drilling(referencePosX2 + holes.holePosX, referencePosY2 + holes.holePosY, referencePosZ2 - holes.holePosZ, CDbl(referencePosX2 + holes.holePosX + -1 * holes.holeDirection.x * holes.holeDepth), referencePosY2 + holes.holePosY, referencePosZ2 - holes.holePosZ, holes.holeDiameter, holes.holeDepth, createLid.lidName & "_" & CStr(index), hTyp))
                            ElseIf holes.holeDirection.x = 1 Then
                                hTyp = 1001
                                cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idR, New cabParts.Drilling(referencePosX2 + holes.holePosX, referencePosY2 + holes.holePosY, referencePosZ2 - holes.holePosZ, CDbl(referencePosX2 + holes.holePosX + holes.holeDirection.x * holes.holeDepth), referencePosY2 + holes.holePosY, referencePosZ2 - holes.holePosZ, holes.holeDiameter, holes.holeDepth, createLid.lidName & "_" & CStr(index), hTyp))
                                If holes.holeReferenceID >= 20 Then cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idL, New cabParts.Drilling(referencePosX1 + holes.holePosX, referencePosY2 + holes.holePosY, referencePosZ2 - holes.holePosZ, CDbl(referencePosX1 + holes.holePosX + -1 * holes.holeDirection.x * holes.holeDepth), referencePosY2 + holes.holePosY, referencePosZ2 - holes.holePosZ, holes.holeDiameter, holes.holeDepth, createLid.lidName & "_" & CStr(index), hTyp))
                            End If
                        ElseIf Math.Abs(holes.holeDirection.y) = 1 Then  '
                            If holes.holeDirection.y = 1 Then
                                '    -Fenix Steine aussen
                                '            - Bladenhefiger Schnitt
                                '              -Bladenheben außen
                                '             -präs Eckbohrung
                                '             Aufmass Stopbohrungen
                                '              FertiggFuß  Vorderseite

                                hTyp = 1001
                                ' Y-direction holes go into the front. They run from
                                ' referencePosY2 + holePosY one depth along the Y sign. The mirror
                                ' sits at X2 - holePosX on the same front.
                                cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idF, New cabParts.Drilling(referencePosX1 + holes.holePosX, referencePosY2 + holes.holePosY, referencePosZ2 - holes.holePosZ, CDbl(referencePosX1 + holes.holePosX), CDbl(referencePosY2 + holes.holePosY + holes.holeDirection.y * holes.holeDepth), CDbl(referencePosZ2 - holes.holePosZ), holes.holeDiameter, holes.holeDepth, createLid.lidName & "_" & CStr(index), hTyp))
                                If holes.holeReferenceID >= 20 Then cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idF, New cabParts.Drilling(referencePosX2 - holes.holePosX, referencePosY2 + holes.holePosY, referencePosZ2 - holes.holePosZ, CDbl(referencePosX2 - holes.holePosX), CDbl(referencePosY2 + holes.holePosY + holes.holeDirection.y * holes.holeDepth), CDbl(referencePosZ2 - holes.holePosZ), holes.holeDiameter, holes.holeDepth, createLid.lidName & "_" & CStr(index), hTyp))
                            ElseIf holes.holeDirection.y = -1 Then
                                hTyp = 1000
                                ' For -Y holes only, a '=' X formula is solved with the area's and
                                ' front's variables, and the result replaces holePosX for the
                                ' first drilling. The mirror still uses holePosX.
                                Dim hx = holes.holePosX
                                If holes.holePosXEval.StartsWith("=") Then
                                    hx = solveEquation(replaceVarInString(holes.holePosXEval.ToString, cabAreaIn.idCAprop, globalVars.cabParameterActive, idF))
                                End If
                                cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idF, New cabParts.Drilling(referencePosX1 + hx, referencePosY2 + holes.holePosY, referencePosZ2 - holes.holePosZ, CDbl(referencePosX1 + hx), CDbl(referencePosY2 + holes.holePosY + holes.holeDirection.y * holes.holeDepth), CDbl(referencePosZ2 - holes.holePosZ), holes.holeDiameter, holes.holeDepth, createLid.lidName & "_" & CStr(index), hTyp))
                                If holes.holeReferenceID >= 20 Then cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idF, New cabParts.Drilling(referencePosX2 - holes.holePosX, referencePosY2 + holes.holePosY, referencePosZ2 - holes.holePosZ, CDbl(referencePosX2 - holes.holePosX), CDbl(referencePosY2 + holes.holePosY + holes.holeDirection.y * holes.holeDepth), CDbl(referencePosZ2 - holes.holePosZ), holes.holeDiameter, holes.holeDepth, createLid.lidName & "_" & CStr(index), hTyp))
                            End If
                        ElseIf Math.Abs(holes.holeDirection.z) = 1 Then  '
                            ' With doorHingePos 1, a -Z hole goes into the top part, starting at
                            ' Z1 - holePosZ and ending one depth higher. A +Z hole goes into the
                            ' bottom part, starting at Z2 - holePosZ and ending one depth lower.
                            If holes.holeDirection.z = -1 Then
                                hTyp = 1001
                                cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idT, New cabParts.Drilling(referencePosX1 + holes.holePosX, referencePosY2 + holes.holePosY, referencePosZ1 - holes.holePosZ, CDbl(referencePosX1 + holes.holePosX), CDbl(referencePosY2 + holes.holePosY), CDbl(referencePosZ1 - (holes.holePosZ) - holes.holeDirection.z * holes.holeDepth), holes.holeDiameter, holes.holeDepth, createLid.lidName & "_" & CStr(index), hTyp))
                                If holes.holeReferenceID >= 20 Then cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idT, New cabParts.Drilling(referencePosX2 - holes.holePosX, referencePosY2 + holes.holePosY, referencePosZ1 - holes.holePosZ, CDbl(referencePosX2 - holes.holePosX), CDbl(referencePosY2 + holes.holePosY), CDbl(referencePosZ1 - (holes.holePosZ) - holes.holeDirection.z * holes.holeDepth), holes.holeDiameter, holes.holeDepth, createLid.lidName & "_" & CStr(index), hTyp))
                            ElseIf holes.holeDirection.z = 1 Then
                                hTyp = 1000
                                cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idB, New cabParts.Drilling(referencePosX1 + holes.holePosX, referencePosY2 + holes.holePosY, referencePosZ2 - holes.holePosZ, CDbl(referencePosX1 + holes.holePosX), CDbl(referencePosY2 + holes.holePosY), CDbl(referencePosZ2 - (holes.holePosZ) - holes.holeDirection.z * holes.holeDepth), holes.holeDiameter, holes.holeDepth, createLid.lidName & "_" & CStr(index), hTyp))
                                If holes.holeReferenceID >= 20 Then cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idB, New cabParts.Drilling(referencePosX2 - holes.holePosX, referencePosY2 + holes.holePosY, referencePosZ2 - holes.holePosZ, CDbl(referencePosX2 - holes.holePosX), CDbl(referencePosY2 + holes.holePosY), CDbl(referencePosZ2 - (holes.holePosZ) - holes.holeDirection.z * holes.holeDepth), holes.holeDiameter, holes.holeDepth, createLid.lidName & "_" & CStr(index), hTyp))
                            End If
                        End If
                    ElseIf doorHingePos = 2 Or doorHingePos = 3 Or doorHingePos = 4 Then 'side right
                        ' Skips holes left with the -9999 marker by the doorHingePos 3 branch. For
                        ' doorHingePos 2 to 4, the hole offsets are added to Z1, upward.
                        If referencePosZ2 <> -9999 Then
                            If Math.Abs(holes.holeDirection.x) = 1 Then
                                ' Here the Y and Z formulas are solved as they stand, without
                                ' replaceVarInString, so '$' variables are not filled in for side
                                ' holes.
                                Dim hY = holes.holePosY
                                If holes.holePosYEval.StartsWith("=") Then
                                    hY = solveEquation(holes.holePosYEval)
                                End If
                                Dim hZ = holes.holePosZ
                                If holes.holePosZEval.StartsWith("=") Then
                                    hZ = solveEquation(holes.holePosZEval)
                                End If
                                ' In subareas with id 10 or more, Y is measured from the front's
                                ' back face. Y2 moves back by the front thickness and the Y offset
                                ' is mirrored. Example: front thickness 19 and holePosY 37 give Y2
                                ' - 19 and -37.
                                If cabAreaIn.idSubAreaprop >= 10 Then  'zuerst addieren danach subtrahieren!!!! ansonsten ist die holePosY in den subarea koordinaten
                                    referencePosY2 = referencePosY2 - globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).partThickness
                                    hY = hY * -1
                                End If
                                ' Same left/right routing as in the doorHingePos 1 branch, but
                                ' with the adjusted hY and upward Z1 + hZ.
                                If holes.holeDirection.x = -1 Then
                                    hTyp = 1000
                                    cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idL, New cabParts.Drilling(referencePosX1 + holes.holePosX, referencePosY2 + hY, referencePosZ1 + hZ, CDbl(referencePosX1 + holes.holePosX + holes.holeDirection.x * holes.holeDepth), referencePosY2 + hY, referencePosZ1 + hZ, holes.holeDiameter, holes.holeDepth, createLid.lidName & "_" & CStr(index), hTyp))
                                    If holes.holeReferenceID >= 20 Then cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idR, New cabParts.Drilling(referencePosX2 + holes.holePosX, referencePosY2 + hY, referencePosZ1 + hZ, CDbl(referencePosX2 + holes.holePosX + -1 * holes.holeDirection.x * holes.holeDepth), referencePosY2 + hY, referencePosZ1 + hZ, holes.holeDiameter, holes.holeDepth, createLid.lidName & "_" & CStr(index), hTyp))
                                ElseIf holes.holeDirection.x = 1 Then
                                    hTyp = 1001
                                    cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idR, New cabParts.Drilling(referencePosX2 + holes.holePosX, referencePosY2 + hY, referencePosZ1 + hZ, CDbl(referencePosX2 + holes.holePosX + holes.holeDirection.x * holes.holeDepth), referencePosY2 + hY, referencePosZ1 + hZ, holes.holeDiameter, holes.holeDepth, createLid.lidName & "_" & CStr(index), hTyp))
                                    If holes.holeReferenceID >= 20 Then cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idL, New cabParts.Drilling(referencePosX1 + holes.holePosX, referencePosY2 + hY, referencePosZ1 + hZ, CDbl(referencePosX1 + holes.holePosX + -1 * holes.holeDirection.x * holes.holeDepth), referencePosY2 + hY, referencePosZ1 + hZ, holes.holeDiameter, holes.holeDepth, createLid.lidName & "_" & CStr(index), hTyp))
                                End If
                            ElseIf Math.Abs(holes.holeDirection.y) = 1 Then
                                ' In subareas the Y sign is flipped along with the thickness
                                ' shift, so a +Y hole on the front is drilled as -Y from the back
                                ' face and the reverse.
                                Dim signY As Integer = holes.holeDirection.y
                                If cabAreaIn.idSubAreaprop >= 10 Then
                                    referencePosY2 = referencePosY2 - globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).partThickness
                                    signY = signY * -1
                                    hTyp = 1001
                                End If
                                If signY = 1 Then
                                    hTyp = 1001
                                    ' The X offset may come from a '=' formula resolved for the
                                    ' current front. The mirror at X2 still uses holePosX.
                                    Dim hX = holes.holePosX
                                    If holes.holePosXEval.StartsWith("=") Then
                                        hX = solveEquation(replaceVarInString(holes.holePosXEval, cabAreaIn.idCAprop, globalVars.cabParameterActive, idF))
                                    End If
                                    cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idF, New cabParts.Drilling(referencePosX1 + hX, referencePosY2 + holes.holePosY, referencePosZ1 + holes.holePosZ, CDbl(referencePosX1 + hX), CDbl(referencePosY2 + holes.holePosY + signY * holes.holeDepth), CDbl(referencePosZ1 + holes.holePosZ), holes.holeDiameter, holes.holeDepth, createLid.lidName & "_" & CStr(index), hTyp))
                                    If holes.holeReferenceID >= 20 Then cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idF, New cabParts.Drilling(referencePosX2 - hX, referencePosY2 + holes.holePosY, referencePosZ1 + holes.holePosZ, CDbl(referencePosX2 - hX), CDbl(referencePosY2 + holes.holePosY + signY * holes.holeDepth), CDbl(referencePosZ1 + holes.holePosZ), holes.holeDiameter, holes.holeDepth, createLid.lidName & "_" & CStr(index), hTyp))
                                ElseIf signY = -1 And idF > -1 Then
                                    ' A hole going below the current front's bottom, with a
                                    ' negative offset or a '$' formula, is moved to the lower
                                    ' fronts when there are several. If idF is the second-to-last
                                    ' front, Z references switch to the last front's bottom. idF
                                    ' then ends on the second-to-last front, which takes this and
                                    ' later drillings.
                                    If (holes.holePosZ < 0 Or holes.holePosZEval.Contains("$")) And referencePosZ1 + holes.holePosZ < globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).posZprop And cabAreaIn.idFrontprop.Count > 1 Then 'eigentlich bei 10 = > 10
                                        If idF = cabAreaIn.idFrontprop(cabAreaIn.idFrontprop.Count - 2) Then
                                            idF = cabAreaIn.idFrontprop(cabAreaIn.idFrontprop.Count - 1)
                                            referencePosZ2 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).posZprop
                                            referencePosZ1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).posZprop
                                        End If
                                        idF = cabAreaIn.idFrontprop(cabAreaIn.idFrontprop.Count - 2)
                                    End If
                                    hTyp = 1000
                                    Dim hX = holes.holePosX
                                    If holes.holePosXEval.StartsWith("=") Then
                                        hX = solveEquation(replaceVarInString(holes.holePosXEval, cabAreaIn.idCAprop, globalVars.cabParameterActive, idF))
                                    End If
                                    Dim dpt = holes.holeDepth
                                    ' A depth above 0 and up to 1 is a share of the front
                                    ' thickness. Example: 0.5 on a 19 thick front gives 9.5. The
                                    ' scaled depth is used for both the end point and the stored
                                    ' depth.
                                    If dpt > 0.0 And dpt <= 1.0 Then
                                        dpt = dpt * globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).partThickness
                                    End If
                                    cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idF, New cabParts.Drilling(referencePosX1 + hX, referencePosY2 + holes.holePosY, referencePosZ1 + holes.holePosZ, CDbl(referencePosX1 + hX), CDbl(referencePosY2 + holes.holePosY + signY * dpt), CDbl(referencePosZ1 + holes.holePosZ), holes.holeDiameter, dpt, createLid.lidName & "_" & CStr(index), hTyp))
                                    ' For a front whose id string contains "RahmenLLIDo", the
                                    ' mirrored hole goes into the next part in cabPartList, idF +
                                    ' 1, instead of the same front.
                                    If holes.holeReferenceID >= 20 And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idF).idPartStr.Contains("RahmenLLIDo") Then
                                        cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idF + 1, New cabParts.Drilling(referencePosX2 - holes.holePosX, referencePosY2 + holes.holePosY, referencePosZ1 + holes.holePosZ, CDbl(referencePosX2 - holes.holePosX), CDbl(referencePosY2 + holes.holePosY + signY * dpt), CDbl(referencePosZ1 + holes.holePosZ), holes.holeDiameter, dpt, createLid.lidName & "_" & CStr(index), hTyp))
                                    ElseIf holes.holeReferenceID >= 20 Then
                                        cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idF, New cabParts.Drilling(referencePosX2 - holes.holePosX, referencePosY2 + holes.holePosY, referencePosZ1 + holes.holePosZ, CDbl(referencePosX2 - holes.holePosX), CDbl(referencePosY2 + holes.holePosY + signY * dpt), CDbl(referencePosZ1 + holes.holePosZ), holes.holeDiameter, dpt, createLid.lidName & "_" & CStr(index), hTyp))
                                    End If
                                End If
                            ElseIf Math.Abs(holes.holeDirection.z) = 1 Then
                                ' For doorHingePos 2 to 4, a +Z hole goes into the top part from
                                ' Z1 - holePosZ, one depth upward. A -Z hole goes into the bottom
                                ' part from Z2 - holePosZ, one depth downward. This is the
                                ' opposite of the doorHingePos 1 routing.
                                If holes.holeDirection.z = 1 Then
                                    hTyp = 1001
                                    cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idT, New cabParts.Drilling(referencePosX1 + holes.holePosX, referencePosY2 + holes.holePosY, referencePosZ1 - holes.holePosZ, CDbl(referencePosX1 + holes.holePosX), CDbl(referencePosY2 + holes.holePosY), CDbl(referencePosZ1 - (holes.holePosZ) + holes.holeDirection.z * holes.holeDepth), holes.holeDiameter, holes.holeDepth, createLid.lidName & "_" & CStr(index), hTyp))
                                    If holes.holeReferenceID >= 20 Then cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idT, New cabParts.Drilling(referencePosX2 - holes.holePosX, referencePosY2 + holes.holePosY, referencePosZ1 - holes.holePosZ, CDbl(referencePosX2 - holes.holePosX), CDbl(referencePosY2 + holes.holePosY), CDbl(referencePosZ1 - (holes.holePosZ) + holes.holeDirection.z * holes.holeDepth), holes.holeDiameter, holes.holeDepth, createLid.lidName & "_" & CStr(index), hTyp))
                                ElseIf holes.holeDirection.z = -1 Then
                                    hTyp = 1000
                                    cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idB, New cabParts.Drilling(referencePosX1 + holes.holePosX, referencePosY2 + holes.holePosY, referencePosZ2 - holes.holePosZ, CDbl(referencePosX1 + holes.holePosX), CDbl(referencePosY2 + holes.holePosY), CDbl(referencePosZ2 - (holes.holePosZ) + holes.holeDirection.z * holes.holeDepth), holes.holeDiameter, holes.holeDepth, createLid.lidName & "_" & CStr(index), hTyp))
                                    If holes.holeReferenceID >= 20 Then cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idB, New cabParts.Drilling(referencePosX2 - holes.holePosX, referencePosY2 + holes.holePosY, referencePosZ2 - holes.holePosZ, CDbl(referencePosX2 - holes.holePosX), CDbl(referencePosY2 + holes.holePosY), CDbl(referencePosZ2 - (holes.holePosZ) + holes.holeDirection.z * holes.holeDepth), holes.holeDiameter, holes.holeDepth, createLid.lidName & "_" & CStr(index), hTyp))
                                End If
                            End If
                        End If
                    End If
                End If
                ' index rises for every hole, skipped ones included. Drilling names therefore keep
                ' each hole's position in the pattern.
                index += 1
            Next
        End If

    End Sub


End Module
