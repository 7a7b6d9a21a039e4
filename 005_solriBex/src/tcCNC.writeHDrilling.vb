' Turns one horizontal drilling record into a single direction-tagged output line for the CNC
' program. It normalises the diameter, works on local copies of the start and end coordinates, and
' settles the face angle from those coordinates. Depending on fromBelow, rotation, pre-milling and
' panel-offset settings it mirrors or shifts X, Y and Z. The face becomes a tag such as
' <HoleLeft>, the values are formatted into the shared eVar fields, and zeilenSchreiben is called
' when the side filter, the layout list and the diameter allow it. Shared state runs through
' module-level values such as partCNCUse, eVar, premillEdge, panelOffset and the INI-derived
' strings.
Imports System.IO
Imports solriBex.cabParts
Imports System.Math

Partial Module tcCNC

#Region "Properties"

    ''' <summary>
    ''' Only the string "True" counts; it enables the 90-degree tag and coordinate remap for
    ''' fromBelow = 2. The skip test at the top of writeHDrilling reads the INI key directly instead
    ''' of this field.
    ''' </summary>
    Private INIHDrillInOwnFile As String

    ''' <summary>
    ''' Only the string "True" counts; it decides whether rotated parts (fromBelow = 2 with
    ''' partWasRotated) or fromBelow = 7 get X mirrored again and the left/right tag swapped.
    ''' </summary>
    Private INIAngularSawOwnFile As String

#End Region

    ''' <summary>
    ''' fromBelow selects the panel side or pass; the body tests 1 to 7 and 111. hDrillAdded is set
    ''' to True whenever a non-empty tag is reached, even if nothing is written because the diameter
    ''' is not positive.
    ''' </summary>
    Public Sub writeHDrilling(w As StreamWriter, ph As cabParts.Drilling, fromBelow As Integer, Optional ByRef hDrillAdded As Boolean = False)

        ' ToUpper makes the DIVARIO_14 test case-insensitive. VB's And does not short-circuit, so
        ' the INI value is read on every call even when the name does not match.
        If Not (ph.drillPatternName.ToUpper.Contains("DIVARIO_14") And fromBelow < 2 And INI.Lesen("CNC", "HDrillInOwnFile", iniTelteDex) = "True") Then
            If Not ph.drillPatternName.ToUpper.Contains("DIVARIO_14") = True And fromBelow = 2 And Not INI.Lesen("CNC", "HDrillInOwnFile", iniTelteDex) = "True" Then
            End If

            Call initializeEVar()
            ' A diameter above 500 has 500 taken off (508 becomes 8), then it is rounded to three
            ' decimals. This changes ph.drillDiameter itself, and later lines read it from there.
            If ph.drillDiameter > 500 Then ph.drillDiameter = ph.drillDiameter - 500
            ph.drillDiameter = Round(ph.drillDiameter, 3)
            ' Number of decimals used when X, Y, Z and depth are rounded for output.
            Dim stellen As Integer = 3
            ' The b, c and d locals are X, Y and Z, tDr is the depth and rdDr is the face angle.
            ' They are transformed below, while several later tests still read the untouched
            ' values on ph.
            Dim bDr As Double = ph.drillPosX
            Dim bDr1 As Double = ph.drillPosX1
            Dim cDr As Double = ph.drillPosY
            Dim cDr1 As Double = ph.drillPosY1
            Dim dDr As Double = ph.drillPosZ
            Dim dDr1 As Double = ph.drillPosZ1
            Dim tDr As Double = ph.drilldepth
            Dim rdDr As Double = ph.drillFace
            Dim xPartLength As Double = partCNCUse.lengthXprop
            Dim yPartLength As Double = partCNCUse.lengthYprop

            ' For faces 0 and 180, the face comes from the X order. Start X 0 with end X 32 gives
            ' 0, and start X 32 with end X 0 gives 180. Equal X values leave the face unchanged.
            If bDr < bDr1 And (rdDr = 180 Or rdDr = 0) Then
                rdDr = 0
            ElseIf bDr1 < bDr And (rdDr = 180 Or rdDr = 0) Then
                rdDr = 180
            End If

            ' These cases apply only when X and Z match within 0.01, so the hole runs along Y.
            ' Start Y 10 with end Y 40 gives 90. A hole starting exactly at Y = part width with
            ' face 90 is forced to 270.
            If cDr = yPartLength And Abs(dDr - dDr1) < 0.01 And Abs(bDr - bDr1) < 0.01 And rdDr = 90 Then
                rdDr = 270
            ElseIf cDr < cDr1 And Abs(dDr - dDr1) < 0.01 And Abs(bDr - bDr1) < 0.01 And (rdDr = 180 Or rdDr = 0 Or rdDr = 90 Or rdDr = 270) Then
                rdDr = 90
            ElseIf cDr1 < cDr And Abs(dDr - dDr1) < 0.01 And Abs(bDr - bDr1) < 0.01 And (rdDr = 180 Or rdDr = 0 Or rdDr = 90 Or rdDr = 270) Then
                rdDr = 270
            End If
            Dim partName As String = partCNCUse.partName
            Dim dickePart As Double = partCNCUse.partThickness

            If partName = nameRW Then partName = partName

            ' This is the flipped case. X is mirrored, faces 0 and 180 are swapped and Z is
            ' measured from the other surface, while faces 90 and 270 keep their value.
            If fromBelow = 1 Or (fromBelow = 2 And partCNCUse.rotateOnCNC = 1) Then
                'Annahme: alle nicht von oben bearbeiteten HDrill müssen auf diese Seite gedreht werden
                'Annahme alle Vorbohrung sind nicht umgedreht

                If premillEdge And premillEdgeMM > 0 Then
                    ' X is measured back from eVar.pl minus INIAddLength. With pl 600,
                    ' INIAddLength 10 and X 100, this gives 490.
                    bDr = cabMath.valFromString(eVar.pl) - cabMath.valFromString(INIAddLength) - bDr
                    bDr1 = cabMath.valFromString(eVar.pl) - cabMath.valFromString(INIAddLength) - bDr1
                    If CNC2NoEdgesWithPremillEdgeMM = True Then
                        ' These lines apply the same mirror again and then mirror about pl alone,
                        ' so the net result is pl minus X. Continuing the example: 490 becomes 100
                        ' and then 500.
                        bDr = cabMath.valFromString(eVar.pl) - cabMath.valFromString(INIAddLength) - bDr
                        bDr1 = cabMath.valFromString(eVar.pl) - cabMath.valFromString(INIAddLength) - bDr1

                        bDr = cabMath.valFromString(eVar.pl) - bDr
                        bDr1 = cabMath.valFromString(eVar.pl) - bDr1
                        If cabMath.valFromString(partCNCUse.partListArray(10)) > 0 Then
                            ' The start and end X move in opposite directions by premillEdgeMM
                            ' minus the value at partListArray(10).
                            bDr = bDr + premillEdgeMM - cabMath.valFromString(partCNCUse.partListArray(10))
                            bDr1 = bDr1 - (premillEdgeMM - cabMath.valFromString(partCNCUse.partListArray(10)))
                        End If
                        If cabMath.valFromString(partCNCUse.partListArray(7)) > 0 Then
                            cDr = cDr - (premillEdgeMM - cabMath.valFromString(partCNCUse.partListArray(7)))
                        End If
                    End If
                    ' Only panelOffset "10" or "2" shifts Y here, by premillEdgeMM minus the value
                    ' at partListArray(7).
                    If (panelOffset = "10" Or panelOffset = "2") And premillEdge = True And premillEdgeMM > 0 Then
                        cDr = cDr + premillEdgeMM - cabMath.valFromString(partCNCUse.partListArray(7))
                    End If
                Else
                    If (panelOffset = "10" Or panelOffset = "2") And premillEdge = False Then
                        cDr = cDr - cabMath.valFromString(partCNCUse.partListArray(7))
                    End If
                    ' X is mirrored about the part length: with length 800, X 32 becomes 768.
                    bDr = partCNCUse.lengthXprop - bDr
                    bDr1 = partCNCUse.lengthXprop - bDr1
                End If

                If rdDr = 0 Then
                    rdDr = 180
                ElseIf rdDr = 180 Then
                    rdDr = 0
                End If
                ' With thickness 19, Z 6 becomes 13, and a centred Z of 9.5 stays at 9.5.
                dDr = dickePart - dDr

            Else 'Bohrungen unten off SideRipper Nach Oben gedreht! Alle Vorbohrungen sind hier nicht umgedreht
                ' For the other sides there is no mirroring or face swap. With panelOffset "10" or
                ' "2", only Y is shifted, and X is shifted only when premillEdge is False and
                ' fromBelow is 3 to 6.
                If (panelOffset = "10" Or panelOffset = "2") And premillEdge = True And premillEdgeMM > 0 Then
                    cDr = cDr + premillEdgeMM - cabMath.valFromString(partCNCUse.partListArray(7))
                ElseIf (panelOffset = "10" Or panelOffset = "2") And premillEdge = False Then
                    If partCNCUse.rotateOnCNC = 1 Then
                        cDr = cDr - cabMath.valFromString(partCNCUse.partListArray(10))
                    Else
                        cDr = cDr - cabMath.valFromString(partCNCUse.partListArray(7))
                    End If
                    If fromBelow = 3 Or fromBelow = 4 Then
                        bDr = bDr - cabMath.valFromString(partCNCUse.partListArray(16))
                        bDr1 = bDr1 - cabMath.valFromString(partCNCUse.partListArray(16))
                    ElseIf fromBelow = 5 Or fromBelow = 6 Then
                        ' For fromBelow 5 and 6, X is mirrored about pl minus INIAddLength and
                        ' then reduced by the value at partListArray(10).
                        bDr = cabMath.valFromString(eVar.pl) - cabMath.valFromString(INIAddLength) - bDr
                        bDr1 = cabMath.valFromString(eVar.pl) - cabMath.valFromString(INIAddLength) - bDr1
                        bDr = bDr - cabMath.valFromString(partCNCUse.partListArray(10))
                        bDr1 = bDr1 - cabMath.valFromString(partCNCUse.partListArray(10))
                    End If
                End If
            End If

            ' True only inside the angled-part branch, and cleared there for unrotated fromBelow =
            ' 2 parts. It later chooses the Clamex angle and the left/right tag swap.
            Dim nachSeiteSo As Boolean = False

            ' An empty tag at the end means nothing is written.
            Dim sRichtung As String = ""
            ' For fromBelow = 111, Z is flipped and the X sign is reversed compared with the
            ' normal mapping: face 0 gives <HoleRight> with richtungX -1. A hole at start X 0 with
            ' face 180 is treated like face 0.
            If fromBelow = 111 Then
                'Bohrungen unten off SideRipper Nach Oben gedreht! Alle Vorbohrungen sind hier nicht umgedreht
                dDr = dickePart - dDr
                If rdDr = 0 Or (ph.drillPosX = 0 And rdDr = 180) Then
                    eVar.richtungX = "-1"
                    eVar.richtungY = "0"
                    sRichtung = "<HoleRight>"
                    If ph.drillPatternName.Contains("WinkelMinifix") Then
                        ' For WinkelMinifix the depth becomes the X distance between start and
                        ' end, for example 0 to 34 gives 34.
                        tDr = Abs(ph.drillPosX1 - ph.drillPosX)
                        If Abs(ph.drillPosZ1 - ph.drillPosZ) < 0.01 And Abs(ph.drillPosY1 - ph.drillPosY) < 0.01 And ph.drillPosX < partCNCUse.lengthXprop Then
                        Else
                        End If
                    End If
                ElseIf rdDr = 90 Then
                    eVar.richtungX = "0"
                    eVar.richtungY = "1"
                    sRichtung = "<HoleFront>"
                ElseIf rdDr = 180 Then
                    eVar.richtungX = "1"
                    eVar.richtungY = "0"
                    sRichtung = "<HoleLeft>"
                    If ph.drillPatternName.Contains("WinkelMinifix") Then
                        tDr = Abs(ph.drillPosX1 - ph.drillPosX)
                        If Abs(ph.drillPosZ1 - ph.drillPosZ) < 0.01 And Abs(ph.drillPosY1 - ph.drillPosY) < 0.01 And ph.drillPosX > 0 Then
                        Else
                        End If
                    End If
                ElseIf rdDr = 270 Then
                    eVar.richtungX = "0"
                    eVar.richtungY = "-1"
                    sRichtung = "<HoleBack>"
                End If
            ElseIf (fromBelow = 2 Or fromBelow = 7) And partCNCUse.angleLeftprop > 0 And CDbl(partCNCUse.partListArray(25)) < 0 Or (fromBelow = 2 Or fromBelow = 7) And partCNCUse.angleRightprop > 0 And CDbl(partCNCUse.partListArray(27)) < 0 Then
                sRichtung = "<HoleLeft>"
                nachSeiteSo = True
                If rdDr = 0 And partCNCUse.angleRightprop > 0 And Not fromBelow = 2 Then
                    sRichtung = "<HoleRight>"
                ElseIf rdDr = 180 And cncAngularSawOnly And INIAngularSawOwnFile = "True" And ((fromBelow = 2 And partWasRotated) Or fromBelow = 7) Then
                    ' "Near the far end" means pl minus X is below 20. With pl 600 and X 590 the
                    ' difference is 10, so the tag becomes <HoleRight>; otherwise X is mirrored.
                    If rdDr = 180 And fromBelow = 2 And cabMath.valFromString(eVar.pl) - bDr < 20 And partCNCUse.angleRightprop > 0 Then
                        sRichtung = "<HoleRight>"
                    Else
                        bDr = partCNCUse.lengthXprop - bDr
                        bDr1 = partCNCUse.lengthXprop - bDr1
                    End If
                ElseIf rdDr = 0 And cncAngularSawOnly And INIAngularSawOwnFile = "True" And ((fromBelow = 2 And partWasRotated) Or fromBelow = 7) Then
                    ' Face 0 within 20 of the start, at constant Z and with no right angle,
                    ' becomes <HoleRight> with X mirrored. X above 20 is only mirrored. X of
                    ' exactly 20 falls through unchanged.
                    If rdDr = 0 And fromBelow = 2 And bDr < 20 And ph.drillPosZ = ph.drillPosZ1 And partCNCUse.angleRightprop = 0 Then
                        sRichtung = "<HoleRight>"
                        bDr = partCNCUse.lengthXprop - bDr
                        bDr1 = partCNCUse.lengthXprop - bDr1
                    ElseIf rdDr = 0 And bDr > 20 Then
                        bDr = partCNCUse.lengthXprop - bDr
                        bDr1 = partCNCUse.lengthXprop - bDr1
                    End If
                ElseIf rdDr = 180 And fromBelow = 2 And cabMath.valFromString(eVar.pl) - bDr < 20 Then
                    sRichtung = "<HoleRight>"
                End If
                ' This repeats the pre-milling and panel-offset handling of the flipped branch, so
                ' the two copies must be changed together.
                If premillEdge And premillEdgeMM > 0 Then
                    bDr = cabMath.valFromString(eVar.pl) - cabMath.valFromString(INIAddLength) - bDr
                    bDr1 = cabMath.valFromString(eVar.pl) - cabMath.valFromString(INIAddLength) - bDr1
                    If CNC2NoEdgesWithPremillEdgeMM = True Then
                        bDr = cabMath.valFromString(eVar.pl) - cabMath.valFromString(INIAddLength) - bDr
                        bDr1 = cabMath.valFromString(eVar.pl) - cabMath.valFromString(INIAddLength) - bDr1

                        bDr = cabMath.valFromString(eVar.pl) - bDr
                        bDr1 = cabMath.valFromString(eVar.pl) - bDr1
                        If cabMath.valFromString(partCNCUse.partListArray(10)) > 0 Then
                            bDr = bDr + premillEdgeMM - cabMath.valFromString(partCNCUse.partListArray(10))
                            bDr1 = bDr1 - (premillEdgeMM - cabMath.valFromString(partCNCUse.partListArray(10)))
                        End If
                        If cabMath.valFromString(partCNCUse.partListArray(7)) > 0 Then
                            cDr = cDr - (premillEdgeMM - cabMath.valFromString(partCNCUse.partListArray(7)))
                        End If
                    End If
                    If (panelOffset = "10" Or panelOffset = "2") And premillEdge = True And premillEdgeMM > 0 Then
                        cDr = cDr + premillEdgeMM - cabMath.valFromString(partCNCUse.partListArray(7))
                    End If
                Else
                    If (panelOffset = "10" Or panelOffset = "2") And premillEdge = False Then
                        cDr = cDr - cabMath.valFromString(partCNCUse.partListArray(7))
                    End If
                    bDr = partCNCUse.lengthXprop - bDr
                    bDr1 = partCNCUse.lengthXprop - bDr1
                End If
                ' The mirror here cancels the one just applied in the non-pre-milled case: with
                ' length 800, X 32 becomes 768 and then 32 again. When this or the next case
                ' matches, faces 0 and 180 are not swapped.
                If INIAngularSawOwnFile = "True" And ((fromBelow = 2 And partWasRotated) Or fromBelow = 7) Then
                    bDr = partCNCUse.lengthXprop - bDr
                    bDr1 = partCNCUse.lengthXprop - bDr1
                ElseIf INIAngularSawOwnFile = "True" And ((fromBelow = 2 And Not partWasRotated)) Then
                    nachSeiteSo = False
                ElseIf rdDr = 0 Then
                    rdDr = 180
                ElseIf rdDr = 180 Then
                    rdDr = 0
                End If
                dDr = dickePart - dDr
            ElseIf rdDr = 0 Then
                eVar.richtungX = "1"
                eVar.richtungY = "0"
                sRichtung = "<HoleLeft>"
                'Hilfsnahme von Silight auf Aggregate und einseitig setzen:
                If INIAngularSawOwnFile = "True" And ((fromBelow = 2 And partWasRotated) Or fromBelow = 7) Then
                    sRichtung = "<HoleRight>"
                    bDr = partCNCUse.lengthXprop - bDr
                    bDr1 = partCNCUse.lengthXprop - bDr1
                End If
                If ph.drillPatternName.Contains("WinkelMinifix") Then
                    If fromBelow = 1 Then
                        ' Both branches compute the same value. The depth is the absolute end X
                        ' and the start is set to 0, so the hole begins at the left edge.
                        tDr = Abs(bDr1) '1 ok am 20130116
                    Else
                        tDr = Abs(bDr1)
                    End If
                    bDr = 0
                    If Abs(ph.drillPosZ1 - ph.drillPosZ) < 0.01 And Abs(ph.drillPosY1 - ph.drillPosY) < 0.01 And ph.drillPosX > 0 Then
                    Else
                    End If
                End If
            ElseIf rdDr = 90 Then
                eVar.richtungX = "0"
                eVar.richtungY = "1"
                sRichtung = "<HoleFront>"
            ElseIf rdDr = 180 Then
                eVar.richtungX = "-1"
                eVar.richtungY = "0"
                sRichtung = "<HoleRight>"
                If INIAngularSawOwnFile = "True" And ((fromBelow = 2 And partWasRotated) Or fromBelow = 7) Then
                    sRichtung = "<HoleLeft>"
                    bDr = partCNCUse.lengthXprop - bDr
                    bDr1 = partCNCUse.lengthXprop - bDr1
                End If
                If ph.drillPatternName.Contains("WinkelMinifix") Then
                    If fromBelow = 1 Then
                        ' The hole starts at the part length and the depth is the distance to the
                        ' end X. With length 800 and end X 770, the depth is 30.
                        tDr = Abs(bDr1 - xPartLength) '1 ok am 20130116
                    Else
                        tDr = Abs(bDr1 - xPartLength)
                    End If
                    bDr = xPartLength
                    If Abs(ph.drillPosZ1 - ph.drillPosZ) < 0.01 And Abs(ph.drillPosY1 - ph.drillPosY) < 0.01 And ph.drillPosX < partCNCUse.lengthXprop Then
                    Else
                    End If
                End If
            ElseIf Abs(rdDr) = 270 Then
                eVar.richtungX = "0"
                eVar.richtungY = "-1"
                sRichtung = "<HoleBack>"
            End If
            ' With useEvoAlt = 1, front and back holes have X reduced by the value at
            ' partListArray(16).
            If useEvoAlt = 1 AndAlso (sRichtung = "<HoleBack>" Or sRichtung = "<HoleFront>") Then bDr = bDr - cabMath.valFromString(partCNCUse.partListArray(16))
            ' An angled front edge adds iniAddWidthAngle to Y, but only when INIAddWidth contains
            ' a slash.
            If Not partCNCUse.angleFrontprop = 0 And InStr(INIAddWidth, "/") <> 0 Then
                cDr = cDr + cabMath.valFromString(iniAddWidthAngle)
            End If
            ' The panel offsets are added and the result is rounded to three decimals. A decimal
            ' comma is replaced by a dot so the output does not depend on culture, for example
            ' 123,4567 becomes "123.457".
            eVar.x = Replace(Round(bDr + panelOffsetLength, stellen).ToString, ",", ".")
            eVar.y = Replace(Round(cDr + panelOffsetWidth, stellen).ToString, ",", ".")
            eVar.z = Replace(Round(dDr, stellen).ToString, ",", ".")
            eVar.t = Replace(Round(tDr, stellen).ToString, ",", ".")
            eVar.diameter = Replace(ph.drillDiameter.ToString, ",", ".")
            ' Diameter and radius are not rounded again: diameter 8.005 gives radius "4.0025".
            eVar.r = Replace((ph.drillDiameter / 2).ToString, ",", ".")
            eVar.HBWinkelZ = "0"
            eVar.Papl = "0"
            eVar.nza = "1"
            ' A repeat distance of 99 sets nza to "0"; any other value keeps "1".
            If ph.drillRepeatDistZ = 99 Then eVar.nza = "0"
            eVar.plRohteil = plrtFromHeader
            eVar.pbRohteil = pbrtFromHeader

            'Bei Clamex mit Winkel nachrechnen fur tiefe!
            Dim ClamexXPoseingesetzt As Double = cabMath.valFromString(eVar.x)
            ' The Clamex/Tenso depth correction applies only when the formatted X, which includes
            ' panelOffsetLength, lies strictly between 0 and pl.
            Dim plReihe As Double = cabMath.valFromString(eVar.pl)
            If (ph.drillPatternName.ToUpper.Contains("CLAMEX") = True Or ph.drillPatternName.ToUpper.Contains("TENSO") = True) And
                    ClamexXPoseingesetzt > 0 And ClamexXPoseingesetzt < plReihe Then
                If sRichtung = "<HoleRight>" Then
                    If nachSeiteSo And partCNCUse.angleLeftprop > 0 And Not rdDr = 180 Then
                        ' The depth below the top is divided by the cosine of the edge angle. With
                        ' pd 19, z 9.5 and an angle of 60 degrees this gives 9.5 / 0.5 = 19. Here
                        ' the left angle is used and the tag turns to <HoleLeft>.
                        eVar.ClamexZPosAngle = (cabMath.valFromString(eVar.pd) - cabMath.valFromString(eVar.z)) /
                        Cos(cabMath.valFromString(cabMath.calcDegToRad(partCNCUse.angleLeftprop)))
                        sRichtung = "<HoleLeft>"
                    ElseIf nachSeiteSo And partCNCUse.angleLeftprop > 0 And partWasRotated And rdDr = 180 Then
                        ' On a rotated part with face 180, a hole near the far end (pl minus X
                        ' below 20) uses the right angle and stays <HoleRight>. Otherwise the left
                        ' angle is used and the tag turns to <HoleLeft>.
                        If rdDr = 180 And fromBelow = 2 And cabMath.valFromString(eVar.pl) - bDr < 20 Then
                            eVar.ClamexZPosAngle = (cabMath.valFromString(eVar.pd) - cabMath.valFromString(eVar.z)) /
                       Cos(cabMath.valFromString(cabMath.calcDegToRad(partCNCUse.angleRightprop)))
                        Else
                            eVar.ClamexZPosAngle = (cabMath.valFromString(eVar.pd) - cabMath.valFromString(eVar.z)) /
                        Cos(cabMath.valFromString(cabMath.calcDegToRad(partCNCUse.angleLeftprop)))
                            sRichtung = "<HoleLeft>"
                        End If

                    Else
                        eVar.ClamexZPosAngle = (cabMath.valFromString(eVar.pd) - cabMath.valFromString(eVar.z)) /
                        Cos(cabMath.valFromString(cabMath.calcDegToRad(partCNCUse.angleRightprop)))
                    End If
                ElseIf sRichtung = "<HoleLeft>" Then
                    ' In the angled branch with a right angle, the right angle is used and the tag
                    ' usually turns to <HoleRight>. It stays <HoleLeft> when both angles are
                    ' positive with fromBelow = 2, or when the right angle is negative and the
                    ' left positive with fromBelow = 7.
                    If nachSeiteSo = True And partCNCUse.angleRightprop > 0 Then
                        eVar.ClamexZPosAngle = (cabMath.valFromString(eVar.pd) - cabMath.valFromString(eVar.z)) /
                    Cos(cabMath.valFromString(cabMath.calcDegToRad(partCNCUse.angleRightprop)))
                        If Not (partCNCUse.angleRightprop < 0 And partCNCUse.angleLeftprop > 0 And fromBelow = 7) AndAlso Not (partCNCUse.angleRightprop > 0 And partCNCUse.angleLeftprop > 0 And fromBelow = 2) Then
                            sRichtung = "<HoleRight>"
                        End If
                    Else
                        eVar.ClamexZPosAngle = (cabMath.valFromString(eVar.pd) - cabMath.valFromString(eVar.z)) /
                    Cos(cabMath.valFromString(cabMath.calcDegToRad(partCNCUse.angleLeftprop)))
                    End If
                ElseIf sRichtung = "<HoleBack>" Then
                    eVar.ClamexZPosAngle = (cabMath.valFromString(eVar.pd) - cabMath.valFromString(eVar.z)) /
                    Cos(cabMath.valFromString(cabMath.calcDegToRad(partCNCUse.angleBackprop)))
                ElseIf sRichtung = "<HoleFront>" Then
                    eVar.ClamexZPosAngle = (cabMath.valFromString(eVar.pd) - cabMath.valFromString(eVar.z)) /
                    Cos(cabMath.valFromString(cabMath.calcDegToRad(partCNCUse.angleFrontprop)))
                End If
            Else
                ' Without Clamex/Tenso the stored depth is plain Z. Precedence makes the swap
                ' condition (nachSeiteSo with a right angle) Or CNCAllInOne = 2.
                eVar.ClamexZPosAngle = cabMath.valFromString(eVar.z)
                If nachSeiteSo = True And partCNCUse.angleRightprop > 0 Or CNCAllInOne = 2 Then
                    If sRichtung = "<HoleRight>" Then
                        sRichtung = "<HoleLeft>"
                    ElseIf sRichtung = "<HoleLeft>" Then
                        sRichtung = "<HoleRight>"
                    End If
                End If
            End If
            ' For fromBelow above 2, a tag passes only on its own side: left with 3, front with 4,
            ' right with 5, back with 6. fromBelow 7 accepts all four, and 1 and 2 are never
            ' filtered. The check runs before the swaps below.
            If Not (sRichtung = "<HoleLeft>" And fromBelow > 2 And Not fromBelow = 3 And Not fromBelow = 7) AndAlso
                Not (sRichtung = "<HoleRight>" And fromBelow > 2 And Not fromBelow = 5 And Not fromBelow = 7) AndAlso
                Not (sRichtung = "<HoleFront>" And fromBelow > 2 And Not fromBelow = 4 And Not fromBelow = 7) AndAlso
                Not (sRichtung = "<HoleBack>" And fromBelow > 2 And Not fromBelow = 6 And Not fromBelow = 7) Then

                ' For a non-Clamex hole with CNCAllInOne = 2, the left/right swap above is undone
                ' by the second one here unless workSide = 1. With workSide = 1, left/right stay
                ' swapped and front/back are swapped as well.
                If CNCAllInOne = 2 And workSide = 1 Then
                    If sRichtung = "<HoleFront>" Then
                        sRichtung = "<HoleBack>"
                    ElseIf sRichtung = "<HoleBack>" Then
                        sRichtung = "<HoleFront>"
                    End If
                ElseIf CNCAllInOne = 2 Then
                    If sRichtung = "<HoleLeft>" Then
                        sRichtung = "<HoleRight>"
                    ElseIf sRichtung = "<HoleRight>" Then
                        sRichtung = "<HoleLeft>"
                    End If
                ElseIf INIRotate90 = "11" And fromBelow = 2 And INIHDrillInOwnFile = "True" Then
                    If sRichtung = "<HoleLeft>" Then
                        sRichtung = "<HoleFront>"
                        eVar.x = Replace(cabMath.valFromString(eVar.y), ",", ".")
                        eVar.y = "0"
                    ElseIf sRichtung = "<HoleRight>" Then
                        sRichtung = "<HoleBack>"
                        eVar.x = Replace(cabMath.valFromString(eVar.y), ",", ".")
                        eVar.y = Replace(cabMath.valFromString(eVar.pb), ",", ".")
                    ElseIf sRichtung = "<HoleFront>" Then
                        sRichtung = "<HoleRight>"
                        eVar.y = Replace(cabMath.valFromString(eVar.x), ",", ".")
                        eVar.x = Replace(cabMath.valFromString(eVar.pl), ",", ".")
                    ElseIf sRichtung = "<HoleBack>" Then
                        sRichtung = "<HoleLeft>"
                        eVar.y = Replace(cabMath.valFromString(eVar.x), ",", ".")
                        eVar.x = "0"
                    End If
                End If
                ' anzCP is how many characters are cut from the end of the pattern name. The
                ' default is 2. With four or more underscore parts it is 6, plus one for each
                ' extra character beyond one in the last part: a last part "3" gives 6 and "12"
                ' gives 7. Names shorter than anzCP, or than 2, make Mid throw because the length
                ' is negative.
                Dim cp() As String = Split(ph.drillPatternName, "_")
                Dim VorDrillName As String = Mid(ph.drillPatternName.ToUpper, 1, ph.drillPatternName.Length - 2)
                Dim anzCP As Integer = 2
                If cp.Length >= 4 Then
                    'DREHEN_90CENTERLINE_Ø5_AD-34_Ø60_16_1
                    anzCP = 6
                    If cp.Last.Length > 1 Then
                        anzCP = anzCP - 1 + cp.Last.Length
                    End If
                End If
                Dim BohrName As String = Mid(ph.drillPatternName.ToUpper, 1, ph.drillPatternName.Length - anzCP)

                ' A layout entry keyed by the uppercase trimmed name wins over one keyed by
                ' diameter, such as <HOLELEFT_8>. The tag that is written keeps the original case
                ' of the name.
                If sRichtung = "<HoleLeft>" And listLayout.Contains("<HOLELEFT_" & Mid(ph.drillPatternName.ToUpper, 1, ph.drillPatternName.Length - anzCP) & ">") Then
                    sRichtung = "<HoleLeft_" & Mid(ph.drillPatternName, 1, ph.drillPatternName.Length - anzCP) & ">"
                ElseIf sRichtung = "<HoleLeft>" And listLayout.Contains("<HOLELEFT_" & Replace(ph.drillDiameter, ",", ".") & ">") Then
                    sRichtung = "<HoleLeft_" & Replace(ph.drillDiameter, ",", ".") & ">"

                ElseIf sRichtung = "<HoleRight>" And listLayout.Contains("<HOLERIGHT_" & Mid(ph.drillPatternName.ToUpper, 1, ph.drillPatternName.Length - anzCP) & ">") Then
                    sRichtung = "<HoleRight_" & Mid(ph.drillPatternName, 1, ph.drillPatternName.Length - anzCP) & ">"
                ElseIf sRichtung = "<HoleRight>" And listLayout.Contains("<HOLERIGHT_" & Replace(ph.drillDiameter, ",", ".") & ">") Then
                    sRichtung = "<HoleRight_" & Replace(ph.drillDiameter, ",", ".") & ">"

                ElseIf sRichtung = "<HoleFront>" And listLayout.Contains("<HOLEFRONT_" & Mid(ph.drillPatternName.ToUpper, 1, ph.drillPatternName.Length - anzCP) & ">") Then
                    sRichtung = "<HoleFront_" & Mid(ph.drillPatternName, 1, ph.drillPatternName.Length - anzCP) & ">"
                ElseIf sRichtung = "<HoleFront>" And listLayout.Contains("<HOLEFRONT_" & Replace(ph.drillDiameter, ",", ".") & ">") Then
                    sRichtung = "<HoleFront_" & Replace(ph.drillDiameter, ",", ".") & ">"

                ElseIf sRichtung = "<HoleBack>" And listLayout.Contains("<HOLEBACK_" & Mid(ph.drillPatternName.ToUpper, 1, ph.drillPatternName.Length - anzCP) & ">") Then
                    sRichtung = "<HoleBack_" & Mid(ph.drillPatternName, 1, ph.drillPatternName.Length - anzCP) & ">"
                ElseIf sRichtung = "<HoleBack>" And listLayout.Contains("<HOLEBACK_" & Replace(ph.drillDiameter, ",", ".") & ">") Then
                    sRichtung = "<HoleBack_" & Replace(ph.drillDiameter, ",", ".") & ">"
                End If
                ' hDrillAdded is set for any non-empty tag. Only a positive diameter writes the
                ' line and updates lastHDrillDia.
                If Not sRichtung = "" Then
                    hDrillAdded = True
                    If cabMath.valFromString(eVar.diameter) > 0 Then
                        zeilenSchreiben(sRichtung)  '<HoleFront>, <HoleBack>, <HoleLeft>, <HoleRight>

                        lastHDrillDia = ph.drillDiameter
                    End If
                End If
            End If
        End If

    End Sub
End Module
