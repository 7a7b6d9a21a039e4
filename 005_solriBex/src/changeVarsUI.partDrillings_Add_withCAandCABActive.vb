' Adds one drilling to a part of the active cabinet parameter set, unless it is a
' face-1000-or-above drilling on an unrotated XY part that lies outside the part's Z span. It then
' tags the stored drilling with its connection area, a drillType taken from its pattern name,
' diameter and depth, and a face angle. Next it reads the four edge widths from partListArray and
' turns the cabinet's Z angle into the face codes W0 to W3. Finally, unless hDrillKeepEdge is 1,
' it blanks an edge entry (a group of three partListArray slots) when the drilling's face code, or
' its circle crossing the part's bounds, points at an edge whose width is not zero. All of this
' works on the shared cabParameterList and reads the shared hDrillKeepEdge, diaVerticalClamexHole
' and part-name values, so callers see the result only through that list.
Imports System.Reflection
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Controls
Imports devDept.Eyeshot
Imports devDept.Geometry
Imports devDept.Graphics


Partial Public Module changeVarsUI

#Region "PARAMETERLIST FUNCTIONEN"
    ''' <summary>
    ''' cabParameterActiveIN and idPartIN must be valid indices into cabParameterList and its
    ''' cabPartList. The sub returns nothing: its effects are the new entry in partDrillings and any
    ''' cleared edge entries on that same part. An early Exit Sub before the Try means the drilling
    ''' is not added at all and nothing changes.
    ''' </summary>
    Sub cabParameterList_cabPartList_partDrillings_Add_withCAandCABActive(cabParameterActiveIN As Integer, idPartIN As Integer, valVar As cabParts.Drilling, caID As connectionAreas)
        Dim tesst As Integer
        If cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partName = nameMittelSeite Then
            tesst = idPartIN
        End If


        '************************ dieses Flag ist dafür gedacht , um Sonderbohrungen bei schrägen Flächen zu erkennen.
        If (Not valVar.drillFace < 1000 And cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partOrientation = "XY" And Not valVar.drillPatternName.ToLower.StartsWith("doppelwinkelminifix")) _
            AndAlso cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).rotateYprop = 0 _
            AndAlso (Math.Round(valVar.drillPosZ, 2) > Math.Round(cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).posZprop + cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).lengthZprop, 2) _
            OrElse Math.Round(valVar.drillPosZ1, 2) < Math.Round(cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).posZprop, 2)) Then Exit Sub

        ' If adding or tagging throws, the drilling is taken out again, no edge entry is changed
        ' and the error is passed on to the caller.
        Try
            ' Only drillings that passed the filter above reach this add. For example, with a part
            ' posZprop of 0 and lengthZprop of 19, a face-1000 drilling at drillPosZ 19.004 rounds
            ' to 19.00, which is not above 19.00, so it is kept. One at drillPosZ 25, or with
            ' drillPosZ1 below 0, on an unrotated XY part is dropped, unless its pattern name
            ' starts with doppelwinkelminifix in any letter case.
            cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partDrillings.Add(valVar)
            ' Tagging goes through Last, which is the element that Add just appended. Nothing may
            ' add to this list between these statements, or the tags would land on the wrong
            ' drilling.
            cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partDrillings.
                Last.drillConnectionArea = caID
            ' UCase makes the pattern test case-insensitive, so a name such as "clamex p" matches
            ' CLAMEX. A matching drilling wider than diaVerticalClamexHole with depth 10 gets
            ' drillType 2. The same drilling with depth 20 fails only the depth test and falls to
            ' the branch below.
            If valVar.drillDiameter > diaVerticalClamexHole And valVar.drilldepth < 14.0 And (UCase(valVar.drillPatternName).Contains("CLAMEX") _
                                                                             Or UCase(valVar.drillPatternName).Contains("TENSO") Or UCase(valVar.drillPatternName).Contains("BISCO") _
                                                                                      Or UCase(valVar.drillPatternName).Contains("MEDIUS")) Then
                cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partDrillings.
                Last.drillType = 2
            ElseIf valVar.drillDiameter > diaVerticalClamexHole And (UCase(valVar.drillPatternName).Contains("CLAMEX") Or UCase(valVar.drillPatternName).Contains("TENSO") Or UCase(valVar.drillPatternName).Contains("BISCO") Or UCase(valVar.drillPatternName).Contains("MEDIUS")) Then
                ' Reached only for matching, wider-than-diaVerticalClamexHole drillings with a
                ' depth of 14 or more. Other names or smaller diameters keep whatever drillType
                ' they already had.
                cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partDrillings.
                Last.drillType = 1
            End If
            ' Any connection area whose length direction string begins with "Z" sets the face
            ' angle to 90. Other directions leave drillFaceAngle as it came in.
            If caID.connectionAreaLengthDirection.StartsWith("Z") Then
                cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partDrillings.
                Last.drillFaceAngle = 90
            End If
        Catch ex As Exception
            cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partDrillings.Remove(valVar)
            ' Throw with no argument rethrows the caught exception with its original stack trace,
            ' so the caller sees where the add or tag failed.
            Throw
        End Try

        ' The widths are read once, before any clearing, so every later test uses the values from
        ' before this call. Each width is the middle slot of its group: U is 6-8, O is 9-11, R is
        ' 12-14 and L is 15-17. Commas are turned into dots because Val only reads dots, so "18,5"
        ' gives 18.5. Text that Val cannot read gives 0, and that group is then treated as having
        ' no width and is never cleared.
        Dim breiteL As Double = Val(Replace(cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(16), ",", "."))
        Dim breiteO As Double = Val(Replace(cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(10), ",", "."))
        Dim breiteU As Double = Val(Replace(cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(7), ",", "."))
        Dim breiteR As Double = Val(Replace(cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(13), ",", "."))

        If cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partName = nameRail Then
            valVar.drillFace = valVar.drillFace
        End If
        ' winkel is the cabinet's Z angle. W0 to W3 are the face codes that the edge tests below
        ' compare drillFace with. They default to 0, 90, 180 and 270, so with winkel 0 a face of
        ' 90 means W1.
        Dim winkel As Double = cabParameterList(cabParameterActiveIN).cabAngleZprop
        Dim W1 As Double = 90
        Dim W2 As Double = 180
        Dim W3 As Double = 270
        Dim W0 As Double = 0

        ' With winkel 270 on an XY or YX part, every code shifts by +90. A face of 180 now matches
        ' W1 instead of W2, so a different edge group is chosen below.
        If winkel = 270 And (cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partOrientation = "XY" Or cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partOrientation = "YX") Then
            W1 = 180 : W2 = 270 : W3 = 0 : W0 = 90
        ElseIf cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partName = nameRail And
            (cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partOrientation = "XZ" Or cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partOrientation = "ZX") Then
            ' A rail lying in XZ or ZX gets the same +90 shift whatever winkel is. This branch is
            ' tested before the winkel-90 one, so a rail in XZ at winkel 90 still uses +90.
            W1 = 180 : W2 = 270 : W3 = 0 : W0 = 90
        ElseIf winkel = 90 And (cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partOrientation = "XY" Or cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partOrientation = "YX") Then
            ' Only faces strictly between 360 and 1000 are folded back, for example 450 becomes
            ' 90. Faces of 1000 and above are left as they are, because they are handled by the
            ' bound tests further down.
            If valVar.drillFace > 360 And valVar.drillFace < 1000 Then
                valVar.drillFace -= 360
            End If
            ' The codes shift by -90 here. After the fold above, a face of 450 becomes 90 and
            ' matches W2.
            W1 = 0 : W2 = 90 : W3 = 180 : W0 = 270
        End If

        ' Only the first character of each connection area direction is used, so the two together
        ' must read "YZ". For a YZ part with no Y tilt, the face is replaced by a 1000-range code
        ' from the drilling's X direction. For example, drillPosX 10 and drillPosX1 5 give 1001.
        ' This sends the drilling into the face-1000-or-above bound tests below.
        If caID.connectionAreaLengthDirection(0).ToString & caID.connectionAreaWidthDirection(0).ToString = "YZ" _
            And cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partOrientation = "YZ" _
            And caID.connectionAreaTiltY = 0 _
            And Not valVar.drillFace >= 1000 Then
            If valVar.drillPosX1 < valVar.drillPosX Then
                valVar.drillFace = 1001
            ElseIf valVar.drillPosX1 > valVar.drillPosX Then
                ' If drillPosX1 equals drillPosX, neither branch runs and drillFace keeps its
                ' value.
                valVar.drillFace = 1000
            End If
        End If

