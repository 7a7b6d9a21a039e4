' Turns one connection area between two cabinet parts into connector drillings. An area with a
' depth goes to drawGroove instead. Every other area is matched against
' globalVars.cabCNCConnectionList, and the matching set with the largest connectionValidFrom
' supplies the patterns. Each pattern name may be swapped for an angular Minifix variant depending
' on tilt, mitre and DS settings and the two part types, then looked up in
' globalVars.cabCNCPatternList, passed to addHWtoPartList and counted in globalVars.priceDV. Each
' hole of the pattern is placed in the area's axes, mirrored, turned and offset by stored backup
' offsets, then handed to changeVarsUI as a cabParts.Drilling for one of the two parts. Shared
' state in globalVars and on the pattern objects is read and changed, and each hole's holeType is
' written back after use.
Imports System.Math
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports devDept.Graphics
Imports Newtonsoft

Partial Module cabDrawing


#Region "Connectors"


    ''' <summary>
    ''' Draws the drillings for the connection area ca. connectorName selects the connection sets,
    ''' and rotateConnectors inverts the area's mirror flag for every hole. cabConnC becomes the
    ''' last underscore-separated field of every drilling name. ca.connectionAreaPartID1 must index
    ''' the active cabinet's cabPartList, because it is read in the declarations below before any
    ''' check runs. When part 2 lies in another cabinet, ca.connectionAreaCabID2 must index
    ''' globalVars.cabParameterList.
    ''' </summary>
    Public Sub drawConnectors(connectorName As String, ca As connectionAreas, rotateConnectors As Boolean, cabConnC As Integer)
        ' Colour code passed to each cabParts.Drilling. It is reset to 1001 at the start of every
        ' hole and then overridden by the mirror, angle and hole-type rules further down, so the
        ' last rule that matches decides the value.
        Dim colorDrawing As Integer = 1001

        ' Index into the chosen set's connectionInsertPY and connectionInsertPYEval lists. It
        ' advances once per pattern at the end of the pattern loop, not once per hole. All holes
        ' of one pattern therefore share one backset entry, and the n-th pattern reads the n-th
        ' entry even when earlier patterns were skipped.
        Dim holeCount As Integer = 0
        ' Start and end point of the current hole in cabinet coordinates. The direction branch
        ' writes them first, and later steps adjust them in place, so the order of those steps
        ' decides the final position.
        Dim sx, sy, sz, ex, ey, ez As Double
        ' ydiff is the extra height a slanted area gains. backSetWidth holds the hy of the most
        ' recent hole in this call whose direction x is 1, or 0 before any such hole, and only the
        ' WinkelMinifix back move reads it.
        Dim ydiff, backSetWidth As Double
        ' Position of the hole along the connection area length, recomputed for each hole from
        ' connectionInsertPY or its formula.
        Dim backSetDrill As Double = 0
        ' rotateYpropZWinkel is the parent part's Y rotation in degrees. rotateZpropDrehwinkel is
        ' reset to 0 for each hole and only fills the $LRYV$ placeholder. hx and hy are the hole's
        ' local offsets across the part and through its thickness. angleZ holds the hole depth,
        ' which also sets the drawn length of the hole.
        Dim rotateYpropZWinkel, rotateZpropDrehwinkel, hx, hy, angleZ As Double
        ' Hole number within the current pattern, used as the third field of the drilling name.
        Dim verbinderTimes As Integer
        Dim listOfCollisionMeshes As New List(Of Mesh)
        ' Index of the chosen set in the list sorted by connectionValidFrom, i.e. its last entry.
        Dim backConnSet As Integer
        ' Part type of connection part 1, read from the active cabinet. Nearly every special case
        ' below tests this value against part type numbers.
        Dim partTypeParentPart As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID1).partType
        ' Default thickness of part 1, taken from its part type. Further down it may be replaced
        ' by the part's own stored thickness and clamped to the area width.
        Dim partTypeThicknessParent As Double = globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTypeParentPart).partTypeThickness
        ' Set once any pattern in this call has a CLAMEX, TENSO, BISCO or MEDIUS name and no
        ' angular replacement. Nothing inside the call resets it, so every later pattern and hole
        ' sees it as set.
        Dim cp As Boolean = False

        'look for maybe special connector settings
        Dim partTypePartToDrill As Integer

        ' A connectionAreaCabID2 of -1 means part 2 belongs to the active cabinet. Any other value
        ' is used as an index into globalVars.cabParameterList to find the cabinet holding part 2.
        If ca.connectionAreaCabID2 = -1 Then
            partTypePartToDrill = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID2).partType
        Else
            partTypePartToDrill = globalVars.cabParameterList(ca.connectionAreaCabID2).cabPartList(ca.connectionAreaPartID2).partType
        End If

        ' Thickness of the part that receives the drilling. Its part type comes from the cabinet
        ' that holds the part, but its thickness is looked up in the active cabinet's partType
        ' table.
        Dim partTypeThicknessPartToDrill As Double = globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTypePartToDrill).partTypeThickness

        ' Connection sets that pass checkConnectionSet for this area, and a copy of them ordered
        ' by connectionValidFrom ascending.
        Dim listOfCNCConnections As List(Of cncConnections)
        Dim listOfCNCConnectionsSorted As List(Of cncConnections)


        ' Outside room 3D mode, nothing is drawn unless the form's drawCabParameterActive equals
        ' the active cabinet index.
        If globalVars.drawRoom3D = 0 And Not My.Forms.TelteDex2017.drawCabParameterActive = globalVars.cabParameterActive Then Exit Sub

        ' A non-zero depth makes the area a groove. drawGroove handles it and the method returns,
        ' so no connection set is read and no hole is drilled.
        If Not ca.connectionAreaDepth = 0 Then
            Call drawGroove(connectorName, ca)
            Exit Sub
        End If

        ' Prefers the part's own thickness, stored in partListArray(4), over the part-type
        ' thickness when it is set and differs. Example: type thickness 19 and a stored 16 give
        ' 16, while a stored 0 keeps 19. AndAlso skips the read when PartID1 is past the end of
        ' the list.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count > ca.connectionAreaPartID1 AndAlso
            (CDbl(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID1).partListArray(4)) <> partTypeThicknessParent And
             CDbl(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID1).partListArray(4)) <> 0) Then

            partTypeThicknessParent = CDbl(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID1).partListArray(4))
        End If
        ' Clamps the thickness to the area width. The comparison uses the width rounded to 2
        ' decimals, but the assignment uses the unrounded width. Example: thickness 19 and width
        ' 16 give 16. Thickness 16.004 and width 16.001 compare against 16.00, so 16.001 is taken.
        If partTypeThicknessParent > Math.Round(ca.connectionAreaWidth, 2) Then partTypeThicknessParent = ca.connectionAreaWidth
        'need to read the real part thickness of pattern element is with nsc im vb app

        If ((partTypePartToDrill = 12 Or partTypePartToDrill = 13 Or partTypePartToDrill = 60 Or partTypePartToDrill = 14) And (partTypeParentPart = 1 Or partTypeParentPart = 2 Or partTypeParentPart = 3)) Or
            ((partTypePartToDrill = 12 Or partTypePartToDrill = 13 Or partTypePartToDrill = 60 Or partTypePartToDrill = 14) And (partTypeParentPart = 5 Or partTypeParentPart = 6 Or partTypeParentPart = 8 Or partTypeParentPart = 7 Or partTypeParentPart = 30 Or partTypeParentPart = 29)) Then
            'nothing to do, special connection setting

        Else
            ' Reached for every type pairing except a drilled part of type 12, 13, 60 or 14
            ' against parent types 1, 2, 3, 5, 6, 7, 8, 29 or 30; those pairings draw nothing.
            ' rotateYpropZWinkel starts from the parent's rotateYprop and is zeroed for parent
            ' type 44 and for parent 1 against drilled type 2. A zero value keeps those pairs out
            ' of the rotated branches further down.
            rotateYpropZWinkel = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID1).rotateYprop
            If partTypeParentPart = 44 Then
                rotateYpropZWinkel = 0
            ElseIf partTypeParentPart = 1 And partTypePartToDrill = 2 Then
                rotateYpropZWinkel = 0
            End If

            ' checkConnectorName is module-level state, not an argument of checkConnectionSet, so
            ' it is assigned before the Where runs. ToList runs the filter at once, while the
            ' variable holds this call's connector name.
            checkConnectorName = connectorName
            listOfCNCConnections = globalVars.cabCNCConnectionList.Where(Function(a) checkConnectionSet(a, ca)).ToList

            ' With no matching connection set, the method ends without pricing, drilling or
            ' drawing anything for this area.
            If listOfCNCConnections.Count > 0 Then
                'sort the list
                listOfCNCConnectionsSorted = listOfCNCConnections.OrderBy(Function(b) b.connectionValidFrom).ToList

                'always take the latest
                backConnSet = listOfCNCConnectionsSorted.Count - 1
                ' patternIndex numbers only the patterns that reach the hole loop, starting at 0.
                ' It becomes the second field of every drilling name and part of the backup offset
                ' key. lastPattern remembers which pattern last met an offset of -1, so the part
                ' removal further down happens at most once per pattern.
                Dim patternIndex As Integer = -1
                Dim lastPattern As Integer = -1

                ' Patterns of the chosen set are handled in their stored order.
                ' connectorForDrillingName starts as the pattern name and may be replaced by an
                ' angular variant or cleared. A cleared name means the pattern is neither priced
                ' nor drilled, but it still uses up one holeCount entry.
                For Each oPattern As cncPatterns In listOfCNCConnectionsSorted(backConnSet).connectionPatterns
                    Dim connectorForDrillingName As String = oPattern.patternName
                    ' The angular path is taken only when the area needs a pattern type other than
                    ' 0 and 180 and this pattern is of type 0. Every other pattern is counted as a
                    ' straight connector instead. Example: connectionPatternTypeNeeded 90 with
                    ' patternType 0 enters the path, while 180 does not.
                    If ca.connectionPatternTypeNeeded <> 0 And Not ca.connectionPatternTypeNeeded = 180 And oPattern.patternType = 0 Then

                        ' The replacement is cleared before the branches, so a name that is not
                        ' Minifix, or an area no branch applies to, leaves it empty for this pattern.
                        listOfCNCConnectionsSorted(backConnSet).connectionReplaceAngular = Nothing
                        ' The four branches share one mapping: a name containing MINIFIX24 becomes
                        ' WinkelMinifix24, and any other name containing MINIFIX becomes
                        ' WinkelMinifix. MINIFIX24 is tested first because every name containing
                        ' it also contains MINIFIX. The triggers differ: a tilted area with a
                        ' mitre setting and a drilled part not of type 1, a mitre setting with
                        ' both parts of type 1, or a DS setting with non-zero angle props, for
                        ' tilted and untilted areas.
                        If Not ca.connectionAreaTiltY = 0 And Not globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionMitre = "" And partTypePartToDrill <> 1 Then
                            'schneiden der Seitefl

                            listOfCNCConnectionsSorted(backConnSet).connectionReplaceAngular = Nothing

                            If connectorForDrillingName.ToUpper.Contains("MINIFIX24") Then
                                ' The replacement is written to the chosen connection-set object
                                ' inside the list rather than to a local variable. It therefore
                                ' stays on that object after this call, until the next angular
                                ' pattern clears it again.
                                listOfCNCConnectionsSorted(backConnSet).connectionReplaceAngular = "WinkelMinifix24"
                            ElseIf connectorForDrillingName.ToUpper.Contains("MINIFIX") Then
                                listOfCNCConnectionsSorted(backConnSet).connectionReplaceAngular = "WinkelMinifix"
                            End If
                        ElseIf Not globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionMitre = "" And partTypeParentPart = 1 And partTypePartToDrill = 1 Then
                            'Gehr Boden/ Oberboden/Torseite

                            listOfCNCConnectionsSorted(backConnSet).connectionReplaceAngular = Nothing

                            If connectorForDrillingName.ToUpper.Contains("MINIFIX24") Then
                                listOfCNCConnectionsSorted(backConnSet).connectionReplaceAngular = "WinkelMinifix24"
                            ElseIf connectorForDrillingName.ToUpper.Contains("MINIFIX") Then
                                listOfCNCConnectionsSorted(backConnSet).connectionReplaceAngular = "WinkelMinifix"
                            End If
                        ElseIf Not ca.connectionAreaTiltY = 0 And Not globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionDS = "" And partTypePartToDrill = 1 And (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID2).angleLeftprop <> 0 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID1).angleRightprop <> 0) Then

                            listOfCNCConnectionsSorted(backConnSet).connectionReplaceAngular = Nothing

                            If connectorForDrillingName.ToUpper.Contains("MINIFIX24") Then
                                listOfCNCConnectionsSorted(backConnSet).connectionReplaceAngular = "WinkelMinifix24"
                            ElseIf connectorForDrillingName.ToUpper.Contains("MINIFIX") Then
                                listOfCNCConnectionsSorted(backConnSet).connectionReplaceAngular = "WinkelMinifix"
                            End If
                        ElseIf ca.connectionAreaTiltY = 0 And Not globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionDS = "" And partTypeParentPart = 1 And (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID1).angleLeftprop <> 0 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID1).angleRightprop <> 0) Then

                            listOfCNCConnectionsSorted(backConnSet).connectionReplaceAngular = Nothing

                            If connectorForDrillingName.ToUpper.Contains("MINIFIX24") Then
                                listOfCNCConnectionsSorted(backConnSet).connectionReplaceAngular = "WinkelMinifix24"
                            ElseIf connectorForDrillingName.ToUpper.Contains("MINIFIX") Then
                                listOfCNCConnectionsSorted(backConnSet).connectionReplaceAngular = "WinkelMinifix"
                            End If

                        End If
                        ' With no replacement, a CLAMEX, TENSO, BISCO or MEDIUS name keeps the
                        ' pattern name and sets cp. Any other name except exactly "Minifix" is
                        ' cleared, so the pattern is skipped. Example: "Minifix15" without a
                        ' replacement is cleared, while "Minifix" falls through and becomes
                        ' WinkelMinifix. Names that set cp or were cleared are counted in neither
                        ' priceDV field.
                        If listOfCNCConnectionsSorted(backConnSet).connectionReplaceAngular Is Nothing And
                            (UCase(connectorForDrillingName).Contains("CLAMEX") Or UCase(connectorForDrillingName).Contains("TENSO") Or UCase(connectorForDrillingName).Contains("BISCO") Or
                                    UCase(connectorForDrillingName).Contains("MEDIUS")) Then
                            cp = True

                        ElseIf listOfCNCConnectionsSorted(backConnSet).connectionReplaceAngular Is Nothing And Not connectorForDrillingName = "Minifix" Then
                            connectorForDrillingName = ""
                        Else
                            ' Only a name of exactly "Minifix" arrives here without a replacement,
                            ' and it becomes WinkelMinifix. Every other name in this branch takes
                            ' the replacement stored on the connection set.
                            If listOfCNCConnectionsSorted(backConnSet).connectionReplaceAngular Is Nothing Then
                                connectorForDrillingName = "WinkelMinifix"
                            Else
                                connectorForDrillingName = listOfCNCConnectionsSorted(backConnSet).connectionReplaceAngular
                            End If

                            ' Upgrades WinkelMinifix to DoppelWinkelMinifix when both parts are of
                            ' type 1. The same upgrade applies when the drilled type and a parent
                            ' of type 1 or 2 form one of the listed pairs and the matching
                            ' cabDetail Top or Bottom prop is 3. ToLower makes the test
                            ' case-insensitive, so replacements of any casing are caught.
                            If connectorForDrillingName.ToLower = "winkelminifix" And partTypePartToDrill = partTypeParentPart And partTypeParentPart = 1 Then
                                'bottom of cabinet
                                connectorForDrillingName = "DoppelWinkelMinifix"
                            ElseIf connectorForDrillingName.ToLower = "winkelminifix" And partTypePartToDrill = 5 And partTypeParentPart = 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopLeftprop = 3 Then
                                'side to truss 
                                connectorForDrillingName = "DoppelWinkelMinifix"
                            ElseIf connectorForDrillingName.ToLower = "winkelminifix" And partTypePartToDrill = 6 And partTypeParentPart = 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopRightprop = 3 Then
                                'side to truss 
                                connectorForDrillingName = "DoppelWinkelMinifix"
                            ElseIf connectorForDrillingName.ToLower = "winkelminifix" And partTypePartToDrill = 7 And partTypeParentPart = 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopRightprop = 3 Then
                                'side to truss 
                                connectorForDrillingName = "DoppelWinkelMinifix"
                            ElseIf connectorForDrillingName.ToLower = "winkelminifix" And partTypePartToDrill = 30 And partTypeParentPart = 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopRightprop = 3 Then
                                'side to truss 
                                connectorForDrillingName = "DoppelWinkelMinifix"
                            ElseIf connectorForDrillingName.ToLower = "winkelminifix" And partTypePartToDrill = 29 And partTypeParentPart = 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopLeftprop = 3 Then
                                'side to truss 
                                connectorForDrillingName = "DoppelWinkelMinifix"
                            ElseIf connectorForDrillingName.ToLower = "winkelminifix" And partTypePartToDrill = 5 And partTypeParentPart = 2 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBottomLeftprop = 3 Then
                                'side to truss 
                                connectorForDrillingName = "DoppelWinkelMinifix"
                            ElseIf connectorForDrillingName.ToLower = "winkelminifix" And partTypePartToDrill = 6 And partTypeParentPart = 2 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBottomRightprop = 3 Then
                                'side to truss 
                                connectorForDrillingName = "DoppelWinkelMinifix"
                            ElseIf connectorForDrillingName.ToLower = "winkelminifix" And partTypePartToDrill = 30 And partTypeParentPart = 2 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBottomRightprop = 3 Then
                                'side to truss 
                                connectorForDrillingName = "DoppelWinkelMinifix"
                            ElseIf connectorForDrillingName.ToLower = "winkelminifix" And partTypePartToDrill = 29 And partTypeParentPart = 2 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBottomLeftprop = 3 Then
                                'side to truss 
                                connectorForDrillingName = "DoppelWinkelMinifix"
                            ElseIf connectorForDrillingName.ToLower = "winkelminifix" And partTypePartToDrill = 7 And partTypeParentPart = 2 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBottomRightprop = 3 Then
                                'side to truss 
                                connectorForDrillingName = "DoppelWinkelMinifix"
                            End If

                            ' The same upgrade rules for the 24 variant. This chain runs after the
                            ' first one, and its result "doppelwinkelminifix" can never equal
                            ' "winkelminifix24", so at most one of the two chains changes the
                            ' name.
                            If connectorForDrillingName.ToLower = "winkelminifix24" And partTypePartToDrill = partTypeParentPart And partTypeParentPart = 1 Then
                                'bottom of cabinet
                                connectorForDrillingName = "DoppelWinkelMinifix24"
                            ElseIf connectorForDrillingName.ToLower = "winkelminifix24" And partTypePartToDrill = 5 And partTypeParentPart = 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopLeftprop = 3 Then
                                'side to truss 
                                connectorForDrillingName = "DoppelWinkelMinifix24"
                            ElseIf connectorForDrillingName.ToLower = "winkelminifix24" And partTypePartToDrill = 6 And partTypeParentPart = 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopRightprop = 3 Then
                                'side to truss 
                                connectorForDrillingName = "DoppelWinkelMinifix24"
                            ElseIf connectorForDrillingName.ToLower = "winkelminifix24" And partTypePartToDrill = 7 And partTypeParentPart = 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopRightprop = 3 Then
                                'side to truss 
                                connectorForDrillingName = "DoppelWinkelMinifix24"
                            ElseIf connectorForDrillingName.ToLower = "winkelminifix24" And partTypePartToDrill = 30 And partTypeParentPart = 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopRightprop = 3 Then
                                'side to truss 
                                connectorForDrillingName = "DoppelWinkelMinifix24"
                            ElseIf connectorForDrillingName.ToLower = "winkelminifix24" And partTypePartToDrill = 29 And partTypeParentPart = 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopLeftprop = 3 Then
                                'side to truss 
                                connectorForDrillingName = "DoppelWinkelMinifix24"
                            ElseIf connectorForDrillingName.ToLower = "winkelminifix24" And partTypePartToDrill = 5 And partTypeParentPart = 2 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBottomLeftprop = 3 Then
                                'side to truss 
                                connectorForDrillingName = "DoppelWinkelMinifix24"
                            ElseIf connectorForDrillingName.ToLower = "winkelminifix24" And partTypePartToDrill = 6 And partTypeParentPart = 2 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBottomRightprop = 3 Then
                                'side to truss 
                                connectorForDrillingName = "DoppelWinkelMinifix24"
                            ElseIf connectorForDrillingName.ToLower = "winkelminifix24" And partTypePartToDrill = 30 And partTypeParentPart = 2 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBottomRightprop = 3 Then
                                'side to truss 
                                connectorForDrillingName = "DoppelWinkelMinifix24"
                            ElseIf connectorForDrillingName.ToLower = "winkelminifix24" And partTypePartToDrill = 29 And partTypeParentPart = 2 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBottomLeftprop = 3 Then
                                'side to truss 
                                connectorForDrillingName = "DoppelWinkelMinifix24"
                            ElseIf connectorForDrillingName.ToLower = "winkelminifix24" And partTypePartToDrill = 7 And partTypeParentPart = 2 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBottomRightprop = 3 Then
                                'side to truss 
                                connectorForDrillingName = "DoppelWinkelMinifix24"
                            End If

                            ' Counts one angular connector per pattern for the active cabinet. The
                            ' Count check skips the count when priceDV has no entry at that index.
                            If globalVars.priceDV.Count > globalVars.cabParameterActive Then globalVars.priceDV(globalVars.cabParameterActive).dv_verbinder_korpus_stk_schraeg.valueDV += 1
                        End If
                    ElseIf globalVars.priceDV.Count > globalVars.cabParameterActive Then
                        ' Straight count. Every pattern outside the angular path is counted here,
                        ' even if its name later finds no pattern definition and no hole is
                        ' drilled.
                        globalVars.priceDV(globalVars.cabParameterActive).dv_verbinder_korpus_stk_gerade.valueDV += 1
                    End If

                    'look for pattern with design
                    Dim cncPatternList As New List(Of cncPatterns)
                    'get the pattern itself

                    If connectorForDrillingName <> "" Then
                        ' Looks up pattern definitions by exact, case-sensitive name. Only the
                        ' first match supplies the price, the description and the holes.
                        cncPatternList = globalVars.cabCNCPatternList.Where(Function(a) a.patternName = connectorForDrillingName).ToList

                        If cncPatternList.Count > 0 Then
                            ' The hardware is passed to addHWtoPartList once per pattern, before
                            ' any hole is placed. It is therefore listed even if the hole loop
                            ' later leaves the method through Exit Sub.
                            addHWtoPartList(connectorForDrillingName, cncPatternList(0).patternPrice, cncPatternList(0).patternDescription, 0, "", False)
                        End If
                    End If

                    ' Holes are drilled only for a non-empty name that has a definition.
                    ' verbinderTimes restarts at 0, so drilling names count holes per pattern.
                    ' Example with cabConnC 5: WinkelMinifix_0_0_5 and WinkelMinifix_0_1_5 for the
                    ' first drilled pattern.
                    If Not connectorForDrillingName = "" And cncPatternList.Count > 0 Then
                        verbinderTimes = 0
                        patternIndex += 1
                        Dim isEvenNumber As Boolean = False
                        ' isEvenNumber is true when the area angle is a whole multiple of 180.
                        ' Example: 180 / 180 = 1 = Int(1) gives true, 90 / 180 = 0.5 while
                        ' Int(0.5) = 0 gives false, and 0 gives true.
                        If ca.connectionAreaAngle / 180 = Int(ca.connectionAreaAngle / 180) Then
                            isEvenNumber = True
                        End If

                        'get the holes from the cncpatternlist
                        For Each oHole As cncHoles In cncPatternList(0).patternHoles
                            ' Reset here because the rules below only assign the colour in their
                            ' own cases. Without the reset, the value from the previous hole would
                            ' carry over into this one.
                            colorDrawing = 1001

                            Dim eval As Boolean = False
                            rotateZpropDrehwinkel = 0
                            ' Several rules below overwrite oHole.holeType on the shared pattern
                            ' object. The value saved here is written back after the hole has been
                            ' stored and drawn.
                            Dim holeType = oHole.holeType

                            ' A formula is used only when connectionInsertPYEval has an entry at
                            ' holeCount and it starts with "=". Otherwise the numeric
                            ' connectionInsertPY entry at the same index applies.
                            If listOfCNCConnectionsSorted(backConnSet).connectionInsertPYEval.Count > holeCount AndAlso listOfCNCConnectionsSorted(backConnSet).connectionInsertPYEval(holeCount).StartsWith("=") Then
                                eval = True
                            End If

                            If eval Then
                                ' The formula is upper-cased first, then $LY$ and $LRYV$ are
                                ' replaced before every other Y becomes the area length. The order
                                ' matters because both placeholders contain a Y: replacing Y first
                                ' would turn $LY$ into $L600$ for a length of 600. $LRYV$ gets
                                ' rotateZpropDrehwinkel, which is 0 at this point.
                                backSetDrill = solveEquation(Replace(Replace(Replace(listOfCNCConnectionsSorted(backConnSet).connectionInsertPYEval(holeCount).ToUpper, "$LY$", CStr(ca.connectionAreaLength)), "$LRYV$", CStr(rotateZpropDrehwinkel)), "Y", CStr(ca.connectionAreaLength)))
                                ' A result of -9999.9999 from solveEquation is replaced with 0,
                                ' which puts the pattern at the start of the area.
                                If backSetDrill = -9999.9999 Then
                                    backSetDrill = 0
                                End If
                            Else
                                ' connectionInsertPY has three ranges. A value of 1 or more is a
                                ' distance from the start, -1 or less is measured back from the
                                ' end, and anything between them is a fraction of the length.
                                ' Example for length 600: 32 gives 32, -32 gives 568, 0.5 gives
                                ' 300 and 0 gives 0.
                                If listOfCNCConnectionsSorted(backConnSet).connectionInsertPY(holeCount) >= 1 Then
                                    backSetDrill = listOfCNCConnectionsSorted(backConnSet).connectionInsertPY(holeCount)
                                ElseIf listOfCNCConnectionsSorted(backConnSet).connectionInsertPY(holeCount) <= -1 Then
                                    backSetDrill = ca.connectionAreaLength + listOfCNCConnectionsSorted(backConnSet).connectionInsertPY(holeCount)
                                ElseIf listOfCNCConnectionsSorted(backConnSet).connectionInsertPY(holeCount) < 1 Then
                                    backSetDrill = ca.connectionAreaLength * listOfCNCConnectionsSorted(backConnSet).connectionInsertPY(holeCount)
                                End If
                            End If

                            ' Hole depth. A "=" formula gets $LZ$ replaced by the parent thickness
                            ' and is used without upper-casing. A holeDepth above 1 or below 0 is
                            ' absolute. A value from 0 to 1 is a fraction of the parent thickness
                            ' when holePartDrilled is 0, and of the drilled part's thickness
                            ' otherwise. Example: 0.5 on a parent 19 thick gives 9.5, and 12 gives
                            ' 12.
                            If oHole.holePosDepthEval.StartsWith("=") Then
                                angleZ = solveEquation(Replace(oHole.holePosDepthEval, "$LZ$", CStr(partTypeThicknessParent)))
                            ElseIf oHole.holeDepth > 1 Or oHole.holeDepth < 0 Then
                                angleZ = oHole.holeDepth
                            Else
                                If oHole.holePartDrilled = 0 Then
                                    angleZ = partTypeThicknessParent * oHole.holeDepth
                                Else
                                    angleZ = partTypeThicknessPartToDrill * oHole.holeDepth
                                End If
                            End If

                            'calc part to put to
                            hx = oHole.holePosX

                            ' A hole without a direction gets a new vec3DTC, stored on the shared
                            ' hole object so later calls find it. Because of the ElseIf, the hx
                            ' scaling below is skipped for that hole in this call.
                            If oHole.holeDirection Is Nothing Then
                                oHole.holeDirection = New vec3DTC
                            ElseIf hx >= -1 And hx < 0 And oHole.holeDirection.x = 1 Then
                                ' A holePosX from -1 up to, but not including, 0 on a hole
                                ' pointing along +x is a fraction of the drilled part's thickness.
                                ' Example with thickness 19: -0.5 gives -9.5 and -1 gives -19. All
                                ' other values stay absolute.
                                hx = oHole.holePosX * partTypeThicknessPartToDrill
                            End If

                            ' hy is the offset from the middle of the parent thickness. -1 gives
                            ' half the thickness, the same as a fraction of 1; a holePosZ above 1
                            ' or below 0 is absolute; 0 to 1 is a fraction. -1 is tested first, or
                            ' it would fall into the absolute range. Example with thickness 19:
                            ' 0.5 gives 0, 8 gives -1.5, -1 gives 9.5 rather than -10.5.
                            If oHole.holePosZ = -1 Then
                                hy = partTypeThicknessParent / 2
                            ElseIf oHole.holePosZ > 1 Or oHole.holePosZ < 0 Then
                                hy = oHole.holePosZ - partTypeThicknessParent / 2
                            Else
                                hy = partTypeThicknessParent * oHole.holePosZ - partTypeThicknessParent / 2
                            End If

                            ' Only a hole along +x updates backSetWidth. Other holes leave the
                            ' value from the last such hole in this call, or 0 if there has been
                            ' none yet.
                            If oHole.holeDirection.x = 1 Then
                                backSetWidth = hy                                                               'workaround to connect with insert in length direction that backset is a position in width direction
                            End If

                            ' Mirror flag for this hole: the area's own flag, inverted when
                            ' rotateConnectors is set. Some branches invert it again for their
                            ' part type. Because the variable is initialised again in every
                            ' iteration, such a change lasts only for this hole.
                            Dim realConnectionAreaMirrored As Boolean = ca.connectionAreaMirrored
                            If rotateConnectors Then realConnectionAreaMirrored = Not realConnectionAreaMirrored

                            ' vHolStart and vHolEnd hold the hole in area-local coordinates. The
                            ' vMir copies start out identical and are read only in the first
                            ' direction branch.
                            Dim vHolStart, vHolEnd, vMirHolStart, vMirHolEnd As vec3DTC

                            ' Each of the six branches maps the local hole onto the axes given by
                            ' the area's width and length directions. The length position
                            ' (holePosY + backSetDrill) goes onto the length axis, hx and hy onto
                            ' the other two, and the direction components are permuted the same
                            ' way. The point is then anchored at the area start on the length axis
                            ' and at the area's middle on the other two.
                            If ca.connectionAreaWidthDirection = "Z" And ca.connectionAreaLengthDirection.StartsWith("Y") Then
                                'draw a horizontal line on the side or bottom
                                '****complete
                                sx = hx
                                sy = oHole.holePosY + backSetDrill
                                sz = hy
                                ' End point = start + direction × depth. Example: start z 0,
                                ' direction (0, 0, 1) and depth 12 give end z 12.
                                ex = sx + oHole.holeDirection.x * angleZ
                                ey = sy + oHole.holeDirection.y * angleZ
                                ez = sz + oHole.holeDirection.z * angleZ
                                vHolStart = New vec3DTC(sx, sy, sz, "")
                                vHolEnd = New vec3DTC(ex, ey, ez, "")
                                vMirHolStart = New vec3DTC(sx, sy, sz, "")
                                vMirHolEnd = New vec3DTC(ex, ey, ez, "")

                                ' In this branch, mirroring negates only the copies' z, which
                                ' moves the hole to the other side of the thickness centre. The
                                ' flipped copy is used only when isEvenNumber is true; otherwise
                                ' vHolStart stays unflipped.
                                If realConnectionAreaMirrored Then
                                    vMirHolStart.z = -vMirHolStart.z
                                    vMirHolEnd.z = -vMirHolEnd.z
                                End If

                                If isEvenNumber Then
                                    'rotate is needed
                                    vHolStart = rotateVertexZ(vMirHolStart, ca.connectionAreaAngle, New vec3DTC(0, backSetDrill, 0, ""))
                                    vHolEnd = rotateVertexZ(vMirHolEnd, ca.connectionAreaAngle, New vec3DTC(0, backSetDrill, 0, ""))

                                    ' For a 180 degree area, a hole with a non-zero holePosY in
                                    ' either part has its start y shifted by twice holePosY, and
                                    ' the end takes the start's y. Example: holePosY 9 moves y by
                                    ' 18.
                                    If (oHole.holePartDrilled = 1 Or oHole.holePartDrilled = 0) And Not oHole.holePosY = 0 And ca.connectionAreaAngle = 180 Then
                                        vHolStart.y = vHolStart.y + 2 * oHole.holePosY
                                        vHolEnd.y = vHolStart.y
                                    End If
                                End If

                                ' Cabinet angle 270 with parent type 39 negates x of both local
                                ' points before anchoring.
                                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 And partTypeParentPart = 39 Then
                                    vHolStart.x = -1 * vHolStart.x
                                    vHolEnd.x = -1 * vHolEnd.x
                                End If

                                ' Anchors the local hole: x and z at the middle of the area, y
                                ' from the area start. Example: PSX 0, PEX 600 and a local x of 10
                                ' give sx 310.
                                sx = ca.connectionAreaPSX + (ca.connectionAreaPEX - ca.connectionAreaPSX) / 2 + vHolStart.x
                                sy = ca.connectionAreaPSY + vHolStart.y
                                sz = ca.connectionAreaPSZ + (ca.connectionAreaPEZ - ca.connectionAreaPSZ) / 2 + vHolStart.z
                                ex = ca.connectionAreaPSX + (ca.connectionAreaPEX - ca.connectionAreaPSX) / 2 + vHolEnd.x
                                ey = ca.connectionAreaPSY + vHolEnd.y
                                ez = ca.connectionAreaPSZ + (ca.connectionAreaPEZ - ca.connectionAreaPSZ) / 2 + vHolEnd.z

                                'stone countertop
                                If ex > sx And isEvenNumber And oHole.holePartDrilled = 1 And colorDrawing = 1001 Then colorDrawing = 1000

                                'for drill holes in sides for leg angle
                                If Not globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 And partTypeParentPart = 39 Then
                                    ' A non-zero cabinet angle with parent type 39 pins both
                                    ' points to the area's start z, dropping the offset through
                                    ' the thickness.
                                    sz = ca.connectionAreaPSZ
                                    ez = ca.connectionAreaPSZ
                                End If

                            ElseIf ca.connectionAreaWidthDirection = "Z" And ca.connectionAreaLengthDirection.StartsWith("X") Then
                                'draw a horizontal line on the side or bottom

                                sx = oHole.holePosY + backSetDrill
                                ' For a length along X the roles change: the length position goes
                                ' to x and hx to y, and the direction's x and y components are
                                ' swapped to match.
                                sy = hx
                                sz = hy
                                ex = sx + oHole.holeDirection.y * angleZ
                                ey = sy + oHole.holeDirection.x * angleZ
                                ez = sz + oHole.holeDirection.z * angleZ

                                vHolStart = New vec3DTC(sx, sy, sz, "")
                                vHolEnd = New vec3DTC(ex, ey, ez, "")
                                vMirHolStart = New vec3DTC(sx, sy, sz, "")
                                vMirHolEnd = New vec3DTC(ex, ey, ez, "")

                                ' Anchors x at the area start and y and z at the area's middle.
                                sx = ca.connectionAreaPSX + vHolStart.x
                                sy = ca.connectionAreaPSY + (ca.connectionAreaPEY - ca.connectionAreaPSY) / 2 + vHolStart.y
                                sz = ca.connectionAreaPSZ + (ca.connectionAreaPEZ - ca.connectionAreaPSZ) / 2 + vHolStart.z
                                ex = ca.connectionAreaPSX + vHolEnd.x
                                ey = ca.connectionAreaPSY + (ca.connectionAreaPEY - ca.connectionAreaPSY) / 2 + vHolEnd.y
                                ez = ca.connectionAreaPSZ + (ca.connectionAreaPEZ - ca.connectionAreaPSZ) / 2 + vHolEnd.z

                                If realConnectionAreaMirrored Then
                                    ' Mirror across the area's z extent, so a point a above PSZ
                                    ' ends up a below PEZ. Example: PSZ 0, PEZ 19 and sz 12 give
                                    ' 7.
                                    sz = ca.connectionAreaPEZ - (sz - ca.connectionAreaPSZ)
                                    ez = ca.connectionAreaPEZ - (ez - ca.connectionAreaPSZ)
                                    colorDrawing = 1000
                                End If

                                ' Or binds more loosely than And. This reflects y about PSY for
                                ' any area angle of 270, or for an area angle of 0 with cabinet
                                ' angle 270 and length direction X-. Example: PSY 100 and sy 130
                                ' give 70.
                                If ca.connectionAreaAngle = 270 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 And ca.connectionAreaAngle = 0 And ca.connectionAreaLengthDirection = "X-" Then
                                    sy = ca.connectionAreaPSY - (sy - ca.connectionAreaPSY)
                                    ey = ca.connectionAreaPSY - (ey - ca.connectionAreaPSY)
                                End If

                                ' An X- length runs backwards along x, so both x values are
                                ' mirrored across the area's x extent after the other adjustments.
                                If ca.connectionAreaLengthDirection = "X-" Then
                                    sx = ca.connectionAreaPEX - (sx - ca.connectionAreaPSX)
                                    ex = ca.connectionAreaPEX - (ex - ca.connectionAreaPSX)
                                End If

                            ElseIf ca.connectionAreaWidthDirection = "X" And ca.connectionAreaLengthDirection.StartsWith("Y") Then
                                'draw a vertical line in the bottom

                                sx = hy
                                ' Width X with length Y: hy goes to x, the length position to y
                                ' and hx to z, with the direction's x and z components swapped.
                                sy = oHole.holePosY + backSetDrill
                                sz = hx
                                ex = sx + oHole.holeDirection.z * angleZ
                                ey = sy + oHole.holeDirection.y * angleZ
                                ez = sz + oHole.holeDirection.x * angleZ

                                vHolStart = New vec3DTC(sx, sy, sz, "")
                                vHolEnd = New vec3DTC(ex, ey, ez, "")
                                vMirHolStart = New vec3DTC(sx, sy, sz, "")
                                vMirHolEnd = New vec3DTC(ex, ey, ez, "")

                                sx = ca.connectionAreaPSX + (ca.connectionAreaPEX - ca.connectionAreaPSX) / 2 + vHolStart.x
                                sy = ca.connectionAreaPSY + vHolStart.y
                                sz = ca.connectionAreaPSZ + (ca.connectionAreaPEZ - ca.connectionAreaPSZ) / 2 + vHolStart.z
                                ex = ca.connectionAreaPSX + (ca.connectionAreaPEX - ca.connectionAreaPSX) / 2 + vHolEnd.x
                                ey = ca.connectionAreaPSY + vHolEnd.y
                                ez = ca.connectionAreaPSZ + (ca.connectionAreaPEZ - ca.connectionAreaPSZ) / 2 + vHolEnd.z

                                If realConnectionAreaMirrored Then
                                    ' Mirror across the area's x extent. Example: PSX 0, PEX 600
                                    ' and sx 50 give 550.
                                    sx = ca.connectionAreaPEX - (sx - ca.connectionAreaPSX)
                                    ex = ca.connectionAreaPEX - (ex - ca.connectionAreaPSX)
                                    colorDrawing = 1000
                                End If
                                ' A second x mirror for cabinet angle 270 with parent type 9. On a
                                ' mirrored area the two reflections cancel and restore the
                                ' original x.
                                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 And partTypeParentPart = 9 Then
                                    sx = ca.connectionAreaPEX - (sx - ca.connectionAreaPSX)
                                    ex = ca.connectionAreaPEX - (ex - ca.connectionAreaPSX)
                                End If

                                'turn vertical stuff e.g. handels
                                If ca.connectionAreaAngle = 180 Then
                                    ' Reflects z about the area's start z, i.e. z' = 2·PSZ - z.
                                    sz = ca.connectionAreaPSZ - (sz - ca.connectionAreaPSZ)
                                    ez = ca.connectionAreaPSZ - (ez - ca.connectionAreaPSZ)
                                End If

                            ElseIf ca.connectionAreaWidthDirection = "X" And ca.connectionAreaLengthDirection.StartsWith("Z") Then
                                '***complete

                                sx = hy
                                ' Width X with length Z: hy goes to x, hx to y and the length
                                ' position to z. The point is anchored at mid x, mid y and start
                                ' z.
                                sy = hx
                                sz = oHole.holePosY + backSetDrill
                                ex = sx + oHole.holeDirection.z * angleZ
                                ey = sy + oHole.holeDirection.x * angleZ
                                ez = sz + oHole.holeDirection.y * angleZ

                                vHolStart = New vec3DTC(sx, sy, sz, "")
                                vHolEnd = New vec3DTC(ex, ey, ez, "")
                                vMirHolStart = New vec3DTC(sx, sy, sz, "")
                                vMirHolEnd = New vec3DTC(ex, ey, ez, "")

                                sx = ca.connectionAreaPSX + (ca.connectionAreaPEX - ca.connectionAreaPSX) / 2 + vHolStart.x
                                sy = ca.connectionAreaPSY + (ca.connectionAreaPEY - ca.connectionAreaPSY) / 2 + vHolStart.y
                                sz = ca.connectionAreaPSZ + vHolStart.z
                                ex = ca.connectionAreaPSX + (ca.connectionAreaPEX - ca.connectionAreaPSX) / 2 + vHolEnd.x
                                ey = ca.connectionAreaPSY + (ca.connectionAreaPEY - ca.connectionAreaPSY) / 2 + vHolEnd.y
                                ez = ca.connectionAreaPSZ + vHolEnd.z

                                If realConnectionAreaMirrored Then
                                    sx = ca.connectionAreaPEX - (sx - ca.connectionAreaPSX)
                                    ex = ca.connectionAreaPEX - (ex - ca.connectionAreaPSX)
                                    colorDrawing = 1000
                                End If

                                ' The same second x mirror as in the width X, length Y case. On a
                                ' mirrored area it cancels the first mirror.
                                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 And partTypeParentPart = 9 Then
                                    'cuphood angular
                                    sx = ca.connectionAreaPEX - (sx - ca.connectionAreaPSX)
                                    ex = ca.connectionAreaPEX - (ex - ca.connectionAreaPSX)
                                End If

                                ' y is reflected about PSY for an area angle of 270, or for 180 on
                                ' parent types 28, 25, 38, 23 and 20.
                                If ca.connectionAreaAngle = 270 Or (ca.connectionAreaAngle = 180 And
                                            (partTypeParentPart = 28 Or partTypeParentPart = 25 Or partTypeParentPart = 38 Or partTypeParentPart = 23 Or partTypeParentPart = 20)) Then
                                    sy = ca.connectionAreaPSY - (sy - ca.connectionAreaPSY)
                                    ey = ca.connectionAreaPSY - (ey - ca.connectionAreaPSY)
                                End If

                            ElseIf ca.connectionAreaWidthDirection = "Y" And ca.connectionAreaLengthDirection.StartsWith("X") Then
                                ' Width Y with length X: the length position goes to x, hy to y
                                ' and hx to z, with the direction components permuted to match.
                                sx = oHole.holePosY + backSetDrill
                                sy = hy
                                sz = hx
                                ex = sx + oHole.holeDirection.y * angleZ
                                ey = sy + oHole.holeDirection.z * angleZ
                                ez = sz + oHole.holeDirection.x * angleZ

                                vHolStart = New vec3DTC(sx, sy, sz, "")
                                vHolEnd = New vec3DTC(ex, ey, ez, "")
                                vMirHolStart = New vec3DTC(sx, sy, sz, "")
                                vMirHolEnd = New vec3DTC(ex, ey, ez, "")

                                sx = ca.connectionAreaPSX + vHolStart.x
                                sy = ca.connectionAreaPSY + (ca.connectionAreaPEY - ca.connectionAreaPSY) / 2 + vHolStart.y
                                sz = ca.connectionAreaPSZ + (ca.connectionAreaPEZ - ca.connectionAreaPSZ) / 2 + vHolStart.z
                                ex = ca.connectionAreaPSX + vHolEnd.x
                                ey = ca.connectionAreaPSY + (ca.connectionAreaPEY - ca.connectionAreaPSY) / 2 + vHolEnd.y
                                ez = ca.connectionAreaPSZ + (ca.connectionAreaPEZ - ca.connectionAreaPSZ) / 2 + vHolEnd.z

                                'consider sink corner wall
                                If partTypeParentPart = 8 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                                    ' Parent type 8 in a cabinet at angle 90 inverts the mirror
                                    ' flag. The inverted flag also holds for the later turned
                                    ' branch of this hole, which reads it again.
                                    realConnectionAreaMirrored = Not realConnectionAreaMirrored
                                End If

                                If realConnectionAreaMirrored Then
                                    ' The axis a mirrored hole flips on depends on the parent. The
                                    ' listed types, parts whose idPartStr contains
                                    ' cabConstants.nameRail & "__BB", and type 28 in XZ
                                    ' orientation flip in y; all other parents flip in x.
                                    If partTypeParentPart = 11 Or partTypeParentPart = 10 Or partTypeParentPart = 23 Or partTypeParentPart = 8 Or partTypeParentPart = 5 Or partTypeParentPart = 6 Or
                                        partTypeParentPart = 29 Or partTypeParentPart = 30 Or partTypeParentPart = 9 Or partTypeParentPart = 44 Or
                                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID1).idPartStr.Contains(cabConstants.nameRail & "__BB") Or partTypeParentPart = 40 Then
                                        sy = ca.connectionAreaPEY - (sy - ca.connectionAreaPSY)
                                        ey = ca.connectionAreaPEY - (ey - ca.connectionAreaPSY)
                                    ElseIf partTypeParentPart = 28 And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID1).partOrientation = "XZ" Then
                                        sy = ca.connectionAreaPEY - (sy - ca.connectionAreaPSY)
                                        ey = ca.connectionAreaPEY - (ey - ca.connectionAreaPSY)
                                    Else
                                        sx = ca.connectionAreaPEX - (sx - ca.connectionAreaPSX)
                                        ex = ca.connectionAreaPEX - (ex - ca.connectionAreaPSX)
                                    End If
                                    colorDrawing = 1000
                                End If

                                If ca.connectionAreaAngle = 180 Then
                                    sz = ca.connectionAreaPSZ - (sz - ca.connectionAreaPSZ)
                                    ez = ca.connectionAreaPSZ - (ez - ca.connectionAreaPSZ)
                                End If

                                ' X- mirrors x again after the mirror step. For a mirrored hole
                                ' that took the x branch above, the two reflections cancel.
                                If ca.connectionAreaLengthDirection = "X-" Then
                                    sx = ca.connectionAreaPEX - (sx - ca.connectionAreaPSX)
                                    ex = ca.connectionAreaPEX - (ex - ca.connectionAreaPSX)
                                End If
                            ElseIf ca.connectionAreaWidthDirection = "Y" And ca.connectionAreaLengthDirection.StartsWith("Z") Then
                                '***complete
                                sx = hx
                                ' Width Y with length Z: hx goes to x, hy to y and the length
                                ' position to z, anchored at mid x, mid y and start z.
                                sy = hy
                                sz = oHole.holePosY + backSetDrill
                                ex = sx + oHole.holeDirection.x * angleZ
                                ey = sy + oHole.holeDirection.z * angleZ
                                ez = sz + oHole.holeDirection.y * angleZ
                                vHolStart = New vec3DTC(sx, sy, sz, "")
                                vHolEnd = New vec3DTC(ex, ey, ez, "")
                                vMirHolStart = New vec3DTC(sx, sy, sz, "")
                                vMirHolEnd = New vec3DTC(ex, ey, ez, "")

                                sx = ca.connectionAreaPSX + (ca.connectionAreaPEX - ca.connectionAreaPSX) / 2 + vHolStart.x
                                sy = ca.connectionAreaPSY + (ca.connectionAreaPEY - ca.connectionAreaPSY) / 2 + vHolStart.y
                                sz = ca.connectionAreaPSZ + vHolStart.z
                                ex = ca.connectionAreaPSX + (ca.connectionAreaPEX - ca.connectionAreaPSX) / 2 + vHolEnd.x
                                ey = ca.connectionAreaPSY + (ca.connectionAreaPEY - ca.connectionAreaPSY) / 2 + vHolEnd.y
                                ez = ca.connectionAreaPSZ + vHolEnd.z

                                If realConnectionAreaMirrored Then
                                    'equal part to mirror z direction
                                    If partTypeParentPart = 23 Or partTypeParentPart = 20 Or partTypeParentPart = 9 Or partTypeParentPart = 11 Or partTypeParentPart = 10 Or partTypeParentPart = 46 Or partTypeParentPart = 45 Or
                                        partTypeParentPart = 28 Or partTypeParentPart = 44 Or partTypeParentPart = 51 Or partTypeParentPart = 40 Then
                                        ' For the listed parent types a mirrored hole flips in y;
                                        ' all other parents flip in x.
                                        sy = ca.connectionAreaPEY - (sy - ca.connectionAreaPSY)
                                        ey = ca.connectionAreaPEY - (ey - ca.connectionAreaPSY)
                                    Else
                                        sx = ca.connectionAreaPEX - (sx - ca.connectionAreaPSX)
                                        ex = ca.connectionAreaPEX - (ex - ca.connectionAreaPSX)
                                    End If
                                    colorDrawing = 1000
                                End If

                                '************************only drawing, mirror
                                If oHole.holeDirection.x = -1 And partTypeParentPart = 9 And ca.connectionAreaAngle = 270 Then
                                    ' A -x hole on parent type 9 in a 270 area is set to hole type
                                    ' 0 for this hole only. The saved value is restored at the end
                                    ' of the loop.
                                    oHole.holeType = 0
                                End If

                                'drill Left Side
                                If ca.connectionAreaAngle = 270 Or (ca.connectionAreaAngle = 180 And
                                        (partTypeParentPart = 28 Or partTypeParentPart = 25 Or partTypeParentPart = 38 Or partTypeParentPart = 23 Or partTypeParentPart = 20 Or partTypeParentPart = 44 Or partTypePartToDrill = 44)) Then
                                    ' Reflects x about PSX, moving the hole to the other side of
                                    ' the area start.
                                    sx = ca.connectionAreaPSX - (sx - ca.connectionAreaPSX)
                                    ex = ca.connectionAreaPSX - (ex - ca.connectionAreaPSX)
                                End If
                                ' Cabinet angle 270 with a mirrored area also flips y, and an area
                                ' angle of 111 adds an x reflection about PSX. An unmirrored
                                ' parent of type 46 in a 270 cabinet flips y, and so does a
                                ' mirrored area at 270 or 111 in a 90 cabinet.
                                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 And realConnectionAreaMirrored Then
                                    sy = ca.connectionAreaPEY - (sy - ca.connectionAreaPSY)
                                    ey = ca.connectionAreaPEY - (ey - ca.connectionAreaPSY)
                                    If ca.connectionAreaAngle = 111 Then
                                        sx = ca.connectionAreaPSX - (sx - ca.connectionAreaPSX)
                                        ex = ca.connectionAreaPSX - (ex - ca.connectionAreaPSX)
                                    End If
                                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 And Not realConnectionAreaMirrored And partTypeParentPart = 46 Then
                                    sy = ca.connectionAreaPEY - (sy - ca.connectionAreaPSY)
                                    ey = ca.connectionAreaPEY - (ey - ca.connectionAreaPSY)
                                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 And realConnectionAreaMirrored And (ca.connectionAreaAngle = 270 Or ca.connectionAreaAngle = 111) Then
                                    sy = ca.connectionAreaPEY - (sy - ca.connectionAreaPSY)
                                    ey = ca.connectionAreaPEY - (ey - ca.connectionAreaPSY)
                                End If
                            Else
                                ' Any other direction pair returns from the whole method. Holes
                                ' and patterns not reached yet get no drilling, while drillings
                                ' already handed to changeVarsUI stay in place.
                                Exit Sub
                            End If

                            'the direction is given from the part where you place the drill unit 
                            'and not from the part where the drill goes in
                            'so change it
                            Dim caPartID1 As Integer = ca.connectionAreaPartID1
                            ' caPartID1 and caPartID2 are the part indices that receive the holes.
                            ' The branches below swap them for DoppelWinkelMinifix, and later
                            ' rules may swap them back. cabActive is the cabinet holding part 2,
                            ' and it is used for part 2's rotation and subtype.
                            Dim caPartID2 As Integer = ca.connectionAreaPartID2
                            Dim cabActive As Integer = globalVars.cabParameterActive

                            If ca.connectionAreaCabID2 > -1 Then cabActive = ca.connectionAreaCabID2

                            'draw on angular parts
                            'rotate the connectors
                            If Not ca.connectionAreaRotateZ = 0 Then
                                ' For an area turned about Z, the local points are turned by
                                ' connectionAreaRotateZ, converted from radians to degrees. The
                                ' position is then rebuilt from the area start with z at the
                                ' middle, replacing everything the direction branch put into sx to
                                ' ez, including its mirrors.
                                vHolStart = rotateVertexZ(vHolStart, calcRadToDeg(ca.connectionAreaRotateZ), New vec3DTC(0, 0, 0, ""))
                                vHolEnd = rotateVertexZ(vHolEnd, calcRadToDeg(ca.connectionAreaRotateZ), New vec3DTC(0, 0, 0, ""))

                                sx = ca.connectionAreaPSX + vHolStart.x
                                sy = ca.connectionAreaPSY + vHolStart.y
                                sz = ca.connectionAreaPSZ + (ca.connectionAreaPEZ - ca.connectionAreaPSZ) / 2 + vHolStart.z
                                ex = ca.connectionAreaPSX + vHolEnd.x
                                ey = ca.connectionAreaPSY + vHolEnd.y
                                ez = ca.connectionAreaPSZ + (ca.connectionAreaPEZ - ca.connectionAreaPSZ) / 2 + vHolEnd.z

                            ElseIf Not ca.connectionAreaTiltY = 0 And
                                (Not globalVars.cabParameterList(cabActive).cabPartList(ca.connectionAreaPartID2).rotateYprop = 0 Or
                                (partTypePartToDrill = 5 And partTypeParentPart = 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopLeftprop = 3) Or
                                (partTypePartToDrill = 6 And partTypeParentPart = 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopRightprop = 3) Or
                                (partTypePartToDrill = 30 And partTypeParentPart = 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopRightprop = 3) Or
                                (partTypePartToDrill = 29 And partTypeParentPart = 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopLeftprop = 3) Or
                                (partTypePartToDrill = 7 And partTypeParentPart = 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopRightprop = 3) Or
                                (partTypePartToDrill = 5 And partTypeParentPart = 2 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBottomLeftprop = 3) Or
                                (partTypePartToDrill = 6 And partTypeParentPart = 2 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBottomRightprop = 3) Or
                                (partTypePartToDrill = 29 And partTypeParentPart = 2 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBottomLeftprop = 3) Or
                                (partTypePartToDrill = 30 And partTypeParentPart = 2 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBottomRightprop = 3) Or
                                (partTypePartToDrill = 7 And partTypeParentPart = 2 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBottomRightprop = 3) Or
                                (partTypePartToDrill = 8 And partTypeParentPart = 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopLeftprop = 3 And ca.connectionAreaTiltY = -45)) And
                                globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then

                                ' Tilted branch: the area is tilted in Y, part 2 is turned or the
                                ' types form a listed pair with a cabDetail prop of 3, and the
                                ' cabinet angle is 0. For DoppelWinkelMinifix the two parts are
                                ' swapped, so holes meant for part 1 go into part 2 and the other
                                ' way round.
                                If connectorForDrillingName.ToLower = "doppelwinkelminifix" Then
                                    caPartID1 = ca.connectionAreaPartID2
                                    caPartID2 = ca.connectionAreaPartID1
                                End If
                                'Side left
                                If Not rotateYpropZWinkel = 0 Or
                                    (partTypePartToDrill = 5 And partTypeParentPart = 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopLeftprop = 3) Or
                                    (partTypePartToDrill = 8 And partTypeParentPart = 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopLeftprop = 3 And ca.connectionAreaTiltY = -45) Or
                                    (partTypePartToDrill = 29 And partTypeParentPart = 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopLeftprop = 3) Then
                                    'links
                                    If partTypePartToDrill = 6 Then
                                        ' For a drilled part of type 6 against parent 1 with
                                        ' cabDetailTopRightprop 3 and a positive angle, the angle
                                        ' becomes half its complement, except for
                                        ' DoppelWinkelMinifix. Example: 30 gives (90 - 30) / 2 =
                                        ' 30, and 50 gives 20. The new value stays in
                                        ' rotateYpropZWinkel for the rest of the call.
                                        If partTypeParentPart = 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopRightprop = 3 And rotateYpropZWinkel > 0 Then
                                            If connectorForDrillingName.ToLower <> "doppelwinkelminifix" Then
                                                rotateYpropZWinkel = (90 - rotateYpropZWinkel) / 2
                                            End If
                                        End If
                                    End If
                                    ' Holes in part 1 (holePartDrilled 0) turn by minus the parent
                                    ' angle. Holes in part 2 turn by -90 on types 5 and 29, or by
                                    ' +90 on types 6 and 30 and on type 7 with subtype 1. xSign is
                                    ' -1 by default and +1 for those right-hand drilled types,
                                    ' whichever part the hole is in.
                                    If oHole.holePartDrilled = 0 Then
                                        vHolStart = rotateVertexY(vHolStart, -rotateYpropZWinkel, New vec3DTC(0, 0, 0, ""))
                                        vHolEnd = rotateVertexY(vHolEnd, -rotateYpropZWinkel, New vec3DTC(0, 0, 0, ""))
                                    End If
                                    Dim xSign As Integer = -1
                                    If oHole.holePartDrilled = 1 And (partTypePartToDrill = 5 Or partTypePartToDrill = 29) Then
                                        vHolStart = rotateVertexY(vHolStart, -90, New vec3DTC(0, 0, 0, ""))
                                        vHolEnd = rotateVertexY(vHolEnd, -90, New vec3DTC(0, 0, 0, ""))
                                    ElseIf oHole.holePartDrilled = 1 And (partTypePartToDrill = 6 Or partTypePartToDrill = 30 Or (partTypePartToDrill = 7 And globalVars.cabParameterList(cabActive).cabPartList(ca.connectionAreaPartID2).partSubType = 1)) Then

                                        vHolStart = rotateVertexY(vHolStart, 90, New vec3DTC(0, 0, 0, ""))
                                        vHolEnd = rotateVertexY(vHolEnd, 90, New vec3DTC(0, 0, 0, ""))
                                        xSign = 1
                                    ElseIf oHole.holePartDrilled = 0 And (partTypePartToDrill = 6 Or partTypePartToDrill = 30 Or (partTypePartToDrill = 7 And globalVars.cabParameterList(cabActive).cabPartList(ca.connectionAreaPartID2).partSubType = 1)) Then
                                        xSign = 1
                                    End If

                                    If Not (partTypePartToDrill = 1 And partTypeParentPart = 1) Then
                                        ' Offsets the hole by half of part 2's thickness in x and
                                        ' by half of thickness × tan(-90 - tilt) in z, both signed
                                        ' by xSign. Example: thickness 19 and tilt -45 give
                                        ' tan(-45°) = -1, so with xSign -1, x moves by -9.5 and z
                                        ' by +9.5.
                                        sx = ca.connectionAreaPSX + xSign * ca.connectionAreaPartThickness2 / 2 + vHolStart.x
                                        sy = ca.connectionAreaPSY + vHolStart.y
                                        sz = ca.connectionAreaPSZ + xSign * (ca.connectionAreaPartThickness2 * Tan(calcDegToRad(-90 - ca.connectionAreaTiltY))) / 2 + vHolStart.z
                                        ex = ca.connectionAreaPSX + xSign * ca.connectionAreaPartThickness2 / 2 + vHolEnd.x
                                        ey = ca.connectionAreaPSY + vHolEnd.y
                                        ez = ca.connectionAreaPSZ + xSign * (ca.connectionAreaPartThickness2 * Tan(calcDegToRad(-90 - ca.connectionAreaTiltY))) / 2 + vHolEnd.z
                                    Else
                                        ' Both parts of type 1: x moves by minus half the
                                        ' thickness × tan(-tilt), and z by half the thickness.
                                        ' Example: thickness 19 and tilt 45 give tan(-45°) = -1,
                                        ' so both x and z move by +9.5.
                                        sx = ca.connectionAreaPSX - ca.connectionAreaPartThickness2 / 2 * Tan(calcDegToRad(-ca.connectionAreaTiltY)) + vHolStart.x
                                        sy = ca.connectionAreaPSY + vHolStart.y
                                        sz = ca.connectionAreaPSZ + ca.connectionAreaPartThickness2 / 2 + vHolStart.z
                                        ex = ca.connectionAreaPSX - ca.connectionAreaPartThickness2 / 2 * Tan(calcDegToRad(-ca.connectionAreaTiltY)) + vHolEnd.x
                                        ey = ca.connectionAreaPSY + vHolEnd.y
                                        ez = ca.connectionAreaPSZ + ca.connectionAreaPartThickness2 / 2 + vHolEnd.z
                                    End If
                                Else
                                    'rechts
                                    If Not globalVars.cabParameterList(cabActive).cabPartList(ca.connectionAreaPartID2).rotateYprop = 0 Or
                                        (partTypePartToDrill = 6 And partTypeParentPart = 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopRightprop = 3) Or
                                        (partTypePartToDrill = 30 And partTypeParentPart = 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopRightprop = 3) Then

                                        ' Right-hand case: only holes in part 2 are turned, by
                                        ' part 2's own rotateYprop. For a parent of type 3 joined
                                        ' to a type 1 part, a negative rotation turns by -(90 +
                                        ' angle), e.g. -30 turns by -60, and a positive rotation
                                        ' turns by the angle itself. Elsewhere the turn is minus
                                        ' the angle.
                                        If oHole.holePartDrilled = 1 Then
                                            'hole in front of part
                                            If partTypeParentPart = 3 And partTypePartToDrill = 1 Then
                                                'Top

                                                If globalVars.cabParameterList(cabActive).cabPartList(ca.connectionAreaPartID2).rotateYprop < 0 Then
                                                    vHolStart = rotateVertexY(vHolStart, -1 * (90 + globalVars.cabParameterList(cabActive).cabPartList(ca.connectionAreaPartID2).rotateYprop), New vec3DTC(0, 0, 0, ""))
                                                    vHolEnd = rotateVertexY(vHolEnd, -1 * (90 + globalVars.cabParameterList(cabActive).cabPartList(ca.connectionAreaPartID2).rotateYprop), New vec3DTC(0, 0, 0, ""))
                                                Else
                                                    vHolStart = rotateVertexY(vHolStart, globalVars.cabParameterList(cabActive).cabPartList(ca.connectionAreaPartID2).rotateYprop, New vec3DTC(0, 0, 0, ""))
                                                    vHolEnd = rotateVertexY(vHolEnd, globalVars.cabParameterList(cabActive).cabPartList(ca.connectionAreaPartID2).rotateYprop, New vec3DTC(0, 0, 0, ""))
                                                End If
                                            Else
                                                'not on the top
                                                vHolStart = rotateVertexY(vHolStart, -globalVars.cabParameterList(cabActive).cabPartList(ca.connectionAreaPartID2).rotateYprop, New vec3DTC(0, 0, 0, ""))
                                                vHolEnd = rotateVertexY(vHolEnd, -globalVars.cabParameterList(cabActive).cabPartList(ca.connectionAreaPartID2).rotateYprop, New vec3DTC(0, 0, 0, ""))
                                            End If
                                        End If

                                        ' Same xSign rule as on the left side, except that only
                                        ' drilled type 5 turns by -90.
                                        Dim xSign As Integer = -1
                                        If oHole.holePartDrilled = 1 And partTypePartToDrill = 5 Then
                                            vHolStart = rotateVertexY(vHolStart, -90, New vec3DTC(0, 0, 0, ""))
                                            vHolEnd = rotateVertexY(vHolEnd, -90, New vec3DTC(0, 0, 0, ""))
                                        ElseIf oHole.holePartDrilled = 1 And (partTypePartToDrill = 6 Or partTypePartToDrill = 30 Or (partTypePartToDrill = 7 And globalVars.cabParameterList(cabActive).cabPartList(ca.connectionAreaPartID2).partSubType = 1)) Then

                                            vHolStart = rotateVertexY(vHolStart, 90, New vec3DTC(0, 0, 0, ""))
                                            vHolEnd = rotateVertexY(vHolEnd, 90, New vec3DTC(0, 0, 0, ""))
                                            xSign = 1
                                        ElseIf oHole.holePartDrilled = 0 And (partTypePartToDrill = 6 Or partTypePartToDrill = 30 Or (partTypePartToDrill = 7 And globalVars.cabParameterList(cabActive).cabPartList(ca.connectionAreaPartID2).partSubType = 1)) Then
                                            xSign = 1
                                        End If

                                        ' These pairings adjust sx to ez starting from the values
                                        ' the direction branch left, instead of rebuilding them
                                        ' from the area start. z moves by xSign × half part 2's
                                        ' thickness × tan(tilt), and a hole in part 2 has its
                                        ' current vHolStart.x subtracted from x. Example:
                                        ' thickness 19, tilt 45 and xSign -1 move z by -9.5.
                                        If partTypeParentPart = 5 And partTypePartToDrill = 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopLeftprop = 2 Then
                                            'Visual Part Top
                                            If oHole.holePartDrilled = 1 Then
                                                sx = sx - vHolStart.x
                                            End If
                                            sz = sz + xSign * (ca.connectionAreaPartThickness2 / 2 * Tan(calcDegToRad(ca.connectionAreaTiltY)))

                                            If oHole.holePartDrilled = 1 Then
                                                ex = ex - vHolEnd.x
                                            End If
                                            ez = ez + xSign * (ca.connectionAreaPartThickness2 / 2 * Tan(calcDegToRad(ca.connectionAreaTiltY)))

                                        ElseIf partTypeParentPart = 6 And partTypePartToDrill = 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopRightprop = 2 Then
                                            'Visual Part Top

                                            If oHole.holePartDrilled = 1 Then
                                                sx = sx - vHolStart.x
                                            End If
                                            sz = sz + xSign * (ca.connectionAreaPartThickness2 / 2 * Tan(calcDegToRad(ca.connectionAreaTiltY)))

                                            If oHole.holePartDrilled = 1 Then
                                                ex = ex - vHolEnd.x
                                            End If
                                            ez = ez + xSign * (ca.connectionAreaPartThickness2 / 2 * Tan(calcDegToRad(ca.connectionAreaTiltY)))

                                        ElseIf (partTypeParentPart = 8 Or partTypeParentPart = 29 Or partTypeParentPart = 30) And partTypePartToDrill = 1 And
                                            (globalVars.cabParameterList(globalVars.cabParameterActive).cabDivideTop = False Or
                                            globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID1).idParentAreaprop).idLevelprop > 1) Then
                                            'joining top with something
                                            If oHole.holePartDrilled = 1 Then
                                                ' Parent types 8, 29 and 30 joined to a type 1 part
                                                ' get the same step-by-step shift, using part 1's
                                                ' thickness. This applies when the cabinet's top is
                                                ' not divided or the parent's area level is above 1.
                                                sx = sx - vHolStart.x
                                            End If

                                            'Visualisierung
                                            sz = sz + xSign * (ca.connectionAreaPartThickness1 / 2 * Tan(calcDegToRad(ca.connectionAreaTiltY)))

                                            If oHole.holePartDrilled = 1 Then
                                                ex = ex - vHolEnd.x
                                            End If

                                            'Visualisierung
                                            ez = ez + xSign * (ca.connectionAreaPartThickness1 / 2 * Tan(calcDegToRad(ca.connectionAreaTiltY)))

                                            ' WinkelMinifix then moves the hole back in z by an
                                            ' offset × tan(tilt). A -x hole uses hy as the offset
                                            ' and also has vHolStart.x added back to x; any other
                                            ' hole uses backSetWidth. Example: hy 8 and tilt 45
                                            ' give a back move of 8.
                                            If connectorForDrillingName.ToLower = "winkelminifix" Then
                                                If oHole.holeDirection.x = -1 Then
                                                    Dim backMove As Double = hy * Tan(calcDegToRad(ca.connectionAreaTiltY))
                                                    sx = sx + vHolStart.x
                                                    sz = sz - backMove
                                                    ex = ex + vHolStart.x
                                                    ez = ez - backMove
                                                Else
                                                    Dim backMove As Double = backSetWidth * Tan(calcDegToRad(ca.connectionAreaTiltY))
                                                    sz = sz - backMove
                                                    ez = ez - backMove
                                                End If
                                            End If

                                        ElseIf Not (partTypePartToDrill = 1 And partTypeParentPart = 1) And partTypeParentPart <> 3 Then

                                            ' All other pairings, except both parts of type 1 and
                                            ' parent type 3, rebuild the position from the area
                                            ' start as on the left side.
                                            sx = ca.connectionAreaPSX + xSign * ca.connectionAreaPartThickness2 / 2 + vHolStart.x
                                            sy = ca.connectionAreaPSY + vHolStart.y
                                            sz = ca.connectionAreaPSZ + xSign * (ca.connectionAreaPartThickness2 * Tan(calcDegToRad(-90 - ca.connectionAreaTiltY))) / 2 + vHolStart.z
                                            ex = ca.connectionAreaPSX + xSign * ca.connectionAreaPartThickness2 / 2 + vHolEnd.x
                                            ey = ca.connectionAreaPSY + vHolEnd.y
                                            ez = ca.connectionAreaPSZ + xSign * (ca.connectionAreaPartThickness2 * Tan(calcDegToRad(-90 - ca.connectionAreaTiltY))) / 2 + vHolEnd.z
                                        Else
                                            ' Both parts of type 1, or parent type 3, use the
                                            ' both-type-1 formula from the left side.
                                            sx = ca.connectionAreaPSX - ca.connectionAreaPartThickness2 / 2 * Tan(calcDegToRad(-ca.connectionAreaTiltY)) + vHolStart.x
                                            sy = ca.connectionAreaPSY + vHolStart.y
                                            sz = ca.connectionAreaPSZ + ca.connectionAreaPartThickness2 / 2 + vHolStart.z
                                            ex = ca.connectionAreaPSX - ca.connectionAreaPartThickness2 / 2 * Tan(calcDegToRad(-ca.connectionAreaTiltY)) + vHolEnd.x
                                            ey = ca.connectionAreaPSY + vHolEnd.y
                                            ez = ca.connectionAreaPSZ + ca.connectionAreaPartThickness2 / 2 + vHolEnd.z
                                        End If

                                    ElseIf connectorForDrillingName = "DoppelWinkelMinifixxxxxx" And rotateYpropZWinkel = 0 And globalVars.cabParameterList(cabActive).cabPartList(ca.connectionAreaPartID2).rotateYprop = 0 Then

                                        Dim tempInt As Integer = 1
                                        sx = ca.connectionAreaPSX + tempInt * ca.connectionAreaPartThickness2 / 2 + vHolStart.x
                                        sy = ca.connectionAreaPSY + vHolStart.y
                                        sz = ca.connectionAreaPSZ + tempInt * (ca.connectionAreaPartThickness2 * Tan(calcDegToRad(-90 - ca.connectionAreaTiltY))) / 2 + vHolStart.z
                                        ex = ca.connectionAreaPSX + tempInt * ca.connectionAreaPartThickness2 / 2 + vHolEnd.x
                                        ey = ca.connectionAreaPSY + vHolEnd.y
                                        ez = ca.connectionAreaPSZ + tempInt * (ca.connectionAreaPartThickness2 * Tan(calcDegToRad(-90 - ca.connectionAreaTiltY))) / 2 + vHolEnd.z

                                    Else
                                        ' Remaining right-hand cases. Parent types 8, 29 and 30
                                        ' turn holes in part 2 by minus the tilt, then sit half
                                        ' part 2's thickness off in x and half the thickness ×
                                        ' tan(tilt) off in z. An area angle of 180 then reflects z
                                        ' about PSZ.
                                        If partTypeParentPart = 8 Or partTypeParentPart = 29 Or partTypeParentPart = 30 Then
                                            If oHole.holePartDrilled = 1 Then
                                                vHolStart = rotateVertexY(vHolStart, -1 * ca.connectionAreaTiltY, New vec3DTC(0, 0, 0, ""))
                                                vHolEnd = rotateVertexY(vHolEnd, -1 * ca.connectionAreaTiltY, New vec3DTC(0, 0, 0, ""))
                                            End If

                                            sz = ca.connectionAreaPSZ + ca.connectionAreaPartThickness2 * Tan(calcDegToRad(ca.connectionAreaTiltY)) / 2 + vHolStart.z
                                            sy = ca.connectionAreaPSY + vHolStart.y
                                            sx = ca.connectionAreaPSX + ca.connectionAreaPartThickness2 / 2 + vHolStart.x

                                            ez = ca.connectionAreaPSZ + ca.connectionAreaPartThickness2 * Tan(calcDegToRad(ca.connectionAreaTiltY)) / 2 + vHolEnd.z
                                            ey = ca.connectionAreaPSY + vHolEnd.y
                                            ex = ca.connectionAreaPSX + ca.connectionAreaPartThickness2 / 2 + vHolEnd.x

                                            If ca.connectionAreaAngle = 180 Then
                                                sz = ca.connectionAreaPSZ - (sz - ca.connectionAreaPSZ)
                                                ez = ca.connectionAreaPSZ - (ez - ca.connectionAreaPSZ)
                                            End If
                                        Else
                                            ' Other parents: the first matching rule sets the
                                            ' turn. A hole in part 2 turns by the tilt when either
                                            ' part is turned; otherwise fixed turns of 180, 90 or
                                            ' -90 apply by type, and unlisted combinations stay
                                            ' unturned. Drilled type 5 with parent 2 is tested
                                            ' before the general type 5 rule, which turns the
                                            ' other way.
                                            If oHole.holePartDrilled = 1 And (Not rotateYpropZWinkel = 0 Or Not globalVars.cabParameterList(cabActive).cabPartList(ca.connectionAreaPartID2).rotateYprop = 0) Then
                                                vHolStart = rotateVertexY(vHolStart, 1 * ca.connectionAreaTiltY, New vec3DTC(0, 0, 0, ""))
                                                vHolEnd = rotateVertexY(vHolEnd, 1 * ca.connectionAreaTiltY, New vec3DTC(0, 0, 0, ""))
                                            ElseIf oHole.holePartDrilled = 0 And partTypeParentPart = 5 And partTypePartToDrill = 1 Then
                                                vHolStart = rotateVertexY(vHolStart, 180, New vec3DTC(0, 0, 0, ""))
                                                vHolEnd = rotateVertexY(vHolEnd, 180, New vec3DTC(0, 0, 0, ""))
                                            ElseIf oHole.holePartDrilled = 1 And partTypePartToDrill = 5 And partTypeParentPart = 2 Then
                                                vHolStart = rotateVertexY(vHolStart, 90, New vec3DTC(0, 0, 0, ""))
                                                vHolEnd = rotateVertexY(vHolEnd, 90, New vec3DTC(0, 0, 0, ""))
                                            ElseIf oHole.holePartDrilled = 1 And partTypePartToDrill = 5 Then
                                                vHolStart = rotateVertexY(vHolStart, -90, New vec3DTC(0, 0, 0, ""))
                                                vHolEnd = rotateVertexY(vHolEnd, -90, New vec3DTC(0, 0, 0, ""))
                                            ElseIf oHole.holePartDrilled = 1 And partTypePartToDrill = 6 And partTypeParentPart = 2 Then
                                                vHolStart = rotateVertexY(vHolStart, -90, New vec3DTC(0, 0, 0, ""))
                                                vHolEnd = rotateVertexY(vHolEnd, -90, New vec3DTC(0, 0, 0, ""))
                                            ElseIf oHole.holePartDrilled = 0 And partTypePartToDrill = 30 And partTypeParentPart = 2 Then
                                                vHolStart = rotateVertexY(vHolStart, -90, New vec3DTC(0, 0, 0, ""))
                                                vHolEnd = rotateVertexY(vHolEnd, -90, New vec3DTC(0, 0, 0, ""))
                                            ElseIf oHole.holePartDrilled = 1 And partTypePartToDrill = 6 Then
                                                vHolStart = rotateVertexY(vHolStart, 90, New vec3DTC(0, 0, 0, ""))
                                                vHolEnd = rotateVertexY(vHolEnd, 90, New vec3DTC(0, 0, 0, ""))
                                            End If

                                            ' x moves by half part 2's thickness × tan(tilt), and
                                            ' z by half the thickness. Example: thickness 19 and
                                            ' tilt 30 move x by about 5.48 and z by 9.5.
                                            sx = ca.connectionAreaPSX + ca.connectionAreaPartThickness2 * Tan(calcDegToRad(ca.connectionAreaTiltY)) / 2 + vHolStart.x
                                            sy = ca.connectionAreaPSY + vHolStart.y
                                            sz = ca.connectionAreaPSZ + ca.connectionAreaPartThickness2 / 2 + vHolStart.z
                                            ex = ca.connectionAreaPSX + ca.connectionAreaPartThickness2 * Tan(calcDegToRad(ca.connectionAreaTiltY)) / 2 + vHolEnd.x
                                            ey = ca.connectionAreaPSY + vHolEnd.y
                                            ez = ca.connectionAreaPSZ + ca.connectionAreaPartThickness2 / 2 + vHolEnd.z
                                        End If
                                    End If

                                End If

                                'wenn winkel bei unter oben
                            ElseIf Not rotateYpropZWinkel = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                                ' Reached for a turned parent in a cabinet at angle 0 when the
                                ' tilted branch did not match. ydiff is how much the z extent
                                ' grows when slanted: height / cos(angle) - height. Example:
                                ' height 100 at 60 degrees gives 100 / 0.5 - 100 = 100, and 0
                                ' degrees gives 0. A length direction of Y sets it to 0.
                                ydiff = (ca.connectionAreaPEZ - ca.connectionAreaPSZ) / Math.Cos(rotateYpropZWinkel / 180 * Math.PI) - (ca.connectionAreaPEZ - ca.connectionAreaPSZ)
                                If ca.connectionAreaLengthDirection = "Y" Then
                                    ydiff = 0
                                End If

                                If connectorForDrillingName.ToLower = "doppelwinkelminifix" Then
                                    caPartID1 = ca.connectionAreaPartID2
                                    caPartID2 = ca.connectionAreaPartID1
                                End If

                                ' For length direction X---, the local x of both points is
                                ' replaced by PEX - (x - PSX) before any turn.
                                If ca.connectionAreaLengthDirection = "X---" Then
                                    vHolStart.x = ca.connectionAreaPEX - (vHolStart.x - ca.connectionAreaPSX)
                                    vHolEnd.x = ca.connectionAreaPEX - (vHolEnd.x - ca.connectionAreaPSX)
                                End If

                                ' The turn is skipped when part 2 is unturned and lies on the side
                                ' the hole points to. That is, part 2 is left of part 1 with the
                                ' end x negative, or right of it, compared at 3 decimals, with the
                                ' end x positive.
                                If Not (globalVars.cabParameterList(cabActive).cabPartList(ca.connectionAreaPartID2).rotateYprop = 0 And
                                    globalVars.cabParameterList(cabActive).cabPartList(ca.connectionAreaPartID2).posXprop < globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID1).posXprop And vHolEnd.x < 0) AndAlso
                                    Not (globalVars.cabParameterList(cabActive).cabPartList(ca.connectionAreaPartID2).rotateYprop = 0 And
                                        Math.Round(globalVars.cabParameterList(cabActive).cabPartList(ca.connectionAreaPartID2).posXprop, 3) > Math.Round(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID1).posXprop, 3) And vHolEnd.x > 0) Then
                                    ' When both parts are named cabConstants.nameBodenOben, the
                                    ' parent angle is positive, part 2's angle is negative and the
                                    ' hole points to +x, the turn uses part 2's angle. Otherwise a
                                    ' positive angle, or a negative one outside XZ orientation,
                                    ' turns about the origin. A negative angle in XZ turns about
                                    ' (connectionAreaLength, 0, 0).
                                    If rotateYpropZWinkel > 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID2).rotateYprop < 0 And
                                    vHolEnd.x > 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID1).partName = cabConstants.nameBodenOben And globalVars.cabParameterList(
                                    globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID2).partName = cabConstants.nameBodenOben Then
                                        vHolStart = rotateVertexY(vHolStart, -globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID2).rotateYprop, New vec3DTC(0, 0, 0, ""))
                                        vHolEnd = rotateVertexY(vHolEnd, -globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID2).rotateYprop, New vec3DTC(0, 0, 0, ""))
                                    ElseIf rotateYpropZWinkel > 0 Or (rotateYpropZWinkel < 0 And Not ca.connectionAreaOrientation = "XZ") Then
                                        vHolStart = rotateVertexY(vHolStart, -rotateYpropZWinkel, New vec3DTC(0, 0, 0, ""))
                                        vHolEnd = rotateVertexY(vHolEnd, -rotateYpropZWinkel, New vec3DTC(0, 0, 0, ""))
                                    ElseIf rotateYpropZWinkel < 0 Then
                                        vHolStart = rotateVertexY(vHolStart, -rotateYpropZWinkel, New vec3DTC(ca.connectionAreaLength, 0, 0, ""))
                                        vHolEnd = rotateVertexY(vHolEnd, -rotateYpropZWinkel, New vec3DTC(ca.connectionAreaLength, 0, 0, ""))
                                    End If
                                End If
                                ' x moves by half part 1's thickness × tan(tilt), which is 0 on an
                                ' untilted area, and z goes to the middle of the slanted height.
                                ' Example: PSZ 0, PEZ 100 and ydiff 100 put z at 100 before the
                                ' local offset is added.
                                sx = ca.connectionAreaPSX + ca.connectionAreaPartThickness1 * Tan(calcDegToRad(ca.connectionAreaTiltY)) / 2 + vHolStart.x
                                sy = ca.connectionAreaPSY + vHolStart.y
                                sz = ca.connectionAreaPSZ + (ca.connectionAreaPEZ - ca.connectionAreaPSZ + ydiff) / 2 + vHolStart.z
                                ex = ca.connectionAreaPSX + ca.connectionAreaPartThickness1 * Tan(calcDegToRad(ca.connectionAreaTiltY)) / 2 + vHolEnd.x
                                ey = ca.connectionAreaPSY + vHolEnd.y
                                ez = ca.connectionAreaPSZ + (ca.connectionAreaPEZ - ca.connectionAreaPSZ + ydiff) / 2 + vHolEnd.z

                                ' An area angle of 270 reflects y about PSY.
                                If ca.connectionAreaAngle = 270 Then
                                    sy = ca.connectionAreaPSY - (sy - ca.connectionAreaPSY)
                                    ey = ca.connectionAreaPSY - (ey - ca.connectionAreaPSY)
                                End If

                            ElseIf Not globalVars.cabParameterList(cabActive).cabPartList(ca.connectionAreaPartID2).rotateYprop = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                                '****complete

                                ydiff = (ca.connectionAreaPEZ - ca.connectionAreaPSZ) / Math.Cos(rotateYpropZWinkel / 180 * Math.PI) - (ca.connectionAreaPEZ - ca.connectionAreaPSZ)
                                If ca.connectionAreaLengthDirection = "Y" Then
                                    ydiff = 0
                                End If

                                If connectorForDrillingName.ToLower = "doppelwinkelminifix" Then
                                    caPartID1 = ca.connectionAreaPartID2
                                    caPartID2 = ca.connectionAreaPartID1
                                End If

                                If ca.connectionAreaLengthDirection = "X---" Then
                                    vHolStart.x = ca.connectionAreaPEX - (vHolStart.x - ca.connectionAreaPSX)
                                    vHolEnd.x = ca.connectionAreaPEX - (vHolEnd.x - ca.connectionAreaPSX)
                                End If

                                ' Skips the turn for an unturned parent when part 2 lies on the
                                ' side the hole points to. The posXprop comparison runs the other
                                ' way round than in the angle 0 case, and part 2 must be turned.
                                If Not (rotateYpropZWinkel = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID1).posXprop < globalVars.cabParameterList(cabActive).cabPartList(ca.connectionAreaPartID2).posXprop And vHolEnd.x < 0) AndAlso
                                    Not (rotateYpropZWinkel = 0 And Math.Round(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID1).posXprop, 3) > Math.Round(globalVars.cabParameterList(cabActive).cabPartList(ca.connectionAreaPartID2).posXprop, 3) And vHolEnd.x > 0) AndAlso
                                    Not globalVars.cabParameterList(cabActive).cabPartList(ca.connectionAreaPartID2).rotateYprop = 0 Then

                                    vHolStart = rotateVertexY(vHolStart, -globalVars.cabParameterList(cabActive).cabPartList(ca.connectionAreaPartID2).rotateYprop, New vec3DTC(0, 0, 0, ""))
                                    vHolEnd = rotateVertexY(vHolEnd, -globalVars.cabParameterList(cabActive).cabPartList(ca.connectionAreaPartID2).rotateYprop, New vec3DTC(0, 0, 0, ""))
                                End If

                                sx = ca.connectionAreaPSX - ca.connectionAreaPartThickness1 * Tan(calcDegToRad(ca.connectionAreaTiltY)) / 2 + vHolStart.x
                                sy = ca.connectionAreaPSY + vHolStart.y
                                sz = ca.connectionAreaPSZ + (ca.connectionAreaPEZ - ca.connectionAreaPSZ + ydiff) / 2 + vHolStart.z
                                ex = ca.connectionAreaPSX - ca.connectionAreaPartThickness1 * Tan(calcDegToRad(ca.connectionAreaTiltY)) / 2 + vHolEnd.x
                                ey = ca.connectionAreaPSY + vHolEnd.y
                                ez = ca.connectionAreaPSZ + (ca.connectionAreaPEZ - ca.connectionAreaPSZ + ydiff) / 2 + vHolEnd.z

                                If ca.connectionAreaAngle = 270 Then
                                    sy = ca.connectionAreaPSY - (sy - ca.connectionAreaPSY)
                                    ey = ca.connectionAreaPSY - (ey - ca.connectionAreaPSY)
                                End If

                            ElseIf Not rotateYpropZWinkel = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                                ' Cabinet angle 270 with a turned parent: ydiff, the
                                ' DoppelWinkelMinifix swap and the centred z are set up as in the
                                ' angle 0 case.
                                ydiff = (ca.connectionAreaPEZ - ca.connectionAreaPSZ) / Math.Cos(rotateYpropZWinkel / 180 * Math.PI) - (ca.connectionAreaPEZ - ca.connectionAreaPSZ)
                                If ca.connectionAreaLengthDirection = "Y" Then
                                    ydiff = 0
                                End If

                                If connectorForDrillingName.ToLower = "doppelwinkelminifix" Then
                                    caPartID1 = ca.connectionAreaPartID2
                                    caPartID2 = ca.connectionAreaPartID1
                                End If

                                ' The turn is skipped when part 2 is unturned and left of part 1
                                ' with the end x negative. It is also skipped, outside XZ
                                ' orientation, when part 2 is unturned and right of part 1 with
                                ' the end x positive. Positions are rounded to 2 decimals here.
                                If Not (globalVars.cabParameterList(cabActive).cabPartList(ca.connectionAreaPartID2).rotateYprop = 0 And
                                    globalVars.cabParameterList(cabActive).cabPartList(ca.connectionAreaPartID2).posXprop < globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID1).posXprop And vHolEnd.x < 0) AndAlso
                                    Not (globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 And globalVars.cabParameterList(cabActive).cabPartList(ca.connectionAreaPartID2).rotateYprop = 0 And
                                    Math.Round(globalVars.cabParameterList(cabActive).cabPartList(ca.connectionAreaPartID2).posXprop, 2) > Math.Round(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID1).posXprop, 2) And vHolEnd.x > 0) AndAlso
                                Not (globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 And Not globalVars.cabParameterList(cabActive).cabPartList(ca.connectionAreaPartID2).partOrientation = "XZ" And
                                    globalVars.cabParameterList(cabActive).cabPartList(ca.connectionAreaPartID2).rotateYprop = 0 And
                                    Math.Round(globalVars.cabParameterList(cabActive).cabPartList(ca.connectionAreaPartID2).posXprop, 2) > Math.Round(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID1).posXprop, 2) And vHolEnd.x > 0) Then
                                    ' An X- area turns by the positive angle about (|PEX - PSX|,
                                    ' 0, 0), the far end of its x extent. Any other area turns by
                                    ' the negative angle about the origin. For X-, x is afterwards
                                    ' mirrored across the area.
                                    If Not rotateYpropZWinkel = 0 And ca.connectionAreaLengthDirection = "X-" Then
                                        Dim xDistance As Double = Math.Abs(ca.connectionAreaPEX - ca.connectionAreaPSX)
                                        vHolStart = rotateVertexY(vHolStart, rotateYpropZWinkel, New vec3DTC(xDistance, 0, 0, ""))
                                        vHolEnd = rotateVertexY(vHolEnd, rotateYpropZWinkel, New vec3DTC(xDistance, 0, 0, ""))
                                    ElseIf Not rotateYpropZWinkel = 0 Then
                                        vHolStart = rotateVertexY(vHolStart, -rotateYpropZWinkel, New vec3DTC(0, 0, 0, ""))
                                        vHolEnd = rotateVertexY(vHolEnd, -rotateYpropZWinkel, New vec3DTC(0, 0, 0, ""))
                                    End If
                                End If

                                sx = ca.connectionAreaPSX + ca.connectionAreaPartThickness1 * Tan(calcDegToRad(ca.connectionAreaTiltY)) / 2 + vHolStart.x
                                sy = ca.connectionAreaPSY + vHolStart.y
                                sz = ca.connectionAreaPSZ + (ca.connectionAreaPEZ - ca.connectionAreaPSZ + ydiff) / 2 + vHolStart.z
                                ex = ca.connectionAreaPSX + ca.connectionAreaPartThickness1 * Tan(calcDegToRad(ca.connectionAreaTiltY)) / 2 + vHolEnd.x
                                ey = ca.connectionAreaPSY + vHolEnd.y
                                ez = ca.connectionAreaPSZ + (ca.connectionAreaPEZ - ca.connectionAreaPSZ + ydiff) / 2 + vHolEnd.z
                                If ca.connectionAreaLengthDirection = "X-" Then
                                    sx = ca.connectionAreaPEX - (sx - ca.connectionAreaPSX)
                                    ex = ca.connectionAreaPEX - (ex - ca.connectionAreaPSX)
                                End If
                                If ca.connectionAreaAngle = 270 Then
                                    sy = ca.connectionAreaPSY - (sy - ca.connectionAreaPSY)
                                    ey = ca.connectionAreaPSY - (ey - ca.connectionAreaPSY)
                                End If
                            ElseIf Not ca.connectionAreaTiltY = 0 And Not globalVars.cabParameterList(cabActive).cabPartList(ca.connectionAreaPartID2).rotateYprop = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then

                                If oHole.holePartDrilled = 1 Then
                                    vHolStart = rotateVertexY(vHolStart, ca.connectionAreaTiltY, New vec3DTC(0, 0, 0, ""))
                                    vHolEnd = rotateVertexY(vHolEnd, ca.connectionAreaTiltY, New vec3DTC(0, 0, 0, ""))
                                End If

                                sx = ca.connectionAreaPSX + ca.connectionAreaPartThickness2 * Tan(calcDegToRad(ca.connectionAreaTiltY)) / 2 + vHolStart.x
                                sy = ca.connectionAreaPSY + vHolStart.y
                                sz = ca.connectionAreaPSZ + ca.connectionAreaPartThickness2 / 2 + vHolStart.z
                                ex = ca.connectionAreaPSX + ca.connectionAreaPartThickness2 * Tan(calcDegToRad(ca.connectionAreaTiltY)) / 2 + vHolEnd.x
                                ey = ca.connectionAreaPSY + vHolEnd.y
                                ez = ca.connectionAreaPSZ + ca.connectionAreaPartThickness2 / 2 + vHolEnd.z

                            ElseIf Not rotateYpropZWinkel = 0 And Not globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                                ' Remaining case: a turned parent in a cabinet whose angle is
                                ' neither 0 nor 270, excluding a turned part 2 at angle 90, which
                                ' was handled above.
                                If connectorForDrillingName.ToLower = "doppelwinkelminifix" Then
                                    caPartID1 = ca.connectionAreaPartID2
                                    caPartID2 = ca.connectionAreaPartID1
                                End If

                                ' An X- area with a positive angle on a type 1 parent takes the
                                ' local x from the far end. Example: length 600 and x 50 give 550.
                                If ca.connectionAreaLengthDirection = "X-" And rotateYpropZWinkel > 0 And partTypeParentPart = 1 Then
                                    vHolStart.x = ca.connectionAreaLength - vHolStart.x
                                    vHolEnd.x = ca.connectionAreaLength - vHolEnd.x
                                End If

                                If Not rotateYpropZWinkel = 0 Then
                                    ' z is raised by half part 1's thickness, and on a mirrored
                                    ' area it is then reflected within that thickness before the
                                    ' turn. Example: thickness 19 and z 2 give 11.5, and 7.5 when
                                    ' mirrored.
                                    vHolStart.z = vHolStart.z + ca.connectionAreaPartThickness1 / 2
                                    vHolEnd.z = vHolEnd.z + ca.connectionAreaPartThickness1 / 2
                                    If realConnectionAreaMirrored Then
                                        vHolStart.z = ca.connectionAreaPartThickness1 - vHolStart.z
                                        vHolEnd.z = ca.connectionAreaPartThickness1 - vHolEnd.z
                                        colorDrawing = 1000
                                    End If

                                    vHolStart = rotateVertexY(vHolStart, -rotateYpropZWinkel, New vec3DTC(0, 0, 0, ""))
                                    vHolEnd = rotateVertexY(vHolEnd, -rotateYpropZWinkel, New vec3DTC(0, 0, 0, ""))
                                End If
                                ' The position is the area start plus the turned local point, with
                                ' no centring on any axis.
                                sx = ca.connectionAreaPSX + vHolStart.x
                                sy = ca.connectionAreaPSY + vHolStart.y
                                sz = ca.connectionAreaPSZ + vHolStart.z
                                ex = ca.connectionAreaPSX + vHolEnd.x
                                ey = ca.connectionAreaPSY + vHolEnd.y
                                ez = ca.connectionAreaPSZ + vHolEnd.z

                                If ca.connectionAreaAngle = 270 Then
                                    sy = ca.connectionAreaPSY - (sy - ca.connectionAreaPSY)
                                    ey = ca.connectionAreaPSY - (ey - ca.connectionAreaPSY)
                                End If
                            End If

                            ' Parts of type 28 on both sides make this a type 1 hole for this hole
                            ' only.
                            If partTypePartToDrill = 28 And partTypeParentPart = 28 Then
                                oHole.holeType = 1
                            End If

                            'winkelboden alles drehen
                            If Not globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 And
                                ca.connectionAreaTiltY = 0 And Not partTypePartToDrill = partTypeParentPart And Not oHole.holeDirection.x = 1 And cp Then
                                ' In an angled cabinet, a cp hole on an untilted area between
                                ' different part types becomes type 2, unless it points along +x.
                                oHole.holeType = 2
                            End If

                            ' A type 1 hole takes the area angle as its colour, e.g. 270. This
                            ' runs before the type 2 rules below, so a type they set changes the
                            ' colour only where that rule sets the colour itself.
                            If oHole.holeType = 1 Then
                                colorDrawing = CInt(ca.connectionAreaAngle)
                            End If

                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 And
                            Not ca.connectionAreaTiltY = 0 And Not partTypePartToDrill = partTypeParentPart And
                            oHole.holeDirection.x = -1 And cp Then

                                ' In an unangled cabinet, a -x cp hole on a tilted area between
                                ' different part types becomes type 2. Otherwise, a type 2 cp hole
                                ' on a tilted area whose diameter is at least 4 and below 8
                                ' becomes type 1 with colour 180.
                                oHole.holeType = 2
                            ElseIf cp And
                            Not ca.connectionAreaTiltY = 0 And oHole.holeType = 2 And
                            oHole.holeDiameter >= 4 And oHole.holeDiameter < 8 Then

                                oHole.holeType = 1
                                colorDrawing = 180
                            End If

                            'change parts
                            If rotateYpropZWinkel < 0 And partTypePartToDrill = 1 And partTypeParentPart = 1 Then
                                ' Both parts of type 1 with a negative parent angle restore the
                                ' original part order, undoing any earlier DoppelWinkelMinifix
                                ' swap.
                                caPartID1 = ca.connectionAreaPartID1
                                caPartID2 = ca.connectionAreaPartID2
                            End If

                            If Not globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 And
                                partTypeParentPart = 28 And ca.connectionAreaLengthDirection = "Z" Then

                                ' Parent type 28 in an angled cabinet with a Z length swaps the
                                ' parts. If an earlier rule already swapped them, this swaps them
                                ' back.
                                caPartID1 = ca.connectionAreaPartID2
                                caPartID2 = ca.connectionAreaPartID1
                            End If

                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 And
                            partTypePartToDrill = 1 And partTypeParentPart = 1 And oHole.holeType = 1 And colorDrawing = 180 AndAlso
                            oHole.holePartDrilled = 1 Then

                                ' Colour 180 on type 1 holes between two type 1 parts becomes 0
                                ' for holes in part 2 at cabinet angle 270, and for holes in part
                                ' 1 at angle 90. The next rule does the same for part 1 holes
                                ' between parent 11 and drilled type 2.
                                colorDrawing = 0
                            End If

                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 And
                            partTypePartToDrill = 1 And partTypeParentPart = 1 And oHole.holeType = 1 And colorDrawing = 180 AndAlso
                            oHole.holePartDrilled = 0 Then

                                colorDrawing = 0
                            End If

                            If partTypePartToDrill = 2 And partTypeParentPart = 11 And oHole.holeType = 1 And colorDrawing = 180 AndAlso
                                oHole.holePartDrilled = 0 Then

                                colorDrawing = 0
                            End If

                            'change depth if angle for different drillings like minifix and dübel
                            Dim addDepth As Double = 0
                            If connectorForDrillingName.ToLower.Contains("winkelminifix") Then
                                addDepth = 0
                            End If

                            'change side drill on angle
                            If cp And Not hy = 0 And Not ca.connectionAreaTiltY = 0 And oHole.holeDiameter >= 4 Then
                                ' For cp holes with a non-zero hy on a tilted area, the shift is
                                ' hy / tan(-||tilt| - partAngleY1|). Example: hy 8, tilt 45 and
                                ' partAngleY1 0 give 8 / tan(-45°) = -8. A zero difference needs
                                ' partAngleY1 equal to |tilt|, which is non-zero and so takes the
                                ' no-shift branch.
                                Dim backMove As Double = hy / Tan(calcDegToRad(-Abs(Abs(ca.connectionAreaTiltY) - ca.connectionAreaPartAngleY1)))
                                If (Not ca.connectionAreaPartAngleY1 = 0) Then
                                    'angled part, no shift
                                ElseIf (sz - ez = 0) Then
                                    ' A hole level in z (sz = ez) is shifted along x, any other
                                    ' hole along z. The sign flips when the start lies past the
                                    ' end.
                                    If Not (sx > ex) Then
                                        sx = sx + backMove
                                        ex = ex + backMove
                                    Else
                                        sx = sx - backMove
                                        ex = ex - backMove
                                    End If
                                Else
                                    If Not (sz > ez) Then
                                        sz = sz + backMove
                                        ez = ez + backMove
                                    Else
                                        sz = sz - backMove
                                        ez = ez - backMove
                                    End If
                                End If
                            End If
                            ' p2 is the part index used for holes in part 2, and saveDrillGroupID
                            ' is the cabinet passed to the drilling call. cId2 is the cabinet used
                            ' to build the backup key.
                            Dim p2 As Integer = caPartID2
                            Dim saveDrillGroupID As Integer = globalVars.cabParameterActive
                            Dim cId2 As Integer = ca.connectionAreaCabID2
                            'change part
                            If p2 > 1000 And p2 < 2000 Then
                                saveDrillGroupID = globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapLeft(0)
                                p2 = p2 - 1000
                            End If

                            ' Offsets read from globalVars.cabPartsBackupList. Both stay 0 when no
                            ' entry matches, which also keeps the -1 test further down false.
                            Dim offsetPosXForDrawing As Double = 0
                            Dim offsetPosZForDrawing As Double = 0

                            Dim saveCabNameOrPartNamePlusIndexPlusHoleIndex As String = ""

                            Dim foundBackupPartsList As Boolean = True

                            Dim lastAngleDrillCA As Integer = ca.connectionAreaPartID2

                            If ca.connectionAreaCabID2 < 0 Then
                                cId2 = globalVars.cabParameterActive
                            ElseIf Not globalVars.cabParameterList(ca.connectionAreaCabID2).cabPartList.Count > lastAngleDrillCA Then
                                ' When part 2 lies in another cabinet whose list is too short for
                                ' its index, the key cannot be built, and the offset lookup is
                                ' skipped.
                                foundBackupPartsList = False
                            End If
                            ' Gated by cabMath.checkVersionOK. The key joins the connector name,
                            ' patternIndex, both parts' idPartStr and both parts' idParentAreaprop
                            ' with infoTrenner. If a lookup throws, the key keeps what was
                            ' appended so far and the search still runs with it.
                            If cabMath.checkVersionOK(202511) And foundBackupPartsList Then

                                Dim lastAngleDrillPart1 As Integer = ca.connectionAreaPartID1
                                Dim lastAngleDrillPart2 As Integer = ca.connectionAreaPartID2

                                saveCabNameOrPartNamePlusIndexPlusHoleIndex = connectorForDrillingName & infoTrenner & CStr(patternIndex)

                                Try
                                    saveCabNameOrPartNamePlusIndexPlusHoleIndex = saveCabNameOrPartNamePlusIndexPlusHoleIndex & infoTrenner & globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastAngleDrillPart1).idPartStr &
                                        infoTrenner & globalVars.cabParameterList(cId2).cabPartList(lastAngleDrillPart2).idPartStr

                                    saveCabNameOrPartNamePlusIndexPlusHoleIndex = saveCabNameOrPartNamePlusIndexPlusHoleIndex & infoTrenner & CStr(globalVars.cabParameterList(
                                        globalVars.cabParameterActive).cabPartList(lastAngleDrillPart1).idParentAreaprop) & infoTrenner & CStr(globalVars.cabParameterList(cId2).cabPartList(lastAngleDrillPart2).idParentAreaprop)
                                Catch err As Exception

                                End Try
                                ' Only the first matching backup entry is used, and only its
                                ' offsetPosY, which is applied along the area's length axis.
                                Dim selOffsetPosXList = globalVars.cabPartsBackupList.Where(Function(a) a.partIDStr = saveCabNameOrPartNamePlusIndexPlusHoleIndex).ToList

                                If selOffsetPosXList.Count > 0 Then
                                    ' Cabinet angles 0 and 90 add the offset along Y, X or Z for
                                    ' length directions Y, X and Z. Any other direction, such as
                                    ' X-, gets no offset at these angles.
                                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                                        If ca.connectionAreaLengthDirection = "Y" Then
                                            offsetPosXForDrawing = CDbl(selOffsetPosXList(0).offsetPosY)
                                            sy += offsetPosXForDrawing
                                            ey += offsetPosXForDrawing
                                        ElseIf ca.connectionAreaLengthDirection = "X" Then
                                            offsetPosXForDrawing = CDbl(selOffsetPosXList(0).offsetPosY)
                                            sx += offsetPosXForDrawing
                                            ex += offsetPosXForDrawing
                                        ElseIf ca.connectionAreaLengthDirection = "Z" Then
                                            offsetPosXForDrawing = CDbl(selOffsetPosXList(0).offsetPosY)
                                            sz += offsetPosXForDrawing
                                            ez += offsetPosXForDrawing
                                        End If
                                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                                        ' Cabinet angle 270 handles X- instead of X, and subtracts
                                        ' the offset for it.
                                        If ca.connectionAreaLengthDirection = "Y" Then
                                            offsetPosXForDrawing = CDbl(selOffsetPosXList(0).offsetPosY)
                                            sy += offsetPosXForDrawing
                                            ey += offsetPosXForDrawing
                                        ElseIf ca.connectionAreaLengthDirection = "X-" Then
                                            If Not rotateYpropZWinkel = 0 Then
                                                ' On a turned X- parent the offset is split along
                                                ' the slant: x by offset × cos(angle) and z by
                                                ' offset × sin(angle). Example: offset 10 at 30
                                                ' degrees moves x by -8.66 and z by -5.
                                                offsetPosXForDrawing = CDbl(selOffsetPosXList(0).offsetPosY) * Cos(rotateYpropZWinkel / 180 * Math.PI)
                                                offsetPosZForDrawing = CDbl(selOffsetPosXList(0).offsetPosY) * Sin(rotateYpropZWinkel / 180 * Math.PI)
                                                sx -= offsetPosXForDrawing
                                                ex -= offsetPosXForDrawing
                                                sz -= offsetPosZForDrawing
                                                ez -= offsetPosZForDrawing
                                            Else
                                                offsetPosXForDrawing = CDbl(selOffsetPosXList(0).offsetPosY)
                                                sx -= offsetPosXForDrawing
                                                ex -= offsetPosXForDrawing
                                            End If

                                        ElseIf ca.connectionAreaLengthDirection = "Z" Then
                                            offsetPosXForDrawing = CDbl(selOffsetPosXList(0).offsetPosY)
                                            sz += offsetPosXForDrawing
                                            ez += offsetPosXForDrawing
                                        End If
                                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                                        If ca.connectionAreaLengthDirection = "Y" Then
                                            offsetPosXForDrawing = CDbl(selOffsetPosXList(0).offsetPosY)
                                            sy += offsetPosXForDrawing
                                            ey += offsetPosXForDrawing
                                        ElseIf ca.connectionAreaLengthDirection = "X" Then
                                            offsetPosXForDrawing = CDbl(selOffsetPosXList(0).offsetPosY)
                                            sx += offsetPosXForDrawing
                                            ex += offsetPosXForDrawing

                                        ElseIf ca.connectionAreaLengthDirection = "Z" Then
                                            offsetPosXForDrawing = CDbl(selOffsetPosXList(0).offsetPosY)
                                            sz += offsetPosXForDrawing
                                            ez += offsetPosXForDrawing
                                        End If
                                    End If
                                End If
                            End If

                            If cabMath.checkVersionOK(202604) Then
                                ' Parts in areas with idSubAreaprop of 10 or more mirror y across
                                ' the area length when the Design key MirrorConnectorsInBackArea
                                ' in iniTelteDex reads "1" and the cabinet angle is 0. Example:
                                ' length 600 and sy 50 give -650.
                                Dim idAreaPart As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(ca.connectionAreaPartID1).idParentAreaprop
                                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(idAreaPart).idSubAreaprop >= 10 Then
                                    Dim withRenameConnections As Double = ca.connectionAreaLength
                                    If INI.Lesen("Design", "MirrorConnectorsInBackArea", iniTelteDex) = "1" AndAlso globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                                        sy = -withRenameConnections - sy
                                        ey = -withRenameConnections - ey
                                    End If
                                End If
                            End If

                            ' An applied backup offset of exactly -1 records no drilling for the
                            ' hole. On the pattern's first such hole, and only when startPelraTo is
                            ' set, the first cabinet part named like the connector is removed.
                            ' lastPattern limits the removal to once per pattern. The hole is
                            ' still drawn and still counted in verbinderTimes.
                            If offsetPosXForDrawing = -1 Then
                                If cncPatternList.Count > 0 And lastPattern < patternIndex Then
                                    Dim partIndex As Integer = -1
                                    For i As Integer = 0 To globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(i).partName = connectorForDrillingName Then
                                            partIndex = i
                                            Exit For
                                        End If
                                    Next

                                    If partIndex >= 0 And globalVars.startPelraTo Then
                                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.RemoveAt(partIndex)
                                    End If
                                End If
                                lastPattern = patternIndex
                            ElseIf connectorForDrillingName.ToLower = "doppelwinkelminifix" And
                                (partTypePartToDrill = 1 And partTypeParentPart = 1 _
                                Or (partTypePartToDrill = 5 And partTypeParentPart = 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopLeftprop = 3) _
                                Or (partTypePartToDrill = 6 And partTypeParentPart = 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopRightprop = 3) _
                                Or (partTypePartToDrill = 30 And partTypeParentPart = 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopRightprop = 3) _
                                Or (partTypePartToDrill = 29 And partTypeParentPart = 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopLeftprop = 3) _
                                Or (partTypePartToDrill = 7 And partTypeParentPart = 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopRightprop = 3) _
                                Or (partTypePartToDrill = 30 And partTypeParentPart = 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopRightprop = 3) _
                                Or (partTypePartToDrill = 5 And partTypeParentPart = 2 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBottomLeftprop = 3) _
                                Or (partTypePartToDrill = 6 And partTypeParentPart = 2 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBottomRightprop = 3) _
                                Or (partTypePartToDrill = 7 And partTypeParentPart = 2 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBottomRightprop = 3)) Then

                                ' For DoppelWinkelMinifix on the listed pairs, the usual mapping
                                ' is inverted. A hole marked for part 2 (holePartDrilled 1) goes
                                ' to caPartID1, and a hole marked for part 1 goes to p2.
                                If oHole.holePartDrilled = 1 Then
                                    changeVarsUI.cabParameterList_cabPartList_partDrillings_Add_withCA(saveDrillGroupID, caPartID1, New cabParts.Drilling(sx, sy, sz, ex, ey, ez, oHole.holeDiameter, angleZ + addDepth,
                                                   connectorForDrillingName & "_" & CStr(patternIndex) & "_" & CStr(verbinderTimes) & "_" & CStr(cabConnC), colorDrawing), ca)

                                ElseIf oHole.holePartDrilled = 0 Then
                                    'drilling in partTypeParentPart
                                    If ca.connectionAreaCabID2 >= 0 Then
                                        ' When part 2 lies in another cabinet, that cabinet's
                                        ' index replaces saveDrillGroupID, including any snap-left
                                        ' cabinet chosen above. The CABActive variant of the call
                                        ' is then used.
                                        saveDrillGroupID = ca.connectionAreaCabID2
                                        changeVarsUI.cabParameterList_cabPartList_partDrillings_Add_withCAandCABActive(saveDrillGroupID, p2, New cabParts.Drilling(sx, sy, sz, ex, ey, ez, oHole.holeDiameter, angleZ + addDepth,
                                                   connectorForDrillingName & "_" & CStr(patternIndex) & "_" & CStr(verbinderTimes) & "_" & CStr(cabConnC), colorDrawing), ca)
                                    Else
                                        changeVarsUI.cabParameterList_cabPartList_partDrillings_Add_withCA(saveDrillGroupID, p2, New cabParts.Drilling(sx, sy, sz, ex, ey, ez, oHole.holeDiameter, angleZ + addDepth,
                                                   connectorForDrillingName & "_" & CStr(patternIndex) & "_" & CStr(verbinderTimes) & "_" & CStr(cabConnC), colorDrawing), ca)

                                    End If
                                End If
                            Else
                                ' Parent type 28 with width X and length Z swaps which part the
                                ' hole goes into.
                                Dim depthPartDrilled As Integer = oHole.holePartDrilled
                                If partTypeParentPart = 28 AndAlso ca.connectionAreaWidthDirection = "X" And ca.connectionAreaLengthDirection = "Z" Then
                                    If depthPartDrilled = 1 Then
                                        depthPartDrilled = 0
                                    Else
                                        depthPartDrilled = 1
                                    End If
                                End If
                                ' holePartDrilled 0 goes into caPartID1 in saveDrillGroupID, and 1
                                ' goes into p2, in the other cabinet if there is one. Any other
                                ' value stores nothing, although the hole is still counted and
                                ' drawn.
                                If depthPartDrilled = 0 Then
                                    changeVarsUI.cabParameterList_cabPartList_partDrillings_Add_withCA(saveDrillGroupID, caPartID1, New cabParts.Drilling(sx, sy, sz, ex, ey, ez, oHole.holeDiameter, angleZ + addDepth,
                                                  connectorForDrillingName & "_" & CStr(patternIndex) & "_" & CStr(verbinderTimes) & "_" & CStr(cabConnC), colorDrawing), ca)
                                ElseIf depthPartDrilled = 1 Then
                                    If ca.connectionAreaCabID2 >= 0 Then
                                        saveDrillGroupID = ca.connectionAreaCabID2
                                        changeVarsUI.cabParameterList_cabPartList_partDrillings_Add_withCAandCABActive(saveDrillGroupID, p2, New cabParts.Drilling(sx, sy, sz, ex, ey, ez, oHole.holeDiameter, angleZ + addDepth,
                                                  connectorForDrillingName & "_" & CStr(patternIndex) & "_" & CStr(verbinderTimes) & "_" & CStr(cabConnC), colorDrawing), ca)
                                    Else
                                        changeVarsUI.cabParameterList_cabPartList_partDrillings_Add_withCA(saveDrillGroupID, p2, New cabParts.Drilling(sx, sy, sz, ex, ey, ez, oHole.holeDiameter, angleZ + addDepth,
                                                  connectorForDrillingName & "_" & CStr(patternIndex) & "_" & CStr(verbinderTimes) & "_" & CStr(cabConnC), colorDrawing), ca)
                                    End If
                                End If
                            End If
                            ' Counts every hole that reaches this point, stored or not, so the
                            ' drilling names keep each hole's position in the pattern.
                            verbinderTimes += 1

                            If Not globalVars.drawHolesLast Then
                                ' Draws the hole at once as a cylinder from start to end with half
                                ' the diameter as radius, unless drawHolesLast is set.
                                My.Forms.TelteDex2017.drawCylinderTC(sx, sy, sz, ex, ey, ez, oHole.holeDiameter / 2, "", False)
                            End If
                            ' Restores the saved holeType, so the changes above do not carry over
                            ' to later uses of the shared pattern object.
                            oHole.holeType = holeType

                        Next
                    End If
                    ' Advances even when the pattern was skipped, keeping the connectionInsertPY
                    ' entries aligned with the order of the patterns in the set.
                    holeCount += 1
                Next
            End If

        End If

    End Sub

#End Region

End Module
