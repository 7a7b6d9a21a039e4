' Turns one rectangular pocket cutout into a machine record. It reads the pocket's start corner
' and size from the cutout's vertices or, for handle cutouts, from the cutout text. It then
' resolves negative and fractional starts against the part size, may rotate the rectangle, and
' mirrors or offsets it for machining from below. The depth decides between a blind, through or
' underside tag, and a through pocket that touches an edge can be widened by an INI value. All
' results go into the shared eVar record as dot-decimal strings before zeilenSchreiben is called
' with the tag, and the shared counter contourC advances for each through pocket.
Imports System.Data.OleDb
Imports CNC3D

Partial Module tcCNC


    ''' <summary>
    ''' fromBelow selects the side: 1 mirrors X for the underside, 10 writes the underside tag, and
    ''' 0 keeps the top-side rules for starts measured from the far edge.
    ''' </summary>
    Public Sub writeVPocketRectangle(ByVal w As System.IO.StreamWriter, ByVal pCO As cabParts.Cutout, ByVal fromBelow As Integer)
        Dim pN As String = globalVars.useLanguage.PartDisplayNutLanguage.ToUpper
        If pCO.cutoutString.ToUpper.StartsWith(pN) = True Then
        Else
            initializeEVar()
            Dim paraXstre As String
            Dim XStart As Double = pCO.cutoutVertices.Item(0).x
            Dim YStart As Double = pCO.cutoutVertices.Item(0).y
            ' Width and length come from vertex 0 and the opposite corner, vertex 2, so the list
            ' needs at least three points; reversed corners give negative sizes.
            Dim pocketWidth As Double = pCO.cutoutVertices.Item(2).x - XStart
            Dim pocketLength As Double = pCO.cutoutVertices.Item(2).y - YStart
            Dim pocketDepth As Double = pCO.cutoutDepth
            Dim pocketRadius As Double = pCO.cutoutCornerRadius
            Dim angleInRad As Double
            Dim partOriYN As Integer = partCNCUse.partOrientation
            Dim XStartOld As Double = XStart
            Dim YStartOld As Double = YStart

            If pCO.cutoutString.ToUpper.StartsWith("HANDLE") = True Then
                ' The text is read from two characters after the first "-", which skips the dash
                ' and the character after it; the rest, split on "/", gives X, Y, width and length
                ' in that order, and fewer than four fields throws.
                Dim pStr() As String = Split(Mid(pCO.cutoutString, InStr(pCO.cutoutString, "-") + 2), "/")

                XStart = valFromString(pStr(0))
                YStart = valFromString(pStr(1))
                pocketWidth = valFromString((pStr(2)))
                pocketLength = valFromString((pStr(3)))
                pocketDepth = pCO.cutoutDepth
            End If

            ' XStartOld and YStartOld keep the start as given, so later steps can still tell
            ' whether it was measured from the far edge (negative).
            XStartOld = XStart
            YStartOld = YStart
            ' A value in (0,1] is a fraction of the size, centred on that point; e.g. lengthXprop
            ' 600, XStart 0.5 and width 100 give 300 − 50 = 250, while XStart −150 gives 450.
            If XStart < 0 Then
                XStart = partCNCUse.lengthXprop + XStart
            ElseIf XStart > 0 And XStart <= 1 Then
                XStart = (partCNCUse.lengthXprop * XStart) - pocketWidth / 2
            End If
            If YStart < 0 Then
                YStart = partCNCUse.lengthYprop + YStart
            ElseIf YStart > 0 And YStart <= 1 Then
                YStart = partCNCUse.lengthYprop * YStart - pocketLength / 2
            End If
            ' With rotation on, the starts resolved above are discarded and recomputed from a new
            ' Cutout holding rotated vertices, so pCO itself is not altered.
            If partCNCUse.rotateOnCNC = 1 Then
                Dim pCOR As New cabParts.Cutout
                pCOR.cutoutCornerRadius = pCO.cutoutCornerRadius
                pCOR.cutoutDepth = pCO.cutoutDepth
                pCOR.cutoutString = pCO.cutoutString
                pCOR.cutoutType = pCO.cutoutType
                ' With INIRotate180 "1" the vertices are taken over unchanged and only the Y
                ' mirror further down applies.
                If globalVars.INIRotate180 = "1" Then
                    pCOR.cutoutVertices.Add(pCO.cutoutVertices(0))
                    pCOR.cutoutVertices.Add(pCO.cutoutVertices(1))
                    pCOR.cutoutVertices.Add(pCO.cutoutVertices(2))
                    If pCO.cutoutVertices.Count > 3 Then
                        pCOR.cutoutVertices.Add(pCO.cutoutVertices(3))
                    End If

                Else
                    ' Each corner maps (x, y) to (y, partLength − x), starting from vertex 1 and
                    ' ending with vertex 0, so the new vertices 0 and 2 are the rotated originals
                    ' 1 and 3; e.g. partLength 800 turns (100, 50) into (50, 700).
                    pCOR.cutoutVertices.Add(New vec3DTC(pCO.cutoutVertices.Item(1).y, partCNCUse.partLength - pCO.cutoutVertices.Item(1).x, pCO.cutoutVertices.Item(1).z))
                    pCOR.cutoutVertices.Add(New vec3DTC(pCO.cutoutVertices.Item(2).y, partCNCUse.partLength - pCO.cutoutVertices.Item(2).x, pCO.cutoutVertices.Item(2).z))
                    If pCO.cutoutVertices.Count > 3 Then
                        pCOR.cutoutVertices.Add(New vec3DTC(pCO.cutoutVertices.Item(3).y, partCNCUse.partLength - pCO.cutoutVertices.Item(3).x, pCO.cutoutVertices.Item(3).z))
                    Else
                        ' With three vertices the fourth corner is completed from them.
                        pCOR.cutoutVertices.Add(New vec3DTC(pCO.cutoutVertices.Item(0).y + pCO.cutoutVertices.Item(2).y - pCO.cutoutVertices.Item(1).y, partCNCUse.partLength - (pCO.cutoutVertices.Item(0).x + pCO.cutoutVertices.Item(2).x - pCO.cutoutVertices.Item(1).x), pCO.cutoutVertices.Item(2).z))
                    End If

                    pCOR.cutoutVertices.Add(New vec3DTC(pCO.cutoutVertices.Item(0).y, partCNCUse.partLength - pCO.cutoutVertices.Item(0).x, pCO.cutoutVertices.Item(0).z))
                End If

                pCO = pCOR
                XStart = pCO.cutoutVertices.Item(0).x
                YStart = pCO.cutoutVertices.Item(0).y
                pocketWidth = pCO.cutoutVertices.Item(2).x - XStart
                pocketLength = pCO.cutoutVertices.Item(2).y - YStart

                ' Handle text overrides the rotated vertices again, so handle positions are used
                ' as written and are not rotated.
                If pCO.cutoutString.ToUpper.StartsWith("HANDLE") = True Then
                    Dim pStr() As String = Split(Mid(pCO.cutoutString, InStr(pCO.cutoutString, "-") + 2), "/")

                    XStart = valFromString(pStr(0))
                    YStart = valFromString(pStr(1))
                    pocketWidth = valFromString((pStr(2)))
                    pocketLength = valFromString((pStr(3)))
                    pocketDepth = pCO.cutoutDepth
                End If

                If XStart < 0 Then
                    ' After rotation a negative start subtracts the width here unless the later
                    ' top-side step does, and fractions are not centred.
                    If XStartOld < 0 And fromBelow = 0 Then
                        XStart = partCNCUse.lengthXprop + XStart
                    Else
                        XStart = partCNCUse.lengthXprop + XStart - pocketWidth
                    End If
                ElseIf XStart > 0 And XStart <= 1 Then
                    XStart = partCNCUse.lengthXprop * XStart
                End If
                ' This mirrors Y inside the part: lengthYprop 400, YStart 50 and length 100 give
                ' 250.
                If globalVars.INIRotate180 = "1" Then
                    YStart = partCNCUse.lengthYprop - YStart - pocketLength
                Else
                    If YStart > 0 And YStart <= 1 Then
                        YStart = partCNCUse.lengthYprop * YStart
                    End If
                End If
            End If

            paraXstre = globalVars.startBox
            If fromBelow = 1 Then
                If premillEdge = True And premillEdgeMM > 0 Then
                    ' Trace: pl 800, INIAddLength 10, XStart 100 and width 50 give 640; the two
                    ' steps below turn this into 150 and then 650, so the net result mirrors
                    ' against pl without the added length.
                    XStart = valFromString(eVar.pl) - valFromString(INIAddLength) - XStart - pocketWidth
                    If CNC2NoEdgesWithPremillEdgeMM Then
                        XStart = valFromString(eVar.pl) - valFromString(INIAddLength) - XStart
                        XStart = valFromString(eVar.pl) - XStart
                        ' Entries 10 and 7 take part only when positive; premillEdgeMM minus the
                        ' entry is added to X and subtracted from Y.
                        If valFromString(partCNCUse.partListArray(10)) > 0 Then
                            XStart = XStart + (premillEdgeMM - valFromString(partCNCUse.partListArray(10)))
                        End If
                        If valFromString(partCNCUse.partListArray(7)) > 0 Then
                            YStart = YStart - (premillEdgeMM - valFromString(partCNCUse.partListArray(7)))
                        End If
                    End If

                Else
                    ' With lengthXprop 600, a start of −150 resolved to 450 above mirrors to 150,
                    ' while a start of 100 with width 50 mirrors to 450.
                    If XStartOld < 0 Then
                        XStart = partCNCUse.lengthXprop - XStart
                    Else
                        XStart = partCNCUse.lengthXprop - XStart - pocketWidth
                    End If
                    ' Under panelOffset "10" or "2" without premill, entries 10 and 7 shift the
                    ' pocket; the top-side branch below uses entry 16 for X instead.
                    If (panelOffset = "10" Or panelOffset = "2") And premillEdge = False Then
                        XStart = XStart - valFromString(partCNCUse.partListArray(10))
                        YStart = YStart - valFromString(partCNCUse.partListArray(7))
                    End If
                End If

            Else
                If (panelOffset = "10" Or panelOffset = "2") And premillEdge = False Then
                    XStart = XStart - valFromString(partCNCUse.partListArray(16))
                    YStart = YStart - valFromString(partCNCUse.partListArray(7))
                End If
            End If
            Dim up As String = "<PocketRect>"
            ' A depth of exactly 1, or at least the thickness, counts as through and is clamped to
            ' the thickness; each through pocket takes the next contourC number as eVar.kid.
            If pocketDepth >= partCNCUse.partThickness Or pocketDepth = 1 Then
                contourC = contourC + 1
                up = "<PocketRectThrough>"
                eVar.kid = contourC
                pocketDepth = partCNCUse.partThickness
            ElseIf pocketDepth = -1 Then
                contourC = contourC + 1
                up = "<PocketRectThrough>"
                eVar.kid = contourC
                pocketDepth = partCNCUse.partThickness
                If useINIFormatDoorFirst = "True" Then
                    If fromBelow = 1 Then
                        Exit Sub
                    End If
                End If
            End If
            ' fromBelow 10 replaces even a through tag, so the edge widening below does not apply
            ' to it.
            If fromBelow = 10 Then
                up = "<PocketRectU>"
            End If
            ' InStr returns the position of "/", and any nonzero position counts as True, so the
            ' angle shift applies only when the INI value contains a slash.
            If partCNCUse.angleLeftprop <> 0 And InStr(INIAddLength, "/") Then
                XStart = XStart + valFromString(iniAddLengthAngle)
            End If
            If partCNCUse.angleFrontprop <> 0 And InStr(INIAddWidth, "/") Then
                YStart = YStart + valFromString(iniAddWidthAngle)
            End If

            ' For starts given from the far edge the size is subtracted to reach the lower corner;
            ' for X this happens only on the top side, since the underside branch handled it
            ' already.
            If YStartOld < 0 Then
                YStart = YStart - pocketLength
            End If
            If XStartOld < 0 And fromBelow = 0 Then
                XStart = XStart - pocketWidth
            End If
            ' Example: value 2, XStart 0, width 800 and pl 800 give XStart −2 and width 802; the
            ' sum is again 800, so the far-edge check widens it to 804. The comparisons are exact,
            ' so values that differ by rounding are not widened.
            Dim addValoViaUpperIni As Double = valFromString(INI.Lesen("CNC", "addToPocketOnEdge", iniTelteDex))
            If up = "<PocketRectThrough>" And Not addValoViaUpperIni = 0 Then
                If XStart = 0 Then
                    XStart = XStart - addValoViaUpperIni
                    pocketWidth = pocketWidth + addValoViaUpperIni
                End If
                If XStart + pocketWidth = valFromString(eVar.pl) Then
                    pocketWidth = pocketWidth + addValoViaUpperIni
                End If
                If YStart = 0 Then
                    YStart = YStart - addValoViaUpperIni
                    pocketLength = pocketLength + addValoViaUpperIni
                End If
                If YStart + pocketLength = valFromString(eVar.pb) Then
                    pocketLength = pocketLength + addValoViaUpperIni
                End If
            End If
            eVar.wzg = INIPocketToolNo
            ' ToString follows the current culture, so a decimal comma is turned into a point;
            ' panelOffsetLength and panelOffsetWidth are added only here, after all edge
            ' comparisons.
            eVar.x = Replace((XStart + panelOffsetLength).ToString, ",", ".")
            eVar.y = Replace((YStart + panelOffsetWidth).ToString, ",", ".")
            eVar.x1 = Replace(Math.Abs(pocketWidth).ToString, ",", ".")
            ' A negative width moves x to the lower corner so that x with the absolute width x1
            ' covers the same range; the length keeps its sign.
            If pocketWidth < 0 Then
                eVar.x = Replace((XStart + pocketWidth + panelOffsetLength).ToString, ",", ".")
            End If
            eVar.y1 = Replace(pocketLength.ToString, ",", ".")
            eVar.nl = Replace(Math.Abs(pocketWidth).ToString, ",", ".")
            eVar.nb = Replace(pocketLength.ToString, ",", ".")
            ' t carries the absolute depth while z keeps its sign.
            eVar.t = Replace(Math.Abs(pocketDepth).ToString, ",", ".")
            eVar.diameter = Replace(CStr(0), ",", ".")
            eVar.r = Replace(pocketRadius.ToString, ",", ".")
            eVar.z = Replace((pocketDepth).ToString, ",", ".")
            eVar.TascheWinkel = 0
            If globalVars.startBox = True Then
                eVar.edgeF = pCO.cutoutString
            End If
            eVar.drillMode = ""
            ' zeilenSchreiben is called only after every eVar field for this pocket has been set.
            zeilenSchreiben(up)
        End If
    End Sub
End Module
