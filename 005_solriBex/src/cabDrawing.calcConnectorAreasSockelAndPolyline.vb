' Builds connector areas where a plinth or a cabConstants.nameBlendeOben panel meets its
' neighbours, and where a left side follows its inside polygon. Each area is appended to
' cabParameterList(cabParameterActive).cabConnectionAreas. Neighbour boxes are built from position
' plus length and passed to rotatePartBackToWallMiddle before they are compared with part1's box,
' which the caller supplies. The order after each add is fixed: the list count is read first, the
' area is added, and rotateConnectionAreaToWall runs on the new entry only if the count grew. The
' plinth routine can then hand over to the cab-to-cab routines when a neighbouring cabinet is
' snapped on.
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Graphics
Imports devDept.Geometry

Partial Module cabDrawing

    ''' <summary>
    ''' Walks the active cabinet's areas and tests part1 against each area's left, right and bottom
    ''' neighbour parts, adding one connector area per match. Outer areas are visited in list order,
    ''' and the walk stops after the first area whose level is above 1. Side matches give a vertical
    ''' area on part1's end face. Bottom matches give a horizontal area on part1's top face.
    ''' </summary>
    Private Sub calcConnectorAreasSockel(ByVal cabPart As cabParts, ByVal panelNameUsed As String, ByVal partID1 As Integer, ByVal part1XS As Double, ByVal part1XE As Double, ByVal part1YS As Double, ByVal part1YE As Double, ByVal part1ZS As Double, ByVal part1ZE As Double, ByVal areaMinX As Double, ByVal areaMaxX As Double, ByVal areaMinY As Double, ByVal areaMaxY As Double, ByVal areaMinZ As Double, ByVal areaMaxZ As Double)

        ' Every branch below assigns outside before it is used, so no value carries over from one
        ' candidate part to the next.
        Dim outside As Boolean = False
        ' Reset to 0 for each candidate and passed unchanged as the last connectionAreas argument.
        Dim anzahlSub As Integer

        Dim drehung As Double

        Dim part2XS As Double
        Dim part2XE As Double
        Dim part2YS As Double
        Dim part2YE As Double
        Dim part2ZS As Double
        Dim part2ZE As Double

        ' Despite the Y in the name, these hold the Z overlap in the side loops and the X overlap
        ' in the bottom loop.
        Dim areaMinY12 As Double
        Dim areaMaxY12 As Double
        Dim areaHeight12 As Double

        ' Gap tolerance for faces to count as touching. It is 1 normally and tightens to 0.1 for
        ' the nameBlendeOben panel, so that panel needs a much closer fit.
        Dim deltaMax As Double = 1
        If panelNameUsed = cabConstants.nameBlendeOben Then
            deltaMax = 0.1
        End If

        ' Each area lists neighbour part ids by side; these ids index cabPartList directly.
        For Each itmArea As cabArea In cabParameterList(cabParameterActive).cabAreaList
            For Each part2 As Integer In itmArea.idLeftprop
                ' A negative id ends the left list, and Exit For leaves only this inner loop, so
                ' the right and bottom lists of the same area are still checked.
                If part2 < 0 Then
                    Exit For
                End If
                anzahlSub = 0

                ' Start corners are the stored positions; end corners add the lengths. Example:
                ' posX 0 and lengthX 19 give X 0..19.
                part2XS = cabParameterList(cabParameterActive).cabPartList(part2).posXprop
                part2YS = cabParameterList(cabParameterActive).cabPartList(part2).posYprop
                part2ZS = cabParameterList(cabParameterActive).cabPartList(part2).posZprop
                part2XE = cabParameterList(cabParameterActive).cabPartList(part2).posXprop + cabParameterList(cabParameterActive).cabPartList(part2).lengthXprop
                part2YE = cabParameterList(cabParameterActive).cabPartList(part2).posYprop + cabParameterList(cabParameterActive).cabPartList(part2).lengthYprop
                part2ZE = cabParameterList(cabParameterActive).cabPartList(part2).posZprop + cabParameterList(cabParameterActive).cabPartList(part2).lengthZprop

                drehung = 90
                ' The left neighbour box goes to rotatePartBackToWallMiddle with 90 before any
                ' comparison with part1.
                Call rotatePartBackToWallMiddle(part2XS, part2YS, part2ZS, part2XE, part2YE, part2ZE, drehung)

                ' At cabinet angle 90 the ZX- area below is rotated by 270.
                If cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                    drehung = 270
                End If

                ' Vertical overlap of the two parts. Example: part1 Z 0..100 and part2 Z 0..720
                ' give 0..100, a length of 100.
                areaMinY12 = maxWert(part1ZS, part2ZS)
                areaMaxY12 = minWert(part1ZE, part2ZE)
                ' Part1's type thickness becomes the area's height, so the area is as wide as the
                ' plinth is thick.
                areaHeight12 = cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1).partType).partTypeThickness
                ' Left match: part1's start X must meet part2's end X within deltaMax, and part1's
                ' Y span must lie inside part2's. Only the far ends are rounded to 2 decimals.
                ' Example: part1XS 18 and part2XE 18.4 give 0.4, which passes at 1 but fails at
                ' 0.1.
                If Math.Abs(part1XS - part2XE) < deltaMax And part1YS >= part2YS And Math.Round(part1YE, 2) <= Math.Round(part2YE, 2) Then
                    '"Side Left":

                    If cabParameterList(cabParameterActive).cabPartList(part2).partName = cabConstants.nameSeiteLinks Or cabParameterList(cabParameterActive).cabPartList(part2).partName = cabConstants.nameSeiteRechts Or cabParameterList(cabParameterActive).cabPartList(part2).partName = cabConstants.nameSeiteInnenLinks Or cabParameterList(cabParameterActive).cabPartList(part2).partName = cabConstants.nameSeiteInnenRechts Then
                        ' For a side panel, outside starts True and is cleared by the midpoint of
                        ' part2's depth. Example: part2 Y 0..560 has midpoint 280, so part1YS 500
                        ' clears it unless the angle is 270.
                        outside = True 'outside ist in der halben höhe gerechnet, nicht ganz unten wo also der connector auf 16mm ist
                        If part1YS > part2YS + (part2YE - part2YS) / 2 And cabParameterList(cabParameterActive).cabAngleZprop <> 270 Then 'front deck
                            outside = False

                        ElseIf part1YS < part2YS + (part2YE - part2YS) / 2 And panelNameUsed = cabConstants.nameSockel And cabParameterList(cabParameterActive).cabAngleZprop = 270 Then 'front deck
                            outside = False

                        End If
                    Else
                        ' For any other neighbour, outside is set only when part1 ends in front of
                        ' part2's depth midpoint and the cabinet angle is neither 90 nor 270.
                        outside = False

                        If part1YE < part2YS + (part2YE - part2YS) / 2 And cabParameterList(cabParameterActive).cabAngleZprop <> 90 And cabParameterList(cabParameterActive).cabAngleZprop <> 270 Then
                            outside = True
                        End If
                    End If

                    ' Count before the add, used below to tell whether the add appended an entry.
                    Dim connectorNumberOld As Integer = cabParameterList(cabParameterActive).cabConnectionAreas.Count

                    ' A nameBlendeOben panel whose Z overlap is shorter than its own Y depth gets
                    ' a flat "XY" area with rotation 0. Every other case gets a "ZX-" area rotated
                    ' by drehung. Both lie in the plane X = part1XS.
                    If areaMaxY12 - areaMinY12 < part1YE - part1YS And panelNameUsed = cabConstants.nameBlendeOben Then
                        cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(part1XS, part1YS,
                                                            areaMinY12, part1XS, part1YE, areaMaxY12,
                                                            partID1, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop,
                                                            part2,
                                                                               cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(part2).partType).partTypeThickness,
                                                                               cabParameterList(cabParameterActive).cabPartList(part2).rotateYprop,
                                                                                0, 0, outside, "XY", areaMaxY12 - areaMinY12, areaHeight12, 0, anzahlSub))
                    Else
                        cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(part1XS, part1YS,
                                                       areaMinY12, part1XS, part1YE, areaMaxY12,
                                                       partID1, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop,
                                                       part2,
                                                                          cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(part2).partType).partTypeThickness,
                                                                          cabParameterList(cabParameterActive).cabPartList(part2).rotateYprop,
                                                                           drehung, 0,
                                                                            (outside), "ZX-",
                                                                           areaMaxY12 - areaMinY12, areaHeight12, 0, anzahlSub))
                    End If

                    ' Only a grown list is rotated, and Count - 1 is the entry just added.
                    If connectorNumberOld < cabParameterList(cabParameterActive).cabConnectionAreas.Count Then
                        Call rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)
                    End If
                End If
            Next

            ' The right list has no negative-id stop, so every id in it must be a valid
            ' cabPartList index.
            For Each part2 As Integer In itmArea.idRightprop
                anzahlSub = 0

                part2XS = cabParameterList(cabParameterActive).cabPartList(part2).posXprop
                part2YS = cabParameterList(cabParameterActive).cabPartList(part2).posYprop
                part2ZS = cabParameterList(cabParameterActive).cabPartList(part2).posZprop
                part2XE = cabParameterList(cabParameterActive).cabPartList(part2).posXprop + cabParameterList(cabParameterActive).cabPartList(part2).lengthXprop
                part2YE = cabParameterList(cabParameterActive).cabPartList(part2).posYprop + cabParameterList(cabParameterActive).cabPartList(part2).lengthYprop
                part2ZE = cabParameterList(cabParameterActive).cabPartList(part2).posZprop + cabParameterList(cabParameterActive).cabPartList(part2).lengthZprop

                ' The right neighbour box goes to rotatePartBackToWallMiddle with 270.
                drehung = 270
                Call rotatePartBackToWallMiddle(part2XS, part2YS, part2ZS, part2XE, part2YE, part2ZE, drehung)

                ' Sets 270 again at cabinet angle 270; at other angles drehung keeps whatever it
                ' holds after the call above.
                If cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                    drehung = 270
                End If

                ' The Z overlap is computed exactly as in the left loop.
                areaMinY12 = maxWert(part1ZS, part2ZS)
                areaMaxY12 = minWert(part1ZE, part2ZE)
                areaHeight12 = cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1).partType).partTypeThickness
                ' Mirror of the left test: part1XE against part2XS. The far ends are rounded the
                ' same way.
                If Math.Abs(part1XE - part2XS) < deltaMax And part1YS >= part2YS And Math.Round(part1YE, 2) <= Math.Round(part2YE, 2) Then
                    '"Side Right":

                    If cabParameterList(cabParameterActive).cabPartList(part2).partName = cabConstants.nameSeiteLinks Or cabParameterList(cabParameterActive).cabPartList(part2).partName = cabConstants.nameSeiteRechts Or cabParameterList(cabParameterActive).cabPartList(part2).partName = cabConstants.nameSeiteInnenLinks Or cabParameterList(cabParameterActive).cabPartList(part2).partName = cabConstants.nameSeiteInnenRechts Then
                        ' Same midpoint rule as the left loop, applied to the right neighbour.
                        outside = True 'outside ist in der halben höhe gerechnet, nicht ganz unten wo also der connector auf 16mm ist
                        If part1YS > part2YS + (part2YE - part2YS) / 2 And cabParameterList(cabParameterActive).cabAngleZprop <> 270 Then 'front deck
                            outside = False

                        ElseIf part1YS < part2YS + (part2YE - part2YS) / 2 And panelNameUsed = cabConstants.nameSockel And cabParameterList(cabParameterActive).cabAngleZprop = 270 Then 'front deck
                            outside = False

                        End If
                    Else
                        ' Same non-side rule as the left loop.
                        outside = False

                        If part1YE < part2YS + (part2YE - part2YS) / 2 And cabParameterList(cabParameterActive).cabAngleZprop <> 90 And cabParameterList(cabParameterActive).cabAngleZprop <> 270 Then
                            outside = True
                        End If
                    End If

                    ' Count before the add, as in the left loop.
                    Dim connectorNumberOld As Integer = cabParameterList(cabParameterActive).cabConnectionAreas.Count

                    ' Mirror of the left areas on part1's end face X = part1XE. The flat "XY" case
                    ' here uses a fixed rotation of 180 instead of 0.
                    If areaMaxY12 - areaMinY12 < part1YE - part1YS And panelNameUsed = cabConstants.nameBlendeOben Then
                        cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(part1XE, part1YS,
                                                                    areaMinY12, part1XE, part1YE, areaMaxY12,
                                                                    partID1, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop,
                                                                    part2,
                                                                                cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(part2).partType).partTypeThickness,
                                                                                cabParameterList(cabParameterActive).cabPartList(part2).rotateYprop,
                                                                                180, 0, (outside), "XY",
                                                                                areaMaxY12 - areaMinY12, areaHeight12, 0, anzahlSub))
                    Else
                        ' The "ZX-" area uses drehung, as in the left loop.
                        cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(part1XE, part1YS,
                                                               areaMinY12, part1XE, part1YE, areaMaxY12,
                                                               partID1, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop,
                                                               part2,
                                                                                  cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(part2).partType).partTypeThickness,
                                                                                  cabParameterList(cabParameterActive).cabPartList(part2).rotateYprop,
                                                                                drehung, 0, (outside), "ZX-",
                                                                               areaMaxY12 - areaMinY12, areaHeight12, 0, anzahlSub))
                    End If

                    ' Only a newly appended entry is rotated to the wall.
                    If connectorNumberOld < cabParameterList(cabParameterActive).cabConnectionAreas.Count Then
                        Call rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)
                    End If
                End If
            Next

            ' Bottom neighbours are panels resting on part1. The match here is on part1's top
            ' face, not on its end faces.
            For Each part2 As Integer In itmArea.idBottomprop
                anzahlSub = 0
                Dim part2BetweenXE As Double
                Dim part2BetweenXS As Double
                Dim part2BetweenYE As Double
                Dim part2BetweenYS As Double
                Dim part2BetweenZE As Double
                Dim part2BetweenZS As Double
                ' The orientation comes from the sub-area of cabPart's parent area, not from
                ' itmArea. Sub-areas 1 and 2 give "YZ"; all others keep "XZ".
                Dim orientation2 As String = "XZ"
                If cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idSubAreaprop = 1 Or cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idSubAreaprop = 2 Then
                    orientation2 = "YZ"
                End If

                ' The Between variables hold part2's box separately from the side loops' part2
                ' variables.
                part2BetweenXS = cabParameterList(cabParameterActive).cabPartList(part2).posXprop
                part2BetweenYS = cabParameterList(cabParameterActive).cabPartList(part2).posYprop
                part2BetweenZS = cabParameterList(cabParameterActive).cabPartList(part2).posZprop
                part2BetweenXE = cabParameterList(cabParameterActive).cabPartList(part2).posXprop + cabParameterList(cabParameterActive).cabPartList(part2).lengthXprop
                part2BetweenYE = cabParameterList(cabParameterActive).cabPartList(part2).posYprop + cabParameterList(cabParameterActive).cabPartList(part2).lengthYprop
                part2BetweenZE = cabParameterList(cabParameterActive).cabPartList(part2).posZprop + cabParameterList(cabParameterActive).cabPartList(part2).lengthZprop

                drehung = 180
                ' The bottom neighbour box goes to rotatePartBackToWallMiddle with 180.
                Call rotatePartBackToWallMiddle(part2BetweenXS, part2BetweenYS, part2BetweenZS, part2BetweenXE, part2BetweenYE, part2BetweenZE, drehung)

                ' Horizontal X overlap between plinth and bottom panel. It is tested against 16
                ' below and becomes the area's X extent.
                areaMinY12 = maxWert(part1XS, part2BetweenXS)
                areaMaxY12 = minWert(part1XE, part2BetweenXE)
                areaHeight12 = cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1).partType).partTypeThickness
                ' "Between" case: the plinth top (part1ZE) must meet the bottom panel's underside
                ' within deltaMax, and top plinth connectors must be switched on. The X overlap
                ' must be at least 16. Example: plinth X 0..600 and bottom X 18..582 give
                ' 18..582, so 564 passes.
                If (areaMaxY12 - areaMinY12) >= 16 AndAlso (Math.Abs(part1ZE - part2BetweenZS) < deltaMax And cabParameterList(cabParameterActive).cabPlinthConnectorsTop) Then
                    '"Between":
                    'manchmal passt auch keine line da, dann wird keine line erstellt
                    If part2BetweenYE - part1YE > 150 And cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                        ' At cabinet angle 0, when the bottom panel runs more than 150 past
                        ' part1's back end, outside is False except for a nameBodenUnten panel.
                        ' Example: part2BetweenYE 560 and part1YE 60 give 500.
                        outside = False
                        If cabParameterList(cabParameterActive).cabPartList(part2).partName = cabConstants.nameBodenUnten Then
                            outside = True
                        End If
                    ElseIf part2BetweenXE - part1XE > 150 And cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                        ' At angle 90, when the bottom panel reaches more than 150 past part1 in
                        ' X, outside is False.
                        outside = False
                    ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                        ' At angle 90 with that X margin at 150 or less, outside is True.
                        outside = True
                    ElseIf Math.Abs(part2BetweenYS - part1YS) < 150 And cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                        ' At angle 270, outside is True when both front edges lie within 150 of
                        ' each other.
                        outside = True
                    Else
                        ' Every remaining case, including angle 0 with a Y margin of 150 or less,
                        ' gives False.
                        outside = False
                    End If

                    ' Fixed at 180 here, so every bottom area uses 180 whatever drehung holds
                    ' after the earlier rotate call.
                    drehung = 180

                    Dim connectorNumberOld As Integer = cabParameterList(cabParameterActive).cabConnectionAreas.Count
                    ' Sub-area 1 adds a horizontal area at height part1ZE, spanning the X overlap
                    ' and part1's full Y depth. Its length is part1's depth and its height is the
                    ' type thickness.
                    If cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idSubAreaprop = 1 Then
                        cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(areaMinY12, part1YS,
                                                               part1ZE, areaMaxY12, part1YE,
                                                               part1ZE,
                                                               partID1, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop,
                                                               part2,
                                              cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(part2).partType).partTypeThickness,
                                                                cabParameterList(cabParameterActive).cabPartList(part2).rotateYprop,
                                                                drehung, 0, (outside), orientation2,
                                                       part1YE - part1YS, areaHeight12, 0, anzahlSub))

                    ElseIf cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idSubAreaprop = 2 Then
                        ' Sub-area 2 adds the same area, but its height is part1's X width instead
                        ' of the type thickness.
                        cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(areaMinY12, part1YS,
                                                                           part1ZE, areaMaxY12, part1YE,
                                                                           part1ZE,
                                                                           partID1, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop,
                                                                           part2,
                                              cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(part2).partType).partTypeThickness,
                                                                           cabParameterList(cabParameterActive).cabPartList(part2).rotateYprop,
                                                                           drehung, 0, (outside), orientation2,
                                                       part1YE - part1YS, part1XE - part1XS, 0, anzahlSub))
                    Else
                        ' Other sub-areas add an area only when part1's X or Y extent equals its
                        ' type thickness within 0.1. Example: thickness 19 and part1 X 0..19 pass.
                        ' If neither extent matches, nothing is added.
                        If Math.Abs(Math.Abs(part1XE - part1XS) - areaHeight12) < 0.1 Or Math.Abs(Math.Abs(part1YE - part1YS) - areaHeight12) < 0.1 Then
                            ' Reads typeOfBottom from area 0, not from itmArea, and needs part1
                            ' oriented "YZ". This case forces outside False and orientation "YZ".
                            If cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.typeOfBottom = 6 And cabParameterList(cabParameterActive).cabPartList(partID1).partOrientation = "YZ" Then
                                outside = False
                                orientation2 = "YZ"
                                ' Adds only when part1YE is more than 50 beyond part1's stored
                                ' posY in cabPartList and the bottom panel starts no further back
                                ' than part1. Otherwise no area is added for this match.
                                If part1YE - cabParameterList(cabParameterActive).cabPartList(partID1).posYprop > 50 And part2BetweenYS <= part1YS Then
                                    drehung = 180
                                    cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(areaMinY12, part1YS,
                                                                           part1ZE, areaMaxY12, part1YE,
                                                                           part1ZE,
                                                                           partID1, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop,
                                                                           part2,
                                              cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(part2).partType).partTypeThickness,
                                                                           cabParameterList(cabParameterActive).cabPartList(part2).rotateYprop,
                                                                           drehung, 0, (outside), orientation2,
                                                       part1YE - part1YS, areaHeight12, 0, anzahlSub))
                                End If
                            Else
                                ' At any non-zero angle this overrides the outside value from the
                                ' chain above with the side-panel midpoint rule. At angle 0 the
                                ' chain's value is kept.
                                If cabParameterList(cabParameterActive).cabAngleZprop <> 0 Then 'front deck
                                    outside = True
                                    If part1YS > part2BetweenYS + (part2BetweenYE - part2BetweenYS) / 2 And cabParameterList(cabParameterActive).cabAngleZprop <> 270 Then
                                        outside = False
                                    ElseIf part1YS < part2BetweenYS + (part2BetweenYE - part2BetweenYS) / 2 And panelNameUsed = cabConstants.nameSockel And cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                                        outside = False
                                    End If
                                End If
                                ' Unlike the sub-area cases, the length here is the X overlap
                                ' rather than part1's depth.
                                cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(areaMinY12, part1YS,
                                                                           part1ZE, areaMaxY12, part1YE,
                                                                           part1ZE,
                                                                           partID1, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop,
                                                                           part2,
                                                  cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(part2).partType).partTypeThickness,
                                                                            cabParameterList(cabParameterActive).cabPartList(part2).rotateYprop,
                                                                           drehung, 0, (outside), orientation2,
                                                       areaMaxY12 - areaMinY12, areaHeight12, 0, anzahlSub))
                            End If
                        End If
                    End If
                    ' The same count guard as the side loops. It covers all four add paths,
                    ' including those that add nothing.
                    If connectorNumberOld < cabParameterList(cabParameterActive).cabConnectionAreas.Count Then
                        Call rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)
                    End If

                End If
            Next

            ' Checked after the area's neighbours are handled, so the first area above level 1 is
            ' still processed before the walk stops.
            If itmArea.idLevelprop > 1 Then
                Exit For
            End If
        Next

        ' The cabinet-to-cabinet connectors are built only when checkVersionOK(202316) passes.
        If checkVersionOK(202316) Then 'Cab2CabConnection

            ' Left hand-off: a snapped left cabinet id (not -1), leftDeleted set, and
            ' cabDetailTopLeftprop 1 are all needed. The parsed cabPosXText, negated, must also
            ' equal partType(5).partTypeThicknessGes exactly, with no tolerance.
            If cabParameterList(cabParameterActive).cabIDAttachedToSnapLeft(0) > -1 And cabParameterList(cabParameterActive).leftDeleted And cabParameterList(cabParameterActive).cabDetailTopLeftprop = 1 And -1 * valFromString(cabParameterList(cabParameterActive).cabPosXText) = cabParameterList(cabParameterActive).partType(5).partTypeThicknessGes Then
                ' Passes the cabPartList entry for partID1 rather than the cabPart argument, with
                ' part1's box, the area bounds and False.
                Call calcConnectorAreasCabToCabLeft(cabParameterList(cabParameterActive).cabPartList(partID1), panelNameUsed, partID1, part1XS, part1XE, part1YS, part1YE, part1ZS, part1ZE, areaMinX, areaMaxX, areaMinY, areaMaxY, areaMinZ, areaMaxZ, cabParameterList(cabParameterActive).cabIDAttachedToSnapLeft(0), False) 'viele exception geworfen ohne parts geladen zu haben
            End If
            ' Right hand-off mirrors the left one: the position is compared without negation and
            ' against partType(6).partTypeThicknessGes.
            If cabParameterList(cabParameterActive).cabIDAttachedToSnapRight(0) > -1 And cabParameterList(cabParameterActive).rightDeleted And cabParameterList(cabParameterActive).cabDetailTopRightprop = 1 And valFromString(cabParameterList(cabParameterActive).cabPosXText) = cabParameterList(cabParameterActive).partType(6).partTypeThicknessGes Then
                Call calcConnectorAreasCabToCabRight(cabParameterList(cabParameterActive).cabPartList(partID1), panelNameUsed, partID1, part1XS, part1XE, part1YS, part1YE, part1ZS, part1ZE, areaMinX, areaMaxX, areaMinY, areaMaxY, areaMinZ, areaMaxZ, cabParameterList(cabParameterActive).cabIDAttachedToSnapRight(0), False) 'viele exception geworfen ohne parts geladen zu haben
            End If

        End If

    End Sub

    ''' <summary>
    ''' Adds one vertical connector area for each edge between consecutive points of
    ''' cabSideLeftPolygonInside, each spanning part1's full Z range. Each edge is first laid out
    ''' straight along Y from its start point with the edge's length. Its direction is then stored
    ''' as connectionAreaRotateZ in degrees before the area is rotated to the wall.
    ''' </summary>
    Private Sub calcConnectorAreasSideLeftPolyline(ByVal cabPart As cabParts, ByVal panelNameUsed As String, ByVal partID1 As Integer, ByVal part1XS As Double, ByVal part1XE As Double, ByVal part1YS As Double, ByVal part1YE As Double, ByVal part1ZS As Double, ByVal part1ZE As Double, ByVal areaMinX As Double, ByVal areaMaxX As Double, ByVal areaMinY As Double, ByVal areaMaxY As Double, ByVal areaMinZ As Double, ByVal areaMaxZ As Double)
        ' Index of the current point; it gives the next point's position and the edge's index
        ' value.
        Dim ii As Integer = 0
        For Each item As vec3DTC In cabParameterList(cabParameterActive).cabSideLeftPolygonInside
            Dim x1 As Double = item.x
            Dim y1 As Double = item.y
            ' Every edge uses the same bottom and top, taken from part1's Z span.
            Dim lowerPart1Z As Double = part1ZS
            Dim x3 As Double = item.x
            Dim y3 As Double = item.y
            Dim upperPart1Z As Double = part1ZE

            ' The last point starts no edge, so the polygon is not closed back to its first point.
            ' With fewer than two points, nothing is added.
            If ii <> cabParameterList(cabParameterActive).cabSideLeftPolygonInside.Count - 1 Then
                x3 = cabParameterList(cabParameterActive).cabSideLeftPolygonInside(ii + 1).x
                y3 = cabParameterList(cabParameterActive).cabSideLeftPolygonInside(ii + 1).y

                ' Edge angle measured from the Y axis, in radians. Atan2 keeps the edge direction,
                ' between -180 and 180 degrees. Example: from (0,0)
                ' to (100,100) gives Atan(1), which is 45 degrees, and a length of 141.42. An edge
                ' with dy = 0 gives plus or minus 90 degrees, and two equal consecutive points
                ' give 0.
                Dim drehung As Double = Math.Atan2(x3 - x1, y3 - y1)
                ' Straight-line edge length. Example: (0,0) to (30,40) gives 50.
                Dim laenge As Double = Math.Sqrt((x3 - x1) * (x3 - x1) + (y3 - y1) * (y3 - y1))
                ' The end point is moved onto the Y line through the start point, keeping x1.
                ' Example: (0,0) to (100,100) becomes (0,0) to (0,141.42), and the lost direction
                ' is restored through connectionAreaRotateZ below.
                y3 = y1 + laenge

                Dim outside As Boolean = False
                ' The point index goes in the slot the plinth routine uses for a neighbour part
                ' id. It also indexes cabPartList for thickness and rotateY, so cabPartList must
                ' have at least as many entries as there are edges.
                Dim index1 As Integer = ii

                Dim connectorNumberOld As Integer = cabParameterList(cabParameterActive).cabConnectionAreas.Count
                ' An "XY" area with rotation 0 in the plane X = x1. Its length is the edge length
                ' and its height is part1's Z span.
                cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(x1, y1,
                                                            lowerPart1Z, x1, y3, upperPart1Z,
                                                            partID1, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop,
                                                                index1,
                                                                               cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(index1).partType).partTypeThickness,
                                                                               cabParameterList(cabParameterActive).cabPartList(index1).rotateYprop,
                                                                                0, 0, outside, "XY", y3 - y1, upperPart1Z - lowerPart1Z, 0, 0))

                ' Because connectorNumberOld was the count before the add, it is the index of the
                ' entry just appended.
                If connectorNumberOld < cabParameterList(cabParameterActive).cabConnectionAreas.Count Then
                    ' Radians to degrees. Example: 0.7854 times 180 divided by pi gives 45.
                    cabParameterList(cabParameterActive).cabConnectionAreas(connectorNumberOld).connectionAreaRotateZ = drehung / Math.PI * 180
                    ' The Z rotation must be stored first, so that rotateConnectionAreaToWall sees
                    ' it.
                    Call rotateConnectionAreaToWall(connectorNumberOld)
                End If
            End If
            ' Advances for every point, including the last one that starts no edge.
            ii = ii + 1
        Next


    End Sub

End Module
