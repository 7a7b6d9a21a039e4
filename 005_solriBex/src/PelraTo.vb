' Reads a drawer configuration string of at least ten ';'-separated "id/variant/internalId"
' entries and checks each entry's condition from dataWizzardBedList against the drawer dimensions.
' If any condition cannot be evaluated, it hides the five newest model entities and stops.
' Otherwise it picks default front and back or insert elements from dataWizzardList, choosing
' among candidates by the highest nominal value, and stores them in slots 7 to 9 of bgrIntID and
' in drawerDescription. An "MHL" configuration is then passed to findMHL, priced from an INI size
' grid and textured on the panels around cabDrawingMiddle.lastIDPanelSKM3, and the price is
' written into the newest matching part-list row; any other configuration goes to findZargen.
' Shared state read or changed includes the module-level wizard lists, TelteDex2017.Model1
' entities, cabParameterList and the passed useDrawer.
#Region "Imports"

Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports devDept.Graphics

#End Region ' Imports

Partial Public Module PelraTo

    ''' <summary>
    ''' The woodDrawer dimensions feed the $B$ placeholder and findMHL, while drawerWidth,
    ''' drawerLength and drawerHeight drive candidate scoring and the price grid. The reference
    ''' positions and refZPos are only handed on to findZargen.
    ''' </summary>
    Sub findDrawersPelraTo(ByVal drawerWidth As Double, ByVal drawerHeight As Double, ByVal drawerLength As Double, ByVal checkStr As String, ByVal useDrawer As cncDrawers, ByVal cabAreaInID As String, ByVal woodDrawerWidth As Double, ByVal woodDrawerLength As Double, ByVal woodDrawerHeight As Double, ByVal refZPos As Double, ByVal referencePosXL1 As Double, ByVal referencePosXL2 As Double, ByVal referencePosXR1 As Double, ByVal referencePosXR2 As Double, ByVal referencePosY1 As Double)

        'find Drawer:
        Dim tmpKFMerk() As String = Split(checkStr, ";")
        ' With fewer than ten entries the method does nothing at all: no selection, no pricing, no
        ' entity changes.
        If tmpKFMerk.Length >= 10 Then
            ' Each array has ten slots (0 to 9) holding one value per entry; slots 7 to 9 are
            ' later overwritten by the defaults picked below.
            Dim bgrID(9) As Integer
            Dim varianteID(9) As Integer
            Dim bgrIntID(9) As Integer
            ' An entry with fewer than three '/' parts leaves its slots at 0 and skips its
            ' condition check.
            For i = 0 To tmpKFMerk.Count - 1
                Dim bereichInfoArray() As String = Split(tmpKFMerk(i), "/")
                If bereichInfoArray.Count >= 3 Then
                    ' Val reads only a leading number, so a non-numeric part becomes 0.
                    bgrID(i) = Val(bereichInfoArray(0))
                    varianteID(i) = Val(bereichInfoArray(1))
                    bgrIntID(i) = Val(bereichInfoArray(2))
                    'Prüfen Check Bedingung:
                    Dim qBedItem As List(Of BGRObjektBedingungen) = (From element In dataWizzardBedList Where element.objektID = bgrID(i) Select element).ToList
                    If qBedItem.Count > 0 Then
                        Dim tmpCheckCab As String = qBedItem(0).Bedingung
                        ' $B$ takes the wood width, but $L$ and $H$ take the outer length and
                        ' height. For example, "$H$>=120" with drawerHeight 150 becomes
                        ' "150>=120".
                        tmpCheckCab = Replace(tmpCheckCab, "$B$", woodDrawerWidth)
                        tmpCheckCab = Replace(tmpCheckCab, "$L$", drawerLength)
                        tmpCheckCab = Replace(tmpCheckCab, "$H$", drawerHeight)
                        Dim calcBool As Double = -99992
                        ' If any "$" placeholder survives substitution, evaluation is skipped and
                        ' calcBool keeps the sentinel -99992.
                        If Not tmpCheckCab.Contains("$") Then calcBool = solveEquation(tmpCheckCab)

                        ' Only the sentinel -99992 rejects here, whether it comes from a leftover
                        ' placeholder or is returned by solveEquation. Every other result,
                        ' including -99991, lets the loop go on to the next entry.
                        If calcBool = -99992 Then
                            ' Hides the five most recently added entities of Model1 and leaves
                            ' before any defaults, findMHL/findZargen or pricing run.
                            TelteDex2017.Model1.Entities(TelteDex2017.Model1.Entities.Count - 1).Visible = False
                            TelteDex2017.Model1.Entities(TelteDex2017.Model1.Entities.Count - 2).Visible = False
                            TelteDex2017.Model1.Entities(TelteDex2017.Model1.Entities.Count - 3).Visible = False
                            TelteDex2017.Model1.Entities(TelteDex2017.Model1.Entities.Count - 4).Visible = False
                            TelteDex2017.Model1.Entities(TelteDex2017.Model1.Entities.Count - 5).Visible = False
                            Exit Sub
                        End If
                    End If

                End If
            Next
            'Prüfen Check Bedingung: Kein Frontauszug
            If tmpKFMerk(tmpKFMerk.Count - 3) = "" Then tmpKFMerk(tmpKFMerk.Count - 3) = "-1"
            'Prüfen Check Bedingung: Keine Frontblende
            If tmpKFMerk(tmpKFMerk.Count - 2) = "" Then tmpKFMerk(tmpKFMerk.Count - 2) = "-1"
            'Prüfen Check Bedingung:
            Dim bereichInfoInt As Integer = Val(tmpKFMerk(1))
            ' itemIDList collects front-side candidates and itemIDList2 collects back or insert
            ' candidates; scores are kept in parallel lists that map back to them.
            Dim itemIDList As New List(Of BGRObjektKetten)
            Dim itemIDList2 As New List(Of BGRObjektKetten)
            ' The -1 starting values mean a score must exceed -1 to be chosen, so a score of
            ' exactly -1 can never win.
            Dim maxPosition As Integer = -1
            Dim maxPositionV As Double = -1

            Dim maxPosition2 As Integer = -1
            Dim maxPositionV2 As Double = -1

            ' The whole first entry, including its '/' parts, is compared after upper-casing.
            Dim drawerLengthBedingung As String = tmpKFMerk(0).ToUpper
            ' Any non-empty first entry other than exactly "ZARGEN" becomes "MHL". An empty entry
            ' or "ZARGEN" leads to the findZargen branch at the end.
            If drawerLengthBedingung <> "" And drawerLengthBedingung <> "ZARGEN" Then drawerLengthBedingung = "MHL"
            Dim drawerWidthBedingung As String = bgrID(6)
            ' rabbetGroove is an offset from slot 7: it targets slot 8 at first, then slot 9 once
            ' an "Ausführung Front" default has been stored.
            Dim rabbetGroove As Integer = 1
            If Not useDrawer.drawerDescription Is Nothing Then
                If drawerLengthBedingung <> "MHL" And useDrawer.drawerDescription.Contains("Innenauszug") Then drawerWidthBedingung = bgrID(5)
            End If

            'wenn kein Frontauszug ausgewählt ist, menuID Frontelement holen:
            If Val(tmpKFMerk(tmpKFMerk.Count - 3)) = -1 Then

                ' The front element's object id is read from slot 2, and its first match supplies
                ' the menu id whose entries are the candidates.
                Dim qNodeID As List(Of BGRObjektKetten) = (From element In dataWizzardList Where element.objektID = bgrID(2) Select element).ToList
                ' Without a match the method ends here, so neither findMHL nor findZargen is
                ' called.
                If qNodeID.Count = 0 Then
                    Exit Sub

                End If

                Dim objModulMenuID As Integer = Val(qNodeID(0).NodeID)
                ' Only entries flagged IsDefaultWert "J" in that menu are considered.
                Dim qListe As List(Of BGRObjektKetten) = (From element In dataWizzardList Where element.ModulMenueID = objModulMenuID And element.IsDefaultWert = "J" Select element).ToList()


                If qListe.Count > 0 Then
                    Dim scoreItems As New List(Of Double)
                    Dim scoreIndex As New List(Of Integer)
                    For i = 0 To qListe.Count - 1
                        ' System-height candidates are scored only when a height is given. With
                        ' only a length, they are kept unscored if they have a condition, and
                        ' candidates of other types are always kept.
                        If drawerHeight > 0 And qListe(i).RefObjektTyp = nameTypSystemhoehe Then
                            Dim qBedItem As List(Of BGRObjektBedingungen) = (From element In dataWizzardBedList Where element.objektID = qListe(i).objektID Select element).ToList
                            If qBedItem.Count > 0 Then
                                Dim tmpCheckCab As String = qBedItem(0).Bedingung
                                tmpCheckCab = Replace(tmpCheckCab, "$B$", woodDrawerWidth)
                                tmpCheckCab = Replace(tmpCheckCab, "$L$", drawerLength)
                                tmpCheckCab = Replace(tmpCheckCab, "$H$", drawerHeight)
                                Dim calcBool As Double = -99992
                                If Not tmpCheckCab.Contains("$") Then calcBool = solveEquation(tmpCheckCab)

                                If calcBool <> -99992 Then
                                    ' Only a result of -99991 admits a system-height candidate;
                                    ' any other value drops it.
                                    If calcBool = -99991 Then  'Prüfen Bedingung
                                        itemIDList.Add(qListe(i))
                                        scoreIndex.Add(itemIDList.Count - 1)
                                        'Nennhöhe Höhe ermitteln:
                                        Dim calcIwert As Double = valFromString(Replace(qBedItem(0).Bedingung, "$H$>=", ""))
                                        ' A result of 0 from a condition starting with "($B$<"
                                        ' means the threshold depends on the width, so the width
                                        ' limit and two height thresholds are read from the text
                                        ' instead.
                                        If calcIwert = 0 And qBedItem(0).Bedingung.StartsWith("($B$<") Then
                                            ' Mid from position 6 skips the five characters
                                            ' "($B$<", leaving the width limit first.
                                            Dim calcBwert As Double = valFromString(Mid(qBedItem(0).Bedingung, 6))
                                            ' Below the width limit the first "$H$>=" threshold
                                            ' applies; otherwise the second one applies. A missing
                                            ' part leaves calcIwert at 0.
                                            If drawerWidth < calcBwert Then
                                                'kleiner Wert:
                                                Dim arrWert() As String = Split(qBedItem(0).Bedingung, "$H$>=")
                                                If arrWert.Length > 1 Then
                                                    calcIwert = valFromString(arrWert(1))
                                                End If
                                            Else
                                                'groesserer Wert:
                                                Dim arrWert() As String = Split(qBedItem(0).Bedingung, "$H$>=")
                                                If arrWert.Length > 2 Then
                                                    calcIwert = valFromString(arrWert(2))
                                                End If
                                            End If
                                        End If
                                        ' The first test is always false inside this branch, so
                                        ' the real score is kept unless the drawer is an
                                        ' "Innenauszug" with a non-zero slot 6 whose node differs
                                        ' from this candidate.
                                        If qListe(i).RefObjektTyp <> nameTypSystemhoehe OrElse qListe(i).NodeID = bgrID(6) OrElse bgrID(6) = 0 OrElse useDrawer.drawerDescription Is Nothing OrElse Not useDrawer.drawerDescription.Contains("Innenauszug") Then
                                            scoreItems.Add(calcIwert)
                                        Else
                                            ' A score of -1 can never beat the initial
                                            ' maxPositionV of -1, so this candidate stays in
                                            ' itemIDList but cannot be selected.
                                            scoreItems.Add(-1)
                                        End If
                                    End If
                                End If
                            End If
                        ElseIf drawerLength > 0 And qListe(i).RefObjektTyp = nameTypSystemhoehe Then
                            Dim qBedItem As List(Of BGRObjektBedingungen) = (From element In dataWizzardBedList Where element.objektID = qListe(i).objektID Select element).ToList
                            If qBedItem.Count > 0 Then
                                itemIDList.Add(qListe(i))
                            End If
                        Else
                            ' Candidates of other types are added without a score and can never be
                            ' the selected item.
                            itemIDList.Add(qListe(i))
                        End If

                    Next
                    'höchsten Wert Rausfiltern:
                    If scoreItems.Count > 0 Then
                        ' For example, scores 80, 120 and 120 select index 1, the first 120.
                        For i = 0 To scoreItems.Count - 1
                            ' The strict comparison keeps the first of equal scores; maxPosition
                            ' is then mapped to its entry in itemIDList.
                            If scoreItems(i) > maxPositionV Then
                                maxPositionV = scoreItems(i)
                                maxPosition = i
                            End If
                        Next
                        'Eintragen in AreaDetailList:
                        If maxPosition >= 0 Then
                            ' Converts the winning score index into its position in itemIDList,
                            ' which also holds unscored entries.
                            maxPosition = scoreIndex(maxPosition)
                            bgrID(7) = itemIDList(maxPosition).NodeID
                            'Eintragen in Bottomliste
                            bgrIntID(7) = itemIDList(maxPosition).RefBottom

                            ' The value is appended only if the description does not already end
                            ' with it, so repeated calls do not duplicate it. A Nothing
                            ' description is treated as empty by the concatenation.
                            If useDrawer.drawerDescription Is Nothing OrElse Not useDrawer.drawerDescription.EndsWith(" - " + itemIDList(maxPosition).RefObjektWert) Then useDrawer.drawerDescription += " - " + itemIDList(maxPosition).RefObjektWert
                        End If
                    End If
                End If
            End If
            'Rückwand MVH Korpus:
            If Val(tmpKFMerk(tmpKFMerk.Count - 2)) = -1 Then
                ' bgrID.Count - 2 is slot 8, the back or insert element. Without a match the
                ' method again ends before findMHL or findZargen.
                Dim qNodeID2 As List(Of BGRObjektKetten) = (From element In dataWizzardList Where element.objektID = bgrID(bgrID.Count - 2) Select element).ToList
                If qNodeID2.Count = 0 Then
                    Exit Sub

                End If
                Dim objModulMenuID As Integer = Val(qNodeID2(0).NodeID)
                ' Unlike the front list, this candidate list is not restricted to default entries.
                Dim qListe As List(Of BGRObjektKetten) = (From element In dataWizzardList Where element.ModulMenueID = objModulMenuID Select element).ToList()


                ' An "Ausführung Front" menu is resolved first. Each of its defaults is stored and
                ' described, and the last default's node id becomes the next menu to read.
                If qListe.Count > 1 AndAlso qListe(0).RefObjektTyp = "Ausführung Front" Then
                    'Ausführung Front:
                    For Each ln In qListe
                        If ln.IsDefaultWert = "J" Then
                            useDrawer.drawerDescription += " - " + ln.RefObjektWert
                            objModulMenuID = Val(ln.NodeID)
                            ' The first default goes to slot 8. Because rabbetGroove then becomes
                            ' 2, any later default goes to slot 9 and overwrites the one before
                            ' it.
                            bgrID(7 + rabbetGroove) = ln.NodeID
                            'Eintragen in Bottomliste
                            bgrIntID(7 + rabbetGroove) = ln.RefBottom
                            rabbetGroove = 2
                        End If
                    Next
                    Dim qListe2 As List(Of BGRObjektKetten) = (From element In dataWizzardList Where element.ModulMenueID = objModulMenuID Select element).ToList()
                    ' The sub-menu replaces the candidates only if it has entries; otherwise the
                    ' "Ausführung Front" list itself is scored below.
                    If qListe2.Count > 0 Then qListe = qListe2
                End If
                If qListe.Count > 0 Then
                    Dim scoreItems As New List(Of Double)
                    Dim scoreIndex2 As New List(Of Integer)
                    ' The type of the first entry alone decides between the insert-element path
                    ' and the back-panel path.
                    If qListe(0).RefObjektTyp = "Einschubelement" Then
                        'Einschubelement:
                        Dim savefrontID As Integer = -1
                        For Each ln In qListe
                            If ln.IsDefaultWert = "J" Then
                                itemIDList2.Add(ln)
                                ' With several defaults, each is added and described, but slot 8
                                ' and savefrontID keep only the last one.
                                bgrID(8) = ln.NodeID
                                'Eintragen in Bottomliste
                                bgrIntID(8) = ln.RefBottom
                                savefrontID = Val(ln.NodeID)
                                useDrawer.drawerDescription += " - " + ln.RefObjektWert
                            End If
                        Next
                        ' Candidates come from the chosen insert's sub-menu, keeping every entry
                        ' not flagged "N".
                        Dim qListe2 As List(Of BGRObjektKetten) = (From element In dataWizzardList Where element.ModulMenueID = savefrontID And element.IsDefaultWert <> "N" Select element).ToList()
                        For i = 0 To qListe2.Count - 1
                            ' "$Nennlänge11" entries with a condition are kept without a score.
                            ' Only nameTypNennlaenge entries are ranked, and only when a length is
                            ' given.
                            If drawerHeight > 0 And qListe2(i).RefObjektTyp = "$Nennlänge11" Then
                                Dim qBedItem As List(Of BGRObjektBedingungen) = (From element In dataWizzardBedList Where element.objektID = qListe2(i).objektID Select element).ToList
                                If qBedItem.Count > 0 Then
                                    itemIDList2.Add(qListe2(i))
                                End If
                            ElseIf drawerLength > 0 And qListe2(i).RefObjektTyp = nameTypNennlaenge Then
                                Dim qBedItem As List(Of BGRObjektBedingungen) = (From element In dataWizzardBedList Where element.objektID = qListe2(i).objektID Select element).ToList
                                If qBedItem.Count > 0 Then
                                    itemIDList2.Add(qListe2(i))
                                    ' scoreIndex2 records where each scored candidate sits in
                                    ' itemIDList2, which also holds the insert defaults and
                                    ' unscored entries.
                                    scoreIndex2.Add(itemIDList2.Count - 1)
                                    'Nennlänge ermitteln:
                                    scoreItems.Add(valFromString(Replace(qBedItem(0).Bedingung, "$L$>=", "")))
                                End If
                            Else
                                itemIDList2.Add(qListe2(i))
                            End If
                        Next
                        'höchsten Wert Rausfiltern:
                        If scoreItems.Count > 0 Then
                            ' The largest nominal length wins, and ties keep the earliest. For
                            ' example, thresholds 270, 450 and 500 pick 500.
                            For i = 0 To scoreItems.Count - 1
                                If scoreItems(i) > maxPositionV2 Then
                                    maxPositionV2 = scoreItems(i)
                                    maxPosition2 = i
                                End If
                            Next
                            'Eintragen in AreaDetailList:
                            maxPosition2 = scoreIndex2(maxPosition2)
                            ' The winning insert length is stored in slot 9, after the insert
                            ' itself in slot 8.
                            bgrID(9) = itemIDList2(maxPosition2).NodeID
                            'Eintragen in Bottomliste
                            bgrIntID(9) = itemIDList2(maxPosition2).RefBottom
                            useDrawer.drawerDescription += " - " + itemIDList2(maxPosition2).RefObjektWert
                        End If
                    Else
                        'Rückwand:
                        For i = 0 To qListe.Count - 1
                            ' Same filtering and scoring as the insert path, applied directly to
                            ' the back-panel list.
                            If drawerHeight > 0 And qListe(i).RefObjektTyp = "$Nennlänge11" Then
                                Dim qBedItem As List(Of BGRObjektBedingungen) = (From element In dataWizzardBedList Where element.objektID = qListe(i).objektID Select element).ToList
                                If qBedItem.Count > 0 Then
                                    itemIDList2.Add(qListe(i))
                                End If
                            ElseIf drawerLength > 0 And qListe(i).RefObjektTyp = nameTypNennlaenge Then
                                Dim qBedItem As List(Of BGRObjektBedingungen) = (From element In dataWizzardBedList Where element.objektID = qListe(i).objektID Select element).ToList
                                If qBedItem.Count > 0 Then
                                    itemIDList2.Add(qListe(i))
                                    scoreIndex2.Add(itemIDList2.Count - 1)
                                    'Nennlänge ermitteln:
                                    scoreItems.Add(valFromString(Replace(qBedItem(0).Bedingung, "$L$>=", "")))
                                End If
                            Else
                                itemIDList2.Add(qListe(i))
                            End If
                        Next
                        'höchsten Wert Rausfiltern:
                        If scoreItems.Count > 0 Then
                            For i = 0 To scoreItems.Count - 1
                                If scoreItems(i) > maxPositionV2 Then
                                    maxPositionV2 = scoreItems(i)
                                    maxPosition2 = i
                                End If
                            Next
                            'Eintragen in AreaDetailList:
                            maxPosition2 = scoreIndex2(maxPosition2)
                            ' The back panel lands in slot 8, or in slot 9 when an "Ausführung
                            ' Front" default already took slot 8.
                            bgrID(7 + rabbetGroove) = itemIDList2(maxPosition2).NodeID
                            'Eintragen in Bottomliste
                            bgrIntID(7 + rabbetGroove) = itemIDList2(maxPosition2).RefBottom
                            useDrawer.drawerDescription += " - " + itemIDList2(maxPosition2).RefObjektWert
                        End If
                    End If
                End If
            End If

            If drawerLengthBedingung = "MHL" Then
                ' findMHL gets a new array with the ten internal ids and the wood dimensions.
                findMHL({bgrIntID(0), bgrIntID(1), bgrIntID(2), bgrIntID(3), bgrIntID(4), bgrIntID(5), bgrIntID(6), bgrIntID(7), bgrIntID(8), bgrIntID(9)}, cabAreaInID, useDrawer, woodDrawerWidth, woodDrawerLength, woodDrawerHeight)
                'dieser Abschnitt funktioniert nur für Drawer:
                Dim skAusfhung As Double = (0 + Int((drawerHeight - 55) / 20)) * 20 + 55
                ' Each dimension is snapped to a grid. Height rounds down to 55 plus a multiple of
                ' 20: 150 gives 135. Length and width round up to the next step of 203 or 200 plus
                ' a multiple of 100, and an exact step moves one further: 450 gives 503, 503 gives
                ' 603, and width 560 gives 600.
                Dim skBreite As Double = (1 + Int((drawerLength - 203) / 100)) * 100 + 203
                Dim skLaenge As Double = (1 + Int((drawerWidth - 200) / 100)) * 100 + 200
                ' Caps keep the keys inside the grid: heights stop at 395, skBreite at 1203 and
                ' skLaenge at 1200.
                If skAusfhung > 395 Then skAusfhung = 395
                If skBreite > 1203 Then skBreite = 1203
                If skLaenge > 1200 Then skLaenge = 1200


                Dim skPreis As Double = -1

                ' Builds a key such as "SK503.600.135" from skBreite, skLaenge and skAusfhung, and
                ' reads it from the "SK" section of the INI file named by m3SchukapINIsStr.
                Dim salHolzHin As String = INI.Lesen("SK", "SK" & skBreite & "." & skLaenge & "." & skAusfhung, m3SchukapINIsStr)
                Dim skpreisFormel As Double = valFromString(salHolzHin)
                'Hardware
                Dim preisFormel As String = ""
                Dim hwPreiswert2Holzart As String = ""
                Dim hwPreiswert3Oberflaeche As String = ""
                Dim hwPreiswert4Typ As String = ""
                Dim hwPreiswert5Boden As String = ""
                Dim hwPreiswert6Grifffraesung As String = ""
                Dim hwPreiswert7Siphon As String = ""
                Dim hwPreiswert8Oeffnung As String = ""
                Dim hwPreiswert9Ausfuehrung As String = ""
                Dim hwPreiswert9Frontversteller As String = ""
                ' Holds the number of slots in bgrIntID (ten).
                Dim additionalEntities = bgrIntID.Count
                'Farbe finden:
                Dim doubleColor As Boolean = True
                ' doubleColor is reset to False by any "Boden" material whose text lacks "9mm" or
                ' "9 mm". Because the list is read in order, a "Boden" entry must come before the
                ' "Holzart" entry to affect it.
                Dim drawerColorMerk As String = ""
                Dim basisPath As String = m3BaugruppenTexturPfad
                For Each lN In dataWizzardObjekteList
                    ' The material whose id equals slot 1 supplies the price formula; every other
                    ' material referenced by any slot supplies one price part by its type.
                    If lN.matID = bgrIntID(1).ToString Then
                        preisFormel = lN.matFormel
                    ElseIf bgrIntID.Contains(CInt(Val(lN.matID))) Then
                        If lN.matTyp = "Boden" Then
                            hwPreiswert5Boden = lN.matPreis
                            drawerColorMerk = basisPath + lN.matText + ".jpg"
                            If Not lN.matText.Contains("9mm") And Not lN.matText.Contains("9 mm") Then doubleColor = False
                        ElseIf lN.matTyp = "Grifffräsung" Then
                            hwPreiswert6Grifffraesung = lN.matPreis
                        ElseIf lN.matTyp = "Holzart" Then
                            hwPreiswert2Holzart = lN.matPreis
                            ' With a single-colour floor, the floor texture is used and panel
                            ' lastIDPanelSKM3 is scaled along Z about its BoxMin. Otherwise the
                            ' wood texture is used.
                            If Not doubleColor Then
                                'SK_Boden:
                                useDrawer.drawerColor = drawerColorMerk

                                TelteDex2017.Model1.Entities(cabDrawingMiddle.lastIDPanelSKM3).Scale(TelteDex2017.Model1.Entities(cabDrawingMiddle.lastIDPanelSKM3).BoxMin, 1, 1, 0.88888888888888884)
                            Else
                                useDrawer.drawerColor = basisPath + lN.matText + ".jpg"
                            End If

                            Dim drawerBoden90 As String = basisPath + lN.matText + ".jpg"
                            ' A "_90" texture variant is preferred for two panels below and falls
                            ' back to the plain texture when the file is missing.
                            Dim drawerBodenHoel90 As String = basisPath + lN.matText + "_90.jpg"
                            If Not IO.File.Exists(drawerBodenHoel90) Then drawerBodenHoel90 = drawerBoden90
                            Dim IDMerk As Integer = 0
                            ' The optional left and right distance panels, when present (index >=
                            ' 0), are the entities directly after lastIDPanelSKM3 and take the
                            ' plain wood texture.
                            If cabDrawingMiddle.lastIDPanelDistLeftM3 >= 0 Then
                                IDMerk += 1
                                TelteDex2017.changeMatOnEntity(drawerBoden90, cabDrawingMiddle.lastIDPanelSKM3 + IDMerk)
                            End If
                            If cabDrawingMiddle.lastIDPanelDistRightM3 >= 0 Then
                                IDMerk += 1
                                TelteDex2017.changeMatOnEntity(drawerBoden90, cabDrawingMiddle.lastIDPanelSKM3 + IDMerk)
                            End If
                            ' Texture order around lastIDPanelSKM3: offset 0 gets the drawer
                            ' colour, offsets -1 and -2 get the "_90" variant, and offsets -3 and
                            ' -4 get the plain texture.
                            TelteDex2017.changeMatOnEntity(useDrawer.drawerColor, cabDrawingMiddle.lastIDPanelSKM3 - (0))

                            useDrawer.drawerColor = drawerBodenHoel90
                            TelteDex2017.changeMatOnEntity(useDrawer.drawerColor, cabDrawingMiddle.lastIDPanelSKM3 - 1)
                            TelteDex2017.changeMatOnEntity(useDrawer.drawerColor, cabDrawingMiddle.lastIDPanelSKM3 - 2)

                            ' drawerColor ends up holding the plain wood texture path after this
                            ' material.
                            useDrawer.drawerColor = drawerBoden90
                            TelteDex2017.changeMatOnEntity(useDrawer.drawerColor, cabDrawingMiddle.lastIDPanelSKM3 - 3)
                            TelteDex2017.changeMatOnEntity(useDrawer.drawerColor, cabDrawingMiddle.lastIDPanelSKM3 - 4)


                        ElseIf lN.matTyp = "Oberfläche" Then
                            hwPreiswert3Oberflaeche = lN.matPreis
                        ElseIf lN.matTyp = "Siphonausschnitt" Then
                            hwPreiswert7Siphon = lN.matPreis
                        ElseIf lN.matTyp = "Typ" Then
                            hwPreiswert4Typ = lN.matPreis
                        ElseIf lN.matTyp = "Frontversteller" Then
                            hwPreiswert9Frontversteller = lN.matPreis
                        ElseIf lN.matTyp = "Ausführung" Then
                            hwPreiswert9Ausfuehrung = lN.matPreis
                        ElseIf lN.matTyp = "Öffnung / Schließung" Then
                            hwPreiswert8Oeffnung = lN.matPreis
                        End If
                    End If
                Next

                'SK Preis:

                If hwPreiswert6Grifffraesung = "" Then hwPreiswert6Grifffraesung = "0"
                ' A Typ price that reads as 0 is normalised to the text "0"; other price parts are
                ' substituted as found.
                If valFromString(hwPreiswert4Typ) = 0 Then hwPreiswert4Typ = "0"

                'KP_Formel
                preisFormel = Replace(preisFormel, "SCHUKAP.MHLT", skpreisFormel)
                preisFormel = Replace(preisFormel, "$Holzart$", hwPreiswert2Holzart)
                preisFormel = Replace(preisFormel, "$Oberfläche$", hwPreiswert3Oberflaeche)
                preisFormel = Replace(preisFormel, "$Typ$", hwPreiswert4Typ)
                preisFormel = Replace(preisFormel, "$Boden$", hwPreiswert5Boden)
                preisFormel = Replace(preisFormel, "$Grifffräsung$", hwPreiswert6Grifffraesung)
                preisFormel = Replace(preisFormel, "$Siphonausschnitt$", hwPreiswert7Siphon)
                preisFormel = Replace(preisFormel, "$Öffnung$", hwPreiswert8Oeffnung)
                preisFormel = Replace(preisFormel, "$Ausführung$", hwPreiswert9Ausfuehrung)
                preisFormel = Replace(preisFormel, "$Frontversteller$", hwPreiswert9Frontversteller)

                skPreis = solveEquation(preisFormel)

                ' The price is rounded to two decimals before it is stored.
                skPreis = Math.Round(skPreis, 2)

                Dim itmBG As String = (cabParameterActive + 1).ToString + "_" + cabParameterList(cabParameterActive).cabPartList.Count.ToString
                Dim itmStr As String = ""
                ' Joins every non-zero internal id, each with a leading ';'. For example, 12, 0
                ' and 7 give ";12;7".
                For i = 0 To 9
                    If bgrIntID(i) <> "0" Then
                        itmStr = itmStr + ";" + CStr(bgrIntID(i))
                    End If
                Next
                ' Walks the active cabinet's part list from the end, so only the most recently
                ' added row whose object id starts with m3OBJStr gets the price in column 22.
                For i = cabParameterList(cabParameterActive).cabPartList.Count - 1 To 0 Step -1
                    If Not cabParameterList(cabParameterActive).cabPartList(i).partListArray(m3OBJIDPartlist) Is Nothing Then
                        If cabParameterList(cabParameterActive).cabPartList(i).partListArray(m3OBJIDPartlist).StartsWith(m3OBJStr) Then
                            cabParameterList(cabParameterActive).cabPartList(i).partListArray(22) = CStr(skPreis)
                            Exit For
                        End If
                    End If
                Next

            Else 'Zarge
                ' When slot 6 is empty, slots 7 to 9 shift down by one and slot 9 is cleared, so
                ' findZargen receives contiguous ids.
                If bgrIntID(6) = 0 Then
                    bgrIntID(6) = bgrIntID(7)
                    bgrIntID(7) = bgrIntID(8)
                    bgrIntID(8) = bgrIntID(9)
                    bgrIntID(9) = 0
                End If
                ' Unlike findMHL, findZargen gets the outer drawer dimensions along with the Z and
                ' X/Y reference positions.
                findZargen({bgrIntID(0), bgrIntID(1), bgrIntID(2), bgrIntID(3), bgrIntID(4), bgrIntID(5), bgrIntID(6), bgrIntID(7), bgrIntID(8), bgrIntID(9)}, cabAreaInID, useDrawer, drawerWidth, drawerLength, drawerHeight, refZPos, referencePosXL1, referencePosXL2, referencePosXR1, referencePosXR2, referencePosY1)
            End If
        End If

    End Sub


End Module
