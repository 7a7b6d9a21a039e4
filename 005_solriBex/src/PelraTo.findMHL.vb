' Turns the drawer-runner IDs chosen for one drawer into rows in the active cabinet's part list
' and into holes on the drawer. Each ID leads to reference rows, and their child rows set how many
' units each part needs. Material rows supply name, text and price. An optional size condition,
' filled with the drawer's dimensions and solved, decides whether the header row is marked as not
' fitting. The code reads module-level lists (dataWizzardMatRefList, dataWizzardMatDatenList,
' dataWizzardMatBedList, dataWizzardBearbeitungenList and dataWizzardBedList), so they must be
' loaded, and cabParameterActive set, before findMHL runs.
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports devDept.Eyeshot.Translators
Imports devDept.Graphics
Imports System.Collections.Generic

Partial Public Module PelraTo

    ''' <summary>
    ''' Object condition rows; findMHL filters them by transID against the first material row's
    ''' obRefObjID, but only tests whether any match.
    ''' </summary>
    Dim dataWizzardBedList As List(Of BGRObjektBedingungen)

    ''' <summary>
    ''' Picks drawer-runner parts for one drawer. Each nonzero ID in refBottomIDs is looked up in
    ''' dataWizzardMatRefList. Its child rows decide how many of each part to add. The first set
    ''' with material data gets one header row in the active cabinet's part list, marked too big
    ''' when it fails its size condition, and later sets in the same call only add parts and holes.
    ''' </summary>
    Private Sub findMHL(refBottomIDs() As Integer, cabAreaInID As String, useDrawer As cncDrawers, drawerWidth As Double, drawerLength As Double, drawerHeight As Double)
        ' Set True after whichever branch adds the header row first, so one call never writes two
        ' header rows even when several reference rows reach the material stage.
        Dim bgrFound As Boolean = False

        Dim usedBGRIDs As String = ""
        Dim bgrSearchCombination As String = ";"
        For Each refBGRID As Integer In refBottomIDs
            ' IDs of zero or less are skipped, so unused slots in refBottomIDs cost nothing.
            If refBGRID > 0 Then

                ' Every reference row pointing at this ID is a candidate set, and each is checked
                ' separately by the loop below.
                Dim listObjektMatreferenz As List(Of BGRObjektMatReferenz) = (From row In dataWizzardMatRefList Where row.refBGRID = refBGRID Select row).ToList
                ' Only indices 1 to 9 are read, so refBottomIDs needs at least ten elements and
                ' index 0 never joins this set. Each ID is wrapped in semicolons so a later
                ' Contains(";7;") cannot match 17. Example: 5,0,7,8,9,10,11,12,13 gives
                ' ";5;0;7;…;13;", and the Replace on the next line turns it into ";5;7;8;…;13;".
                Dim usedBGRIDs2 As String = ";" & refBottomIDs(1) & ";" & refBottomIDs(2) & ";" & refBottomIDs(3) & ";" & refBottomIDs(4) & ";" & refBottomIDs(5) & ";" & refBottomIDs(6) & ";" & refBottomIDs(7) & ";" & refBottomIDs(8) & ";" & refBottomIDs(9) & ";"
                usedBGRIDs2 = Replace(usedBGRIDs2, ";0;", ";")

                ' Header rows use mhlName unchanged. Part rows swap m3OBJStr for m3NULLStr inside
                ' it.
                Dim mhlName As String = m3OBJStr
                If listObjektMatreferenz.Count > 0 Then
                    For Each refBGR As BGRObjektMatReferenz In listObjektMatreferenz

                        Dim anzahlKorrektur As String
                        ' The set's child rows are the reference rows whose refBGRIDParent equals
                        ' this row's objektID, and they decide the count.
                        Dim listObjektMatreferenz2 As List(Of BGRObjektMatReferenz) = (From row In dataWizzardMatRefList Where row.refBGRIDParent = refBGR.objektID Select row).ToList
                        ' -1 means the set may be used, a positive value is the ID of a required
                        ' child missing from the drawer's set, and -2 means the name is already in
                        ' usedBGRIDs.
                        Dim fehlerCheck As Integer = -1
                        Dim ersatzGefunden As Boolean = False
                        ' With several children, all of them must be in usedBGRIDs2, and then the
                        ' count is the first child's objektAnzahl. Example: children 7 and 8 with
                        ' set ";5;7;8;" and objektAnzahl 2 give 2, while set ";5;7;" gives 0.
                        If listObjektMatreferenz2.Count > 1 Then
                            anzahlKorrektur = 1
                            Dim fehlerCheck2 As Boolean = False
                            For Each refBGR2 As BGRObjektMatReferenz In listObjektMatreferenz2
                                If usedBGRIDs2.Contains(";" & refBGR2.objektID & ";") = False Then
                                    fehlerCheck2 = True
                                End If
                            Next
                            anzahlKorrektur = 1
                            If fehlerCheck2 = False Then
                                anzahlKorrektur = anzahlKorrektur * listObjektMatreferenz2(0).objektAnzahl
                                bgrSearchCombination = bgrSearchCombination & ";" & listObjektMatreferenz2(0).objektID & ";"
                                ersatzGefunden = True
                            Else
                                anzahlKorrektur = 0
                            End If
                        ElseIf listObjektMatreferenz2.Count = 1 Then
                            anzahlKorrektur = 1
                            If usedBGRIDs2.Contains(";" & listObjektMatreferenz2(0).objektID & ";") = True Then
                                anzahlKorrektur = anzahlKorrektur * listObjektMatreferenz2(0).objektAnzahl
                                bgrSearchCombination = bgrSearchCombination & ";" & listObjektMatreferenz2(0).objektID & ";"
                                ersatzGefunden = True
                            Else
                                If ersatzGefunden = False Then
                                    anzahlKorrektur = 0
                                End If
                            End If
                        End If
                        ' Looks for the first child missing from the set. Other children with the
                        ' same objektName act as alternatives: if any of them is present,
                        ' fehlerCheck goes back to -1 and the search goes on. Otherwise the loop
                        ' stops with the missing ID.
                        For Each refBGR2 As BGRObjektMatReferenz In listObjektMatreferenz2
                            If usedBGRIDs2.Contains(";" & refBGR2.objektID & ";") = False Then
                                fehlerCheck = CInt(refBGR2.objektID)
                                Dim listObjektMatreferenz3 As List(Of BGRObjektMatReferenz) = (From row In listObjektMatreferenz2 Where row.objektName = refBGR2.objektName Select row).ToList
                                If listObjektMatreferenz3.Count > 1 Then
                                    For Each fItem As BGRObjektMatReferenz In listObjektMatreferenz3
                                        If usedBGRIDs2.Contains(";" & fItem.objektID & ";") Then
                                            fehlerCheck = -1
                                            Exit For
                                        End If
                                    Next
                                End If
                                If fehlerCheck <> -1 Then
                                    Exit For
                                End If
                            End If
                        Next
                        If usedBGRIDs.Contains(";" & listObjektMatreferenz2(0).objektName & ";") = True Then
                            fehlerCheck = -2
                        End If

                        ' Only a set with no unresolved missing child and no used name goes on.
                        ' The count can still be 0 here, for example when an alternative by name
                        ' covers a missing child. In that case a header row and holes may be
                        ' added, but no part rows.
                        If fehlerCheck = -1 Then

                            Dim listObjektMatreferenz4 As List(Of BGRObjektMatReferenz) = (From row In listObjektMatreferenz2 Where row.objektParameterName = listObjektMatreferenz2(0).objektParameterName Select row).ToList
                            ' Only the first material row matching the reference row's objektName
                            ' is used. With no match, nothing is added for this set.
                            Dim listObjektMatDaten As List(Of BGRObjektMatDaten) = (From row In dataWizzardMatDatenList Where row.obRefObjName = refBGR.objektName Select row).ToList
                            If listObjektMatDaten.Count > 0 Then
                                ' Conditions are found through the material row's obRefMdID, and
                                ' machining rows through the reference row's objektName.
                                Dim listMatBedingungen As List(Of BGRMatBedingungen) = (From row In dataWizzardMatBedList Where row.mdRefID = listObjektMatDaten(0).obRefMdID Select row).ToList
                                Dim listObjektBearbeitungen As List(Of BGRObjektBearbeitungen) = (From row In dataWizzardBearbeitungenList Where row.ParentObjektName = refBGR.objektName Select row).ToList
                                Dim listObjektBedingungen As List(Of BGRObjektBedingungen) = (From row In dataWizzardBedList Where row.transID = listObjektMatDaten(0).obRefObjID Select row).ToList
                                If listObjektBedingungen.Count > 0 Then
                                    fehlerCheck = fehlerCheck
                                End If
                                If listMatBedingungen.Count > 0 Then

                                    Dim valPassed As Boolean = False
                                    Dim strBU1() As String = Split(listMatBedingungen(0).Bedingung, "<")
                                    Dim strBO1() As String = Split(listMatBedingungen(0).Bedingung, ">")
                                    If listMatBedingungen.Count > 1 Then
                                        Dim strBU2() As String = Split(listMatBedingungen(1).Bedingung, "<")
                                        Dim strBO2() As String = Split(listMatBedingungen(1).Bedingung, ">")
                                    End If
                                    ' Only the first condition row is evaluated. $B$, $L$ and $H$
                                    ' become width, length and height, and "and" becomes "And".
                                    ' Example: "$B$>300 and $L$<500" with width 400 and length 450
                                    ' becomes "400>300 And 450<500".
                                    Dim UnterBedingung = listMatBedingungen(0).Bedingung
                                    UnterBedingung = Replace(UnterBedingung, "$B$", drawerWidth)
                                    UnterBedingung = Replace(UnterBedingung, "$L$", drawerLength)
                                    UnterBedingung = Replace(UnterBedingung, "$H$", drawerHeight)
                                    UnterBedingung = Replace(UnterBedingung, "and", "And")


                                    ' -99992 stays if any "$" placeholder is left after
                                    ' substitution, so such a condition is never solved and counts
                                    ' as failed.
                                    Dim solverResult As Double = -99992
                                    If UnterBedingung.Contains("$") = False Then
                                        solverResult = cabMath.solveEquation(UnterBedingung)
                                    End If

                                    ' Only a solver result of -99991 counts as passing. Any other
                                    ' value leaves valPassed False.
                                    If solverResult = -99992 Then
                                        valPassed = False
                                    ElseIf solverResult = -99991 Then
                                        valPassed = True
                                    End If


                                    ' The header name is mhlName followed by the set with commas
                                    ' and "/length/width/height". Example: set ";5;7;" and
                                    ' 450×400×120 give mhlName & ",5,7,/450/400/120".
                                    If bgrFound = False Then
                                        If valPassed = False Then
                                            addHWtoPartList(mhlName & Replace(usedBGRIDs2, ";", ",") & "/" & drawerLength & "/" & drawerWidth & "/" & drawerHeight, lastMHLPreis, useDrawer.drawerDescription, 0, "", False)
                                            ' The row just added is reached as the last entry of
                                            ' the active cabinet's cabPartList. It is flagged too
                                            ' big, and its full name becomes the material text
                                            ' plus " passt nicht!".
                                            cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabPartList.Count - 1).partIsTooBig = True
                                            cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabPartList.Count - 1).partNameFull = listObjektMatDaten(0).matText & " passt nicht!"
                                        Else
                                            addHWtoPartList(mhlName & Replace(usedBGRIDs2, ";", ",") & "/" & drawerLength & "/" & drawerWidth & "/" & drawerHeight, lastMHLPreis, useDrawer.drawerDescription, 0, "", False)
                                        End If
                                        ' The ID slot gets m3OBJStr, a comma and the same
                                        ' set-and-size text. Any ":,," in the result collapses to
                                        ' ":".
                                        cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabPartList.Count - 1).partListArray(m3OBJIDPartlist) = Replace(m3OBJStr & "," & Replace(usedBGRIDs2, ";", ",") & "/" & drawerLength & "/" & drawerWidth & "/" & drawerHeight, ":,,", ":")
                                        bgrFound = True
                                    End If
                                    If valPassed = True Then

                                        If anzahlKorrektur > 0 Then
                                            usedBGRIDs = usedBGRIDs & ";" & listObjektMatDaten(0).matName & ";"
                                        End If
                                        ' anzahlKorrektur is a String converted for the loop
                                        ' bound, so "2" adds two identical rows and "0" adds none.
                                        ' Each row gets matText in slot 1 and m3NULLStr plus
                                        ' matName as its ID.
                                        For y As Integer = 1 To anzahlKorrektur
                                            addHWtoPartList(Replace(mhlName, m3OBJStr, m3NULLStr) & "_" & listObjektMatDaten(0).matName & "/" & listObjektMatDaten(0).matText, listObjektMatDaten(0).matPreis, "", 0, "", False)
                                            cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabPartList.Count - 1).partListArray(1) = listObjektMatDaten(0).matText
                                            cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabPartList.Count - 1).partListArray(m3OBJIDPartlist) = m3NULLStr & listObjektMatDaten(0).matName
                                        Next

                                        If listObjektBearbeitungen.Count > 0 Then
                                            For Each findBGRAddOn As BGRObjektBearbeitungen In listObjektBearbeitungen
                                                useDrawer.drawerHoles.Add(New cncHoles)
                                                ' "Bauteil=Seite" gives reference 20 when Var8 has
                                                ' "=1" and 0 otherwise. For any other Var1, the new
                                                ' cncHoles keeps its default reference.
                                                If findBGRAddOn.Var1.Contains("Bauteil=Seite") And findBGRAddOn.Var8.Contains("=1") Then
                                                    useDrawer.drawerHoles(useDrawer.drawerHoles.Count - 1).holeReferenceID = 20
                                                ElseIf findBGRAddOn.Var1.Contains("Bauteil=Seite") Then
                                                    useDrawer.drawerHoles(useDrawer.drawerHoles.Count - 1).holeReferenceID = 0
                                                End If
                                                ' "y-" points the hole along negative Y, and "x-"
                                                ' along negative X. A Var2 matching none of the
                                                ' tests leaves the default direction.
                                                If findBGRAddOn.Var2.Contains("y-") Then
                                                    useDrawer.drawerHoles(useDrawer.drawerHoles.Count - 1).holeDirection = New vec3DTC(0, -1, 0)
                                                ElseIf findBGRAddOn.Var2.Contains("x-") Then
                                                    useDrawer.drawerHoles(useDrawer.drawerHoles.Count - 1).holeDirection = New vec3DTC(-1, 0, 0)
                                                ElseIf findBGRAddOn.Var2.Contains("x+") Then
                                                    useDrawer.drawerHoles(useDrawer.drawerHoles.Count - 1).holeDirection = New vec3DTC(-1, 0, 0)
                                                End If
                                                ' Each value loses its key prefix before parsing.
                                                ' Example: Var3 "dx=32" becomes "32", and Var7
                                                ' "Durchmesser=5" gives a diameter from "5".
                                                useDrawer.drawerHoles(useDrawer.drawerHoles.Count - 1).holePosX = cabMath.valFromString(Replace(findBGRAddOn.Var3, "dx=", ""))
                                                useDrawer.drawerHoles(useDrawer.drawerHoles.Count - 1).holePosY = cabMath.valFromString(Replace(findBGRAddOn.Var4, "dy=", ""))
                                                useDrawer.drawerHoles(useDrawer.drawerHoles.Count - 1).holePosZ = cabMath.valFromString(Replace(findBGRAddOn.Var5, "dz=", ""))
                                                useDrawer.drawerHoles(useDrawer.drawerHoles.Count - 1).holeDepth = cabMath.valFromString(Replace(findBGRAddOn.Var6, "Tiefe=", ""))
                                                useDrawer.drawerHoles(useDrawer.drawerHoles.Count - 1).holeDiameter = cabMath.valFromString(Replace(findBGRAddOn.Var7, "Durchmesser=", ""))
                                            Next
                                        End If
                                    Else
                                        ' When the condition fails, this reference row's objektID
                                        ' is removed from the search combination, and no part rows
                                        ' or holes are added for it.
                                        bgrSearchCombination = Replace(bgrSearchCombination, ";" & refBGR.objektID & ";", "")
                                    End If
                                Else
                                    ' Without conditions the header row is never flagged too big
                                    ' and keeps the description from addHWtoPartList.
                                    If bgrFound = False Then
                                        addHWtoPartList(mhlName & Replace(usedBGRIDs2, ";", ",") & "/" & drawerLength & "/" & drawerWidth & "/" & drawerHeight, lastMHLPreis, useDrawer.drawerDescription, 0, "", False)
                                        cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabPartList.Count - 1).partListArray(m3OBJIDPartlist) = Replace(m3OBJStr & "," & Replace(usedBGRIDs2, ";", ",") & "/" & drawerLength & "/" & drawerWidth & "/" & drawerHeight, ":,,", ":")
                                        bgrFound = True
                                    End If

                                    If anzahlKorrektur > 0 Then
                                        usedBGRIDs = usedBGRIDs & ";" & listObjektMatDaten(0).matName & ";"
                                    End If
                                    For y As Integer = 1 To anzahlKorrektur
                                        addHWtoPartList(Replace(mhlName, m3OBJStr, m3NULLStr) & "_" & listObjektMatDaten(0).matName & "/" & listObjektMatDaten(0).matText, listObjektMatDaten(0).matPreis, "", 0, "", False)
                                        cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabPartList.Count - 1).partListArray(1) = listObjektMatDaten(0).matText
                                        cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabPartList.Count - 1).partListArray(m3OBJIDPartlist) = m3NULLStr & listObjektMatDaten(0).matName
                                    Next

                                    If listObjektBearbeitungen.Count > 0 Then
                                        For Each findBGRAddOn As BGRObjektBearbeitungen In listObjektBearbeitungen
                                            If usedBGRIDs2.Contains(";" & findBGRAddOn.ObjektID & ";") Then
                                                useDrawer.drawerHoles.Add(New cncHoles)
                                                If findBGRAddOn.Var1.Contains("Bauteil=Seite") And findBGRAddOn.Var8.Contains("=1") Then
                                                    useDrawer.drawerHoles(useDrawer.drawerHoles.Count - 1).holeReferenceID = 20
                                                ElseIf findBGRAddOn.Var1.Contains("Bauteil=Seite") Then
                                                    useDrawer.drawerHoles(useDrawer.drawerHoles.Count - 1).holeReferenceID = 0
                                                End If
                                                If findBGRAddOn.Var2.Contains("y-") Then
                                                    useDrawer.drawerHoles(useDrawer.drawerHoles.Count - 1).holeDirection = New vec3DTC(0, -1, 0)
                                                ElseIf findBGRAddOn.Var2.Contains("x-") Then
                                                    useDrawer.drawerHoles(useDrawer.drawerHoles.Count - 1).holeDirection = New vec3DTC(-1, 0, 0)
                                                ElseIf findBGRAddOn.Var2.Contains("x+") Then
                                                    useDrawer.drawerHoles(useDrawer.drawerHoles.Count - 1).holeDirection = New vec3DTC(-1, 0, 0)
                                                End If
                                                useDrawer.drawerHoles(useDrawer.drawerHoles.Count - 1).holePosX = cabMath.valFromString(Replace(findBGRAddOn.Var3, "dx=", ""))
                                                useDrawer.drawerHoles(useDrawer.drawerHoles.Count - 1).holePosY = cabMath.valFromString(Replace(findBGRAddOn.Var4, "dy=", ""))
                                                useDrawer.drawerHoles(useDrawer.drawerHoles.Count - 1).holePosZ = cabMath.valFromString(Replace(findBGRAddOn.Var5, "dz=", ""))
                                                useDrawer.drawerHoles(useDrawer.drawerHoles.Count - 1).holeDepth = cabMath.valFromString(Replace(findBGRAddOn.Var6, "Tiefe=", ""))
                                                useDrawer.drawerHoles(useDrawer.drawerHoles.Count - 1).holeDiameter = cabMath.valFromString(Replace(findBGRAddOn.Var7, "Durchmesser=", ""))
                                            End If
                                        Next
                                    End If
                                End If
                            End If
                        End If

                    Next
                End If
            End If
        Next
    End Sub


End Module
