' Writes one CNC program for the part in partCNCUse, selected by bottomCNC. It sorts the part's
' drillings, grooves and cutouts into presence flags, and from those flags chooses, in w2 and
' mitreTop, which file gets the contour, mitres and through work. Tags are then emitted through
' zeilenSchreiben and the write helpers: header, contour, mitres, cutouts, drillings grouped by
' face, grooves, angular-saw cuts, handle-edge grooves and end tags. Settings can move contour,
' rebates, grooves, mitres and cutouts earlier or later. Counters such as workCTop and workCBottom
' record what the file received. Angles and swapped size columns are restored at restoreState, and
' batch lines may be appended to convert.bat.
Partial Module tcCNC
    ''' <summary>
    ''' Settings come from module-level strings compared as text ("True" or "1") and from INI.Lesen
    ''' calls on section "CNC" with iniTelteDex. Besides 0 and 1, branches below test 2 and 7 for
    ''' angular-saw files, values above 2 for extra horizontal-drilling files, and 20 and above for
    ''' the through-cutout file. The value 10 is passed to the helpers when bottom work is appended
    ''' to a top file in all-in-one mode.
    ''' </summary>
    Sub writeCNCFile(bottomCNC As Integer)

        'Writes one CNC file of the part in partCNCUse
        'bottomCNC: 0 = top file, 1 = bottom file, higher values = own files (angular saw, horizontal drillings, cutouts)

        'decide whether the part is formatted from the other side first
        useINIFormatDoorFirst = "False"
        ' The part is formatted from the other side in three cases. The first is a left or right
        ' door with INIFormatDoorFirst set. The second is a front part with that same setting once
        ' checkVersionOK(202410) passes. The third is any part when FormatAllPartFirst is "1" and
        ' checkVersionOK(202510) passes. The resulting string is compared case-insensitively
        ' further down, where it forces w2 to 0, mirrors the angles of the top file and moves
        ' handle drillings to face 1001.
        If (partCNCUse.partName = nameDoorLeft Or partCNCUse.partName = nameDoorRight) And UCase(INIFormatDoorFirst) = "TRUE" Then
            useINIFormatDoorFirst = "True"
        ElseIf checkPartIsFront(partCNCUse) And checkVersionOK(202410) And UCase(INIFormatDoorFirst) = "TRUE" Then
            useINIFormatDoorFirst = "True"
        ElseIf INI.Lesen("CNC", "FormatAllPartFirst", iniTelteDex) = "1" And checkVersionOK(202510) Then
            useINIFormatDoorFirst = "True"
        End If

        ' Each addToTimeStr call logs the whole seconds elapsed since timerstart0, followed by a
        ' stage label, so the log shows how long each stage of writing this file took.
        changeVarsUI.addToTimeStr(DateDiff("S", timerstart0, Now).ToString + "CNC Start :" & partCNCUse.partName & " / " & bottomCNC)

        ' Val returns 0 for a setting that does not start with a number, so in that case
        ' cncNextNumber starts at -1.
        cncNextNumber = Val(ININextNumber) - 1
        ' Only the two angular-saw turn-over branches further down set this to True; resetting it
        ' here keeps the value from an earlier file from carrying into this one.
        partWasRotated = False
        ' noHoleTwice compares the holes of this one program only.
        holeParaCheck = ""

        ' The front marker comes only from the id text, so an id containing "_front" or "_blind"
        ' anywhere sets it to 1, and every other id leaves it at 0 for this call.
        partIsFront = 0
        'automatically detected
        If partCNCUse.idPartStr.Contains("_front") Or partCNCUse.idPartStr.Contains("_blind") Then
            partIsFront = 1
        End If

        '0 = nothing of this kind on the part, 1 = found
        Dim w2 As Integer = 0, mitreTop As Integer = 0, drillingCBottom As Integer = 0, drillTopSub As Integer = 0, drillBottomSub As Integer = 0
        ' The flag names do not match what sets them. For example, drillingCBottom marks blind
        ' face-1000 drillings and drillRight marks edge drillings. Read each flag by the filter
        ' that sets it in the count block below, not by its name.
        Dim drillRight As Integer = 0, aSawTop As Integer = 0, cutoutTop As Integer = 0, grooveCBottom As Integer = 0, drillingCHBottom As Integer = 0
        Dim aSaw As Integer = 0, drillBottomSide As Integer = 0, grooveTopSub As Integer = 0
        ' partAngleNegIN0 becomes True for a part whose only work is mitres with at least one
        ' negative value, or when a door-first part is written as the bottom file without
        ' positive-mitre mode. It decides the sign inversion of an all -45 part on the top file
        ' and gates the first-mitre block.
        Dim partAngleNegIN0 As Boolean = False

        'Fill from plan
        Dim partLengthX As Double = valFromString(partCNCUse.partListArray(24))
        ' Columns 24 to 27 become partLengthX, partLengthY, partLengthX1 and partLengthY1. The
        ' angular-saw tags further down write front for X, back for X1, and left and right from Y1
        ' and Y, with the two swapped on the bottom file. A nonzero value marks a cut on that
        ' side, and a negative value is handled as a negative angle.
        Dim partLengthY As Double = valFromString(partCNCUse.partListArray(25))
        Dim partLengthX1 As Double = valFromString(partCNCUse.partListArray(26))
        Dim partLengthY1 As Double = valFromString(partCNCUse.partListArray(27))

        ' A value of 9999 in column 24 is cleared for rectangular parts, so it does not count as
        ' an angular-saw cut. Non-rectangular parts keep 9999 until the aSawTop test resets it.
        If valFromString(partCNCUse.partListArray(24)) = "9999" And partCNCUse.partNonRectangular <> 1 Then
            partLengthX = 0
        End If

        If startBox Then
            ' Setting the first cutout's depth to -0.1 takes it out of cutouts and cutoutStart2
            ' and puts it into cutoutsV, because it is negative and smaller than the thickness.
            ' The flags for those lists are cleared under startBox anyway, so the change matters
            ' in the cutout loops, where a negative depth leads to the bottom-face branches.
            If (partCNCUse.partName = nameFrontBlende Or partCNCUse.partName = nameSeiteLinks) And partCNCUse.partCutouts.Count > 0 Then
                'first cutout is the cutout name for compatibility
                partCNCUse.partCutouts.First.cutoutDepth = -0.1
            End If
        End If

        ' With startBox the part's cutout list is kept here, and the filtered lists
        ' below are built from it.

        Dim drillBottom = (From a As Drilling In partCNCUse.partDrillings Where a.drillFace < 1000).ToList
        ' Faces below 1000 are edge drillings. Faces 1000 and 1001 are the two vertical faces: the
        ' end-tag logic pairs 1000 with the top file and 1001 with the bottom file. Pattern names
        ' are upper-cased before matching, so letter case in the pattern name does not matter.
        Dim drillBottomClamex = (From a As Drilling In partCNCUse.partDrillings Where a.drillFace < 1000 And a.drillPatternName.ToUpper.Contains("CLAMEX")).ToList
        Dim drillBottomTenso = (From a As Drilling In partCNCUse.partDrillings Where a.drillFace < 1000 And a.drillPatternName.ToUpper.Contains("TENSO")).ToList
        Dim drillBottomDivario14 = (From a As Drilling In partCNCUse.partDrillings Where a.drillFace < 1000 And a.drillPatternName.ToUpper.Contains("DIVARIO_14")).ToList
        ' Vertical drillings split three ways. With thickness 19, a depth-12 drilling on face 1000
        ' goes to drillTop and a depth-12 drilling on face 1001 goes to drillTopLine. A drilling
        ' of depth 19 or 25 on either face goes to drillTopHole.
        Dim drillTop = (From a As Drilling In partCNCUse.partDrillings Where a.drillFace = 1000 And a.drilldepth < partCNCUse.partThickness).ToList
        Dim drillTopHole = (From a As Drilling In partCNCUse.partDrillings Where (a.drillFace = 1000 Or a.drillFace = 1001) And a.drilldepth >= partCNCUse.partThickness).ToList
        Dim drillTopLine = (From a As Drilling In partCNCUse.partDrillings Where a.drillFace = 1001 And a.drilldepth < partCNCUse.partThickness).ToList
        ' Grooves are split by groovePosZ: 0 goes to grooveTopSidePos and positive goes to
        ' grooveTop. A negative groovePosZ lands in neither list and sets no flag, although the
        ' groove loop further down can still write it from the top.
        Dim grooveTopSidePos As List(Of Groove) = (From a As Groove In partCNCUse.partGrooves Where a.groovePosZ = 0).ToList
        Dim grooveTop As List(Of Groove) = (From a As Groove In partCNCUse.partGrooves Where a.groovePosZ > 0).ToList
        ' With thickness 19, a cutout of depth 8 goes to cutouts, and depths of 19, 25 or exactly
        ' 1 go to cutoutStart2. Depth -8 goes to cutoutsV. Depths of -19 and 0 fall into none of
        ' the three lists, so they raise no flag.
        Dim cutouts As List(Of Cutout) = (From a As Cutout In partCNCUse.partCutouts Where a.cutoutDepth < partCNCUse.partThickness And a.cutoutDepth > 0 And a.cutoutDepth <> 1).ToList
        Dim cutoutStart2 As List(Of Cutout) = (From a As Cutout In partCNCUse.partCutouts Where a.cutoutDepth >= partCNCUse.partThickness Or a.cutoutDepth = 1).ToList
        Dim cutoutsV As List(Of Cutout) = (From a As Cutout In partCNCUse.partCutouts Where Math.Abs(a.cutoutDepth) < partCNCUse.partThickness And a.cutoutDepth < 0).ToList

        ' numberAll counts how many of the nine categories are present, not how many items there
        ' are. A part with twelve edge drillings and three blind face-1000 drillings gives 2. A
        ' result of 0 later lets the contour and mitres go into whichever file is being written.
        Dim numberAll As Integer = 0
        If drillTop.Count > 0 Then
            drillingCBottom = 1
            numberAll = numberAll + 1
        End If
        If drillTopHole.Count > 0 Then
            drillBottomSub = 1
            numberAll = numberAll + 1
        End If
        If drillTopLine.Count > 0 Then
            drillTopSub = 1
            numberAll = numberAll + 1
        End If
        If drillBottom.Count > 0 Then
            ' This routine only sets hDrillfound to True and does not clear it, so it reports edge
            ' drillings seen in this or an earlier call.
            hDrillfound = True
            drillRight = 1
            numberAll = numberAll + 1
        End If
        If cutouts.Count > 0 Then
            aSaw = 1
            numberAll = numberAll + 1
        End If
        If cutoutStart2.Count > 0 Then
            ' Through cutouts raise drillBottomSub as well as grooveTopSub, so they take part in
            ' the same file choice as through drillings.
            grooveTopSub = 1
            drillBottomSub = 1
            numberAll = numberAll + 1
        End If
        If cutoutsV.Count > 0 Then
            drillBottomSide = 1
            numberAll = numberAll + 1
        End If
        If grooveTop.Count > 0 Then
            grooveCBottom = 1
            numberAll = numberAll + 1
        End If
        If grooveTopSidePos.Count > 0 Then
            drillingCHBottom = 1
            numberAll = numberAll + 1
        End If

        ' These three flags are cleared after numberAll was counted, so under startBox numberAll
        ' still includes those categories while the file-choice tests below no longer see them.
        If startBox = True Then drillBottomSide = 0 : grooveTopSub = 0 : aSaw = 0

        ' standardResult is True only when partDisplay.outPathASaw is non-empty and names an
        ' existing file. It is used only by two skip cases for edge drillings in file 7.
        Dim lookStandardResult As String = My.Forms.partDisplay.outPathASaw
        Dim standardResult As Boolean = False

        If lookStandardResult <> "" And System.IO.File.Exists(lookStandardResult) = True Then
            standardResult = True
        End If

        Dim partSizeXYWasSwitched As Boolean = False

        ' The pairs 2/3 and 46/47 are exchanged only when the grain is rotated, inikeepSizeGrain
        ' is "2" and column 2 is smaller than column 3. partSizeXYWasSwitched lets restoreState
        ' swap them back exactly once. For example, 400 x 600 becomes 600 x 400 for this file and
        ' 400 x 600 again afterwards.
        If partCNCUse.partGrainRotated Then
            ' The comparison uses the numeric values in columns 2 and 3. Columns 46 and 47
            ' are swapped together with them.
            If inikeepSizeGrain = "2" And valFromString(partCNCUse.partListArray(2)) < valFromString(partCNCUse.partListArray(3)) Then
                Dim helpPartComplete As String

                ' >>>>> ATTENTION: switching the part size also switches faces and edges
                helpPartComplete = partCNCUse.partListArray(2)
                partCNCUse.partListArray(2) = partCNCUse.partListArray(3)
                partCNCUse.partListArray(3) = helpPartComplete

                helpPartComplete = partCNCUse.partListArray(46)
                partCNCUse.partListArray(46) = partCNCUse.partListArray(47)
                partCNCUse.partListArray(47) = helpPartComplete

                partSizeXYWasSwitched = True

            End If
        End If

        If partCNCUse.partName = nameRW Then
            drillingCBottom = drillingCBottom
        End If

        ' w2 picks the file that gets the contour and mitres, and mitreTop picks the file for
        ' through drillings and through cutouts. Both use 0 for top, 1 for bottom and 2 for top
        ' with blind top work. This branch moves both to the bottom file when the top face has no
        ' blind drilling, groove or partial cutout but other work exists. For example, a part with
        ' only blind face-1001 drillings gets w2 = 1 unless a setting below pulls it back.
        If drillingCBottom = 0 And grooveCBottom = 0 And aSaw = 0 And (drillTopSub > 0 Or drillingCHBottom > 0 Or drillBottomSide > 0) Then
            'if no drill on top write the drilling in a separate file
            w2 = 1
            mitreTop = 1
            ' When DrillThroughAlwaysTop is "1", the through work and contour stay in the top file
            ' even though the top face has nothing else.
            If INI.Lesen("CNC", "DrillThroughAlwaysTop", iniTelteDex) = "1" Then
                w2 = 0
                mitreTop = 0
            End If

            ' For the part named nameBodenUnten, the setting BottomFormatTop = "1" keeps
            ' formatting in the top file.
            If partCNCUse.partName = nameBodenUnten And INI.Lesen("CNC", "BottomFormatTop", iniTelteDex) = "1" Then
                'format in top
                w2 = 0
                mitreTop = 0
            End If

            ' The angle test is true when exactly one of Y and Y1 is positive, or, for parts with
            ' rotateOnCNC = 1, exactly one of X and X1. For example, Y1 = 45 with Y = 0 keeps the
            ' work on top, while Y1 = 45 with Y = 45 does not. This applies only when the angular
            ' saw is not its own file.
            If INIAngularSawOwnFile <> "True" And INI.Lesen("CNC", "ClamexPositiveAngleOnly", iniTelteDex) = "1" And ((partLengthY1 > 0 And partLengthY <= 0) Or (partLengthY1 <= 0 And partLengthY > 0) Or (partLengthX1 <= 0 And partLengthX > 0 And partCNCUse.rotateOnCNC = 1) Or (partLengthX1 > 0 And partLengthX <= 0 And partCNCUse.rotateOnCNC = 1)) Then
                'if Clamex in angular no cut top
                w2 = 0
                mitreTop = 0
            End If

        ElseIf partCNCUse.partName = nameRW And drillBottomSub = 1 And drillingCBottom = 0 And grooveCBottom = 0 And aSaw = 0 And drillTopSub = 0 And drillingCHBottom = 0 And drillBottomSide = 0 Then
            ' The part named nameRW whose only work is through holes or through cutouts is written
            ' from the bottom.
            w2 = 1
            mitreTop = 1
        End If

        ' This check runs after the branches above and overrides them. The bottom part with a
        ' positive Y or Y1 and at least one drilling from the first pattern filter is formatted on
        ' top.
        If partCNCUse.partName = nameBodenUnten And (partLengthY1 > 0 Or partLengthY > 0) And drillBottomClamex.Count > 0 Then
            w2 = 0
            mitreTop = 0
        End If

        ' Example: X = -45, Y = 0, X1 = 0 and Y1 = -45 are all at most 0 and one is negative. That
        ' selects the bottom file and sets partAngleNegIN0. Because Y is not negative, the first
        ' inner test fails, and with mitrePositiv = 0 the ElseIf below returns both to 0.
        If drillTopSub = 0 And drillingCHBottom = 0 And drillBottomSide = 0 And drillingCBottom = 0 And grooveCBottom = 0 And aSaw = 0 And (partLengthX <= 0 And partLengthY <= 0 And partLengthX1 <= 0 And partLengthY1 <= 0 And (partLengthX < 0 Or partLengthY < 0 Or partLengthX1 < 0 Or partLengthY1 < 0)) Then
            'mitre only, but the angle is negative: write bottom and top file and set the marker
            w2 = 1
            mitreTop = 1
            partAngleNegIN0 = True

            ' When both Y and Y1 are negative and X and X1 are not, this setting keeps the work on
            ' top, unless the angular saw has its own file.
            If INIAngularSawOwnFile <> "True" And INI.Lesen("CNC", "ClamexPositiveAngleOnly", iniTelteDex) = "1" And partLengthY1 < 0 And partLengthY < 0 And partLengthX1 >= 0 And partLengthX >= 0 Then
                w2 = 0
                mitreTop = 0
            ElseIf mitrePositiv = 0 Then
                w2 = 0
                mitreTop = 0
            End If

        ElseIf partCNCUse.partName = nameBodenOben And drillTopSub = 0 And drillingCHBottom = 0 And drillBottomSide = 0 And drillingCBottom = 0 And grooveCBottom = 0 And aSaw = 0 And (drillBottomClamex.Count = drillBottom.Count Or drillBottomTenso.Count = drillBottom.Count) And drillBottom.Count > 0 Then
            ' The part named nameBodenOben whose only work is edge drillings goes to the bottom
            ' when all of those drillings match one of the two pattern filters, which the equal
            ' counts show. The tests below return it to the top when one side alone is angled or
            ' when there is no angle at all.
            w2 = 1
            mitreTop = 1

            If INI.Lesen("CNC", "ClamexPositiveAngleOnly", iniTelteDex) = "1" And ((partLengthY1 > 0 And partLengthY <= 0) Or (partLengthY1 <= 0 And partLengthY > 0) Or (partLengthX1 <= 0 And partLengthX > 0 And partCNCUse.rotateOnCNC = 1) Or (partLengthX1 > 0 And partLengthX <= 0 And partCNCUse.rotateOnCNC = 1)) Then
                'if Clamex in angular no cut top
                w2 = 0
                mitreTop = 0
            ElseIf partLengthY1 = 0 And partLengthY = 0 And partLengthX1 = 0 And partLengthX = 0 Then
                'no angle, no cut top
                w2 = 0
                mitreTop = 0
            End If

        End If

        ' This runs after all the choices above. Whenever the top face has blind work and there is
        ' no blind bottom work, no side-positioned groove and no negative cutout, both values
        ' become 2 whatever was chosen before. For example, a part with only a top groove gets w2
        ' = 2.
        If drillTopSub = 0 And drillingCHBottom = 0 And drillBottomSide = 0 And (drillingCBottom > 0 Or grooveCBottom > 0 Or aSaw > 0) Then
            w2 = 2
            mitreTop = 2
        End If

        ' aSawTop is set by any nonzero Y, X1 or Y1, or by a nonzero X that is not 9999 unless
        ' CutOutInASAW is "1". Example: on a non-rectangular part with X = 9999 and the rest 0,
        ' there is no cut when the setting is off. When it is on, aSawTop = 1 and X is reset to 0
        ' for the tag tests.
        If ((partLengthX <> 9999 Or INI.Lesen("CNC", "CutOutInASAW", iniTelteDex) = "1") And partLengthX <> 0) Or partLengthX1 <> 0 Or partLengthY <> 0 Or partLengthY1 <> 0 Then
            aSawTop = 1
            If cncAngularSawOnly = True Then
                workCAngular = workCAngular + 1
            End If

            If partCNCUse.partNonRectangular = 1 And partLengthX = 9999 Then partLengthX = 0
        End If

        ' This setting is compared with "True", not "1". cutoutTop later skips the early contour
        ' and clears workCTop at the start of the cutout section of the cutout file.
        If INI.Lesen("CNC", "CutOutOwnFile", iniTelteDex) = "True" And (bottomCNC >= 20) Then
            cutoutTop = 1
        End If

        ' When edge drillings or the angular saw get their own file, only an explicit bottom
        ' choice survives. A value of 2 becomes 0, so tests such as "w2 = 0 And bottomCNC = 0"
        ' further down now match.
        If (INIHDrillInOwnFile = "True" Or ININesting = "True") And drillRight = 1 Then
            If w2 <> 1 Then
                w2 = 0
            End If
        ElseIf INIAngularSawOwnFile = "True" And aSawTop = 1 Then
            If w2 <> 1 Then
                w2 = 0
            End If
        End If

        ' The offsets are read before the handle check below zeroes an edge column, so a handle
        ' edge still supplies its offset for this file. Files other than top and bottom get zero
        ' offsets.
        If bottomCNC = 1 Then
            panelOffsetEdgeLeft = valFromString(partCNCUse.partListArray(10))
            panelOffsetEdgeFront = valFromString(partCNCUse.partListArray(7))
        ElseIf bottomCNC = 0 Then
            panelOffsetEdgeLeft = valFromString(partCNCUse.partListArray(16))
            panelOffsetEdgeFront = valFromString(partCNCUse.partListArray(7))
        Else
            panelOffsetEdgeLeft = 0
            panelOffsetEdgeFront = 0
        End If

        changeVarsUI.addToTimeStr(DateDiff("S", timerstart0, Now).ToString + "CNC Start")

        Dim INICNC2NoEdgesSave As String
        ' The saved value is put back at restoreState, but only when the door-first case changed
        ' it.
        INICNC2NoEdgesSave = INICNC2NoEdges

        If UCase(useINIFormatDoorFirst) = "TRUE" Then
            ' Formatting from the other side keeps the contour in the top file and turns
            ' INICNC2NoEdges off for the length of this call.
            w2 = 0
            INICNC2NoEdges = "False"
        End If

        ' Only the first of columns 12, 6, 15 and 9 that contains nameHandle is handled, and the
        ' column after it is set to "0". For example, if column 6 has the handle and column 12
        ' does not, column 7 becomes "0". This change is not undone at the end.
        If partCNCUse.partListArray(12).Contains(nameHandle) Then
            partCNCUse.partListArray(13) = "0"
        ElseIf partCNCUse.partListArray(6).Contains(nameHandle) Then
            partCNCUse.partListArray(7) = "0"
        ElseIf partCNCUse.partListArray(15).Contains(nameHandle) Then
            partCNCUse.partListArray(16) = "0"
        ElseIf partCNCUse.partListArray(9).Contains(nameHandle) Then
            partCNCUse.partListArray(10) = "0"
        End If

        If partCNCUse.idPartStr.Contains(nameCoverUp) Then INICNC2NoEdges = INICNC2NoEdges

        ' These copies are written back at the very end, on both the normal and the TLF path,
        ' which undoes every mirror and swap applied to the angles below.
        Dim angleSaveFrontprop As Double = partCNCUse.angleFrontprop
        Dim angleSaveBackprop As Double = partCNCUse.angleBackprop
        Dim angleSaveLeftprop As Double = partCNCUse.angleLeftprop
        Dim angleSaveRightprop As Double = partCNCUse.angleRightprop
        ' Drawer-box parts with equal front and back angles of plus or minus 45 have their four
        ' angles rotated by one place. For example, front = back = 45 with left = right = 0 gives
        ' left 45, front 0, right 45, back 0.
        If (partCNCUse.partName = nameDrawerboxSideLeft Or partCNCUse.partName = nameDrawerboxSideRight Or partCNCUse.partName = nameDrawerboxFront Or partCNCUse.partName = nameDrawerboxBack) And angleSaveFrontprop = angleSaveBackprop And Math.Abs(angleSaveFrontprop) = 45 Then
            INICNC2NoEdges = INICNC2NoEdges
            Dim switchAngleLeft As Double = partCNCUse.angleLeftprop
            partCNCUse.angleLeftprop = partCNCUse.angleFrontprop
            partCNCUse.angleFrontprop = partCNCUse.angleRightprop
            partCNCUse.angleRightprop = partCNCUse.angleBackprop
            partCNCUse.angleBackprop = switchAngleLeft
        End If

        'Orientation: which face is up depends on the bottom/top file
        If bottomCNC = 1 Then

            ' The bottom file sees the part turned over, so left and right swap and every angle
            ' changes sign. For example, left 30, right -15, front 45 becomes left 15, right -30,
            ' front -45.
            Dim switchAngleLeft As Double = partCNCUse.angleLeftprop
            partCNCUse.angleLeftprop = -1 * (partCNCUse.angleRightprop)
            partCNCUse.angleRightprop = -1 * switchAngleLeft
            partCNCUse.angleFrontprop = -1 * partCNCUse.angleFrontprop
            partCNCUse.angleBackprop = -1 * partCNCUse.angleBackprop

        ElseIf INIAngularSawOwnFile = "True" And aSawTop = 1 And bottomCNC = 2 And partCNCUse.angleFrontprop <= 0 And partCNCUse.angleBackprop <= 0 And partCNCUse.angleRightprop <= 0 And partCNCUse.angleLeftprop <= 0 Then
            'put all upside down for angular saw
            Dim switchAngleLeft As Double = partCNCUse.angleLeftprop
            partCNCUse.angleLeftprop = -1 * (partCNCUse.angleRightprop)
            partCNCUse.angleRightprop = -1 * switchAngleLeft
            partCNCUse.angleFrontprop = -1 * partCNCUse.angleFrontprop
            partCNCUse.angleBackprop = -1 * partCNCUse.angleBackprop

            ' Only the angular-saw file 2 with no positive angle gets the full turn-over.
            partWasRotated = True
        ElseIf INIAngularSawOwnFile = "True" And aSawTop = 1 And bottomCNC = 7 And partCNCUse.angleLeftprop * partCNCUse.angleRightprop <= 0 Then
            'put all upside down for angular saw
            Dim switchAngleLeft As Double = partCNCUse.angleLeftprop
            ' File 7 swaps only left and right, with sign change, when they have opposite signs or
            ' one is zero. For example, left 30, right -20 becomes left 20, right -30, while front
            ' and back are untouched.
            partCNCUse.angleLeftprop = -1 * (partCNCUse.angleRightprop)
            partCNCUse.angleRightprop = -1 * switchAngleLeft
            partWasRotated = True
        End If

        If UCase(useINIFormatDoorFirst) = "TRUE" And bottomCNC = 0 Then
            'switch the angles if part is used from the other side
            Dim switchAngleLeft As Double = partCNCUse.angleLeftprop
            ' The top file of a door-first part gets the same turn-over as a bottom file, because
            ' the part is machined from its other side.
            partCNCUse.angleLeftprop = -1 * (partCNCUse.angleRightprop)
            partCNCUse.angleRightprop = -1 * switchAngleLeft
            partCNCUse.angleFrontprop = -1 * partCNCUse.angleFrontprop
            partCNCUse.angleBackprop = -1 * partCNCUse.angleBackprop

        ElseIf UCase(useINIFormatDoorFirst) = "TRUE" And bottomCNC = 1 And mitrePositiv = 0 Then
            'when mirroring the part a negative angle has to stay negative after the change
            partAngleNegIN0 = True
        End If

        ' For an all-mitre part with every value -45 and the negative marker set, the top file
        ' inverts all four angles. Angles of -45 become 45 here and are restored at the end.
        If partAngleNegIN0 And partLengthY1 = -45 And partLengthY = -45 And partLengthX = -45 And partLengthX1 = -45 And bottomCNC = 0 Then
            partCNCUse.angleLeftprop = -1 * partCNCUse.angleLeftprop
            partCNCUse.angleRightprop = -1 * partCNCUse.angleRightprop
            partCNCUse.angleBackprop = -1 * partCNCUse.angleBackprop
            partCNCUse.angleFrontprop = -1 * partCNCUse.angleFrontprop
        End If

        'Start the CNC File
        If sort3dc = 3 Then
            'write the normal contour in a TLF file
            writeCNCFileTLF(bottomCNC, w2, mitreTop, drillingCBottom, drillTopSub, drillBottomSub, grooveCBottom, drillingCHBottom, aSaw, drillBottomSide, grooveTopSub)
            ' The TLF path goes on at restoreState, which puts back INICNC2NoEdges, the swapped
            ' size columns and the angles.
            GoTo restoreState
        End If

        changeVarsUI.addToTimeStr(DateDiff("S", timerstart0, Now).ToString + "Header Start")

        calcXandYTopBottom(bottomCNC)

        ' hDrillEdgeID is derived from the file number. The top file gives -2, the bottom file -1,
        ' file 2 gives 0 and file 3 gives 1.
        hDrillEdgeID = bottomCNC - 2

        writeHeader(w, bottomCNC)

        changeVarsUI.addToTimeStr(DateDiff("S", timerstart0, Now).ToString + "Header 2 Start")

        'writeHeader2 corrects the orientation to allow mirroring, so the contour has to be written before it
        If header2 = 1 Then

            ' In door-first mode the top counter is set before anything is written, so this file
            ' counts as having top work even if nothing else follows.
            If UCase(useINIFormatDoorFirst) = "TRUE" Then workCTop = 1
            ' And binds tighter than Or, so this reads w2 = bottomCNC Or (w2 = 2 And bottomCNC =
            ' 0). With w2 = 2, the contour appears in the top file but not in the bottom file.
            If formatPart = True And (w2 = bottomCNC Or w2 = 2 And bottomCNC = 0) Then
                writeContour(w, bottomCNC, True)

                writeHeader2(w, bottomCNC, True)
                If (INIHDrillInOwnFile = "True" Or ININesting = "True") And drillRight = 1 And w2 = 0 Then workCTop = 1
                If INIAngularSawOwnFile = "True" And aSawTop = 1 And w2 = 0 Then workCTop = 1
            Else
                writeHeader2(w, bottomCNC, False)
            End If

            ' In this header2 branch the start tags come after the contour and header2. In the
            ' other branch they come before any contour.
            zeilenSchreiben("<startCNC>")

            zeilenSchreiben("<startPart>")

        Else
            zeilenSchreiben("<startCNC>")
            changeVarsUI.addToTimeStr(DateDiff("S", timerstart0, Now).ToString + "startCNC Ende")

            zeilenSchreiben("<startPart>")
            changeVarsUI.addToTimeStr(DateDiff("S", timerstart0, Now).ToString + "startPart Ende")

            changeVarsUI.addToTimeStr(DateDiff("S", timerstart0, Now).ToString + "Mitre First Start")

            ' mitreFirst = 3 writes a tag for every nonzero angle before the contour, whatever its
            ' sign. Unlike the other mitre blocks it changes no work counter and no tcnC.
            If mitreFirst = 3 And formatAlone = False Then
                initializeEVar()
                Dim helpi As Integer = 0
                'angles first
                If partCNCUse.angleLeftprop <> 0 Then
                    zeilenSchreiben("<mitreLeft>")
                    helpi = 1
                End If
                If partCNCUse.angleRightprop <> 0 Then
                    zeilenSchreiben("<mitreRight>")
                    helpi = 1
                End If
                If partCNCUse.angleBackprop <> 0 Then
                    zeilenSchreiben("<mitreBack>")
                    helpi = 1
                End If
                If partCNCUse.angleFrontprop <> 0 Then
                    zeilenSchreiben("<mitreFront>")
                    helpi = 1
                End If

                If helpi = 1 Then zeilenSchreiben("<EndMitre>")
            End If

            If UCase(useINIFormatDoorFirst) = "TRUE" Then workCTop = 1

            'order from the ini file
            If iniFBInvido = "1" Then
                ' With iniFBInvido = "1" the contour is written in every file, with no file-choice
                ' test and no counter change.
                writeContour(w, bottomCNC, False)
            ElseIf formatLast <> 1 And cutoutTop <> 1 Or (formatAlone = True) Then
                ' numberAll = 0 lets any file write the contour. For example, a mitre-only part
                ' writes it in the bottom file too, when formatPart holds and nesting is off or
                ' there are no edge drillings.
                If formatPart = True And (ININesting <> "True" Or drillRight = 0) And (w2 = bottomCNC Or w2 = 2 And bottomCNC = 0 Or numberAll = 0) Then
                    writeContour(w, bottomCNC, False)
                    If (INIHDrillInOwnFile = "True" Or ININesting = "True") And drillRight = 1 And w2 = 0 Then
                        workCTop = 1
                    ElseIf w2 = bottomCNC And bottomCNC = 1 And mitrePositiv = 1 Then
                        workCBottom = 1
                    End If

                ElseIf formatPart = True And INIAngularSawOwnFile = "True" And aSawTop = 1 And (w2 = bottomCNC Or w2 = 2 And bottomCNC = 0) Then
                    'angular saw top in this file
                    writeContour(w, bottomCNC, False)

                    workCTop = 1

                ElseIf formatPart = True And ININesting = "True" And bottomCNC = 0 And drillRight = 1 Then
                    writeContour(w, bottomCNC, False)
                    workCTop = 1

                ElseIf formatPart = False And INIFormatCutoutsOnly = "True" And (w2 = bottomCNC Or w2 = 2 And bottomCNC = 0) Then
                    ' When the part itself is not formatted, the cutout-only setting writes just
                    ' part of the contour, and aSawTop is passed on. Only non-rectangular parts
                    ' count this as work, on top or bottom by file.
                    writeContourPartly(w, bottomCNC, False, aSawTop)

                    If partCNCUse.partNonRectangular = 1 Then
                        If bottomCNC = 0 Then
                            workCTop = 1
                        Else
                            workCBottom = 1
                        End If

                    End If
                ElseIf (isFormatted = False Or INIExportLayoutASaw <> INIExportLayout) And formatPart = False And INIFormatCutoutsOnly = "True" And INIAngularSawOwnFile = "True" And aSawTop = 1 And (partCNCUse.partListArray(24) = "9999") Then
                    ' Column 24 is changed from "9999" to "0" in the part list before the partial
                    ' contour, and this is not undone at the end of the call.
                    partCNCUse.partListArray(24) = "0"
                    writeContourPartly(w, bottomCNC, False, aSawTop)

                    If partCNCUse.partNonRectangular = 1 Then
                        If bottomCNC = 0 Then
                            workCTop = 1
                        Else
                            workCBottom = 1
                        End If

                    End If
                ElseIf (isFormatted = False Or INIExportLayoutASaw <> INIExportLayout) And formatPart = False And INI.Lesen("CNC", "CutOutInASAW", iniTelteDex) = "1" And INIAngularSawOwnFile = "True" And aSawTop = 1 And (partCNCUse.partListArray(24) = "9999") Then
                    partCNCUse.partListArray(24) = "0"
                    ' The cutout-only setting is forced to "True" just for this partial contour
                    ' and then put back, so later tests in this call see the original value.
                    Dim INIFormatCutoutsOnlySave As String = INIFormatCutoutsOnly
                    INIFormatCutoutsOnly = "True"
                    writeContourPartly(w, bottomCNC, False, aSawTop)
                    INIFormatCutoutsOnly = INIFormatCutoutsOnlySave

                    If partCNCUse.partNonRectangular = 1 Then
                        If bottomCNC = 0 Then
                            workCTop = 1
                        Else
                            workCBottom = 1
                        End If
                    End If
                ElseIf formatAlone Then
                    'formatAlone without mitre
                    writeContour(w, bottomCNC, False)
                    workCTop = 1
                ElseIf INI.Lesen("CNC", "FormatAllFirst", iniTelteDex) = "1" And INI.Lesen("CNC", "FormatCutoutsOnlyAsPocket", iniTelteDex) = "1" Then
                    writeContourPartly(w, bottomCNC, False, aSawTop)
                End If
            End If
        End If

        'rebates first
        If INIRebateFirst = "1" And formatAlone = False Then
            ' Rebates written here are skipped by both later groove loops. Bottom-side rebates
            ' (groovePosZ 0) go to the bottom file and raised ones (groovePosZ above 0) to the top
            ' file.
            For Each dg In partCNCUse.partGrooves
                ' The empty branch skips every groove whose pattern name is not REBATE.
                If INIRebateFirst = "1" And dg.groovePatternName.ToUpper <> "REBATE" Then
                ElseIf dg.groovePosZ = 0 And bottomCNC = 1 Then
                    writeGroove(w, dg, bottomCNC)
                    workCBottom = workCBottom + 1
                ElseIf dg.groovePosZ > 0 And bottomCNC = 0 Then
                    writeGroove(w, dg, bottomCNC)
                    workCTop = workCTop + 1
                End If
            Next
        End If

        changeVarsUI.addToTimeStr(DateDiff("S", timerstart0, Now).ToString + "Mitre First Start")

        ' The first-mitre block runs only when the angular saw has no own file, or when this is an
        ' angular-saw-only run with an angular cut.
        If mitreFirst = 1 And formatAlone = False And (INIAngularSawOwnFile <> "True" Or (INIAngularSawOwnFile = "True" And aSawTop = 1 And cncAngularSawOnly)) Then
            'First Mitre Cut
            initializeEVar()

            Dim helpi As Integer = 0

            ' Positive-mitre mode writes only positive angles and counts each one on the file's
            ' own side. INIRotate180 = "1" swaps the left/right and front/back tags.
            If mitrePositiv = 1 Then
                If partCNCUse.angleLeftprop > 0 Then
                    If INIRotate180 = "1" Then
                        zeilenSchreiben("<mitreRight>")
                    Else
                        zeilenSchreiben("<mitreLeft>")
                    End If

                    helpi = 1
                    ' tcnC counts the mitre cuts written, and eVar.id takes the running number.
                    ' The front cut does not advance tcnC.
                    tcnC = tcnC + 1
                    eVar.id = tcnC
                    If bottomCNC = 1 Then
                        workCBottom = 1
                    Else
                        workCTop = 1
                    End If

                End If
                If partCNCUse.angleRightprop > 0 Then
                    If INIRotate180 = "1" Then
                        zeilenSchreiben("<mitreLeft>")
                    Else
                        zeilenSchreiben("<mitreRight>")
                    End If

                    helpi = 1
                    tcnC = tcnC + 1
                    eVar.id = tcnC
                    If bottomCNC = 1 Then
                        workCBottom = 1
                    Else
                        workCTop = 1
                    End If
                End If
                If partCNCUse.angleBackprop > 0 Then
                    If INIRotate180 = "1" Then
                        zeilenSchreiben("<mitreFront>")
                    Else
                        zeilenSchreiben("<mitreBack>")
                    End If

                    helpi = 1
                    tcnC = tcnC + 1
                    eVar.id = tcnC
                    If bottomCNC = 1 Then
                        workCBottom = 1
                    Else
                        workCTop = 1
                    End If
                End If
                If partCNCUse.angleFrontprop > 0 Then
                    If INIRotate180 = "1" Then
                        zeilenSchreiben("<mitreBack>")
                    Else
                        zeilenSchreiben("<mitreFront>")
                    End If

                    helpi = 1
                    If bottomCNC = 1 Then
                        workCBottom = 1
                    Else
                        workCTop = 1
                    End If
                End If

                If helpi = 1 Then zeilenSchreiben("<EndMitre>")

            ElseIf partAngleNegIN0 = False Or w2 = bottomCNC Or (w2 = 2 And bottomCNC = 0 And INIAngularSawOwnFile <> "True") Or (INIAngularSawOwnFile = "True" And aSawTop = 1 And cncAngularSawOnly = True And bottomCNC = 2) Then
                If (w2 = 0 And bottomCNC = 0) Or w2 = bottomCNC Or (w2 = 2 And bottomCNC = 0 And INIAngularSawOwnFile <> "True") Or (INIAngularSawOwnFile = "True" And aSawTop = 1 And cncAngularSawOnly = True And bottomCNC = 2) Then
                    If partCNCUse.angleLeftprop <> 0 Then
                        ' The offset change is applied only for the length of the tag. For
                        ' example, INIAddLength "10" adds 5 to alx1 before the tag, and the same 5
                        ' is taken off right after it.
                        If formatPart And isFormattedInThisFile And panelOffset <> "1" Then ' add part extra size for offset
                            alx1 = alx1 + valFromString(INIAddLength) / 2
                        End If

                        If INIRotate180 = "1" Then
                            zeilenSchreiben("<mitreRight>")
                        Else
                            zeilenSchreiben("<mitreLeft>")
                        End If

                        If formatPart And isFormattedInThisFile And panelOffset <> "1" Then ' remove this part extra size for offset
                            alx1 = alx1 - valFromString(INIAddLength) / 2
                        End If
                        helpi = 1
                        ' A mitre counts as top work only when the part has nothing else and w2
                        ' chose the top file.
                        If numberAll = 0 And w2 = bottomCNC And w2 = 0 Then
                            workCTop = 1
                        End If
                        ' For the bottom file the mitre also counts when edge drillings are the
                        ' only other work. For example, numberAll = 1 with drillRight = 1 and w2 =
                        ' 1 sets workCBottom.
                        If (numberAll = 0 Or (numberAll = 1 And drillRight = 1)) And w2 = bottomCNC And w2 = 1 Then
                            workCBottom = 1
                        End If
                        tcnC = tcnC + 1
                        eVar.id = tcnC
                    End If

                    If partCNCUse.angleRightprop <> 0 Then
                        If eVar.x = 0 Then eVar.x = eVar.pl

                        If formatPart And isFormattedInThisFile And panelOffset <> "1" Then ' add part extra size for offset
                            arx1 = arx1 + valFromString(INIAddLength) / 2
                        End If

                        If INIRotate180 = "1" Then
                            zeilenSchreiben("<mitreLeft>")
                        Else
                            zeilenSchreiben("<mitreRight>")
                        End If

                        If formatPart And isFormattedInThisFile And panelOffset <> "1" Then ' remove this part extra size for offset
                            arx1 = arx1 - valFromString(INIAddLength) / 2
                        End If

                        helpi = 1
                        If numberAll = 0 And w2 = bottomCNC And w2 = 0 Then
                            workCTop = 1
                        End If
                        If (numberAll = 0 Or (numberAll = 1 And drillRight = 1)) And w2 = bottomCNC And w2 = 1 Then
                            workCBottom = 1
                        End If
                        tcnC = tcnC + 1
                        eVar.id = tcnC
                    End If

                    If partCNCUse.angleBackprop <> 0 Then
                        If formatPart And isFormattedInThisFile And panelOffset <> "1" Then ' add part extra size for offset
                            aby1 = aby1 + valFromString(INIAddLength) / 2
                        End If
                        If INIRotate180 = "1" Then
                            zeilenSchreiben("<mitreFront>")
                        Else
                            zeilenSchreiben("<mitreBack>")
                        End If

                        If formatPart And isFormattedInThisFile And panelOffset <> "1" Then ' remove this part extra size for offset
                            aby1 = aby1 - valFromString(INIAddLength) / 2
                        End If

                        helpi = 1
                        If numberAll = 0 And w2 = bottomCNC And w2 = 0 Then
                            workCTop = 1
                        End If
                        If (numberAll = 0 Or (numberAll = 1 And drillRight = 1)) And w2 = bottomCNC And w2 = 1 Then
                            workCBottom = 1
                        End If
                        tcnC = tcnC + 1
                        eVar.id = tcnC
                    End If
                    If partCNCUse.angleFrontprop <> 0 Then
                        If formatPart And isFormattedInThisFile And panelOffset <> "1" Then ' add part extra size for offset
                            afy1 = afy1 + valFromString(INIAddLength) / 2
                        End If
                        If INIRotate180 = "1" Then
                            zeilenSchreiben("<mitreBack>")
                        Else
                            zeilenSchreiben("<mitreFront>")
                        End If
                        If formatPart And isFormattedInThisFile And panelOffset <> "1" Then ' remove this part extra size for offset
                            afy1 = afy1 - valFromString(INIAddLength) / 2
                        End If

                        helpi = 1
                        If numberAll = 0 And w2 = bottomCNC And w2 = 0 Then
                            workCTop = 1
                        End If
                        If (numberAll = 0 Or (numberAll = 1 And drillRight = 1)) And w2 = bottomCNC And w2 = 1 Then
                            workCBottom = 1
                        End If
                    End If
                End If

                If helpi = 1 Then zeilenSchreiben("<EndMitre>")
            End If

        End If

        'write outline after starting with mitre
        If partCNCUse.partName = nameRW Then
            ' The outline tag for the part named nameRW follows the first mitres and comes before
            ' every cutout.
            zeilenSchreiben("<RWKontur>")
        End If

        changeVarsUI.addToTimeStr(DateDiff("S", timerstart0, Now).ToString + "Cutouts Start")

        ' formatAlone skips everything from here to the end tags: cutouts, drillings, grooves,
        ' late mitres, the late contour and the handle-edge grooves.
        If formatAlone = False Then

            ' In the cutout file the top counter starts from zero here, so it reflects only the
            ' cutouts written below.
            If cutoutTop = 1 Then workCTop = 0

            'Cutouts first
            If cutoutLast <> 1 Then
                ' The start and end cutout tags are written whenever the part has cutouts, even
                ' when no cutout in the list is written to this file.
                If partCNCUse.partCutouts.Count > 0 Then zeilenSchreiben("<StartCutOuts>")
                For Each dc1 In partCNCUse.partCutouts

                    ' For a left door machined door-first, a cutout deeper than -1 is turned
                    ' positive on the cutout object itself. For example, -8 becomes 8. mitreTop is
                    ' set to 0 for the rest of this call.
                    If dc1.cutoutDepth < 0 And bottomCNC = 0 And partCNCUse.partName = nameDoorLeft And dc1.cutoutDepth < -1 And INIFormatDoorFirst = "True" Then
                        dc1.cutoutDepth = -1 * dc1.cutoutDepth
                        mitreTop = 0
                    End If

                    ' The first matching branch wins, and empty branches drop the cutout. With the
                    ' own cutout file and thickness 19, normal files skip depths 19 and 1, while
                    ' file 20 skips depth 8 and writes depth 19.
                    If (INI.Lesen("CNC", "CutOutOwnFile", iniTelteDex) = "True" And bottomCNC < 20 And (dc1.cutoutDepth >= partCNCUse.partThickness Or dc1.cutoutDepth = 1)) Then
                        'through cutouts go to their own file
                    ElseIf INI.Lesen("CNC", "CutOutOwnFile", iniTelteDex) = "True" And bottomCNC >= 20 And (dc1.cutoutDepth < partCNCUse.partThickness And dc1.cutoutDepth > 1) Then
                        'only through cutouts in the cutout file
                    ElseIf INIAngularSawOwnFile = "True" And aSawTop = 1 And cncAngularSawOnly = True Then
                        'aSaw is cutting the whole part so no saw cut will be done on the parts
                    ElseIf dc1.cutoutString Is Nothing OrElse dc1.cutoutString.StartsWith("Nut") Then
                        'cutout from Divario14 and Clamex
                    ElseIf dc1.cutoutString.ToUpper.StartsWith(useLanguage.PartDisplayNutLanguage.ToUpper) Then
                        'special cutout, written as groove
                        Dim variables As String() = Split(Replace(dc1.cutoutString, useLanguage.PartDisplayNutLanguage & " - ", ""), "/")
                        ' After the language prefix and " - " are removed, the text is split on
                        ' "/" into start X, start Y, length X and length Y. With fewer than four
                        ' parts nothing is written.
                        If variables.Length > 3 Then
                            Dim cutStartX As Double = valFromString(variables(0))
                            Dim cutStartY As Double = valFromString(variables(1))
                            Dim cutLengthX As Double = valFromString(variables(2))
                            Dim cutLengthY As Double = valFromString(variables(3))
                            Dim cutEndX As Double = cutStartX + cutLengthX
                            Dim cutEndY As Double = cutStartY + cutLengthY
                            ' Only the two lengths swap, and the end point stays the same. For
                            ' example, "100/50/20/300" gives lengthX 300, lengthY 20, with the end
                            ' at 120, 350 before and after the swap.
                            If cutLengthY > cutLengthX Then
                                Dim cutHelp = cutLengthY
                                cutLengthY = cutLengthX
                                cutLengthX = cutHelp
                                cutEndX = cutStartX + cutLengthY
                                cutEndY = cutStartY + cutLengthX
                            End If
                            Dim cutDetpH = dc1.cutoutDepth
                            ' A positive depth becomes a top-file groove with normal (0, 0, 1). A
                            ' negative depth becomes a bottom-file groove with normal (0, 0, -1),
                            ' and the depth is passed with its sign.
                            If dc1.cutoutDepth > 0 And bottomCNC = 0 Then
                                'groove
                                Dim grooveH As New Groove(cutStartX, cutStartY, cutStartY, cutEndX, cutEndY, cutEndY, cutDetpH, cutLengthY, cutLengthX, "groove", New vec3DTC(0, 0, 1))

                                writeGroove(w, grooveH, bottomCNC)

                                workCTop = workCTop + 1
                            ElseIf dc1.cutoutDepth < 0 And bottomCNC = 1 Then
                                'groove
                                Dim grooveH As New Groove(cutStartX, cutStartY, cutStartY, cutEndX, cutEndY, cutEndY, cutDetpH, cutLengthY, cutLengthX, "groove", New vec3DTC(0, 0, -1))

                                writeGroove(w, grooveH, bottomCNC)

                                workCBottom = workCBottom + 1
                            End If
                        End If

                    ElseIf dc1.cutoutDepth > 0 And (bottomCNC = mitreTop Or bottomCNC = 0 And mitreTop = 2 Or bottomCNC >= 20) And (dc1.cutoutDepth >= partCNCUse.partThickness Or dc1.cutoutDepth = 1) Then
                        ' Through cutouts (depth at least the thickness, or exactly 1) go to the
                        ' file in mitreTop, to the top file when mitreTop is 2, or to the cutout
                        ' file. Types 1/101 become circles and 2/102 rectangles. A cutout of any
                        ' other type is still counted but nothing is written.
                        If dc1.cutoutType = 1 Or dc1.cutoutType = 101 Then
                            writeVPocketCircle(w, dc1, bottomCNC)
                        ElseIf dc1.cutoutType = 2 Or dc1.cutoutType = 102 Then
                            writeVPocketRectangle(w, dc1, bottomCNC)
                        End If

                        If mitreTop = 0 Or mitreTop = 2 Or bottomCNC >= 20 Then
                            workCTop = workCTop + 1
                        Else
                            workCBottom = workCBottom + 1
                        End If

                    ElseIf dc1.cutoutDepth < 0 And bottomCNC = mitreTop And (-dc1.cutoutDepth >= partCNCUse.partThickness Or dc1.cutoutDepth = 1) Then
                        ' A negative through cutout is written only in the file whose number
                        ' equals mitreTop.
                        If dc1.cutoutType = 1 Or dc1.cutoutType = 101 Then
                            writeVPocketCircle(w, dc1, bottomCNC)
                        ElseIf dc1.cutoutType = 2 Or dc1.cutoutType = 102 Then
                            writeVPocketRectangle(w, dc1, bottomCNC)
                        End If
                        If mitreTop = 0 Or mitreTop = 2 Then
                            workCTop = workCTop + 1
                        Else
                            workCBottom = workCBottom + 1
                        End If
                    ElseIf dc1.cutoutDepth > 0 And (bottomCNC = 0 And mitreTop <> 1 Or bottomCNC >= 20 Or bottomCNC = 0 And mitreTop = 2 Or bottomCNC = 1 And dc1.cutoutDepth = 1) And dc1.cutoutDepth <> 1 Then
                        ' Positive blind cutouts go to the top file unless mitreTop is 1, and to
                        ' the cutout file. For example, depth 8 with thickness 19 and mitreTop 0
                        ' is written on top.
                        If dc1.cutoutType = 1 Or dc1.cutoutType = 101 Then
                            writeVPocketCircle(w, dc1, bottomCNC)
                        ElseIf dc1.cutoutType = 2 Or dc1.cutoutType = 102 Then
                            writeVPocketRectangle(w, dc1, bottomCNC)
                        End If
                        workCTop = workCTop + 1
                    ElseIf dc1.cutoutDepth < 0 And (bottomCNC = 1 Or bottomCNC >= 20 And cutoutsV.Count = 0 Or bottomCNC = 0 And dc1.cutoutDepth = -1 And cutoutsV.Count = 0) And dc1.cutoutDepth <> 1 Then
                        ' Negative cutouts go to the bottom file. The cutout file takes them only
                        ' when cutoutsV is empty, and the top file takes only depth exactly -1,
                        ' also only when cutoutsV is empty.
                        If dc1.cutoutType = 1 Or dc1.cutoutType = 101 Then
                            writeVPocketCircle(w, dc1, bottomCNC)
                        ElseIf dc1.cutoutType = 2 Or dc1.cutoutType = 102 Then
                            writeVPocketRectangle(w, dc1, bottomCNC)
                        End If
                        workCBottom = workCBottom + 1
                    End If

                Next

                If partCNCUse.partCutouts.Count > 0 Then zeilenSchreiben("<EndCutOuts>")
            End If

            'grooves before drillings
            If INISawBeforeDrill = "1" Then
                ' With saw-before-drill, grooves come before drillings. Rebates already written
                ' first and the named cutout pattern skipped here are left out.
                For Each dg In partCNCUse.partGrooves
                    If INIRebateFirst = "1" And dg.groovePatternName.ToUpper = "REBATE" Then
                        'rebate is already written at the beginning
                    ElseIf dg.groovePatternName.ToUpper = "NUTCUTOUT111" Then
                    ElseIf dg.groovePosZ = 0 And bottomCNC = 1 Then
                        writeGroove(w, dg, bottomCNC)
                        workCBottom = workCBottom + 1
                    ElseIf dg.groovePosZ > 0 And bottomCNC = 0 And (INIRebateFirst <> "1" Or dg.groovePatternName.ToUpper <> "REBATE") Then
                        writeGroove(w, dg, bottomCNC)
                        workCTop = workCTop + 1
                    End If
                Next

                If partCNCUse.partGrooves.Count > 0 Then zeilenSchreiben("<EndGrooves>")
            End If

            changeVarsUI.addToTimeStr(DateDiff("S", timerstart0, Now).ToString + "Drilling Start")

            'Drillings sorted by face
            Dim sortedOnDrillFace = partCNCUse.partDrillings.OrderByDescending(Function(x) x.drillFace).ToList

            ' The default order is descending face: 1001, 1000, then 270, 180, 90, 0. hDrillFirst
            ' reverses this so that edge faces come before the vertical ones.
            If hDrillFirst = 1 Then sortedOnDrillFace = partCNCUse.partDrillings.OrderBy(Function(x) x.drillFace).ToList

            ' The setting drillSortAtEnd is wrapped in ";" so that each diameter matches whole.
            ' For example, "5;8.5" matches 8.5 but not 18.5.
            If drillSortByDiameter = 1 Then
                'diameters listed in the ini file are moved to the end
                Dim changeDrills As String = ";" & INI.Lesen("CNC", "drillSortAtEnd", iniTelteDex) & ";"
                For Each drillEnd In partCNCUse.partDrillings
                    ' The comma is replaced by a dot so the match works under a comma decimal
                    ' culture. The +500 stays on the drilling object, so later diameter tags and
                    ' comparisons in this call see 508.5, not 8.5.
                    If changeDrills.Contains(";" & Replace((drillEnd.drillDiameter.ToString), ",", ".") & ";") Then
                        drillEnd.drillDiameter += 500
                    End If
                Next

                ' Ignoring faces sorts by descending diameter, which puts the raised diameters
                ' first. Otherwise the raised diameters come last within each face.
                If INI.Lesen("CNC", "drillSortIgnoreFace", iniTelteDex) = "1" Then
                    sortedOnDrillFace = partCNCUse.partDrillings.OrderByDescending(Function(x) x.drillDiameter).ThenBy(Function(y) y.drillFace).ToList
                Else
                    sortedOnDrillFace = partCNCUse.partDrillings.OrderByDescending(Function(x) x.drillFace).ThenBy(Function(y) y.drillDiameter).ToList
                End If

            End If

            ' The face flags are reset for this file. The last-face and last-diameter markers are
            ' reset only when there is at least one drilling.
            drillTopSet = False : drillLeftSet = False : drillRightSet = False : drillFrontSet = False : drillBackSet = False : drillBottomSet = False
            If sortedOnDrillFace.Count > 0 Then
                zeilenSchreiben("<StartDrillings>")
                lastVDrillDia = -1
                lastHDrillDia = -1
                lastDrillFace = -1
            End If

            Dim isDrillingCLamexOrTenso As Boolean = False
            For Each dr1 In sortedOnDrillFace

                'end the previous face
                If lastDrillFace <> dr1.drillFace Or (lastVDrillDia <> dr1.drillDiameter And lastDrillFace >= 1000) Then
                    ' A group is closed when the face changes, or when a vertical face (1000 or
                    ' above) changes diameter. Nothing is closed before the first drilling, whose
                    ' last face is still -1. lastVDrillDia and lastHDrillDia are not assigned
                    ' elsewhere in this routine.
                    If lastDrillFace <> -1 Then
                        ' The edge-to-tag mapping depends on the file. On top and in file 2, face
                        ' 0 is Left and 180 is Right; in the bottom file they are swapped. Face 90
                        ' is Front and 270 is Back. A tag with a diameter suffix, such as
                        ' <ENDDRILLINGS_LEFT_8>, is used only when the layout lists it.
                        If lastDrillFace = 0 And bottomCNC = 0 Or lastDrillFace = 0 And bottomCNC = 2 Or lastDrillFace = 180 And bottomCNC = 1 Then
                            If listLayout.Contains("<ENDDRILLINGS_LEFT_" & Replace(lastHDrillDia, ",", ".") & ">") And lastHDrillDia > 0 Then
                                zeilenSchreiben("<EndDrillings_Left_" & lastHDrillDia.ToString & ">")
                            ElseIf listLayout.Contains("<ENDDRILLINGS_LEFT>") And lastHDrillDia > 0 Then
                                zeilenSchreiben("<EndDrillings_Left>")
                            End If
                        ElseIf lastDrillFace = 180 And bottomCNC = 0 Or lastDrillFace = 180 And bottomCNC = 2 Or lastDrillFace = 0 And bottomCNC = 1 Then
                            If listLayout.Contains("<ENDDRILLINGS_RIGHT_" & Replace(lastHDrillDia, ",", ".") & ">") And lastHDrillDia > 0 Then
                                zeilenSchreiben("<EndDrillings_Right_" & lastHDrillDia.ToString & ">")
                            ElseIf listLayout.Contains("<ENDDRILLINGS_RIGHT>") And lastHDrillDia > 0 Then
                                zeilenSchreiben("<EndDrillings_Right>")
                            End If
                        ElseIf lastDrillFace = 90 Then
                            If listLayout.Contains("<ENDDRILLINGS_FRONT_" & Replace(lastHDrillDia, ",", ".") & ">") And lastHDrillDia > 0 Then
                                zeilenSchreiben("<EndDrillings_Front_" & lastHDrillDia.ToString & ">")
                            ElseIf listLayout.Contains("<ENDDRILLINGS_FRONT>") And lastHDrillDia > 0 Then
                                zeilenSchreiben("<EndDrillings_Front>")
                            End If
                        ElseIf lastDrillFace = 270 Then
                            If listLayout.Contains("<ENDDRILLINGS_BACK_" & Replace(lastHDrillDia, ",", ".") & ">") And lastHDrillDia > 0 Then
                                zeilenSchreiben("<EndDrillings_Back_" & lastHDrillDia.ToString & ">")
                            ElseIf listLayout.Contains("<ENDDRILLINGS_BACK>") And lastHDrillDia > 0 Then
                                zeilenSchreiben("<EndDrillings_Back>")
                            End If
                        ElseIf lastDrillFace = 1000 And bottomCNC = 0 Or lastDrillFace = 1001 And bottomCNC = 1 Then
                            If listLayout.Contains("<ENDDRILLINGS_TOP_" & Replace(lastVDrillDia, ",", ".") & ">") And lastVDrillDia > 0 Then
                                zeilenSchreiben("<EndDrillings_Top_" & lastVDrillDia.ToString & ">")
                            ElseIf listLayout.Contains("<ENDDRILLINGS_TOP>") And lastVDrillDia > 0 Then
                                zeilenSchreiben("<EndDrillings_Top>")
                            End If
                        End If
                    End If
                    ' Only a face change clears the diameters. A diameter change on a vertical
                    ' face closes the group but keeps the face.
                    If lastDrillFace <> dr1.drillFace Then
                        lastHDrillDia = -1
                        lastVDrillDia = -1
                        lastDrillFace = dr1.drillFace
                    End If
                End If

                'FixChip drillings in top
                Dim INIHDrillInTopSaved As String = INIHDrillInTop
                ' Drillings whose pattern name starts with this prefix can temporarily force edge
                ' drilling into the top file. The saved value is put back at the end of this
                ' iteration.
                If dr1.drillPatternName.StartsWith("FixChip") And INI.Lesen("CNC", "FixChipInTop", iniTelteDex) = "1" Then INIHDrillInTop = "True"

                ' Once a matching connector drilling is seen, the flag stays True for every later
                ' drilling in the loop, including those of other patterns.
                If (dr1.drillPatternName.ToUpper.Contains("CLAMEX") Or dr1.drillPatternName.ToUpper.Contains("TENSO")) And INI.Lesen("CNC", "ClamexPositiveAngleOnly", iniTelteDex) = "1" Then
                    isDrillingCLamexOrTenso = True
                End If

                If UCase(useINIFormatDoorFirst) = "TRUE" Then
                    ' In door-first mode, handle drillings starting at Z1 = 0 and shallower than
                    ' the part are moved to face 1001 on the drilling object. This change is not
                    ' undone.
                    If dr1.drillPatternName.StartsWith(nameHandle) And dr1.drillPosZ1 = 0 And dr1.drillPosZ < partCNCUse.partThickness Then
                        dr1.drillFace = 1001
                    End If
                End If

                ' The branches below are tried in order and the first match handles the drilling.
                ' A through drilling on face 1000 is counted even when the angular saw cutting the
                ' whole part suppresses the write.
                If dr1.drillFace = 1000 And (bottomCNC = mitreTop Or (bottomCNC = 0 And mitreTop = 2)) And dr1.drilldepth >= partCNCUse.partThickness Then
                    'vertical drilling through the part
                    If (INIAngularSawOwnFile = "True" And aSawTop = 1 And cncAngularSawOnly = True) = False Then
                        writeVDrilling(w, dr1, bottomCNC)
                    End If

                    If mitreTop = 0 Or mitreTop = 2 Then
                        workCTop = workCTop + 1
                    Else
                        workCBottom = workCBottom + 1
                    End If

                ElseIf dr1.drillFace = 1001 And (bottomCNC = mitreTop Or (bottomCNC = 0 And mitreTop = 2)) And dr1.drilldepth >= partCNCUse.partThickness Then
                    'vertical drilling through the part
                    writeVDrilling(w, dr1, bottomCNC)

                    If mitreTop = 0 Or mitreTop = 2 Then
                        workCTop = workCTop + 1
                    Else
                        workCBottom = workCBottom + 1
                    End If
                ElseIf dr1.drillFace = 1000 And bottomCNC = 0 And dr1.drilldepth < partCNCUse.partThickness Then
                    ' Blind vertical drillings stay on their own face: 1000 in the top file and
                    ' 1001 in the bottom file.
                    writeVDrilling(w, dr1, bottomCNC)

                    workCTop = workCTop + 1
                ElseIf dr1.drillFace = 1001 And bottomCNC = 1 And dr1.drilldepth < partCNCUse.partThickness Then
                    writeVDrilling(w, dr1, bottomCNC)

                    workCBottom = workCBottom + 1
                ElseIf dr1.drillFace < 1000 And INIAngularSawOwnFile = "True" And aSawTop = 1 And isDrillingCLamexOrTenso = True And (dr1.drillPatternName.ToUpper.Contains("CLAMEX") Or dr1.drillPatternName.ToUpper.Contains("TENSO")) Then
                    ' The face is made non-negative on the drilling object itself, so a negative
                    ' face code stays positive for later files.
                    dr1.drillFace = Math.Abs(dr1.drillFace)

                    If cncAngularSawOnly = True And aSawTop = 1 Then
                        ' The front angle is flipped for a face-90 drilling in file 7 before the
                        ' skip tests, so the front-negative test for file 7 below no longer
                        ' matches. For example, -30 becomes 30 and the drilling is written. The
                        ' angle is restored at the end.
                        If partCNCUse.angleFrontprop < 0 And dr1.drillFace = 90 And bottomCNC = 7 Then
                            partCNCUse.angleFrontprop = partCNCUse.angleFrontprop * -1
                        End If

                        If partCNCUse.angleRightprop < 0 And dr1.drillFace = 180 And bottomCNC = 2 Then
                        ElseIf partCNCUse.angleLeftprop < 0 And dr1.drillFace = 0 And bottomCNC = 2 Then
                        ElseIf partCNCUse.angleLeftprop < 0 And dr1.drillFace = 180 And bottomCNC = 7 Then
                        ElseIf partCNCUse.angleRightprop < 0 And dr1.drillFace = 0 And bottomCNC = 7 Then
                        ElseIf partCNCUse.angleFrontprop < 0 And dr1.drillFace = 90 And bottomCNC = 2 Then
                        ElseIf partCNCUse.angleBackprop < 0 And dr1.drillFace = 270 And bottomCNC = 2 Then
                        ElseIf partCNCUse.angleFrontprop < 0 And dr1.drillFace = 90 And bottomCNC = 7 Then
                        ElseIf partCNCUse.angleBackprop < 0 And dr1.drillFace = 270 And bottomCNC = 7 Then
                        ElseIf partCNCUse.angleBackprop < 0 And dr1.drillFace = 180 And bottomCNC = 7 And standardResult Then
                        ElseIf partCNCUse.angleBackprop < 0 And dr1.drillFace = 0 And bottomCNC = 7 And standardResult Then
                        ElseIf logFileCNC = "Ralteto" And aSawTop = 1 And partCNCUse.angleRightprop = 0 And dr1.drillFace = 180 And bottomCNC <> 0 Then
                        ElseIf logFileCNC = "Ralteto" And aSawTop = 1 And partCNCUse.angleLeftprop = 0 And dr1.drillFace = 0 And bottomCNC <> 0 Then
                        Else
                            ' This branch is reached only when none of the empty skip cases above
                            ' matched, that is, when the drilling's side is not angled away from
                            ' the saw in file 2 or 7.
                            If partCNCUse.rotateOnCNC = 1 Then
                                writeHDrilling(w, dr1, bottomCNC, False)
                                workCHDrill = workCHDrill + 1
                            Else
                                writeHDrilling(w, dr1, bottomCNC, False)
                                workCHDrill = workCHDrill + 1
                            End If
                        End If
                    ElseIf logFileCNC = "Ralteto" And aSawTop = 1 Then
                        ' For the logFileCNC value tested here, outside an angular-saw-only run,
                        ' such drillings are written only in the top file, on a left or right edge
                        ' whose angle is zero.
                        If partCNCUse.angleRightprop = 0 And dr1.drillFace = 180 And bottomCNC = 0 Or partCNCUse.angleLeftprop = 0 And dr1.drillFace = 0 And bottomCNC = 0 Then
                            If partCNCUse.rotateOnCNC = 1 Then
                                writeHDrilling(w, dr1, bottomCNC, False)
                                workCHDrill = workCHDrill + 1
                            Else
                                writeHDrilling(w, dr1, bottomCNC, False)
                                workCHDrill = workCHDrill + 1
                            End If
                        Else
                            aSawTop = aSawTop
                        End If
                    End If

                ElseIf dr1.drillFace < 1000 And INIAngularSawOwnFile = "True" And aSawTop = 1 And (dr1.drillPatternName.ToUpper.Contains("CLAMEX") Or dr1.drillPatternName.ToUpper.Contains("TENSO")) Then

                    dr1.drillFace = Math.Abs(dr1.drillFace)

                    If cncAngularSawOnly = True And aSawTop = 1 And bottomCNC = 2 Then
                        ' CDbl throws if column 25 is not numeric. The mirror applies when w2
                        ' chose the bottom file, or when column 25 equals minus a positive left
                        ' angle.
                        If w2 = 1 Or (CDbl(partCNCUse.partListArray(25)) = -1 * partCNCUse.angleLeftprop And partCNCUse.angleLeftprop > 0) Then
                            'mirror left and right
                            If dr1.drillFace = 180 Then
                                dr1.drillFace = 0
                                ' Mirroring swaps faces 0 and 180 and reflects X about the part
                                ' length. For example, lengthXprop 600 and drillPosX 50 give 550.
                                dr1.drillPosX = partCNCUse.lengthXprop - dr1.drillPosX
                                dr1.drillPosX1 = partCNCUse.lengthXprop - dr1.drillPosX1
                            ElseIf dr1.drillFace = 0 Then
                                dr1.drillFace = 180
                                dr1.drillPosX = partCNCUse.lengthXprop - dr1.drillPosX
                                dr1.drillPosX1 = partCNCUse.lengthXprop - dr1.drillPosX1
                            End If

                            If dr1.drillFace = 0 And partCNCUse.angleLeftprop <> 0 Or dr1.drillFace = 180 And partCNCUse.angleRightprop <> 0 Then
                                writeHDrilling(w, dr1, bottomCNC, False)
                                workCHDrill = workCHDrill + 1
                            End If

                        ElseIf dr1.drillFace = 0 And partCNCUse.angleLeftprop <> 0 Or dr1.drillFace = 180 And partCNCUse.angleRightprop <> 0 Or dr1.drillFace = 90 And partCNCUse.angleFrontprop <> 0 Or dr1.drillFace = 270 And partCNCUse.angleBackprop <> 0 Then
                            ' Without a mirror, a drilling is written in the saw file only when
                            ' the side it sits on has a nonzero angle.
                            writeHDrilling(w, dr1, bottomCNC, False)
                            workCHDrill = workCHDrill + 1
                        End If
                    ElseIf (dr1.drillFace = 0 And partCNCUse.angleLeftprop = 0 Or dr1.drillFace = 180 And partCNCUse.angleRightprop = 0) And bottomCNC = 0 And w2 = 0 Then
                        ' A zero-angle side is drilled in the top file when w2 is 0. In the bottom
                        ' file with w2 = 1 the edges are swapped, so face 180 checks the left
                        ' angle and face 0 checks the right angle.
                        writeHDrilling(w, dr1, bottomCNC, False)
                        workCTop = workCTop + 1
                    ElseIf (dr1.drillFace = 180 And partCNCUse.angleLeftprop = 0 Or dr1.drillFace = 0 And partCNCUse.angleRightprop = 0) And bottomCNC = 1 And w2 = 1 Then
                        writeHDrilling(w, dr1, bottomCNC, False)
                        workCBottom = workCBottom + 1
                    End If

                ElseIf dr1.drillFace < 1000 And (dr1.drillFaceAngle <> 0 Or INIHDrillInTop = "True") And isDrillingCLamexOrTenso = True And (partCNCUse.angleLeftprop <> 0 Or partCNCUse.angleRightprop <> 0) And (dr1.drillPatternName.ToUpper.Contains("CLAMEX") Or dr1.drillPatternName.ToUpper.Contains("TENSO")) Then

                    'the comparison for clamex and angular cut must be face and angle
                    If partCNCUse.angleRightprop < 0 And dr1.drillFace = 180 And bottomCNC = 0 Then
                    ElseIf partCNCUse.angleLeftprop < 0 And dr1.drillFace = 0 And bottomCNC = 0 Then
                    ElseIf partCNCUse.angleLeftprop < 0 And dr1.drillFace = 180 And bottomCNC = 1 Then
                    ElseIf partCNCUse.angleLeftprop = 0 And dr1.drillFace = 180 And bottomCNC = 1 And isFormatted = True Then
                    ElseIf partCNCUse.angleRightprop = 0 And dr1.drillFace = 0 And bottomCNC = 1 And isFormatted = True Then
                    ElseIf partCNCUse.angleRightprop < 0 And dr1.drillFace = 0 And bottomCNC = 1 Then
                        'this side would be without a way so do nothing
                    Else
                        ' The empty branches above leave out drillings on a side with a negative
                        ' angle, and in formatted bottom files a side with a zero angle.
                        writeHDrilling(w, dr1, bottomCNC, False)

                        workCHDrill = workCHDrill + 1

                    End If

                ElseIf dr1.drillFace < 1000 And partCNCUse.rotateOnCNC = 1 And (dr1.drillFaceAngle <> 0 Or INIHDrillInTop = "True") And isDrillingCLamexOrTenso = True And (partCNCUse.angleBackprop <> 0 Or partCNCUse.angleFrontprop <> 0) And (dr1.drillPatternName.ToUpper.Contains("CLAMEX") Or dr1.drillPatternName.ToUpper.Contains("TENSO")) Then

                    ' For rotated parts, only a face-90 drilling under a negative front angle in
                    ' the top file is left out.
                    If partCNCUse.angleFrontprop < 0 And dr1.drillFace = 90 And bottomCNC = 0 Then

                    Else
                        writeHDrilling(w, dr1, bottomCNC, False)

                        workCHDrill = workCHDrill + 1

                    End If

                ElseIf (dr1.drillFace < 1000 And (INIHDrillInTop = "True" And bottomCNC = 0 And (mitreTop = 0 Or mitreTop = 2))) Or (INIHDrillInBottom = "True" And (w2 = 0 Or w2 = 2) And drillTopSub = 0 And bottomCNC = 0) Then
                    'HDrillings in Top
                    If ININesting <> "True" Then
                        ' With nesting the drilling is counted but not written here. The second
                        ' part of the condition sends edge drillings to the top file under
                        ' INIHDrillInBottom when w2 keeps the contour on top and there are no
                        ' blind face-1001 drillings.
                        writeHDrilling(w, dr1, bottomCNC, False)
                    End If

                    workCTop = workCTop + 1
                ElseIf dr1.drillFace < 1000 And ((INIHDrillInBottom = "True" And bottomCNC = 1 And Not mitreTop = 2) Or (INIHDrillInTop = "True" And w2 = 1 And bottomCNC = 1)) Then
                    'HDrillings in Bottom
                    If Not (INIHDrillInBottom = "True" And (w2 = 0 Or w2 = 2) And drillTopSub = 0) Or (ININesting = "True" And bottomCNC = 1) Then
                        ' Not covers only its own parentheses. In the bottom file a drilling is
                        ' skipped only when INIHDrillInBottom holds, w2 is 0 or 2, drillTopSub is
                        ' 0, nesting is off and drillingCHBottom is set.
                        writeHDrilling(w, dr1, bottomCNC, False)
                        workCBottom = workCBottom + 1
                    ElseIf INIHDrillInBottom = "True" And (w2 = 0 Or w2 = 2) And drillingCHBottom = 0 Then
                        writeHDrilling(w, dr1, bottomCNC, False)
                        workCBottom = workCBottom + 1
                    End If

                ElseIf dr1.drillFace < 1000 And (INIHDrillInOwnFile = "True" And bottomCNC = 2) Then
                    'HDrillings in an own file
                    writeHDrilling(w, dr1, bottomCNC, False)
                    ' File 2 takes every edge drilling that no earlier branch claimed, and each
                    ' one is counted.
                    workCHDrill = workCHDrill + 1
                ElseIf dr1.drillFace < 1000 And (INIHDrillInOwnFile = "True" And bottomCNC > 2) Then
                    'additional own file, count only what was written
                    Dim hDrillWritten As Boolean = False
                    writeHDrilling(w, dr1, bottomCNC, hDrillWritten)
                    If hDrillWritten Then
                        workCHDrill = workCHDrill + 1
                    End If
                ElseIf dr1.drillFace < 1000 And ININesting = "True" And bottomCNC = 1 Then
                    writeHDrilling(w, dr1, bottomCNC, False)
                    workCBottom = workCBottom + 1
                End If
                ' The prefix override from the start of the iteration is undone here, so it
                ' affects one drilling only.
                INIHDrillInTop = INIHDrillInTopSaved
            Next

            'end the last face
            If sortedOnDrillFace.Count > 0 Then
                ' Unlike the closing done inside the loop, this one falls back to a plain
                ' <EndDrillings>. For example, a last face of 1000 with diameter 5 in the top
                ' file, and neither top tag in the layout, writes <EndDrillings>.
                If listLayout.Contains("<ENDDRILLINGS_LEFT_" & Replace(lastHDrillDia, ",", ".") & ">") And lastHDrillDia > 0 And (lastDrillFace = 0 And bottomCNC = 0 Or lastDrillFace = 0 And bottomCNC = 2 Or lastDrillFace = 180 And bottomCNC = 1) Then
                    zeilenSchreiben("<EndDrillings_Left_" & lastHDrillDia.ToString & ">")
                ElseIf listLayout.Contains("<ENDDRILLINGS_LEFT>") And lastHDrillDia > 0 And (lastDrillFace = 0 And bottomCNC = 0 Or lastDrillFace = 0 And bottomCNC = 2 Or lastDrillFace = 180 And bottomCNC = 1) Then
                    zeilenSchreiben("<EndDrillings_Left>")
                ElseIf listLayout.Contains("<ENDDRILLINGS_RIGHT_" & Replace(lastHDrillDia, ",", ".") & ">") And lastHDrillDia > 0 And (lastDrillFace = 180 And bottomCNC = 0 Or lastDrillFace = 180 And bottomCNC = 2 Or lastDrillFace = 0 And bottomCNC = 1) Then
                    zeilenSchreiben("<EndDrillings_Right_" & lastHDrillDia.ToString & ">")
                ElseIf listLayout.Contains("<ENDDRILLINGS_RIGHT>") And lastHDrillDia > 0 And (lastDrillFace = 180 And bottomCNC = 0 Or lastDrillFace = 180 And bottomCNC = 2 Or lastDrillFace = 0 And bottomCNC = 1) Then
                    zeilenSchreiben("<EndDrillings_Right>")
                ElseIf listLayout.Contains("<ENDDRILLINGS_FRONT_" & Replace(lastHDrillDia, ",", ".") & ">") And lastHDrillDia > 0 And lastDrillFace = 90 Then
                    zeilenSchreiben("<EndDrillings_Front_" & lastHDrillDia.ToString & ">")
                ElseIf listLayout.Contains("<ENDDRILLINGS_FRONT>") And lastHDrillDia > 0 And lastDrillFace = 90 Then
                    zeilenSchreiben("<EndDrillings_Front>")
                ElseIf listLayout.Contains("<ENDDRILLINGS_BACK_" & Replace(lastHDrillDia, ",", ".") & ">") And lastHDrillDia > 0 And lastDrillFace = 270 Then
                    zeilenSchreiben("<EndDrillings_Back_" & lastHDrillDia.ToString & ">")
                ElseIf listLayout.Contains("<ENDDRILLINGS_BACK>") And lastHDrillDia > 0 And lastDrillFace = 270 Then
                    zeilenSchreiben("<EndDrillings_Back>")
                ElseIf listLayout.Contains("<ENDDRILLINGS_TOP_" & Replace(lastVDrillDia, ",", ".") & ">") And lastVDrillDia > 0 And (lastDrillFace = 1000 And bottomCNC = 0 Or lastDrillFace = 1001 And bottomCNC = 1) Then
                    zeilenSchreiben("<EndDrillings_Top_" & lastVDrillDia.ToString & ">")
                ElseIf listLayout.Contains("<ENDDRILLINGS_TOP>") And lastVDrillDia > 0 And (lastDrillFace = 1000 And bottomCNC = 0 Or lastDrillFace = 1001 And bottomCNC = 1) Then
                    zeilenSchreiben("<EndDrillings_Top>")
                Else
                    zeilenSchreiben("<EndDrillings>")
                End If
            End If

            ' With AlwaysWriteEndDrillings, a second <EndDrillings> may follow the one just
            ' written.
            If sortedOnDrillFace.Count > 0 And INI.Lesen("CNC", "AlwaysWriteEndDrillings", iniTelteDex) = "1" Then
                zeilenSchreiben("<EndDrillings>")
            End If

            changeVarsUI.addToTimeStr(DateDiff("S", timerstart0, Now).ToString + "Groove Start")

            ' The start tag is written whenever the part has grooves, before the back-rebate and
            ' groove loops, whether or not any groove goes into this file.
            If partCNCUse.partGrooves.Count > 0 Then zeilenSchreiben("<StartGrooves>")

            'back rebate in one step
            If partCNCUse.partName = nameRW And bottomCNC = 0 And INI.Lesen("CNC", "RebateBackInOne", iniTelteDex) = "1" Then
                ' The back rebate of the part named nameRW is sent as one tag with four widths and
                ' one depth taken from its rebate grooves. A side that has no rebate keeps width
                ' 0.
                Dim rebateBackWidthFront As Double = 0
                Dim rebateBackWidthRight As Double = 0
                Dim rebateBackWidthBack As Double = 0
                Dim rebateBackWidthLeft As Double = 0
                Dim rebateBackDepth As Double = 0
                For Each dg In partCNCUse.partGrooves
                    If dg.groovePatternName.ToUpper = "REBATE" Then
                        ' Rebates are classified by position. With width 10: (0,0) with X1 = 10 is
                        ' left, (0,0) with X1 = 600 is front, X 590 with X1 600 is right, and
                        ' anything else is back.
                        If dg.groovePosX = 0 And dg.groovePosY = 0 Then
                            If dg.groovePosX1 = dg.grooveWidth Then
                                rebateBackWidthLeft = dg.grooveWidth
                            Else
                                rebateBackWidthFront = dg.grooveWidth
                            End If
                        ElseIf dg.groovePosX1 - dg.groovePosX = dg.grooveWidth Then
                            rebateBackWidthRight = dg.grooveWidth
                        Else
                            rebateBackWidthBack = dg.grooveWidth
                        End If
                        ' The depth is taken from the last rebate in the list, so rebates of
                        ' different depths end up with a single depth.
                        rebateBackDepth = dg.grooveDepth
                    End If
                Next
                initializeEVar()
                eVar.backRebateDepth = rebateBackDepth
                eVar.backRebateWidthFront = rebateBackWidthFront
                eVar.backRebateWidthRight = rebateBackWidthRight
                eVar.backRebateWidthBack = rebateBackWidthBack
                eVar.backRebateWidthLeft = rebateBackWidthLeft
                zeilenSchreiben("<RebateBack>")
            End If

            ' Without saw-before-drill, grooves come after drillings. Groove sides follow
            ' groovePosZ as in the rebate-first loop.
            If INISawBeforeDrill <> "1" Then
                For Each dg In partCNCUse.partGrooves

                    If INIRebateFirst = "1" And dg.groovePatternName.ToUpper = "REBATE" Then
                        'rebate is already written at the beginning
                    ElseIf dg.groovePatternName.ToUpper = "NUTCUTOUT111" Then
                    ElseIf dg.groovePosZ = 0 And bottomCNC = 1 Then
                        writeGroove(w, dg, bottomCNC)

                        workCBottom = workCBottom + 1

                    ElseIf dg.groovePosZ > 0 And bottomCNC = 0 And (INIRebateFirst <> "1" Or dg.groovePatternName.ToUpper <> "REBATE") Then
                        writeGroove(w, dg, bottomCNC)
                        workCTop = workCTop + 1
                    ElseIf dg.groovePosZ < 0 And dg.groovePosZ1 = 0 And dg.groovePosZ = -1 * dg.grooveDepth And bottomCNC = 0 And (INIRebateFirst <> "1" Or dg.groovePatternName.ToUpper <> "REBATE") Then
                        'groove from below the top face, written from the top
                        Dim groovePosZSave As Double = dg.groovePosZ
                        ' A groove reaching down from the top face to its depth is written from
                        ' the top. For example, depth 8 with posZ -8 and posZ1 0 is written as
                        ' posZ 0 and posZ1 8, and the original values are put back right after.
                        Dim groovePosZ1Save As Double = dg.groovePosZ1
                        dg.groovePosZ = 0
                        dg.groovePosZ1 = dg.grooveDepth
                        writeGroove(w, dg, bottomCNC)
                        workCTop = workCTop + 1
                        dg.groovePosZ = groovePosZSave
                        dg.groovePosZ1 = groovePosZ1Save
                    End If

                Next

                If partCNCUse.partGrooves.Count > 0 Then zeilenSchreiben("<EndGrooves>")
            End If

            changeVarsUI.addToTimeStr(DateDiff("S", timerstart0, Now).ToString + "Mitre Last Start")

            ' The angular-saw tags are used only when the layout has <ASAWLEFT>. Front and back
            ' come from X and X1, and left and right from Y1 and Y, swapped in the bottom file.
            If INIAngularSawOwnFile = "True" And aSawTop = 1 And cncAngularSawOnly = True And listLayout.Contains("<ASAWLEFT>") Then

                'angular saw: first front and back, then left and right
                If partLengthX <> 0 Then zeilenSchreiben("<aSawFront>")
                If partLengthX1 <> 0 Then zeilenSchreiben("<aSawBack>")

                ' The bottom file sees the part turned over, so Y1 gives the right cut there and
                ' the left cut on top.
                If bottomCNC = 1 Then
                    If partLengthY1 <> 0 Then zeilenSchreiben("<aSawRight>")
                    If partLengthY <> 0 Then zeilenSchreiben("<aSawLeft>")
                Else
                    If partLengthY1 <> 0 Then zeilenSchreiben("<aSawLeft>")
                    If partLengthY <> 0 Then zeilenSchreiben("<aSawRight>")
                End If

            ElseIf (INIAngularSawOwnFile <> "True" Or (INIAngularSawOwnFile = "True" And aSawTop = 1 And cncAngularSawOnly = True)) AndAlso ((mitreFirst = 2 Or mitreFirst = 4) And (workCMitreLast = 0 Or mitrePositiv = 1)) Then

                ' The mitre-last block runs while workCMitreLast is 0, or in positive-mitre mode.
                ' Once set, it keeps later files from repeating the mitres.
                initializeEVar()
                Dim helpi As Integer = 0

                If mitrePositiv = 1 And Not mitreFirst = 4 Then
                    'First Mitre Cut
                    If partCNCUse.angleLeftprop > 0 Then
                        If INIRotate180 = "1" Then
                            zeilenSchreiben("<mitreRight>")
                        Else
                            zeilenSchreiben("<mitreLeft>")
                        End If
                        helpi = 1
                        If bottomCNC = 1 Then
                            workCBottom = 1
                        Else
                            workCTop = 1
                        End If
                    End If
                    If partCNCUse.angleRightprop > 0 Then
                        If INIRotate180 = "1" Then
                            zeilenSchreiben("<mitreLeft>")
                        Else
                            zeilenSchreiben("<mitreRight>")
                        End If
                        helpi = 1
                        If bottomCNC = 1 Then
                            workCBottom = 1
                        Else
                            workCTop = 1
                        End If
                    End If
                    If partCNCUse.angleBackprop > 0 Then
                        zeilenSchreiben("<mitreBack>")
                        helpi = 1
                        If bottomCNC = 1 Then
                            workCBottom = 1
                        Else
                            workCTop = 1
                        End If
                    End If
                    If partCNCUse.angleFrontprop > 0 Then
                        zeilenSchreiben("<mitreFront>")
                        helpi = 1
                        If bottomCNC = 1 Then
                            workCBottom = 1
                        Else
                            workCTop = 1
                        End If
                    End If

                    If helpi = 1 Then zeilenSchreiben("<EndMitre>")

                Else
                    'mitreFirst = 4 writes only the positive angles last
                    If partCNCUse.angleLeftprop <> 0 AndAlso Not (mitreFirst = 4 And partCNCUse.angleLeftprop < 0) Then
                        zeilenSchreiben("<mitreLeft>")
                        helpi = 1
                        If numberAll = 0 And w2 = bottomCNC And w2 = 0 Then
                            workCTop = 1
                        End If
                        If numberAll = 0 And w2 = bottomCNC And w2 = 1 Then
                            workCBottom = 1
                        End If
                    End If
                    If partCNCUse.angleRightprop <> 0 AndAlso Not (mitreFirst = 4 And partCNCUse.angleRightprop < 0) Then
                        zeilenSchreiben("<mitreRight>")
                        helpi = 1
                        If numberAll = 0 And w2 = bottomCNC And w2 = 0 Then
                            workCTop = 1
                        End If
                        If numberAll = 0 And w2 = bottomCNC And w2 = 1 Then
                            workCBottom = 1
                        End If
                    End If
                    If partCNCUse.angleBackprop <> 0 AndAlso Not (mitreFirst = 4 And partCNCUse.angleBackprop < 0) Then
                        zeilenSchreiben("<mitreBack>")
                        helpi = 1
                        If numberAll = 0 And w2 = bottomCNC And w2 = 0 Then
                            workCTop = 1
                        End If
                        If numberAll = 0 And w2 = bottomCNC And w2 = 1 Then
                            workCBottom = 1
                        End If
                    End If
                    If partCNCUse.angleFrontprop <> 0 AndAlso Not (mitreFirst = 4 And partCNCUse.angleFrontprop < 0) Then
                        zeilenSchreiben("<mitreFront>")
                        helpi = 1
                        If numberAll = 0 And w2 = bottomCNC And w2 = 0 Then
                            workCTop = 1
                        End If
                        If numberAll = 0 And w2 = bottomCNC And w2 = 1 Then
                            workCBottom = 1
                        End If
                    End If
                    If helpi = 1 Then zeilenSchreiben("<EndMitre>")
                End If

                ' Mode 2 sets the marker whenever this block runs. Mode 4 sets it only when there
                ' is a positive angle, so with all angles negative a later file may write the
                ' mitres again.
                If mitreFirst = 2 Or (mitreFirst = 4 And partCNCUse.angleLeftprop > 0) Or (mitreFirst = 4 And partCNCUse.angleRightprop > 0) Or (mitreFirst = 4 And partCNCUse.angleBackprop > 0) Or (mitreFirst = 4 And partCNCUse.angleFrontprop > 0) Then
                    workCMitreLast = 1
                End If
            End If

            'format last
            If formatLast = 1 Then
                ' The late contour uses the same file choice as the early one. In the cutout-only
                ' case here, only the top counter is raised.
                If formatPart = True And (ININesting <> "True" Or drillRight = 0) And (w2 = bottomCNC Or w2 = 2 And bottomCNC = 0 Or numberAll = 0) Then

                    writeContour(w, bottomCNC, False)
                    If (INIHDrillInOwnFile = "True" Or ININesting = "True") And drillRight = 1 And w2 = 0 Then
                        workCTop = 1
                    End If
                ElseIf formatPart = True And INIAngularSawOwnFile = "True" And aSawTop = 1 And (w2 = bottomCNC Or w2 = 2 And bottomCNC = 0) Then
                    'angular saw top in this file
                    writeContour(w, bottomCNC, False)

                    workCTop = 1
                ElseIf formatPart = True And ININesting = "True" And bottomCNC = 0 And drillRight = 1 Then
                    writeContour(w, bottomCNC, False)
                    workCTop = 1
                ElseIf formatPart = False And INIFormatCutoutsOnly = "True" And (w2 = bottomCNC Or w2 = 2 And bottomCNC = 0) Then
                    writeContourPartly(w, bottomCNC, False, aSawTop)

                    If partCNCUse.partNonRectangular = 1 Then
                        workCTop = 1
                    End If
                End If
            End If

            'cutouts last
            If cutoutLast = 1 Then
                ' This block mirrors the early cutout loop. The one difference is that the last
                ' negative-depth branch here does not require cutoutsV to be empty for the cutout
                ' file or for the -1 top case.
                If partCNCUse.partCutouts.Count > 0 Then zeilenSchreiben("<StartCutOuts>")
                For Each dc1 In partCNCUse.partCutouts

                    If dc1.cutoutDepth < 0 And bottomCNC = 0 And partCNCUse.partName = nameDoorLeft And dc1.cutoutDepth < -1 And INIFormatDoorFirst = "True" Then
                        dc1.cutoutDepth = -1 * dc1.cutoutDepth
                        mitreTop = 0
                    End If

                    If (INI.Lesen("CNC", "CutOutOwnFile", iniTelteDex) = "True" And bottomCNC < 20 And (dc1.cutoutDepth >= partCNCUse.partThickness Or dc1.cutoutDepth = 1)) Then
                        'through cutouts go to their own file
                    ElseIf INI.Lesen("CNC", "CutOutOwnFile", iniTelteDex) = "True" And bottomCNC >= 20 And (dc1.cutoutDepth < partCNCUse.partThickness And dc1.cutoutDepth > 1) Then
                        'only through cutouts in the cutout file
                    ElseIf INIAngularSawOwnFile = "True" And aSawTop = 1 And cncAngularSawOnly = True Then
                        'aSaw is cutting the whole part so no saw cut will be done on the parts
                    ElseIf dc1.cutoutString Is Nothing OrElse dc1.cutoutString.StartsWith("Nut") Then
                        'cutout from Divario14 and Clamex
                    ElseIf dc1.cutoutString.ToUpper.StartsWith(useLanguage.PartDisplayNutLanguage.ToUpper) Then
                        'special cutout, written as groove
                        Dim variables As String() = Split(Replace(dc1.cutoutString, useLanguage.PartDisplayNutLanguage & " - ", ""), "/")
                        If variables.Length > 3 Then
                            Dim cutStartX As Double = valFromString(variables(0))
                            Dim cutStartY As Double = valFromString(variables(1))
                            Dim cutLengthX As Double = valFromString(variables(2))
                            Dim cutLengthY As Double = valFromString(variables(3))
                            Dim cutEndX As Double = cutStartX + cutLengthX
                            Dim cutEndY As Double = cutStartY + cutLengthY
                            If cutLengthY > cutLengthX Then
                                Dim cutHelp = cutLengthY
                                cutLengthY = cutLengthX
                                cutLengthX = cutHelp
                                cutEndX = cutStartX + cutLengthY
                                cutEndY = cutStartY + cutLengthX
                            End If
                            Dim cutDetpH = dc1.cutoutDepth

                            If dc1.cutoutDepth > 0 And bottomCNC = 0 Then
                                'groove
                                Dim grooveH As New Groove(cutStartX, cutStartY, cutStartY, cutEndX, cutEndY, cutEndY, cutDetpH, cutLengthY, cutLengthX, "groove", New vec3DTC(0, 0, 1))

                                writeGroove(w, grooveH, bottomCNC)

                                workCTop = workCTop + 1
                            ElseIf dc1.cutoutDepth < 0 And bottomCNC = 1 Then
                                'groove
                                Dim grooveH As New Groove(cutStartX, cutStartY, cutStartY, cutEndX, cutEndY, cutEndY, cutDetpH, cutLengthY, cutLengthX, "groove", New vec3DTC(0, 0, -1))

                                writeGroove(w, grooveH, bottomCNC)

                                workCBottom = workCBottom + 1
                            End If
                        End If

                    ElseIf dc1.cutoutDepth > 0 And (bottomCNC = mitreTop Or bottomCNC = 0 And mitreTop = 2 Or bottomCNC >= 20) And (dc1.cutoutDepth >= partCNCUse.partThickness Or dc1.cutoutDepth = 1) Then
                        If dc1.cutoutType = 1 Or dc1.cutoutType = 101 Then
                            writeVPocketCircle(w, dc1, bottomCNC)
                        ElseIf dc1.cutoutType = 2 Or dc1.cutoutType = 102 Then
                            writeVPocketRectangle(w, dc1, bottomCNC)
                        End If

                        If mitreTop = 0 Or mitreTop = 2 Or bottomCNC >= 20 Then
                            workCTop = workCTop + 1
                        Else
                            workCBottom = workCBottom + 1
                        End If

                    ElseIf dc1.cutoutDepth < 0 And bottomCNC = mitreTop And (-dc1.cutoutDepth >= partCNCUse.partThickness Or dc1.cutoutDepth = 1) Then
                        If dc1.cutoutType = 1 Or dc1.cutoutType = 101 Then
                            writeVPocketCircle(w, dc1, bottomCNC)
                        ElseIf dc1.cutoutType = 2 Or dc1.cutoutType = 102 Then
                            writeVPocketRectangle(w, dc1, bottomCNC)
                        End If
                        If mitreTop = 0 Or mitreTop = 2 Then
                            workCTop = workCTop + 1
                        Else
                            workCBottom = workCBottom + 1
                        End If
                    ElseIf dc1.cutoutDepth > 0 And (bottomCNC = 0 And mitreTop <> 1 Or bottomCNC >= 20 Or bottomCNC = 0 And mitreTop = 2 Or bottomCNC = 1 And dc1.cutoutDepth = 1) And dc1.cutoutDepth <> 1 Then
                        If dc1.cutoutType = 1 Or dc1.cutoutType = 101 Then
                            writeVPocketCircle(w, dc1, bottomCNC)
                        ElseIf dc1.cutoutType = 2 Or dc1.cutoutType = 102 Then
                            writeVPocketRectangle(w, dc1, bottomCNC)
                        End If

                        workCTop = workCTop + 1
                    ElseIf dc1.cutoutDepth < 0 And (bottomCNC = 1 Or bottomCNC >= 20 Or bottomCNC = 0 And dc1.cutoutDepth = -1) And dc1.cutoutDepth <> 1 Then
                        If dc1.cutoutType = 1 Or dc1.cutoutType = 101 Then
                            writeVPocketCircle(w, dc1, bottomCNC)
                        ElseIf dc1.cutoutType = 2 Or dc1.cutoutType = 102 Then
                            writeVPocketRectangle(w, dc1, bottomCNC)
                        End If
                        workCBottom = workCBottom + 1
                    End If

                Next

                If partCNCUse.partCutouts.Count > 0 Then zeilenSchreiben("<EndCutOuts>")

            End If

            'handle grooves on the edges
            Dim edge2WeraB As String
            Dim edge2WeraF As String
            Dim edge2WeraL As String
            Dim edge2WeraR As String
            ' Missing edge texts become "", so the Contains tests below cannot fail on Nothing.
            If partCNCUse.edgeBackprop Is Nothing Then
                edge2WeraB = ""
            Else
                edge2WeraB = partCNCUse.edgeBackprop
            End If
            If partCNCUse.edgeFrontprop Is Nothing Then
                edge2WeraF = ""
            Else
                edge2WeraF = partCNCUse.edgeFrontprop
            End If
            If partCNCUse.edgeLeftprop Is Nothing Then
                edge2WeraL = ""
            Else
                edge2WeraL = partCNCUse.edgeLeftprop
            End If
            If partCNCUse.edgeRightprop Is Nothing Then
                edge2WeraR = ""
            Else
                edge2WeraR = partCNCUse.edgeRightprop
            End If

            ' Only the first handle edge in the order back, front, left, right gets a groove tag,
            ' and its edge column is set to "0". For example, with handles on both front and back
            ' only the back groove is written.
            If edge2WeraB.Contains(nameHandle) Then
                initializeEVar()
                zeilenSchreiben("<HGrooveBack>")
                partCNCUse.partListArray(13) = "0"
            ElseIf edge2WeraF.Contains(nameHandle) Then
                initializeEVar()
                zeilenSchreiben("<HGrooveFront>")
                partCNCUse.partListArray(7) = "0"
            ElseIf edge2WeraL.Contains(nameHandle) Then
                initializeEVar()
                zeilenSchreiben("<HGrooveLeft>")
                partCNCUse.partListArray(16) = "0"

            ElseIf edge2WeraR.Contains(nameHandle) Then
                initializeEVar()
                zeilenSchreiben("<HGrooveRight>")
                partCNCUse.partListArray(10) = "0"

            End If

            'all in one file: bottom work is written after the turn
            If globalVars.CNCAllInOne = 1 And workCTop > 0 And Not bottomCNC = 1 Then
                ' In all-in-one mode 1 with top work, the bottom work is appended to this file
                ' with file code 10: negative blind cutouts, face-1001 drillings no deeper than
                ' the part, and grooves at groovePosZ 0. Each item counts as top work.
                For Each dc1 In partCNCUse.partCutouts
                    If dc1.cutoutDepth < 0 And Math.Abs(dc1.cutoutDepth) < partCNCUse.partThickness Then
                        If dc1.cutoutType = 1 Or dc1.cutoutType = 101 Then
                            writeVPocketCircle(w, dc1, 10)
                        ElseIf dc1.cutoutType = 2 Or dc1.cutoutType = 102 Then
                            writeVPocketRectangle(w, dc1, 10)
                        End If

                        workCTop = workCTop + 1
                    End If
                Next
                ' The test is <=, so face-1001 drillings exactly as deep as the part are included
                ' here too.
                Dim drilllistTopAl = (From x As Drilling In partCNCUse.partDrillings Where x.drillFace = 1001 And x.drilldepth <= partCNCUse.partThickness).ToList
                For Each dr1 In drilllistTopAl
                    writeVDrilling(w, dr1, 10)

                    workCTop = workCTop + 1

                Next
                For Each dg In partCNCUse.partGrooves
                    If dg.groovePosZ = 0 Then
                        writeGroove(w, dg, 10)
                        workCTop = workCTop + 1

                    End If
                Next
            End If
        End If

        ' The part and program end tags are written even under formatAlone, which skipped the work
        ' sections.
        zeilenSchreiben("<endPart>")

        ' Mode 2 closes the top file with a turn tag when it has work and kept the contour,
        ' instead of the plain program end.
        If globalVars.CNCAllInOne = 2 And workCTop > 0 And bottomCNC = 0 And w2 = 0 Then
            zeilenSchreiben("<endCNCTurn>")
        Else
            zeilenSchreiben("<endCNC>")
        End If

        'turn the angles back
        If bottomCNC = 1 Then

            ' Applying the turn-over a second time undoes it. For example, left 15, right -30
            ' becomes left 30, right -15. restoreState later writes back the saved angles as well.
            Dim switchAngleLeft As Double = partCNCUse.angleLeftprop
            partCNCUse.angleLeftprop = -1 * (partCNCUse.angleRightprop)
            partCNCUse.angleRightprop = -1 * switchAngleLeft
            partCNCUse.angleFrontprop = -1 * partCNCUse.angleFrontprop
            partCNCUse.angleBackprop = -1 * partCNCUse.angleBackprop

        ElseIf INIAngularSawOwnFile = "True" And aSawTop = 1 And bottomCNC = 2 And partCNCUse.angleFrontprop <= 0 And partCNCUse.angleBackprop <= 0 And partCNCUse.angleRightprop <= 0 And partCNCUse.angleLeftprop <= 0 Then
            'put all upside down for angular saw
            Dim switchAngleLeft As Double = partCNCUse.angleLeftprop
            partCNCUse.angleLeftprop = -1 * (partCNCUse.angleRightprop)
            partCNCUse.angleRightprop = -1 * switchAngleLeft
            partCNCUse.angleFrontprop = -1 * partCNCUse.angleFrontprop
            partCNCUse.angleBackprop = -1 * partCNCUse.angleBackprop
        End If

        changeVarsUI.addToTimeStr(DateDiff("S", timerstart0, Now).ToString + "Batch Start")

        'batch file line for each file
        If batLine(0) <> "" Then
            ' The doubled backslash is collapsed so that a startup path ending in "\" does not
            ' give "\\convert.bat". Lines are appended in useEncoding.
            Dim batFilePath As String = Replace(Application.StartupPath & "\convert.bat", "\\", "\")

            Dim outstr As String
            cncName = fs.Name
            Dim cncNameDir As String()
            ' The name is split on "\" for the bottom-directory lines below. With no backslash
            ' there is one segment, and those lines are skipped.
            cncNameDir = Split(cncName, "\")
            Dim newfile As New System.IO.FileStream(batFilePath, System.IO.FileMode.Append, System.IO.FileAccess.Write)
            Dim sw2 As New System.IO.StreamWriter(newfile, useEncoding)

            'command for this file
            outstr = Replace(batLine(0), "$cncName$", cncName)
            ' $cncName$ is the full name and $cncNameoe$ the name with "." & ext3dc removed. For
            ' example, "D:\out\p1.abc" with ext3dc "abc" gives "D:\out\p1".
            outstr = Replace(outstr, "$cncNameoe$", Replace(fs.Name, "." & ext3dc, ""))

            Dim orderBATFORMF As Boolean = False

            ' Files numbered 2 and above skip the main batch lines while workCAngular is 0 and the
            ' name has no \CutOut\ folder. workCAngular is raised earlier in this routine and is
            ' not reset in it.
            If bottomCNC >= 2 And workCAngular = 0 And cncName.Contains("\CutOut\") = False Then orderBATFORMF = True

            If orderBATFORMF = False Then
                sw2.WriteLine(outstr)

                ' Slots 1 to 9 are optional, and empty ones are skipped. Each uses the same two
                ' placeholders as slot 0.
                For i = 1 To 9
                    If batLine(i) <> "" Then
                        outstr = Replace(batLine(i), "$cncName$", cncName)
                        outstr = Replace(outstr, "$cncNameoe$", Replace(fs.Name, "." & ext3dc, ""))

                        sw2.WriteLine(outstr)
                    End If
                Next
            End If

            'optional batch lines for the bottom directory
            Dim orderBATFORMFDirName As String = INI.Lesen("CNC", "NameDirBottom", iniTelteDex)

            ' NameDirBottom inserts a folder before the file name. For example, "D:\out\p1.abc"
            ' with "B" gives a full name of "D:\out\B\p1.abc" and a path of "\out\B\p1.abc".
            If orderBATFORMFDirName <> "" And cncNameDir.Length > 1 Then

                Dim orderBATFORMFDirLast As String = cncNameDir.Last
                Dim orderBATFORMFNameDirH As String = ""
                Dim orderBATFORMFfNAME As String = Replace(fs.Name, "\" & orderBATFORMFDirLast, "\" & orderBATFORMFDirName & "\" & orderBATFORMFDirLast)

                ' The loop starts at segment 1, so the first segment, "D:" in the example, is left
                ' out of the path used for $cncName$.
                For h = 1 To cncNameDir.Length - 2
                    orderBATFORMFNameDirH = orderBATFORMFNameDirH & "\" & cncNameDir(h)
                Next

                orderBATFORMFNameDirH = orderBATFORMFNameDirH & "\" & orderBATFORMFDirName & "\" & cncNameDir.Last

                'cutout files stay in their own directory
                If cncName.Contains("\CutOut\") Then
                    ' Only the full name goes back to the \CutOut\ folder; the path built above
                    ' keeps the inserted folder.
                    orderBATFORMFfNAME = Replace(orderBATFORMFfNAME, "\" & orderBATFORMFDirName & "\", "\")
                End If

                outstr = Replace(batLine(0), "$cncName$", orderBATFORMFNameDirH)
                outstr = Replace(outstr, "$cncNameoe$", Replace(orderBATFORMFfNAME, "." & ext3dc, ""))

                sw2.WriteLine(outstr)

                For h = 1 To 9
                    If batLine(h) <> "" Then
                        outstr = Replace(batLine(h), "$cncName$", orderBATFORMFNameDirH)
                        outstr = Replace(outstr, "$cncNameoe$", Replace(orderBATFORMFfNAME, "." & ext3dc, ""))

                        sw2.WriteLine(outstr)
                    End If
                Next

            End If

            ' The writer is closed before the stream it wraps, which flushes the appended lines
            ' into convert.bat.
            sw2.Close()
            newfile.Close()

        End If

        changeVarsUI.addToTimeStr(DateDiff("S", timerstart0, Now).ToString + "writeCNC Ende")

restoreState:
        ' Both the TLF jump and the normal path land here, so the restores below run for both.
        If UCase(useINIFormatDoorFirst) = "TRUE" Then
            INICNC2NoEdges = INICNC2NoEdgesSave
        End If

        If partCNCUse.partGrainRotated Then
            ' The size columns are swapped back only when this call swapped them, so the next file
            ' starts from the original order.
            If inikeepSizeGrain = "2" And partSizeXYWasSwitched Then
                'switch the part size back for the following files
                Dim helpPartComplete As String
                helpPartComplete = partCNCUse.partListArray(2)
                partCNCUse.partListArray(2) = partCNCUse.partListArray(3)
                partCNCUse.partListArray(3) = helpPartComplete

                helpPartComplete = partCNCUse.partListArray(46)
                partCNCUse.partListArray(46) = partCNCUse.partListArray(47)
                partCNCUse.partListArray(47) = helpPartComplete

            End If
        End If

        ' Restoring the saved angles undoes every change made to them here: the bottom turn-over,
        ' the drawer rotation, the door mirror, the file-7 swap and the front flip in the drilling
        ' loop.
        partCNCUse.angleFrontprop = angleSaveFrontprop
        partCNCUse.angleBackprop = angleSaveBackprop
        partCNCUse.angleLeftprop = angleSaveLeftprop
        partCNCUse.angleRightprop = angleSaveRightprop

        If partCNCUse.partName = nameDoorLeft Then
            inikeepSizeGrain = inikeepSizeGrain
        End If

    End Sub
End Module
