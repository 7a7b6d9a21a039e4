' Turns vertical drillings and round pockets of the current part (partCNCUse) into CNC output
' lines. Each writer calls initializeEVar, converts the part coordinates to machine coordinates
' and fills eVar with strings that always use a point as the decimal mark. The conversion mirrors
' X when fromBelow is 1 and applies edge and premill shifts. The writer then passes a layout tag
' such as "<HoleV>" or "<PocketCircleThrough>" to zeilenSchreiben. writeVDrilling also picks a
' tool angle (ClamexWinkelV), expands rows of holes, swaps in pocket or layout-specific tags, and
' records holes in the shared holeParaCheck string to skip repeats. findUsePosX and findUsePosY
' take a contour point's position, switching to the top polyline near an angled edge.
Imports solriBex.globals
Imports solriBex.cabGlobals
Imports solriBex.globalFolders
Imports solriBex.tcCommandLines
Imports System.IO
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry

Partial Module tcCNC

    ''' <summary>
    ''' Counts the through-pockets written by writeVPocketCircle; each new value becomes eVar.kid.
    ''' The contourC parameters of findUsePosX and findUsePosY hide this field inside those
    ''' functions.
    ''' </summary>
    Private contourC As Integer
    ''' <summary>
    ''' writeVDrilling compares this string with 0. When it equals 0, each hole of a row is written
    ''' as its own line. Otherwise a single line carries the count and spacing in eVar.anzahlLR and
    ''' eVar.abstandLR.
    ''' </summary>
    Private LR3dc As String
    ''' <summary>
    ''' Only the values "10" and "2" turn on the shifts that subtract or add the partListArray edge
    ''' amounts in both writers.
    ''' </summary>
    Private panelOffset As String

    ''' <summary>
    ''' These settings strings are only read here. ININesting "True" blocks the length/width swap
    ''' for grain-rotated parts. INIFormatDoorFirst "True" changes how pockets of depth -1 are
    ''' treated. INIPocketToolNo is the tool for pockets. INIUsePocketFromDiameter gives the
    ''' diameter from which holes become pockets, and Val turns a non-numeric value into 0, which
    ''' disables that. INIdrillDiameterOnCNC lists diameters separated by semicolons.
    ''' </summary>
    Private ININesting As String
    Private INIFormatDoorFirst As String
    Private INIPocketToolNo As String
    Private INIUsePocketFromDiameter As String
    Private INIdrillDiameterOnCNC As String

    ''' <summary>
    ''' Returns the X of point contourC. The 30 mm margins mark the zones next to each edge. Inside
    ''' such a zone, on an angled part, a bottom point that lies outward of its top twin is replaced
    ''' by the top point. For example, with angleLeftprop 15, a bottom x of 10 and a top x of 5, the
    ''' result is 5. From below without premill on a part with lengthXprop 600, that becomes 600 - 5
    ''' = 595.
    ''' </summary>
    Private Function findUsePosX(usePolyline As List(Of vec3DTC), usePolylineTop As List(Of vec3DTC), contourC As Integer, fromBelow As Integer) As Double
        Dim xDrilling180 As Double = 30.0
        Dim xDrilling0 As Double = partCNCUse.lengthXprop - 30.0
        Dim yDrilling0 As Double = 30.0
        Dim yDrilling180 As Double = partCNCUse.lengthYprop - 30.0

        ' An index past the end falls back to the first point, so callers may pass a running
        ' counter. usePolylineTop needs at least as many points as usePolyline.
        If contourC >= usePolyline.Count Then contourC = 0
        ' Rounding is written back into the list element, so later reads of this point see the
        ' rounded value.
        usePolyline(contourC).x = Math.Round(usePolyline(contourC).x, 3)
        Dim z As Double = usePolyline(contourC).x
        If usePolyline(contourC).x < xDrilling180 And (usePolyline(contourC).x > usePolylineTop(contourC).x) And (partCNCUse.angleLeftprop <> 0 Or partCNCUse.angleRightprop <> 0) Then
            'drilling left
            z = usePolylineTop(contourC).x
        End If
        If usePolyline(contourC).x > xDrilling0 And (usePolyline(contourC).x < usePolylineTop(contourC).x) And (partCNCUse.angleLeftprop <> 0 Or partCNCUse.angleRightprop <> 0) Then
            'drilling right
            z = usePolylineTop(contourC).x
        End If
        ' The front and back tests compare Y values, but when one of them matches, z still takes
        ' the top polyline's x, just as in the left/right tests.
        If usePolyline(contourC).y < yDrilling0 And (usePolyline(contourC).y > usePolylineTop(contourC).y) And (partCNCUse.angleFrontprop <> 0 Or partCNCUse.angleBackprop <> 0) Then
            'drilling front
            z = usePolylineTop(contourC).x
        End If
        If usePolyline(contourC).y > yDrilling180 And (usePolyline(contourC).y < usePolylineTop(contourC).y) And (partCNCUse.angleFrontprop <> 0 Or partCNCUse.angleBackprop <> 0) Then
            'drilling back
            z = usePolylineTop(contourC).x
        End If



        ' Mirrors X for machining from below. With premill, the mirror line is the board length
        ' eVar.pl minus INIAddLength; otherwise it is lengthXprop.
        If fromBelow = 1 Then
            If premillEdge And premillEdgeMM > 0 Then
                z = cabMath.valFromString(eVar.pl) - cabMath.valFromString(INIAddLength) - z
            Else
                z = partCNCUse.lengthXprop - z
            End If
        End If
        z = Math.Round(z, 3)
        Return z
    End Function
    ''' <summary>
    ''' Works like findUsePosX but returns the Y value and never mirrors. When contourC is past the
    ''' end of the list it returns 0 instead of wrapping to the first point.
    ''' </summary>
    Private Function findUsePosY(usePolyline As List(Of vec3DTC), usePolylineTop As List(Of vec3DTC), contourC As Integer, fromBelow As Integer) As Double
        Dim xDrilling180 As Double = 30.0
        Dim xDrilling0 As Double = partCNCUse.lengthXprop - 30.0
        Dim yDrilling0 As Double = 30.0

        Dim z As Double
        Dim yDrilling180 As Double = partCNCUse.lengthYprop - 30.0
        If contourC >= usePolyline.Count Then Return z
        usePolyline(contourC).x = Math.Round(usePolyline(contourC).x, 3)
        usePolyline(contourC).y = Math.Round(usePolyline(contourC).y, 3)
        z = usePolyline(contourC).y

        If usePolyline(contourC).x < xDrilling180 And (usePolyline(contourC).x > usePolylineTop(contourC).x) And (partCNCUse.angleLeftprop <> 0 Or partCNCUse.angleRightprop <> 0) Then
            'drilling left
            z = usePolylineTop(contourC).y
        End If
        If usePolyline(contourC).x > xDrilling0 And (usePolyline(contourC).x < usePolylineTop(contourC).x) And (partCNCUse.angleLeftprop <> 0 Or partCNCUse.angleRightprop <> 0) Then
            'drilling right
            z = usePolylineTop(contourC).y
        End If
        If usePolyline(contourC).y < yDrilling0 And (usePolyline(contourC).y > usePolylineTop(contourC).y) And (partCNCUse.angleFrontprop <> 0 Or partCNCUse.angleBackprop <> 0) Then
            'drilling front
            z = usePolylineTop(contourC).y
        End If
        If usePolyline(contourC).y > yDrilling180 And (usePolyline(contourC).y < usePolylineTop(contourC).y) And (partCNCUse.angleFrontprop <> 0 Or partCNCUse.angleBackprop <> 0) Then
            'drilling back
            z = usePolylineTop(contourC).y
        End If

        z = Math.Round(z, 3)
        Return z
    End Function
    ''' <summary>
    ''' Writes one vertical drilling (or a whole row of them) for the current part. The steps run in
    ''' a fixed order: coordinate transform, through test, tool angle, row handling, tag choice,
    ''' depth defaults, then the duplicate check. The rows written hole by hole leave early, so they
    ''' skip the later steps.
    ''' </summary>
    Public Sub writeVDrilling(ByVal w As System.IO.StreamWriter, ByVal ph As cabParts.Drilling, fromBelow As Integer)
        ' A drilling is dropped only when both of its X positions lie more than 10 mm outside the
        ' same end of the part.
        If ph.drillPosX <= -10 And ph.drillPosX1 < -10 Or ph.drillPosX > partCNCUse.partLength + 10 And ph.drillPosX1 > partCNCUse.lengthXprop + 10 Then
        Else
            initializeEVar()
            ' Diameters above 500 carry an offset of 500, which is removed, so 508 becomes 8.
            If ph.drillDiameter > 500 Then ph.drillDiameter -= 500
            ph.drillDiameter = Math.Round(ph.drillDiameter, 3)
            Dim rB As String = "<HoleV>"
            Dim x = ph.drillPosX
            Dim y = ph.drillPosY
            Dim t = ph.drilldepth
            Dim u = Val(INIUsePocketFromDiameter)
            ' A depth between 0 and 1 is a fraction of the thickness: 0.5 on a 19 mm board gives
            ' 9.5.
            If t > 0 And t <= 1 Then t = t * partCNCUse.partThickness


            ' For grain-rotated parts outside nesting, board length and width trade places, and
            ' every mirror below uses the swapped eVar.pl.
            If partCNCUse.partGrainRotated And ININesting <> "True" Then
                Dim dimS As String = eVar.pl
                eVar.pl = eVar.pb
                eVar.pb = dimS
            End If
            If fromBelow = 1 Then
                If premillEdge And premillEdgeMM > 0 Then
                    x = cabMath.valFromString(eVar.pl) - cabMath.valFromString(INIAddLength) - x
                    ' The first two subtractions cancel each other, so the net result is pl - x.
                    ' For example, with pl 600, INIAddLength 10 and x 50, the steps give 540, then
                    ' 50, then 550.
                    If CNC2NoEdgesWithPremillEdgeMM = True Then
                        x = cabMath.valFromString(eVar.pl) - cabMath.valFromString(INIAddLength) - x
                        x = cabMath.valFromString(eVar.pl) - x

                        If cabMath.valFromString(partCNCUse.partListArray(10)) > 0 Then
                            x = x + premillEdgeMM - cabMath.valFromString(partCNCUse.partListArray(10))
                        End If
                    End If
                    ' Moves the hole by the difference between the premill allowance and the edge
                    ' amounts stored in partListArray.
                    If (panelOffset = "10" Or panelOffset = "2") Then
                        x = x - (premillEdgeMM - cabMath.valFromString(partCNCUse.partListArray(10)))
                        y = y + (premillEdgeMM - cabMath.valFromString(partCNCUse.partListArray(7)))
                    End If
                Else
                    ' Without premill, the plain mirror uses lengthXprop. With panelOffset "10" or
                    ' "2", the edge amounts are then subtracted.
                    x = partCNCUse.lengthXprop - x
                    If (panelOffset = "10" Or panelOffset = "2") And Not premillEdge Then
                        x = x - cabMath.valFromString(partCNCUse.partListArray(10))
                        y = y - cabMath.valFromString(partCNCUse.partListArray(7))
                    End If
                End If
            Else
                If (panelOffset = "10" Or panelOffset = "2") And premillEdge And premillEdgeMM > 0 Then
                    x = x - (premillEdgeMM - cabMath.valFromString(partCNCUse.partListArray(16)))
                    y = y + (premillEdgeMM - cabMath.valFromString(partCNCUse.partListArray(7)))
                ElseIf (panelOffset = "10" Or panelOffset = "2") And Not premillEdge Then
                    x = x - cabMath.valFromString(partCNCUse.partListArray(16))
                    y = y - cabMath.valFromString(partCNCUse.partListArray(7))
                End If
            End If

            rB = "<HoleV>"
            ' A depth that reaches the panel thickness eVar.pd makes the hole a through hole.
            If t >= cabMath.valFromString(eVar.pd) Then rB = "<HoleVThrough>"

            ' The extra length for an angled edge is added only when INIAddLength contains "/".
            ' The same rule holds for the width in the next test.
            If partCNCUse.angleLeftprop <> 0 And InStr(INIAddLength, "/") <> 0 Then
                x = x + cabMath.valFromString(globalVars.iniAddLengthAngle)
            End If
            If partCNCUse.angleFrontprop <> 0 And InStr(INIAddWidth, "/") <> 0 Then
                y = y + cabMath.valFromString(globalVars.iniAddWidthAngle)
            End If

            ' Commas are replaced with points so that the decimal mark does not depend on the
            ' current culture.
            eVar.x = Replace((x + panelOffsetLength).ToString, ",", ".")
            eVar.y = Replace((y + panelOffsetWidth).ToString, ",", ".")
            eVar.t = Replace(t.ToString, ",", ".")
            eVar.diameter = Replace(ph.drillDiameter.ToString, ",", ".")
            eVar.r = Replace((ph.drillDiameter / 2).ToString, ",", ".")
            eVar.TascheWinkel = Replace(ph.drillFaceAngle.ToString, ",", ".")
            eVar.ClamexWinkelV = ph.drillClamexAngle
            ' Machining from below reverses the sense of the angle, so its sign is flipped.
            If fromBelow = 1 Then
                eVar.ClamexWinkelV = -ph.drillClamexAngle
            End If
            ' Special faces (drillFace 1000 or more) on parts rotated on the CNC get a fixed angle
            ' of 90 or 0. The choice depends on the given angle and, for 180, on the hole lying
            ' within 30 mm of the left end.
            If ph.drillFace >= 1000 And ph.drillClamexAngle = 0 And partCNCUse.rotateOnCNC = 1 And partCNCUse.partPolygonBottom(1).type <> 1 Then
                eVar.ClamexWinkelV = 90
            End If
            If ph.drillFace >= 1000 And ph.drillClamexAngle = 180 And partCNCUse.rotateOnCNC = 1 And ph.drillPosX < 30 Then
                eVar.ClamexWinkelV = 0
            End If

            eVar.ClamexWinkelV = Math.Round(eVar.ClamexWinkelV, 2)

            ' For a row along X, hole n sits at x + n * drillRepeatDistX, and from below the steps
            ' run toward smaller X. For example, 3 holes spaced 32 apart from x 100 give 100, 132
            ' and 164.
            If ph.drillPatternName = "RowOfHole" And ph.drillRepeatX > 0 Then
                If LR3dc = 0 Then
                    For n As Integer = 0 To ph.drillRepeatX - 1
                        If fromBelow = 1 Then
                            eVar.x = Replace((x + panelOffsetLength - n * ph.drillRepeatDistX).ToString, ",", ".")
                        Else
                            eVar.x = Replace((x + panelOffsetLength + n * ph.drillRepeatDistX).ToString, ",", ".")
                        End If

                        eVar.y = Replace((y + panelOffsetWidth).ToString, ",", ".")

                        eVar.t = Replace(t.ToString, ",", ".")
                        eVar.diameter = Replace(ph.drillDiameter.ToString, ",", ".")
                        eVar.r = Replace((ph.drillDiameter / 2).ToString, ",", ".")
                        eVar.TascheWinkel = Replace(ph.drillFaceAngle.ToString, ",", ".")
                        eVar.drillMode = ""
                        If fromBelow = 10 Then rB = "<HoleVU>"
                        zeilenSchreiben(rB)
                        lastVDrillDia = ph.drillDiameter
                    Next
                    ' Leaving here skips the duplicate check, the pocket and layout tags, and the
                    ' depth defaults for these holes.
                    Exit Sub
                Else
                    ' The machine expands the row itself from the count and spacing. richtungX
                    ' gives the direction and is -1 from below.
                    eVar.anzahlLR = Replace(ph.drillRepeatX.ToString, ",", ".")
                    eVar.abstandLR = Replace(ph.drillRepeatDistX.ToString, ",", ".")
                    eVar.richtungX = 1
                    If fromBelow = 1 Then eVar.richtungX = -1
                End If
            ElseIf ph.drillPatternName = "RowOfHole" And ph.drillRepeatY > 0 Then
                If LR3dc = 0 Then
                    For n As Integer = 0 To ph.drillRepeatY - 1
                        eVar.y = Replace((y + panelOffsetWidth + n * ph.drillRepeatDistY).ToString, ",", ".")
                        eVar.x = Replace((x + panelOffsetLength).ToString, ",", ".")

                        eVar.t = Replace(t.ToString, ",", ".")
                        eVar.diameter = Replace(ph.drillDiameter.ToString, ",", ".")
                        eVar.r = Replace((ph.drillDiameter / 2).ToString, ",", ".")
                        eVar.TascheWinkel = Replace(ph.drillFaceAngle.ToString, ",", ".")
                        eVar.drillMode = ""
                        If fromBelow = 10 Then rB = "<HoleVU>"
                        zeilenSchreiben(rB)
                        lastVDrillDia = ph.drillDiameter
                    Next
                    Exit Sub
                Else
                    eVar.anzahlLR = Replace(ph.drillRepeatY.ToString, ",", ".")
                    eVar.abstandLR = Replace(ph.drillRepeatDistY.ToString, ",", ".")
                    eVar.richtungY = -1
                End If
            End If

            Dim yDrilling As Double = 30
            Dim xDrilling As Double = 20
            ' When no angle is set and the pattern is not a peanut, an angle is chosen from the
            ' hole's position. A hole more than 30 mm from both X ends gets -180, or 90 if y is 20
            ' or less. A hole within 30 mm of the right end gets 180, and one near the left end
            ' keeps 0.
            If eVar.ClamexWinkelV = 0 And Not ph.drillPatternName.ToUpper.Contains("PEANUT") Then

                If cabMath.valFromString(eVar.x) > yDrilling And partCNCUse.lengthXprop - cabMath.valFromString(eVar.x) > yDrilling Then
                    If cabMath.valFromString(eVar.y) > xDrilling Then
                        eVar.ClamexWinkelV = -180
                    Else
                        eVar.ClamexWinkelV = 90
                    End If
                Else
                    If partCNCUse.lengthXprop - cabMath.valFromString(eVar.x) <= yDrilling Then eVar.ClamexWinkelV = 180
                End If
            End If
            ' Unless the part is set up for a 180 rotation, a ±90 angle becomes -270 when the hole
            ' lies more than 30 mm from both Y edges. It becomes 270 within 30 mm of the back
            ' edge. For example, with lengthYprop 400 and y 200, the result is -270.
            If Math.Abs(eVar.ClamexWinkelV) = 90 And INIRotate180 <> "1" Then
                If cabMath.valFromString(eVar.y) > yDrilling And partCNCUse.lengthYprop - cabMath.valFromString(eVar.y) > yDrilling Then
                    eVar.ClamexWinkelV = -270
                Else
                    If partCNCUse.lengthYprop - cabMath.valFromString(eVar.y) <= yDrilling Then eVar.ClamexWinkelV = 270
                End If
            End If

            Dim createDrill As Boolean = True
            Dim getVal = ph.drillDiameter
            ' Semicolons wrap both the list and the value so that only whole entries match: "8"
            ' does not match inside "18".
            Dim drills = ";" & INIdrillDiameterOnCNC & ";"
            If drills.Contains(";" & getVal & ";") Then createDrill = False


            ' drillID is the number of characters cut from the end of the pattern name to form the
            ' layout key. It is 2 by default. With four or more underscore parts it is 6, plus one
            ' less than the last part's length when that part has more than one character, so a
            ' last part "12" gives 7.
            Dim splitLay() As String = Split(ph.drillPatternName, "_")
            Dim drillID = 2


            If splitLay.Length >= 4 Then
                drillID = 6
                If splitLay.Last.Length > 1 Then drillID = drillID - 1 + splitLay.Last.Length
            End If

            ' Holes at or above the pocket diameter become circular pockets cut with the pocket
            ' tool, unless their diameter is listed as a CNC drill. The later tests are tried only
            ' when this one fails.
            If ph.drillDiameter >= u And u > 0 And createDrill = True Then
                eVar.wzg = INIPocketToolNo
                If rB = "<HoleV>" Then
                    rB = "<PocketCircle>"
                ElseIf rB = "<HoleVThrough>" Then
                    rB = "<PocketCircleThrough>"
                End If
            ElseIf listLayout.Contains("<HOLEV_" & Mid(ph.drillPatternName.ToUpper, 1, ph.drillPatternName.Length - drillID) & ">") Then
                rB = "<HoleV_" & Mid(ph.drillPatternName, 1, ph.drillPatternName.Length - drillID) & ">"
            ElseIf listLayout.Contains("<HOLEV_" & Replace(ph.drillDiameter, ",", ".") & ">") Then
                rB = "<HoleV_" & Replace(ph.drillDiameter, ",", ".") & ">"
            End If

            ' fromBelow 10 overrides every tag chosen above with the "<HoleVU>" tag.
            If fromBelow = 10 Then rB = "<HoleVU>"
            ' A depth of 0 means through the whole part. A negative depth is written as the
            ' absolute value of the original drill depth.
            If cabMath.valFromString(eVar.t) = 0 Then eVar.t = CStr(partCNCUse.partThickness)
            If cabMath.valFromString(eVar.t) < 0 Then eVar.t = Replace(Math.Abs(ph.drilldepth).ToString, ",", ".")

            ' When the setting MaxDrillDepthIsThickness is "1", the depth is capped at the part
            ' thickness.
            If cabMath.valFromString(eVar.t) > partCNCUse.partThickness And INI.Lesen("cnc", "MaxDrillDepthIsThickness", iniTelteDex) = "1" Then eVar.t = CStr(partCNCUse.partThickness)

            Dim writeHole As Boolean = True
            ' A TLF program repeats every hole in its Works section, so that section is compared
            ' on its own.
            Dim checkString As String = TLFWorks & eVar.x & eVar.y & eVar.diameter & eVar.t
            If holeParaCheck.Contains(";" & checkString & ";") Then
                writeHole = False
            End If

            ' Without the noHoleTwice setting, duplicates are still written. They are also still
            ' added to holeParaCheck.
            If INI.Lesen("CNC", "noHoleTwice", iniTelteDex) <> "1" Then writeHole = True
            If writeHole = True Then
                ' For a row sent as a single line, every position in the row is recorded, so a
                ' later single hole at any of them counts as a duplicate. The spacing is truncated
                ' to an Integer here.
                If cabMath.valFromString(eVar.anzahlLR) > 1 Then
                    For i As Integer = 0 To eVar.anzahlLR - 1
                        Dim abst As Integer = cabMath.valFromString(eVar.abstandLR)
                        Dim xS As String = eVar.x
                        Dim yS As String = eVar.y
                        If ph.drillRepeatX > 0 Then
                            If fromBelow = 1 Then abst = -1 * abst
                            xS = Replace((cabMath.valFromString(eVar.x) + (i * abst)).ToString, ",", ".")
                        Else
                            yS = Replace((cabMath.valFromString(eVar.y) - (i * abst)).ToString, ",", ".")
                        End If
                        checkString = TLFWorks & xS & yS & eVar.diameter & eVar.t
                        holeParaCheck = holeParaCheck & ";" & checkString & ";"
                    Next
                Else
                    holeParaCheck = holeParaCheck & ";" & checkString & ";"
                End If
            End If
            eVar.drillMode = ""
            ' Holes with diameter 0 are recorded but never written.
            If writeHole = True And cabMath.valFromString(eVar.diameter) > 0 Then
                zeilenSchreiben(rB)
                lastVDrillDia = ph.drillDiameter
            End If
        End If
    End Sub
    ''' <summary>
    ''' Writes one circular cutout as a pocket, a through pocket or, for listed drill diameters, a
    ''' vertical hole, using the cutout's first vertex as the centre.
    ''' </summary>
    Public Sub writeVPocketCircle(ByVal w As System.IO.StreamWriter, ByVal pCO As cabParts.Cutout, fromBelow As Integer)
        Dim drillingText As String = useLanguage.PartDisplayBohrungLanguage.ToUpper
        ' Cutouts whose text starts with the localized drilling label are skipped entirely.
        If pCO.cutoutString.ToUpper.StartsWith(drillingText) Then
        Else
            initializeEVar()
            Dim cncId As String = "PocketCircle"
            Dim x = pCO.cutoutVertices(0).x
            Dim y = pCO.cutoutVertices(0).y
            Dim r = pCO.cutoutCornerRadius
            Dim t = pCO.cutoutDepth

            ' A negative coordinate is measured back from the far edge, and a value in (0, 1] is a
            ' fraction of the size. With lengthXprop 600, -50 gives 550 and 0.5 gives 300.
            If x < 0 Then
                x = partCNCUse.lengthXprop + x
            Else
                If x > 0 And x <= 1 Then x = partCNCUse.lengthXprop * x
            End If

            If y < 0 Then
                y = partCNCUse.lengthYprop + y
            Else
                If y > 0 And y <= 1 Then y = partCNCUse.lengthYprop * y
            End If

            '1 = from below
            If fromBelow = 1 Then
                If premillEdge And premillEdgeMM > 0 Then
                    x = cabMath.valFromString(eVar.pl) - cabMath.valFromString(INIAddLength) - x
                    ' The same net mirror as in writeVDrilling, pl - x. Y is also shifted here
                    ' when partListArray(7) is positive.
                    If CNC2NoEdgesWithPremillEdgeMM = True Then
                        x = cabMath.valFromString(eVar.pl) - cabMath.valFromString(INIAddLength) - x
                        x = cabMath.valFromString(eVar.pl) - x
                        If cabMath.valFromString(partCNCUse.partListArray(10)) > 0 Then
                            x = x + premillEdgeMM - cabMath.valFromString(partCNCUse.partListArray(10))
                        End If

                        If cabMath.valFromString(partCNCUse.partListArray(7)) > 0 Then
                            y = y - (premillEdgeMM - cabMath.valFromString(partCNCUse.partListArray(7)))
                        End If
                    End If
                Else
                    x = partCNCUse.lengthXprop - x
                    If (panelOffset = "10" Or panelOffset = "2") And Not premillEdge Then
                        x = x - cabMath.valFromString(partCNCUse.partListArray(10))
                        y = y - cabMath.valFromString(partCNCUse.partListArray(7))
                    End If
                End If
            Else
                If (panelOffset = "10" Or panelOffset = "2") And Not premillEdge Then
                    x = x - cabMath.valFromString(partCNCUse.partListArray(16))
                    y = y - cabMath.valFromString(partCNCUse.partListArray(7))
                End If

            End If
            ' On parts rotated on the CNC, y is brought back into the part length. With
            ' INIRotate180 "1" it is then flipped, so with partLength 800 a y of 100 becomes 700.
            If partCNCUse.rotateOnCNC = 1 And y > partCNCUse.partLength Then
                y = y - partCNCUse.partLength
            End If
            If partCNCUse.rotateOnCNC = 1 And INIRotate180 = "1" Then
                y = partCNCUse.partLength - y
            End If
            cncId = "<PocketCircle>"
            ' A pocket with depth -1 under door-first formatting is skipped from below. From above
            ' it becomes depth 1, which the next test treats as through.
            If INIFormatDoorFirst = "True" AndAlso t = -1 Then

                If fromBelow = 1 Then
                    Exit Sub
                Else
                    t = 1
                End If
            End If

            ' Through pockets get the next contour number in eVar.kid, and their depth is set to
            ' the part thickness.
            If t >= partCNCUse.partThickness Or t = 1 Then
                contourC += 1
                cncId = "<PocketCircleThrough>"
                eVar.kid = CStr(contourC)
                t = partCNCUse.partThickness
            End If
            If fromBelow = 10 Then cncId = "<PocketCircleU>"
            Dim valueDiameter = 2 * r
            Dim drills = ";" & INIdrillDiameterOnCNC & ";"
            ' A listed diameter keeps its through or U variant but switches to a hole tag, so
            ' "<PocketCircleThrough>" becomes "<HoleVThrough>".
            If drills.Contains(";" & valueDiameter & ";") Then
                cncId = Replace(cncId, "PocketCircle", "HoleV")
            End If
            If partCNCUse.angleLeftprop <> 0 And InStr(INIAddLength, "/") <> 0 Then
                x = x + cabMath.valFromString(globalVars.iniAddLengthAngle)
            End If
            If partCNCUse.angleFrontprop <> 0 And InStr(INIAddWidth, "/") <> 0 Then
                y = y + cabMath.valFromString(globalVars.iniAddWidthAngle)
            End If

            eVar.wzg = INIPocketToolNo
            eVar.x = Replace((x + panelOffsetLength).ToString, ",", ".")
            eVar.y = Replace((y + panelOffsetWidth).ToString, ",", ".")
            ' t holds the absolute depth, while z keeps the signed value.
            eVar.t = Replace(Math.Abs(t).ToString, ",", ".")
            eVar.diameter = Replace((2 * r).ToString, ",", ".")
            eVar.r = Replace((r).ToString, ",", ".")
            eVar.z = Replace((t).ToString, ",", ".")
            eVar.TascheWinkel = "0"
            eVar.drillMode = ""
            zeilenSchreiben(cncId)
        End If
    End Sub
End Module