#Region "Randabstand Bohrungen nur auf Kasten und Sockel Seiten"

        'LEISTEN Bohrungen See
        If cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partName = nameDrawerboxFront OrElse cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partName = nameDrawerboxBack OrElse
            cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partName = nameSockel Then

            ' For drawer box fronts, backs and the nameSockel part, edges are cleared only by face
            ' code, with no bound tests. Here W1 clears L, W3 clears O, W0 clears U and W2 clears
            ' R. Each clear needs a non-zero width and hDrillKeepEdge not equal to 1. Blanking
            ' slots 15 and 17 and writing "0" into slot 16 leaves breiteL 0 on later parses, so
            ' the group is not cleared twice.
            If valVar.drillFace = W1 And Not breiteL = 0 And Not hDrillKeepEdge = 1 Then
                cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(15) = ""
                cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(16) = "0"
                cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(17) = ""
            End If
            If valVar.drillFace = W3 And Not breiteO = 0 And Not hDrillKeepEdge = 1 Then
                cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(9) = ""
                cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(10) = "0"
                cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(11) = ""
            End If
            If valVar.drillFace = W0 And Not breiteU = 0 And Not hDrillKeepEdge = 1 Then
                cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(6) = ""
                cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(7) = "0"
                cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(8) = ""
            End If
            If valVar.drillFace = W2 And Not breiteR = 0 And Not hDrillKeepEdge = 1 Then
                cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(12) = ""
                cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(13) = "0"
                cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(14) = ""
                Exit Sub
            End If
        Else
            ' For all other parts the face-to-edge mapping differs from the drawer and sockel
            ' mapping above: W0 clears L, W2 clears O, W1 clears U and W3 clears R. The W0 and W2
            ' tests are skipped for XY parts whose drilling runs along Z (drillPosZ differs from
            ' drillPosZ1). For example, with winkel 0, face 0, breiteL 16 and equal Z values,
            ' slots 15 to 17 become "", "0" and "".
            If Not hDrillKeepEdge = 1 Then

                'wenn breiteL nicht 0 dann width auf "" innerhalb settingsArray13 oder 11 oder 9 oder 7
                If valVar.drillFace = W0 And Not breiteL =
                0 And Not hDrillKeepEdge = 1 AndAlso Not (valVar.drillPosZ <> valVar.drillPosZ1 And cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partOrientation = "XY") Then
                    cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(15) = ""
                    cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(16) = "0"
                    cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(17) = ""
                End If
                ' Same as the W0 test, but for O (slots 9 to 11). It also keeps O when an XY-part
                ' drilling has different start and end Z.
                If valVar.drillFace = W2 And Not breiteO =
                0 And Not hDrillKeepEdge = 1 AndAlso Not (valVar.drillPosZ <> valVar.drillPosZ1 And cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partOrientation = "XY") Then
                    cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(9) = ""
                    cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(10) = "0"
                    cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(11) = ""
                End If
                ' W1 clears U (slots 6 to 8). The exception here is on Y instead of Z, and applies
                ' to XZ parts whose drilling runs along Y.
                If valVar.drillFace = W1 And Not breiteU =
                0 And Not hDrillKeepEdge = 1 AndAlso Not (valVar.drillPosY <> valVar.drillPosY1 And cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partOrientation = "XZ") Then
                    cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(6) = ""
                    cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(7) = "0"
                    cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(8) = ""
                End If

                ' W3 clears R (slots 12 to 14) with no axis exception. The W values are distinct,
                ' so the four face tests clear at most one group per call.
                If valVar.drillFace = W3 And Not breiteR = 0 And Not hDrillKeepEdge = 1 Then
                    cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(12) = ""
                    cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(13) = "0"
                    cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(14) = ""
                End If

                'ein bereich in dem realtiv sicher ist das gescheit potioniert wurde:))::::: winkelZ=0 Orientation="XY" Fläche größer 2000 eher sonderbohrungen dann bedingung prüfen.
                '1. randabstände senkrecht zur fläche also nur z => oben und unten prüfen posZ + lengthZ
                If winkel = 0 And cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partOrientation = "XY" Then
                    ' Since the W values are always among 0, 90, 180 and 270, a face of 1000 or
                    ' above never matched the face tests above. These bound tests only ever apply
                    ' to such faces. Each test compares the drilling's circle, position plus or
                    ' minus half the diameter, with the part's box. For example, posYprop 0,
                    ' lengthYprop 600, drillPosY 596 and diameter 10 give 601, which is above 600,
                    ' so R is cleared.
                    If valVar.drillFace >= 1000 Then
                        'bereich nach oben
                        If valVar.drillPosY + valVar.drillDiameter / 2.0 > (cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).posYprop + cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).lengthYprop) _
                        And Not breiteR = 0 And Not hDrillKeepEdge = 1 Then
                            ' Every bound hit in the XY blocks ends the sub, so these tests clear
                            ' at most one group. They are checked in the order top Y, right X,
                            ' left X, bottom Y.
                            cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(12) = ""
                            cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(13) = "0"
                            cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(14) = ""
                            Exit Sub
                        End If
                        ' With winkel 0, crossing the far X bound clears O (slots 9 to 11).
                        If valVar.drillPosX + valVar.drillDiameter / 2.0 > (cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).posXprop + cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).lengthXprop) _
                        And Not breiteO = 0 And Not hDrillKeepEdge = 1 Then
                            cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(9) = ""
                            cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(10) = "0"
                            cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(11) = ""
                            Exit Sub
                        End If
                        ' With winkel 0, a circle reaching below posXprop clears L. For example,
                        ' posXprop 0, drillPosX 3 and diameter 8 give -1.
                        If valVar.drillPosX - valVar.drillDiameter / 2.0 < cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).posXprop And Not breiteL = 0 And Not hDrillKeepEdge = 1 Then
                            cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(15) = ""
                            cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(16) = "0"
                            cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(17) = ""
                            Exit Sub
                        End If
                        ' With winkel 0, a circle reaching below posYprop clears U (slots 6 to 8).
                        If valVar.drillPosY - valVar.drillDiameter / 2.0 < cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).posYprop And Not breiteU = 0 And Not hDrillKeepEdge = 1 Then
                            cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(6) = ""
                            cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(7) = "0"
                            cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(8) = ""
                            Exit Sub
                        End If
                    End If

                ElseIf winkel = 270 And cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partOrientation = "XY" Then
                    ' With winkel 270 the bound-to-edge mapping turns: top Y clears O, far X
                    ' clears U, near X clears R and bottom Y clears L. This must stay consistent
                    ' with the +90 shift of W0 to W3 above.
                    If valVar.drillFace >= 1000 Then
                        'bereich nach oben
                        If valVar.drillPosY + valVar.drillDiameter / 2.0 > (cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).posYprop + cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).lengthYprop) _
                        And Not breiteO = 0 And Not hDrillKeepEdge = 1 Then
                            cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(9) = ""
                            cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(10) = "0"
                            cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(11) = ""
                            Exit Sub
                        End If
                        If valVar.drillPosX + valVar.drillDiameter / 2.0 > (cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).posXprop + cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).lengthXprop) _
                        And Not breiteU = 0 And Not hDrillKeepEdge = 1 Then
                            cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(6) = ""
                            cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(7) = "0"
                            cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(8) = ""
                            Exit Sub
                        End If
                        If valVar.drillPosX - valVar.drillDiameter / 2.0 < cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).posXprop _
                        And Not breiteR = 0 And Not hDrillKeepEdge = 1 Then
                            cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(12) = ""
                            cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(13) = "0"
                            cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(14) = ""
                            Exit Sub
                        End If
                        If valVar.drillPosY - valVar.drillDiameter / 2.0 < cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).posYprop _
                        And Not breiteL = 0 And Not hDrillKeepEdge = 1 Then
                            cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(15) = ""
                            cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(16) = "0"
                            cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(17) = ""
                            Exit Sub
                        End If
                    End If
                ElseIf winkel = 90 And cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partOrientation = "XY" Then
                    ' With winkel 90 the mapping turns the other way: top Y clears L, far X clears
                    ' R, near X clears U and bottom Y clears O. This matches the -90 shift of the
                    ' face codes.
                    If valVar.drillFace >= 1000 Then
                        'bereich nach oben
                        If valVar.drillPosY + valVar.drillDiameter / 2.0 > (cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).posYprop + cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).lengthYprop) _
                        And Not breiteL = 0 And Not hDrillKeepEdge = 1 Then
                            cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(15) = ""
                            cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(16) = "0"
                            cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(17) = ""
                            Exit Sub
                        End If
                        If valVar.drillPosX + valVar.drillDiameter / 2.0 > (cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).posXprop + cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).lengthXprop) _
                        And Not breiteR = 0 And Not hDrillKeepEdge = 1 Then
                            cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(12) = ""
                            cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(13) = "0"
                            cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(14) = ""
                            Exit Sub
                        End If
                        If valVar.drillPosX - valVar.drillDiameter / 2.0 < cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).posXprop _
                        And Not breiteU = 0 And Not hDrillKeepEdge = 1 Then
                            cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(6) = ""
                            cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(7) = "0"
                            cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(8) = ""
                            Exit Sub
                        End If
                        If valVar.drillPosY - valVar.drillDiameter / 2.0 < cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).posYprop _
                        And Not breiteO = 0 And Not hDrillKeepEdge = 1 Then
                            cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(9) = ""
                            cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(10) = "0"
                            cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(11) = ""
                            Exit Sub
                        End If
                    End If
                ElseIf cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partOrientation = "YZ" Then
                    '2. Randabstände senkrecht zur fläche also nur x => links und rechts prüfen posX + lengthX2000
                    If valVar.drillFace >= 1000 Then
                        'bereich nach oben
                        If valVar.drillPosZ + valVar.drillDiameter / 2.0 > (cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).posZprop + cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).lengthZprop) _
                        And Not breiteO = 0 And Not hDrillKeepEdge = 1 Then
                            ' For YZ parts, the Z test has no Exit Sub, so a Z hit (top clears O,
                            ' bottom clears L) can be followed by a second clear from the
                            ' winkel-based Y or X test below. Up to two groups may be cleared in
                            ' one call. For example, posZprop 0, lengthZprop 720, drillPosZ 718
                            ' and diameter 8 give 722, so O is cleared.
                            cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(9) = ""
                            cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(10) = "0"
                            cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(11) = ""

                        ElseIf valVar.drillPosZ - valVar.drillDiameter / 2.0 < cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).posZprop _
                        And Not breiteL = 0 And Not hDrillKeepEdge = 1 Then
                            ' Only reached when the top Z test did not fire. A circle starting
                            ' below posZprop clears L (slots 15 to 17).
                            cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(15) = ""
                            cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(16) = "0"
                            cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(17) = ""

                        End If
                    End If

                    ' With winkel 0 a YZ part checks Y: the top clears R and the bottom clears U.
                    ' Either hit ends the sub.
                    If winkel = 0 Then
                        If valVar.drillFace >= 1000 Then
                            If valVar.drillPosY + valVar.drillDiameter / 2.0 > (cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).posYprop + cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).lengthYprop) _
                        And Not breiteR = 0 And Not hDrillKeepEdge = 1 Then
                                cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(12) = ""
                                cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(13) = "0"
                                cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(14) = ""
                                Exit Sub
                            End If
                            If valVar.drillPosY - valVar.drillDiameter / 2.0 < cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).posYprop _
                            And Not breiteU = 0 And Not hDrillKeepEdge = 1 Then
                                cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(6) = ""
                                cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(7) = "0"
                                cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(8) = ""
                                Exit Sub
                            End If
                        End If
                    ElseIf winkel = 90 Then
                        ' With winkel 90 a YZ part checks X instead of Y. The far X bound clears R
                        ' and, only if that did not fire, the near bound clears U.
                        If valVar.drillFace >= 1000 Then
                            'bereich nach oben
                            If valVar.drillPosX + valVar.drillDiameter / 2.0 > (cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).posXprop + cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).lengthXprop) _
                        And Not breiteR = 0 And Not hDrillKeepEdge = 1 Then
                                cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(12) = ""
                                cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(13) = "0"
                                cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(14) = ""
                                Exit Sub
                            ElseIf valVar.drillPosX - valVar.drillDiameter / 2.0 < cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).posXprop _
                            And Not breiteU = 0 And Not hDrillKeepEdge = 1 Then
                                cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(6) = ""
                                cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(7) = "0"
                                cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(8) = ""
                                Exit Sub
                            End If
                        End If
                    ElseIf winkel = 270 Then
                        ' With winkel 270 the X mapping is reversed from winkel 90: the far X
                        ' bound clears U and the near bound clears R.
                        If valVar.drillFace >= 1000 Then
                            'bereich nach oben
                            If valVar.drillPosX + valVar.drillDiameter / 2.0 > (cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).posXprop + cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).lengthXprop) _
                        And Not breiteU = 0 And Not hDrillKeepEdge = 1 Then
                                cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(6) = ""
                                cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(7) = "0"
                                cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(8) = ""
                                Exit Sub
                            End If
                            If valVar.drillPosX - valVar.drillDiameter / 2.0 < cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).posXprop _
                            And Not breiteR = 0 And Not hDrillKeepEdge = 1 Then
                                cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(12) = ""
                                cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(13) = "0"
                                cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(14) = ""
                                Exit Sub
                            End If
                        End If
                    End If
                ElseIf cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partOrientation = "XZ" Then
                    'Rückwand und Zargen bei Orientation XZ randabstand aktiv
                    If valVar.drillFace >= 1000 Then
                        'bereich nach oben
                        If valVar.drillPosZ + valVar.drillDiameter / 2.0 > (cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).posZprop + cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).lengthZprop) _
                        And Not breiteO = 0 And Not hDrillKeepEdge = 1 Then
                            ' XZ parts repeat the YZ Z test without exiting: the top clears O and
                            ' the bottom clears L. The winkel-based test below can therefore clear
                            ' a second group.
                            cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(9) = ""
                            cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(10) = "0"
                            cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(11) = ""

                        ElseIf valVar.drillPosZ - valVar.drillDiameter / 2.0 < cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).posZprop _
                        And Not breiteL = 0 And Not hDrillKeepEdge = 1 Then
                            cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(15) = ""
                            cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(16) = "0"
                            cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(17) = ""

                        End If
                    End If
                    ' With winkel 0 an XZ part checks X: the far bound clears R and the near bound
                    ' clears U. Either hit ends the sub.
                    If winkel = 0 Then
                        If valVar.drillFace >= 1000 Then
                            If valVar.drillPosX + valVar.drillDiameter / 2.0 > (cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).posXprop + cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).lengthXprop) _
                        And Not breiteR = 0 And Not hDrillKeepEdge = 1 Then
                                cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(12) = ""
                                cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(13) = "0"
                                cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(14) = ""
                                Exit Sub
                            End If
                            If valVar.drillPosX - valVar.drillDiameter / 2.0 < cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).posXprop _
                        And Not breiteU = 0 And Not hDrillKeepEdge = 1 Then
                                cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(6) = ""
                                cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(7) = "0"
                                cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(8) = ""
                                Exit Sub
                            End If
                        End If
                    ElseIf winkel = 90 Then
                        ' With winkel 90 an XZ part checks Y: the top clears U and, only if that
                        ' did not fire, the bottom clears R.
                        If valVar.drillFace >= 1000 Then
                            'bereich nach oben
                            If valVar.drillPosY + valVar.drillDiameter / 2.0 > (cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).posYprop + cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).lengthYprop) _
                        And Not breiteU = 0 And Not hDrillKeepEdge = 1 Then
                                cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(6) = ""
                                cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(7) = "0"
                                cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(8) = ""
                                Exit Sub
                            ElseIf valVar.drillPosY - valVar.drillDiameter / 2.0 < cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).posYprop _
                            And Not breiteR = 0 And Not hDrillKeepEdge = 1 Then
                                cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(12) = ""
                                cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(13) = "0"
                                cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partListArray(14) = ""
                                Exit Sub
                            End If
                        End If
                    ElseIf winkel = 270 Then
                        If valVar.drillFace >= 1000 Then
                            'bereich nach oben
                            If valVar.drillPosY + valVar.drillDiameter / 2.0 > (cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).posYprop + cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).lengthYprop) _
                                And Not breiteR = 0 And Not hDrillKeepEdge = 1 Then

                            ElseIf valVar.drillPosY - valVar.drillDiameter / 2.0 < cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).posYprop _
                            And Not breiteU = 0 And Not hDrillKeepEdge = 1 Then

                            End If

                        End If
                    End If
                End If
            End If
        End If

#End Region

    End Sub

#End Region


End Module
