' Appends one connectionAreas record to a cabinet in globalVars.cabParameterList, but first checks
' it against the parts it joins and against the areas already stored there. When
' connectionAreaCabID2 is -1, the record may go through checkSizeOfConnArea. It is then compared
' with stored areas near its start X and run through a chain of part-type, part-name and position
' rules. Any rule that fails ends the Sub before the Add. A surviving record may get a Y tilt from
' the parts' rotation and a Y shift by the vertical offset, which can push one matching stored
' area the other way. After the Add, the stored record is read back from the end of the list to
' find its length and width axes, and these choose which partListArray slots of part 1 are written
' and which Stirnkante check runs. Everything indexes cabinet, part and area lists through
' globalVars, so those lists must hold every part and parent area an ID refers to before this is
' called.
Imports System.Data.OleDb
Imports System.Diagnostics.Eventing.Reader
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ToolBar
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Translators
Imports devDept.Geometry
Imports devDept.Graphics

Partial Public Module changeVarsUI

    ''' <summary>
    ''' Adds valVar to the connection areas of cabinet cabParameterActiveIN. Only areas with
    ''' connectionAreaCabID2 = -1 are filtered and shifted first; all others are added directly.
    ''' After adding, the method derives length and width directions. It then writes edge distances
    ''' into part ID1's partListArray(62..65), and under startPelraTo it flags a visible front edge.
    ''' From the thickness step on, parts are read from the global cabParameterActive cabinet, so
    ''' both part IDs must be valid there too.
    ''' </summary>
    Public Sub cabParameterList_cabConnectionAreas_Add(cabParameterActiveIN As Integer, valVar As connectionAreas)

        If Int(valVar.connectionAreaPSX) = 896 Then
            valVar.connectionAreaPSX = valVar.connectionAreaPSX
        End If

        ' Nothing inside this block runs for a record with a second cabinet ID, so such a record
        ' is never rejected, tilted or shifted and goes straight to the Add. The Exit Sub
        ' statements in this block are the only way a record is dropped, and the Sub gives its
        ' caller no sign that this happened.
        If valVar.connectionAreaCabID2 = -1 Then

            ' The size check runs before the neighbour search, so the search compares against
            ' valVar as it stands after that call. checkVersionOK decides whether the check runs
            ' at all, and the rest of the method runs either way.
            If checkVersionOK(202305) Then
                checkSizeOfConnArea(cabParameterActiveIN, valVar)
            End If

            ' Neighbour search on start X alone. A stored area matches when its PSX, rounded to
            ' one decimal, lies between valVar's PSX and PSX plus the width tolerance plus 0.5.
            ' With PSX 100.0 and a tolerance of 2, the window is 100.0 to 102.5, so a stored area
            ' at 101.3 matches and one at 99.9 does not. Y and Z play no part here, and only the
            ' first match's depth is used in the test below.
            Dim cabConnectionAreaSearchIN = (From cabConnectionAreas In globalVars.cabParameterList(cabParameterActiveIN).cabConnectionAreas
            Where (Math.Round(valVar.connectionAreaPSX, 1) <= Math.Round(cabConnectionAreas.connectionAreaPSX, 1) _
                    AndAlso Math.Round(cabConnectionAreas.connectionAreaPSX, 1) <= Math.Round(valVar.connectionAreaPSX + cabMath.calcWidthTolerance() + 0.5, 1) _
                   )).ToList()

            If valVar.connectionAreaPartID2 = 5 And valVar.connectionAreaPartID1 = 4 Then
                valVar.connectionAreaPartID2 = valVar.connectionAreaPartID2
            End If

            If valVar.connectionAreaPartID2 = 4 And valVar.connectionAreaPartID1 = 5 Then
                valVar.connectionAreaPartID2 = valVar.connectionAreaPartID2
            End If

            ' First rejection test. The OrElse groups put the range test for connectionAreaPartID1
            ' first, so later groups never index the part list with an out-of-range ID1;
            ' connectionAreaPartID2 gets no such test and must already be valid. The record is
            ' also dropped when the first neighbour has the same depth, unless part 1 is type 4 or
            ' part 2 is type 28. It is dropped when PSX exceeds PEX, for example 300 against 200.
            ' It is dropped when part 1 is type 4 inside a parent area with noConnectors set.
            ' Finally, it is dropped when cabDetailTopRightprop is 1 and a type 6 part meets a
            ' type 1 part; that detail value is read from the global cabParameterActive cabinet.
            If (valVar.connectionAreaPartID1 < 0 Or
                valVar.connectionAreaPartID1 > globalVars.cabParameterList(cabParameterActiveIN).cabPartList.Count - 1) OrElse
               ((cabConnectionAreaSearchIN.Count > 0 And
                 Not globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partType = 4 And
                 Not globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID2).partType = 28) AndAlso cabConnectionAreaSearchIN.Item(0).connectionAreaDepth = valVar.connectionAreaDepth) OrElse
               (valVar.connectionAreaPSX > valVar.connectionAreaPEX OrElse
                (globalVars.cabParameterList(cabParameterActiveIN).cabAreaList(globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).idParentAreaprop).cabAreaParameters.noConnectors And
                 globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partType = 4)) OrElse
               (valVar.connectionAreaCabID2 <> -1 AndAlso
                (globalVars.cabParameterList(cabParameterActive).cabDetailMS = 2 And
                 globalVars.cabParameterList(cabParameterActive).cabDivideTop = True And
                 globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partType = 29 And
                 globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID2).partType = 1)) OrElse
               ((globalVars.cabParameterList(cabParameterActive).cabDetailTopRightprop = 1 And
                 globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partType = 6 And
                 globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID2).partType = 1) AndAlso
                valVar.connectionAreaCabID2 = -1) Then
                ' Leaving here drops valVar without touching the list, and no tilt, direction or
                ' part slot is written for it.
                Exit Sub
            End If

            If globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID2).partType = 1 And
                globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partType = 8 And
                Not globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID2).rotateYprop = 0 Then
            End If

            ' Second rejection test, with three alternatives. First, part 1 starts above part 2's
            ' top, both rounded to two decimals: part 2 at posZ 0 with lengthZ 720 has its top at
            ' 720, so part 1 at posZ 730 is dropped. That holds unless part 2's angleRight is
            ' negative or one of the listed type exemptions applies. Second, the record itself
            ' starts at or above part 2's top and spans more than 0.01 in Z. In that case the
            ' listed part names and the floor/side pairings are exempt, and the corner detail
            ' values, read from cabParameterActive, decide those pairings.
            If (Math.Round(globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).posZprop, 2) > Math.Round(globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID2).posZprop + globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID2).lengthZprop, 2) AndAlso
                (globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID2).angleRightprop >= 0 And
                 Not globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partType = 3) AndAlso
                Not (globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partType = globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID2).partType And
                     globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partType = 1) AndAlso
                Not globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partType = 26 AndAlso
                Not globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partType = 21 AndAlso
                Not globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partType = 22 AndAlso
                Not (globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partType = 9 And
                     globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID2).partType = 1)) OrElse
               ((Math.Round(valVar.connectionAreaPSZ, 2) >= Math.Round(globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID2).posZprop + globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID2).lengthZprop, 2) And
                 Math.Abs(valVar.connectionAreaPEZ - valVar.connectionAreaPSZ) > 0.01) AndAlso
                (Not globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partName = nameRW And
                 Not globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partName = nameMittelSeite And
                 Not globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partName = nameBlendeOben) AndAlso
                Not (globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID2).partType = 1 And
                     globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partType = 1 And
                     Not globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID2).rotateYprop = 0) AndAlso
                Not (globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partName = nameBodenOben And
                     (globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID2).partName = nameSeiteLinks Or globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID2).partName = nameSeiteInnenLinks) And
                     Not globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).rotateYprop = 0) AndAlso
                Not (globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partName = nameBodenOben And
                     (globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID2).partName = nameSeiteRechts Or globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID2).partName = nameSeiteInnenRechts) And
                     globalVars.cabParameterList(cabParameterActive).cabDetailTopRightprop = 3) AndAlso
                Not (globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partName = nameBodenOben And
                     (globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID2).partName = nameSeiteLinks Or globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID2).partName = nameSeiteInnenLinks) And
                     globalVars.cabParameterList(cabParameterActive).cabDetailTopLeftprop = 3) AndAlso
                Not (globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partName = nameBodenUnten And
                     (globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID2).partName = nameSeiteLinks Or globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID2).partName = nameSeiteInnenLinks) And
                     globalVars.cabParameterList(cabParameterActive).cabDetailBottomLeftprop = 3) AndAlso
                Not (globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partName = nameBodenUnten And
                     (globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID2).partName = nameSeiteRechts Or globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID2).partName = nameSeiteInnenRechts) And
                     globalVars.cabParameterList(cabParameterActive).cabDetailBottomRightprop = 3) AndAlso
                Not (globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partName = nameZwischenBoden And
                     globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID2).partName = nameBodenOben And
                     Not globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID2).rotateYprop = 0) AndAlso
                Not globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partType = 26 AndAlso
                Not globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partType = 21 AndAlso
                Not globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partType = 22) OrElse
               (globalVars.cabParameterList(cabParameterActiveIN).cabAngleZprop = 90 AndAlso
                (-1 * Math.Round(valVar.connectionAreaPEX, 2) >= Math.Round(globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID2).posYprop + globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID2).lengthYprop, 2) And
                 Math.Abs(valVar.connectionAreaPEX - valVar.connectionAreaPSX) > 0.01) AndAlso
                globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partName = nameSeiteLinks) Then
                ' The third alternative applies only to a cabinet at cabAngleZprop 90 with part 1
                ' named nameSeiteLinks. There the negated PEX is compared with part 2's far Y
                ' edge: PEX -600 against posY 0 plus lengthY 580 gives 600 >= 580, so the record
                ' is dropped, provided it spans more than 0.01 in X.
                Exit Sub
            End If

            ' Part 1's top (posZ plus lengthZ) and part 2's bottom (its posZ), each rounded to
            ' four decimals, are used only by the last branch of the chain below.
            Dim lowerEdgeTopSides As Double
            Dim lowerEdgeTopSidesID2 As Double
            lowerEdgeTopSides = Math.Round(globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).posZprop + globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).lengthZprop, 4)
            lowerEdgeTopSidesID2 = Math.Round(globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID2).posZprop, 4)
            ' The branches are exclusive. A pairing caught by one of the first three, including
            ' the type 9 branch that leaves the tilt as given, never reaches the gap test in the
            ' last branch. At other cabinet angles, such as 0, the two type 1 branches do not
            ' fire, and connectionAreaTiltY keeps the value the caller supplied.
            If globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partType = 1 And globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID2).partType = 1 And globalVars.cabParameterList(cabParameterActiveIN).cabAngleZprop = 270 Then
                ' At 270 the tilt is half of part 1's Y rotation, negated, so rotateY 20 gives
                ' -10.
                valVar.connectionAreaTiltY = -globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).rotateYprop / 2
            ElseIf globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partType = 1 And globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID2).partType = 1 And globalVars.cabParameterList(cabParameterActiveIN).cabAngleZprop = 90 Then
                ' At 90 the tilt is half of part 2's Y rotation without negation, so rotateY 20
                ' gives 10.
                valVar.connectionAreaTiltY = globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID2).rotateYprop / 2
            ElseIf globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partType = 9 And globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID2).partType = 1 And globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partPolygonBottom.Count = 4 Then
                valVar.connectionAreaTiltY = valVar.connectionAreaTiltY
            ElseIf (lowerEdgeTopSides < lowerEdgeTopSidesID2 - 0.1) AndAlso (globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).angleLeftprop <= 0 And Not globalVars.cabParameterList(cabParameterActiveIN).cabDetailTopLeftprop = 3) Then
                ' The record is dropped when part 1's top lies more than 0.1 below part 2's
                ' bottom, part 1's left angle is not positive and the top-left detail is not 3. A
                ' top at 700 against a bottom at 700.2 is dropped, since 700 < 700.1; against a
                ' bottom at 700.05 it is kept.
                Exit Sub
            End If

            ' This is the default shift for joints at verticals. Under startPelraTo it is replaced
            ' by the INI value for a middle side paired with a tilted BodenOben, in either order.
            Dim offsetAtVertical As Double = globalVars.cabParameterList(cabParameterActiveIN).cabConnectionOffsetAtVertical

            ' The override lives only in this local, and the cabinet's stored
            ' cabConnectionOffsetAtVertical is left unchanged. Only the branches below that add
            ' offsetAtVertical see the override; the others add the stored value directly.
            If globalVars.startPelraTo Then

                If globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID2).partName = nameMittelSeite And globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partName = nameBodenOben And Not globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).rotateYprop = 0 Then
                    ' INI.Lesen reads key OffsetAtMS from section PelraTo of iniTelteDex, and
                    ' valFromString turns that text into a number. Both pairing orders read the
                    ' same key.
                    offsetAtVertical = valFromString(INI.Lesen("PelraTo", "OffsetAtMS", iniTelteDex))
                ElseIf globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partName = nameMittelSeite And globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID2).partName = nameBodenOben And Not globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID2).rotateYprop = 0 Then
                    offsetAtVertical = valFromString(INI.Lesen("PelraTo", "OffsetAtMS", iniTelteDex))
                End If

            End If

            ' A zero offset skips all shifting. Because the test uses the local, an INI override
            ' can open this block even when the stored offset is 0, and branches that add the
            ' stored value then move nothing. Only cabinet angles 0, 270 and 90 have branches, so
            ' at any other angle, such as 180, no record is shifted.
            If Not offsetAtVertical = 0 Then
                If globalVars.cabParameterList(cabParameterActiveIN).cabAngleZprop = 0 Then
                    ' Only the order with part 2 as the middle side and a tilted part 1 named
                    ' nameBodenOben lands here; the reverse order falls through to the final Else
                    ' of this angle.
                    If globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID2).partName = nameMittelSeite And globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partName = nameBodenOben And Not globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).rotateYprop = 0 Then

                        ' Match search used by every shift branch. A stored area matches when its
                        ' PSX equals valVar's PSX after rounding to whole units and its end Z
                        ' equals valVar's start Z, so it is an area that stops where the new one
                        ' begins. PSX 400.3 and 399.6 both round to 400 and match, while 400.4 and
                        ' 400.6 round to 400 and 401 and do not. Math.Round sends halves to the
                        ' even neighbour, so 400.5 becomes 400.
                        Dim cabConnectionAreaSearchINM3 = (From cabConnectionAreas In globalVars.cabParameterList(cabParameterActiveIN).cabConnectionAreas
                                                           Where (Math.Round(valVar.connectionAreaPSX, 0) = Math.Round(cabConnectionAreas.connectionAreaPSX, 0) _
                                                                  And Math.Round(valVar.connectionAreaPSZ, 0) = Math.Round(cabConnectionAreas.connectionAreaPEZ, 0)
                                                           )).ToList()

                        ' The shift happens only when there is a match and the new record spans
                        ' more than 15 in Y: PSY 0 to PEY 15 is left alone, while 0 to 16 is
                        ' shifted. However many areas match, only the first one, index 0, is
                        ' moved.
                        If cabConnectionAreaSearchINM3.Count > 0 And valVar.connectionAreaPEY - valVar.connectionAreaPSY > 15 Then
                            ' The shift is also gated by checkVersionOK. When that refuses, the
                            ' record is stored unshifted and nothing else in this branch changes.
                            If checkVersionOK(202118) Then
                                valVar.connectionAreaPSY += offsetAtVertical
                                valVar.connectionAreaPEY += offsetAtVertical
                                ' The matched area moves the opposite way only under startPelraTo.
                                ' With an offset of 8, a new area at Y 0..500 becomes 8..508 and
                                ' the matched one becomes -8..492, leaving them 16 apart.
                                If globalVars.startPelraTo Then
                                    cabConnectionAreaSearchINM3(0).connectionAreaPSY -= offsetAtVertical
                                    cabConnectionAreaSearchINM3(0).connectionAreaPEY -= offsetAtVertical
                                End If
                            End If
                        End If

                    ElseIf globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID2).partName = nameZwischenBoden And Not globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partName = nameRW Then

                        ' A nameZwischenBoden second part with any first part other than nameRW.
                        ' This branch adds the stored cabConnectionOffsetAtVertical rather than
                        ' the local, but neither override condition can hold for this pairing, so
                        ' the two values are equal here.
                        Dim cabConnectionAreaSearchINM3 = (From cabConnectionAreas In globalVars.cabParameterList(cabParameterActiveIN).cabConnectionAreas
                                                           Where (Math.Round(valVar.connectionAreaPSX, 0) = Math.Round(cabConnectionAreas.connectionAreaPSX, 0) _
                                                                  And Math.Round(valVar.connectionAreaPSZ, 0) = Math.Round(cabConnectionAreas.connectionAreaPEZ, 0)
                                                           )).ToList()

                        If cabConnectionAreaSearchINM3.Count > 0 And valVar.connectionAreaPEY - valVar.connectionAreaPSY > 15 Then
                            If checkVersionOK(202118) Then
                                ' With a stored offset of 5, PSY 20 to PEY 400 becomes 25 to 405.
                                ' Under startPelraTo the first match moves 5 the other way from
                                ' its own values.
                                valVar.connectionAreaPSY += globalVars.cabParameterList(cabParameterActiveIN).cabConnectionOffsetAtVertical
                                valVar.connectionAreaPEY += globalVars.cabParameterList(cabParameterActiveIN).cabConnectionOffsetAtVertical
                                If globalVars.startPelraTo Then
                                    cabConnectionAreaSearchINM3(0).connectionAreaPSY -= globalVars.cabParameterList(cabParameterActiveIN).cabConnectionOffsetAtVertical
                                    cabConnectionAreaSearchINM3(0).connectionAreaPEY -= globalVars.cabParameterList(cabParameterActiveIN).cabConnectionOffsetAtVertical
                                End If
                            End If
                        End If

                    Else

                        ' In the angle 0 fallback, a middle side as part 2 against a nameRW part 1
                        ' is the only case gated by a different checkVersionOK value. Its override
                        ' never applies because neither part is nameBodenOben, so offsetAtVertical
                        ' equals the stored offset here.
                        If globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID2).partName = nameMittelSeite And globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partName = nameRW Then

                            Dim cabConnectionAreaSearchINM3 = (From cabConnectionAreas In globalVars.cabParameterList(cabParameterActiveIN).cabConnectionAreas
                                                               Where (Math.Round(valVar.connectionAreaPSX, 0) = Math.Round(cabConnectionAreas.connectionAreaPSX, 0) _
                                                                      And Math.Round(valVar.connectionAreaPSZ, 0) = Math.Round(cabConnectionAreas.connectionAreaPEZ, 0)
                                                               )).ToList()

                            If cabConnectionAreaSearchINM3.Count > 0 And valVar.connectionAreaPEY - valVar.connectionAreaPSY > 15 Then
                                If checkVersionOK(202619) Then
                                    valVar.connectionAreaPSY += offsetAtVertical
                                    valVar.connectionAreaPEY += offsetAtVertical
                                    If globalVars.startPelraTo Then
                                        cabConnectionAreaSearchINM3(0).connectionAreaPSY -= offsetAtVertical
                                        cabConnectionAreaSearchINM3(0).connectionAreaPEY -= offsetAtVertical
                                    End If
                                End If
                            End If

                        Else

                            ' Every other pairing at angle 0 uses the same match search, plus the
                            ' rule in the next test that a record whose second part is named
                            ' nameBodenOben is never shifted.
                            Dim cabConnectionAreaSearchINM3 = (From cabConnectionAreas In globalVars.cabParameterList(cabParameterActiveIN).cabConnectionAreas
                                                               Where (Math.Round(valVar.connectionAreaPSX, 0) = Math.Round(cabConnectionAreas.connectionAreaPSX, 0) _
                                                                      And Math.Round(valVar.connectionAreaPSZ, 0) = Math.Round(cabConnectionAreas.connectionAreaPEZ, 0)
                                                               )).ToList()

                            ' Excluding a nameBodenOben second part means the reverse-order
                            ' middle-side pairing, whose offset comes from the second override
                            ' branch, reaches this test and is left unshifted at angle 0. For that
                            ' pairing the INI value only affects the zero test above.
                            If cabConnectionAreaSearchINM3.Count > 0 And valVar.connectionAreaPEY - valVar.connectionAreaPSY > 15 And Not globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID2).partName = nameBodenOben Then
                                If checkVersionOK(202118) Then
                                    valVar.connectionAreaPSY += globalVars.cabParameterList(cabParameterActiveIN).cabConnectionOffsetAtVertical
                                    valVar.connectionAreaPEY += globalVars.cabParameterList(cabParameterActiveIN).cabConnectionOffsetAtVertical
                                    If globalVars.startPelraTo Then
                                        cabConnectionAreaSearchINM3(0).connectionAreaPSY -= globalVars.cabParameterList(cabParameterActiveIN).cabConnectionOffsetAtVertical
                                        cabConnectionAreaSearchINM3(0).connectionAreaPEY -= globalVars.cabParameterList(cabParameterActiveIN).cabConnectionOffsetAtVertical
                                    End If
                                End If
                            End If

                        End If

                    End If

                ElseIf globalVars.cabParameterList(cabParameterActiveIN).cabAngleZprop = 270 Then

                    ' At cabAngleZprop 270 both branches run the same match search and the same
                    ' shift by the stored offset. Splitting on nameZwischenBoden follows the
                    ' layout of the angle 0 case but leads to the same result.
                    If globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID2).partName = nameZwischenBoden And Not globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partName = nameRW Then

                        Dim cabConnectionAreaSearchINM3 = (From cabConnectionAreas In globalVars.cabParameterList(cabParameterActiveIN).cabConnectionAreas
                                                           Where (Math.Round(valVar.connectionAreaPSX, 0) = Math.Round(cabConnectionAreas.connectionAreaPSX, 0) _
                                                                  And Math.Round(valVar.connectionAreaPSZ, 0) = Math.Round(cabConnectionAreas.connectionAreaPEZ, 0)
                                                           )).ToList()

                        If cabConnectionAreaSearchINM3.Count > 0 And valVar.connectionAreaPEY - valVar.connectionAreaPSY > 15 Then
                            If checkVersionOK(202118) Then
                                valVar.connectionAreaPSY += globalVars.cabParameterList(cabParameterActiveIN).cabConnectionOffsetAtVertical
                                valVar.connectionAreaPEY += globalVars.cabParameterList(cabParameterActiveIN).cabConnectionOffsetAtVertical
                                If globalVars.startPelraTo Then
                                    cabConnectionAreaSearchINM3(0).connectionAreaPSY -= globalVars.cabParameterList(cabParameterActiveIN).cabConnectionOffsetAtVertical
                                    cabConnectionAreaSearchINM3(0).connectionAreaPEY -= globalVars.cabParameterList(cabParameterActiveIN).cabConnectionOffsetAtVertical
                                End If
                            End If
                        End If

                    Else

                        ' Every other pairing at 270, including records whose second part is
                        ' nameBodenOben and both middle-side orders, is shifted by the stored
                        ' offset. At this angle the INI override has no effect beyond the zero
                        ' test.
                        Dim cabConnectionAreaSearchINM3 = (From cabConnectionAreas In globalVars.cabParameterList(cabParameterActiveIN).cabConnectionAreas
                                                           Where (Math.Round(valVar.connectionAreaPSX, 0) = Math.Round(cabConnectionAreas.connectionAreaPSX, 0) _
                                                                  And Math.Round(valVar.connectionAreaPSZ, 0) = Math.Round(cabConnectionAreas.connectionAreaPEZ, 0)
                                                           )).ToList()

                        If cabConnectionAreaSearchINM3.Count > 0 And valVar.connectionAreaPEY - valVar.connectionAreaPSY > 15 Then
                            If checkVersionOK(202118) Then
                                valVar.connectionAreaPSY += globalVars.cabParameterList(cabParameterActiveIN).cabConnectionOffsetAtVertical
                                valVar.connectionAreaPEY += globalVars.cabParameterList(cabParameterActiveIN).cabConnectionOffsetAtVertical
                                If globalVars.startPelraTo Then
                                    cabConnectionAreaSearchINM3(0).connectionAreaPSY -= globalVars.cabParameterList(cabParameterActiveIN).cabConnectionOffsetAtVertical
                                    cabConnectionAreaSearchINM3(0).connectionAreaPEY -= globalVars.cabParameterList(cabParameterActiveIN).cabConnectionOffsetAtVertical
                                End If
                            End If
                        End If

                    End If

                ElseIf globalVars.cabParameterList(cabParameterActiveIN).cabAngleZprop = 90 Then

                    ' At 90 the layout matches 270: both branches shift by the stored
                    ' cabConnectionOffsetAtVertical after the same match search.
                    If globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID2).partName = nameZwischenBoden And Not globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partName = nameRW Then

                        Dim cabConnectionAreaSearchINM3 = (From cabConnectionAreas In globalVars.cabParameterList(cabParameterActiveIN).cabConnectionAreas
                                                           Where (Math.Round(valVar.connectionAreaPSX, 0) = Math.Round(cabConnectionAreas.connectionAreaPSX, 0) _
                                                                  And Math.Round(valVar.connectionAreaPSZ, 0) = Math.Round(cabConnectionAreas.connectionAreaPEZ, 0)
                                                           )).ToList()

                        If cabConnectionAreaSearchINM3.Count > 0 And valVar.connectionAreaPEY - valVar.connectionAreaPSY > 15 Then
                            If checkVersionOK(202118) Then
                                valVar.connectionAreaPSY += globalVars.cabParameterList(cabParameterActiveIN).cabConnectionOffsetAtVertical
                                valVar.connectionAreaPEY += globalVars.cabParameterList(cabParameterActiveIN).cabConnectionOffsetAtVertical
                                If globalVars.startPelraTo Then
                                    cabConnectionAreaSearchINM3(0).connectionAreaPSY -= globalVars.cabParameterList(cabParameterActiveIN).cabConnectionOffsetAtVertical
                                    cabConnectionAreaSearchINM3(0).connectionAreaPEY -= globalVars.cabParameterList(cabParameterActiveIN).cabConnectionOffsetAtVertical
                                End If
                            End If
                        End If

                    Else

                        ' Fallback for all other pairings at 90. Unlike the angle 0 fallback, it
                        ' has no name exclusion, so records whose second part is nameBodenOben are
                        ' shifted too.
                        Dim cabConnectionAreaSearchINM3 = (From cabConnectionAreas In globalVars.cabParameterList(cabParameterActiveIN).cabConnectionAreas
                                                           Where (Math.Round(valVar.connectionAreaPSX, 0) = Math.Round(cabConnectionAreas.connectionAreaPSX, 0) _
                                                                  And Math.Round(valVar.connectionAreaPSZ, 0) = Math.Round(cabConnectionAreas.connectionAreaPEZ, 0)
                                                           )).ToList()

                        If cabConnectionAreaSearchINM3.Count > 0 And valVar.connectionAreaPEY - valVar.connectionAreaPSY > 15 Then
                            If checkVersionOK(202118) Then
                                valVar.connectionAreaPSY += globalVars.cabParameterList(cabParameterActiveIN).cabConnectionOffsetAtVertical
                                valVar.connectionAreaPEY += globalVars.cabParameterList(cabParameterActiveIN).cabConnectionOffsetAtVertical
                                If globalVars.startPelraTo Then
                                    cabConnectionAreaSearchINM3(0).connectionAreaPSY -= globalVars.cabParameterList(cabParameterActiveIN).cabConnectionOffsetAtVertical
                                    cabConnectionAreaSearchINM3(0).connectionAreaPEY -= globalVars.cabParameterList(cabParameterActiveIN).cabConnectionOffsetAtVertical
                                End If
                            End If
                        End If
                    End If

                End If
            End If
        End If

        ' Every record that reaches this line is appended at the end, including any with a second
        ' cabinet ID, which skipped every check. No duplicate test applies to those.
        globalVars.cabParameterList(cabParameterActiveIN).cabConnectionAreas.Add(valVar)

        Dim addedConnectionArea As connectionAreas

        ' The steps below rely on the new record being the last element, so nothing may insert
        ' into cabConnectionAreas between the Add and this read.
        addedConnectionArea = globalVars.cabParameterList(cabParameterActiveIN).cabConnectionAreas(globalVars.cabParameterList(cabParameterActiveIN).cabConnectionAreas.Count - 1)

        ' The length direction is the first axis, tried in the order X, Y, Z, whose signed span PE
        ' minus PS equals connectionAreaLength within 0.01. PSX 100, PEX 600 and length 500 give
        ' X. Because the span is signed, the minus branches match only when the length equals a
        ' zero or negative span: PSX 200, PEX 200 and length 0 give X-.
        If Math.Abs((addedConnectionArea.connectionAreaPEX - addedConnectionArea.connectionAreaPSX) - addedConnectionArea.connectionAreaLength) < 0.01 Then
            If addedConnectionArea.connectionAreaPEX > addedConnectionArea.connectionAreaPSX Then
                addedConnectionArea.connectionAreaLengthDirection = "X"
                ' A positive X run is still marked X- when cabEndLeftprop is 5 and part 2's parent
                ' area has idSubAreaprop 1. This lookup needs part 2 and its parent area to exist
                ' in the lists.
                If globalVars.cabParameterList(cabParameterActiveIN).cabEndLeftprop = 5 And
                    globalVars.cabParameterList(cabParameterActiveIN).cabAreaList(globalVars.cabParameterList(cabParameterActiveIN).cabPartList(addedConnectionArea.connectionAreaPartID2).idParentAreaprop).idSubAreaprop = 1 Then
                    addedConnectionArea.connectionAreaLengthDirection = "X-"
                End If
            Else
                addedConnectionArea.connectionAreaLengthDirection = "X-"
            End If
        ElseIf Math.Abs((addedConnectionArea.connectionAreaPEY - addedConnectionArea.connectionAreaPSY) - addedConnectionArea.connectionAreaLength) < 0.01 Then
            If addedConnectionArea.connectionAreaPEY > addedConnectionArea.connectionAreaPSY Then
                addedConnectionArea.connectionAreaLengthDirection = "Y"
            Else
                addedConnectionArea.connectionAreaLengthDirection = "Y-"
            End If
        ElseIf Math.Abs((addedConnectionArea.connectionAreaPEZ - addedConnectionArea.connectionAreaPSZ) - addedConnectionArea.connectionAreaLength) < 0.01 Then
            If addedConnectionArea.connectionAreaPEZ > addedConnectionArea.connectionAreaPSZ Then
                addedConnectionArea.connectionAreaLengthDirection = "Z"
            Else
                addedConnectionArea.connectionAreaLengthDirection = "Z-"
            End If
        Else
            ' An empty direction passes none of the StartsWith or equality tests further down, so
            ' no partListArray slot is written for such a record.
            addedConnectionArea.connectionAreaLengthDirection = ""
        End If

        Dim partThicknessDiffDB As Double
        partThicknessDiffDB = 0

        ' This range test uses the global cabParameterActive part list. When ID1 lies beyond it,
        ' the width direction, the slot writes, the 45 degree shift and the visible-edge check are
        ' all skipped, but the record stays stored.
        If valVar.connectionAreaPartID1 <= globalVars.cabParameterList(cabParameterActive).cabPartList.Count - 1 Then
            Dim deltaThickness As Double

            deltaThickness = Math.Abs(globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID2).partThickness - globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID1).partThickness)

            'Conditional branching makes sense if the direction of the length of the area is determined
            If Math.Abs(Math.Round((addedConnectionArea.connectionAreaPEX - addedConnectionArea.connectionAreaPSX), 2) - Math.Round(addedConnectionArea.connectionAreaWidth, 2)) < 0.01 _
                And Not addedConnectionArea.connectionAreaLengthDirection = "X" Then
                ' The width direction is tried in the order X, Y, then three Z tests, then the
                ' sloped-edge test. The X and Y tests skip the axis the length already took, but
                ' the Z tests do not. So a record whose Z span equals both its length and its
                ' width gets Z for both when X and Y do not match first.
                addedConnectionArea.connectionAreaWidthDirection = "X"
            ElseIf Math.Abs((addedConnectionArea.connectionAreaPEY - addedConnectionArea.connectionAreaPSY) - addedConnectionArea.connectionAreaWidth) < 0.01 _
                And Not addedConnectionArea.connectionAreaLengthDirection = "Y" Then
                addedConnectionArea.connectionAreaWidthDirection = "Y"
            ElseIf Math.Abs((addedConnectionArea.connectionAreaPEZ - addedConnectionArea.connectionAreaPSZ) - addedConnectionArea.connectionAreaWidth) < 0.01 Then
                addedConnectionArea.connectionAreaWidthDirection = "Z"
            ElseIf Math.Abs((addedConnectionArea.connectionAreaPEZ - addedConnectionArea.connectionAreaPSZ) - addedConnectionArea.connectionAreaWidth) < 0.01 + partThicknessDiffDB Then
                addedConnectionArea.connectionAreaWidthDirection = "Z"
            ElseIf Math.Abs(Math.Round(addedConnectionArea.connectionAreaPEZ, 1) - Math.Round(addedConnectionArea.connectionAreaPSZ, 1) - addedConnectionArea.connectionAreaWidth) < 0.01 Then
                ' Rounding both Z ends to one decimal first catches spans that only fit after
                ' rounding. PSZ 100.04 and PEZ 119.02 give a raw span of 18.98, which misses a
                ' width of 19, while the rounded ends 100.0 and 119.0 give exactly 19.
                addedConnectionArea.connectionAreaWidthDirection = "Z"
            ElseIf Math.Abs(globalVars.cabParameterList(cabParameterActive).cabPartList(addedConnectionArea.connectionAreaPartID1).partThickness / Math.Cos(calcDegToRad(globalVars.cabParameterList(cabParameterActive).cabPartList(addedConnectionArea.connectionAreaPartID1).angleRightprop)) - addedConnectionArea.connectionAreaWidth) < 0.01 Then
                'Problem with three-sided solid top/bottom pieces in PartType=1
                addedConnectionArea.connectionAreaWidthDirection = "X"
                ' Sloped-edge case: part 1's thickness divided by the cosine of its right angle is
                ' the width of a cut at that angle, so 19 at 30 degrees gives about 21.94. X is
                ' the default, replaced by Z when the record has no X span or its length already
                ' runs in X.
                If (addedConnectionArea.connectionAreaPEX - addedConnectionArea.connectionAreaPSX = 0) Or addedConnectionArea.connectionAreaLengthDirection = "X" Then
                    addedConnectionArea.connectionAreaWidthDirection = "Z"
                End If
            ElseIf ((addedConnectionArea.connectionAreaPEX - addedConnectionArea.connectionAreaPSX) = 0) And (globalVars.cabParameterList(cabParameterActive).cabPartList(addedConnectionArea.connectionAreaPartID1).angleRightprop <> 0) And globalVars.cabParameterList(cabParameterActive).cabPartList(addedConnectionArea.connectionAreaPartID1).partType = 1 Then
                'Problem with vertical solid divisions in PartType=1
                addedConnectionArea.connectionAreaWidthDirection = "Z"
            Else
                ' When no test matches, the empty width direction fails every StartsWith check
                ' below, and no slot is written.
                addedConnectionArea.connectionAreaWidthDirection = ""
            End If

            ' The values written are part 1 minus part 2 positions. Slots 62 and 63 hold the start
            ' difference and 64 and 65 the end difference. Whether 62 and 64 or 63 and 65 are used
            ' depends on whether the record's start coordinate equals part 1's position within
            ' 0.01; the other pair keeps its old value. With part 1 at posY 10, lengthY 580 and
            ' part 2 at posY 0, lengthY 600, the start gives 10 and the end gives 590 - 600 = -10,
            ' and negative values are kept.
            If addedConnectionArea.connectionAreaLengthDirection.StartsWith("Y") And addedConnectionArea.connectionAreaWidthDirection.StartsWith("X") Then
                'Z
                If Math.Abs(globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID1).posZprop - addedConnectionArea.connectionAreaPSZ) < 0.01 Then
                    ' The record starts at part 1's own Z, so the start Y difference goes to slot
                    ' 62; otherwise it goes to 63.
                    globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID1).partListArray(62) = globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID1).posYprop - globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID2).posYprop
                Else
                    globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID1).partListArray(63) = globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID1).posYprop - globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID2).posYprop
                End If
                'lengthY
                If Math.Abs(globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID1).posZprop - addedConnectionArea.connectionAreaPSZ) < 0.01 Then
                    globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID1).partListArray(64) = _
                        (globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID1).posYprop + globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID1).lengthYprop) _
                        - (globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID2).posYprop + globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID2).lengthYprop)
                Else
                    globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID1).partListArray(65) = _
                        (globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID1).posYprop + globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID1).lengthYprop) _
                        - (globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID2).posYprop + globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID2).lengthYprop)
                End If
            ElseIf addedConnectionArea.connectionAreaLengthDirection.StartsWith("Y") And addedConnectionArea.connectionAreaWidthDirection.StartsWith("Z") Then
                'X
                If Math.Abs(globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID1).posXprop - addedConnectionArea.connectionAreaPSX) < 0.01 Then
                    ' For a Y length with a Z width the slot choice compares part 1's posX with
                    ' the record's PSX instead of Z, and the values written are the same Y
                    ' differences.
                    globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID1).partListArray(62) = globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID1).posYprop - globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID2).posYprop
                Else
                    globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID1).partListArray(63) = globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID1).posYprop - globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID2).posYprop
                End If
                'lengthY
                If Math.Abs(globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID1).posXprop - addedConnectionArea.connectionAreaPSX) < 0.01 Then
                    globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID1).partListArray(64) = _
                        (globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID1).posYprop + globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID1).lengthYprop) _
                        - (globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID2).posYprop + globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID2).lengthYprop)
                Else
                    globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID1).partListArray(65) = _
                        (globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID1).posYprop + globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID1).lengthYprop) _
                        - (globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID2).posYprop + globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID2).lengthYprop)
                End If
            ElseIf addedConnectionArea.connectionAreaLengthDirection = "X" And addedConnectionArea.connectionAreaWidthDirection.StartsWith("Z") Then
                'Z
                If Math.Abs(globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID1).posZprop - addedConnectionArea.connectionAreaPSZ) < 0.01 Then
                    ' X length with Z width: the values are X differences, and the slot choice
                    ' compares Z again. StartsWith lets Y- records into the Y cases above, while X
                    ' and X- are matched exactly here.
                    globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID1).partListArray(62) = globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID1).posXprop - globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID2).posXprop
                Else
                    globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID1).partListArray(63) = globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID1).posXprop - globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID2).posXprop
                End If
                'lengthX
                If Math.Abs(globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID1).posZprop - addedConnectionArea.connectionAreaPSZ) < 0.01 Then
                    globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID1).partListArray(64) = _
                        (globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID1).posXprop + globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID1).lengthXprop) _
                        - (globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID2).posXprop + globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID2).lengthXprop)
                Else
                    globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID1).partListArray(65) = _
                        (globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID1).posXprop + globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID1).lengthXprop) _
                        - (globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID2).posXprop + globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID2).lengthXprop)
                End If
            ElseIf addedConnectionArea.connectionAreaLengthDirection = "X-" And addedConnectionArea.connectionAreaWidthDirection.StartsWith("Z") Then
                'Z
                If Math.Abs(globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID1).posZprop - addedConnectionArea.connectionAreaPSZ) < 0.01 Then
                    ' For X- the pairs swap: the start X difference lands in 64 or 65 and the end
                    ' difference in 62 or 63. Part 1 at posX 20, lengthX 500 against part 2 at
                    ' posX 0, lengthX 540 writes 20 to 64 and 520 - 540 = -20 to 62 when the
                    ' record starts at part 1's Z.
                    globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID1).partListArray(64) = globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID1).posXprop - globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID2).posXprop
                Else
                    globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID1).partListArray(65) = globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID1).posXprop - globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID2).posXprop
                End If
                'lengthX
                If Math.Abs(globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID1).posZprop - addedConnectionArea.connectionAreaPSZ) < 0.01 Then
                    globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID1).partListArray(62) = _
                        (globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID1).posXprop + globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID1).lengthXprop) _
                        - (globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID2).posXprop + globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID2).lengthXprop)
                Else
                    globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID1).partListArray(63) = _
                        (globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID1).posXprop + globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID1).lengthXprop) _
                        - (globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID2).posXprop + globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID2).lengthXprop)
                End If
            End If

            ' When part 2 is cut at 45 degrees on its left, right and front, with the sign
            ' ignored, and part 1 is not nameRW, the stored record's start Y moves up by part 2's
            ' thickness while PEY stays. A thickness of 19 turns PSY 0 into 19 and shortens the Y
            ' span by 19. The write goes through the list of cabParameterActiveIN, while the
            ' thickness is read from cabParameterActive.
            If Math.Abs(globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID2).angleLeftprop) = 45 And
                Math.Abs(globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID2).angleRightprop) = 45 And
                Math.Abs(globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID2).angleFrontprop) = 45 And
                Not globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID1).partName = nameRW Then
                globalVars.cabParameterList(cabParameterActiveIN).cabConnectionAreas(globalVars.cabParameterList(cabParameterActiveIN).cabConnectionAreas.Count - 1).connectionAreaPSY += globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID2).partThickness
            End If

            ' Visible-edge check, run only under startPelraTo, for a pair where one part lies in
            ' the XY plane and the other in YZ. The comparison axis is Z when part 1 is the XY
            ' part and X when part 2 is.
            If globalVars.startPelraTo Then
                If globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID1).partOrientation = "XY" And
                    globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID2).partOrientation = "YZ" Then

                    Dim thisPartPosZprop As Double
                    Dim thisPartLengthZprop As Double
                    Dim otherPartPosZprop As Double
                    Dim otherPartLengthZprop As Double

                    ' The positions are read from cabParameterActive, the same cabinet the slot
                    ' writes used, not from cabParameterActiveIN.
                    thisPartPosZprop = globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID1).posZprop
                    thisPartLengthZprop = globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID1).lengthZprop
                    otherPartPosZprop = globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID2).posZprop
                    otherPartLengthZprop = globalVars.cabParameterList(cabParameterActive).cabPartList(valVar.connectionAreaPartID2).lengthZprop

                    ' diffZ is the unsigned gap between the two parts' tops and diffZtarget the
                    ' unsigned gap between their bottoms. Part 1 at posZ 0, lengthZ 700 and part 2
                    ' at posZ 18, lengthZ 700 give 18 for both.
                    Dim diffZ As Double = Math.Abs((thisPartPosZprop + thisPartLengthZprop) - (otherPartPosZprop + otherPartLengthZprop))
                    Dim diffZtarget As Double = Math.Abs(thisPartPosZprop - otherPartPosZprop)

                    ' Part 2's partListArray(10) is parsed with valFromString, and part 1 is
                    ' flagged when that value exceeds diffZ by more than 1. A value of 20 against
                    ' a gap of 18 leaves 2 and flags; against 19.5 it leaves 0.5 and does not.
                    ' Slot 16 against diffZtarget is tried only when slot 10 does not flag.
                    If valFromString(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(valVar.connectionAreaPartID2).partListArray(10)) - diffZ > 1 Then
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(valVar.connectionAreaPartID1).partIsTooBig = True
                        ' The flag replaces partNameFull with the fixed text rather than appending
                        ' it, and nothing in this method clears partIsTooBig once it is set.
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(valVar.connectionAreaPartID1).partNameFull = " Stirnkante sichtbar!"
                    ElseIf valFromString(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(valVar.connectionAreaPartID2).partListArray(16)) - diffZtarget > 1 Then
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(valVar.connectionAreaPartID1).partIsTooBig = True
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(valVar.connectionAreaPartID1).partNameFull = " Stirnkante sichtbar!"
                    End If
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(valVar.connectionAreaPartID2).partOrientation = "XY" And
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(valVar.connectionAreaPartID1).partOrientation = "YZ" Then

                    Dim thisPartPosXprop As Double
                    Dim thisPartLengthXprop As Double
                    Dim otherPartPosXprop As Double
                    Dim otherPartLengthXprop As Double

                    thisPartPosXprop = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(valVar.connectionAreaPartID1).posXprop
                    thisPartLengthXprop = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(valVar.connectionAreaPartID1).lengthXprop
                    otherPartPosXprop = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(valVar.connectionAreaPartID2).posXprop
                    otherPartLengthXprop = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(valVar.connectionAreaPartID2).lengthXprop

                    ' The same test on X: the gap between the parts' right ends and the gap
                    ' between their posX values, measured against the same slots 10 and 16 of part
                    ' 2.
                    Dim diffX As Double = Math.Abs((thisPartPosXprop + thisPartLengthXprop) - (otherPartPosXprop + otherPartLengthXprop))
                    Dim diffXtarget As Double = Math.Abs(thisPartPosXprop - otherPartPosXprop)

                    If valFromString(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(valVar.connectionAreaPartID2).partListArray(10)) - diffX > 1 Then
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(valVar.connectionAreaPartID1).partIsTooBig = True
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(valVar.connectionAreaPartID1).partNameFull = " Stirnkante sichtbar!"
                    ElseIf valFromString(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(valVar.connectionAreaPartID2).partListArray(16)) - diffXtarget > 1 Then
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(valVar.connectionAreaPartID1).partIsTooBig = True
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(valVar.connectionAreaPartID1).partNameFull = " Stirnkante sichtbar!"
                    End If

                End If

            End If

            If addedConnectionArea.connectionAreaPartID1 = 2 And addedConnectionArea.connectionAreaPartID2 = 0 Then
                cabParameterActiveIN = cabParameterActiveIN
            End If

            If globalVars.cabParameterList(cabParameterActiveIN).cabConnectionAreas.Count = 14 Then
                cabParameterActiveIN = cabParameterActiveIN
            End If
        End If

    End Sub

End Module
