' Builds the frame parts of a drawer from the wizard's material reference tables. findZargenAlt
' picks the LBPBTR, LBPTTR and LBPVTR references tied to the given bottom IDs and keeps only those
' with no alternative part outside the ID set. For each kept reference it draws the part into the
' cabinet area, copies its drilling operations into the drawer's hole list and adds the drawer and
' the part to the parts list. The four module-level lists are the shared lookup tables it reads.
' Entry 39 of the active partType table is overwritten whenever a flat bottom panel is found.
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Graphics
Imports devDept.Geometry
Imports RestSharp
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Net.Http
Imports System.Security.Cryptography
Imports System.Net.Sockets
Imports DevComponents.DotNetBar.Layout

Partial Module PelraTo
    ''' <summary>
    ''' Lookup tables read by findZargenAlt. The LINQ queries over them throw if a list is Nothing,
    ''' so they must be set before the call.
    ''' </summary>
    Private dataWizzardMatDatenList As List(Of BGRObjektMatDaten)
    Private dataWizzardMatBedList As List(Of BGRMatBedingungen)
    Private dataWizzardMatRefList As List(Of BGRObjektMatReferenz)
    Private dataWizzardBearbeitungenList As List(Of BGRObjektBearbeitungen)

    ''' <summary>
    ''' refBottomIDs needs at least nine elements because elements 1 to 8 are read by index.
    ''' cabAreaInID has the form "&lt;active parameter index&gt;_&lt;part index&gt;". The drawer
    ''' dimensions fill the placeholders of material conditions, and refZPos is added to every drawn
    ''' Z position.
    ''' </summary>
    Private Sub findZargenAlt(ByVal refBottomIDs As Integer(), ByVal cabAreaInID As String, ByVal useDrawer As cncDrawers,
                          ByVal drawerWidth As Double, ByVal drawerLength As Double, ByVal drawerHeight As Double, ByVal refZPos As Double)
        'LBPVTR / LBPBTR usw. auswerten
        'Boden oder Rückwand?

        Dim idList As String = ""
        ' The numeric target ID is tested against the whole array, element 0 included. The idList
        ' on the next line holds only elements 1 to 8.
        Dim refOBJList As List(Of BGRObjektMatReferenz) = (From n As BGRObjektMatReferenz In dataWizzardMatRefList Where (Trim(n.objektPartID) = "LBPBTR" Or Trim(n.objektPartID) = "LBPTTR" Or Trim(n.objektPartID) = "LBPVTR") And refBottomIDs.Contains(Val(n.bearbeitungsPartZielID)) = True).ToList()
        ' Delimited list for exact token tests. For example, elements 1 to 8 of 3,5,0,0,0,0,0,0
        ' give ";3;5;0;0;0;0;0;0;", so Contains(";5;") cannot match 15 or 55.
        idList = ";" & refBottomIDs(1) & ";" & refBottomIDs(2) & ";" & refBottomIDs(3) & ";" & refBottomIDs(4) & ";" & refBottomIDs(5) & ";" & refBottomIDs(6) & ";" & refBottomIDs(7) & ";" & refBottomIDs(8) & ";"
        ' Makes sure the drawer line reaches the parts list only once per call, however many
        ' references add material.
        Dim zargenStueckPreisSet As Boolean = False

        'Nötige Datei-ID für die logische Wahl raussuchen!
        Dim objStr = globalVars.m3OBJStr
        If refOBJList.Count > 0 Then
            'Tabelle leeren
            useDrawer.drawerHoles.Clear()

            For Each rZargenLBPB In refOBJList


                ' Children of this reference, plus every LBAWCPE entry whatever its parent.
                Dim idPartList As List(Of BGRObjektMatReferenz) = (From n As BGRObjektMatReferenz In dataWizzardMatRefList Where (Trim(n.bearbeitungsPartID) = rZargenLBPB.objektID Or Trim(n.bearbeitungsPartID) = "LBAWCPE") Select n).ToList
                Dim useAnzahl As String
                Dim useID As Integer = -1
                ' The count is the product of objektAnzahl over the children whose objektID is in
                ' idList. Two matching children with counts 2 and 3 give 6. Children outside the
                ' set do not count.
                If idPartList.Count > 0 Then
                    useAnzahl = 1
                    For Each l As BGRObjektMatReferenz In idPartList
                        If idList.Contains(";" & l.objektID & ";") Then
                            useAnzahl = useAnzahl * l.objektAnzahl
                        End If
                    Next
                End If
                If rZargenLBPB.objektName = "LBPVTR" Then
                    rZargenLBPB.objektName = rZargenLBPB.objektName
                End If
                ' Looks for a child outside the selected IDs. It is ruled out again when more than
                ' one entry hangs under it and one of those is selected. The first child that
                ' passes ends the search.
                For Each l As BGRObjektMatReferenz In idPartList
                    If Not idList.Contains(";" & l.objektID & ";") Then
                        useID = CInt(l.objektID)
                        ' Only entries already in idPartList are searched, so a match needs
                        ' l.objektID to equal this reference's objektID or "LBAWCPE".
                        Dim withBrL As List(Of BGRObjektMatReferenz) = (From n As BGRObjektMatReferenz In idPartList Where n.bearbeitungsPartID = l.objektID Select n).ToList
                        If withBrL.Count > 1 Then
                            For Each b In withBrL
                                If idList.Contains(";" & b.objektID & ";") Then
                                    useID = -1
                                    Exit For
                                End If
                            Next
                        End If
                        If useID <> -1 Then Exit For
                    End If
                Next
                ' The reference is drawn and priced only when no unselected alternative child was
                ' found.
                If useID = -1 Then
                    'Matdaten suchen
                    Dim cncZarge As List(Of BGRObjektMatDaten) = (From n As BGRObjektMatDaten In dataWizzardMatDatenList Where n.BTRID = rZargenLBPB.objektID).ToList
                    ' A reference without material data is skipped entirely, so it adds no holes
                    ' and no price.
                    If cncZarge.Count = 0 Then Continue For
                    ' Removes the "<active index>_" prefix to get the part index, then takes that
                    ' part's parent area. Example: active index 2 and "2_15" give part 15.
                    Dim usedArea As cabArea = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(Val(Replace(cabAreaInID, globalVars.cabParameterActive.ToString & "_", ""))).idParentAreaprop)
                    Dim kPosXT As String = cncZarge(0).matPosX
                    Dim kValueX As Double = cabMath.valFromString(kPosXT)
                    Dim kPosYT As String = cncZarge(0).matPosY
                    Dim kValueY As Double = cabMath.valFromString(kPosYT)
                    Dim kPosZT As String = cncZarge(0).matPosZ
                    Dim kValueZ As Double = cabMath.valFromString(kPosZT)
                    Dim kLX As String = cncZarge(0).matLX
                    Dim kValueLx As Double = cabMath.valFromString(kLX)
                    Dim kTextur As String = cncZarge(0).matTextur

                    ' A size formula containing "$" is solved after its placeholder is filled from
                    ' the area. LX takes only $B$ (width), LY only $L$ (depth) and LZ only $H$
                    ' (height).
                    If InStr(cncZarge(0).matLX, "$") > 0 Then
                        kValueLx = cabMath.solveEquation(Replace(cncZarge(0).matLX, "$B$", usedArea.widthprop))
                    End If
                    Dim kLY As String = cncZarge(0).matLY
                    Dim kValueLy As Double = cabMath.valFromString(kLY)
                    If InStr(cncZarge(0).matLY, "$") > 0 Then
                        kValueLy = cabMath.solveEquation(Replace(cncZarge(0).matLY, "$L$", usedArea.depthprop))
                    End If
                    Dim kLZ As String = cncZarge(0).matLZ
                    Dim kValueLz As Double = cabMath.valFromString(kLZ)
                    If InStr(cncZarge(0).matLZ, "$") > 0 Then
                        kValueLz = cabMath.solveEquation(Replace(cncZarge(0).matLZ, "$H$", usedArea.heightprop))
                    End If

                    Dim layX = kValueX
                    Dim layY = kValueY
                    Dim layZ = kValueZ
                    Dim layDX = kValueLx
                    Dim layDY = kValueLy
                    Dim layDZ = kValueLz


                    ' The smallest dimension decides the part's role. A thin X gives a pair of
                    ' side walls in the YZ plane. The comparisons are strict, so ties or a zero LX
                    ' draw nothing.
                    If kValueLx > 0 And layDX < layDY And layDX < layDZ Then
                        cabDrawing.drawPart(usedArea.posXprop + layX, usedArea.posYprop + layY, refZPos + layZ, layDX, layDY, layDZ, 0, "ZargenSystemTC - " & cncZarge(0).matText, "YZ", usedArea.idCAprop, "1", 0, 0, 0, 0, 0, 0)
                        ' Mirrors the first wall across the area width. With width 500, X 10 and
                        ' thickness 16, the wall starts at 500 − 10 − 16 = 474.
                        cabDrawing.drawPart(usedArea.posXprop + usedArea.widthprop - layX - layDX, usedArea.posYprop + layY, refZPos + layZ, layDX, layDY, layDZ, 0, "ZargenSystemTC - " & cncZarge(0).matText, "YZ", usedArea.idCAprop, "1", 0, 0, 0, 0, 0, 0)
                    ElseIf kValueLx > 0 And layDZ < layDX And layDZ < layDY Then
                        ' A thin Z means a bottom panel. Its texture and thickness replace
                        ' partType 39 of the active set, and panel and edges are reset to new
                        ' objects before the bottom is drawn.
                        globalVars.cabParameterList(globalVars.cabParameterActive).partType(39).partTypeTexture = kTextur
                        globalVars.cabParameterList(globalVars.cabParameterActive).partType(39).partTypeMaterialName = kTextur
                        globalVars.cabParameterList(globalVars.cabParameterActive).partType(39).partTypeThickness = layDZ
                        globalVars.cabParameterList(globalVars.cabParameterActive).partType(39).partTypeThicknessGes = layDZ
                        globalVars.cabParameterList(globalVars.cabParameterActive).partType(39).partTypePanel = New Panels
                        globalVars.cabParameterList(globalVars.cabParameterActive).partType(39).partTypeEdgeFront = New Edges
                        globalVars.cabParameterList(globalVars.cabParameterActive).partType(39).partTypeEdgeBack = New Edges
                        globalVars.cabParameterList(globalVars.cabParameterActive).partType(39).partTypeEdgeLeft = New Edges
                        globalVars.cabParameterList(globalVars.cabParameterActive).partType(39).partTypeEdgeRight = New Edges
                        cabDrawing.drawPart(usedArea.posXprop + layX, usedArea.posYprop + layY, refZPos + layZ, layDX, layDY, layDZ, 0, cabConstants.nameSystemDrawerboxBottom, "XY", usedArea.idCAprop, "1", 0, 0, 0, 0, 0, 0)
                    ElseIf kValueLx > 0 And layDY < layDX And layDY < layDZ Then
                        cabDrawing.drawPart(usedArea.posXprop + layX, usedArea.posYprop + layY, refZPos + layZ, layDX, layDY, layDZ, 0, cabConstants.nameDrawerBack, "XZ", usedArea.idCAprop, "1", 0, 0, 0, 0, 0, 0)
                    End If
                    ' Always true here, because an empty result already continued the loop.
                    If cncZarge.Count > 0 Then
                        Dim bed As List(Of BGRMatBedingungen) = (From n As BGRMatBedingungen In dataWizzardMatBedList Where n.objectMatID = cncZarge(0).matID Select n).ToList
                        ' Machining rows are keyed by the reference's objektID, not by the
                        ' material ID.
                        Dim bearbeitungenList As List(Of BGRObjektBearbeitungen) = (From n As BGRObjektBearbeitungen In dataWizzardBearbeitungenList Where n.partID = rZargenLBPB.objektID Select n).ToList
                        If bearbeitungenList.Count > 0 Then
                            For Each zargenB As BGRObjektBearbeitungen In bearbeitungenList
                                ' Each operation appends a hole, and the lines below fill the last
                                ' entry.
                                useDrawer.drawerHoles.Add(New cncHoles)
                                ' "B01" together with "=1" in Var8 gives reference ID 20. "B01"
                                ' alone gives 0. Any other value keeps the default of the new
                                ' object.
                                If zargenB.Var1.Contains("B01") And zargenB.Var8.Contains("=1") Then
                                    'Quertschloch
                                    useDrawer.drawerHoles(useDrawer.drawerHoles.Count - 1).holeReferenceID = 20
                                ElseIf zargenB.Var1.Contains("B01") Then
                                    useDrawer.drawerHoles(useDrawer.drawerHoles.Count - 1).holeReferenceID = 0
                                End If
                                ' Var2 is tested in order "y-", "z-", "x+", and the first match
                                ' wins. When none matches, the direction is left unset.
                                If zargenB.Var2.Contains("y-") Then
                                    useDrawer.drawerHoles(useDrawer.drawerHoles.Count - 1).holeDirection = New vec3DTC(0, -1, 0)
                                ElseIf zargenB.Var2.Contains("z-") Then
                                    'Boden
                                    useDrawer.drawerHoles(useDrawer.drawerHoles.Count - 1).holeDirection = New vec3DTC(0, 0, -1)
                                ElseIf zargenB.Var2.Contains("x+") Then
                                    useDrawer.drawerHoles(useDrawer.drawerHoles.Count - 1).holeDirection = New vec3DTC(-1, 0, 0)
                                End If
                                ' Each Var holds a label and a value. The label is removed before
                                ' parsing, so "Bohrtiefe=12" gives a depth of 12.
                                useDrawer.drawerHoles(useDrawer.drawerHoles.Count - 1).holeDepth = cabMath.valFromString(Replace(zargenB.Var3, "Bohrtiefe=", ""))
                                useDrawer.drawerHoles(useDrawer.drawerHoles.Count - 1).holeDiameter = cabMath.valFromString(Replace(zargenB.Var4, "Durchmesser=", ""))
                                useDrawer.drawerHoles(useDrawer.drawerHoles.Count - 1).holePosX = cabMath.valFromString(Replace(zargenB.Var5, "Abstand X=", ""))
                                useDrawer.drawerHoles(useDrawer.drawerHoles.Count - 1).holePosY = cabMath.valFromString(Replace(zargenB.Var6, "Abstand Y=", ""))
                                useDrawer.drawerHoles(useDrawer.drawerHoles.Count - 1).holePosZ = cabMath.valFromString(Replace(zargenB.Var7, "Abstand Z=", ""))
                            Next
                        End If
                        If bed.Count > 0 Then
                            Dim skipMAT As Boolean = False
                            Dim aSplitResult = Split(bed(0).Bedingung, "<")
                            Dim aSplitResultTmp = Split(bed(0).Bedingung, ">")
                            Dim bedingung As String = bed(0).Bedingung
                            ' Placeholders take the drawer's dimensions here, not the cabinet
                            ' area's.
                            bedingung = Replace(bedingung, "$B$", drawerWidth)
                            bedingung = Replace(bedingung, "$L$", drawerLength)
                            bedingung = Replace(bedingung, "$H$", drawerHeight)
                            ' -99992 stays as the result when a "$" survives the replacement, so
                            ' the equation is never solved. In that case, and for any result other
                            ' than -99991, skipMAT stays False.
                            Dim retVal As Double = -99992
                            If Not bedingung.Contains("$") Then
                                retVal = cabMath.solveEquation(bedingung)
                            End If
                            If retVal = -99992 Then
                                skipMAT = False
                            ElseIf retVal = -99991 Then
                                skipMAT = True
                            End If
                            ' Material from a condition is added only when the solver returns
                            ' exactly -99991.
                            If skipMAT = True Then
                                If zargenStueckPreisSet = False Then
                                    'Schublade zu List
                                    cabDrawing.addHWtoPartList(objStr & Replace(Mid(idList, 2), ";", ",") & "/" & drawerLength & "/" & drawerWidth & "/" & drawerHeight, 0, useDrawer.drawerDescription, 0, "", False)
                                    zargenStueckPreisSet = True
                                End If
                                ' One line at matPreis per counted piece. A count of 6 adds six
                                ' identical lines.
                                For i As Integer = 1 To CInt(useAnzahl)
                                    cabDrawing.addHWtoPartList(globalVars.m3NULLStr & cncZarge(0).matName & "/" & cncZarge(0).matText, cncZarge(0).matPreis, "", 0, "", False)
                                Next
                            End If
                        Else
                            ' Without a condition, the drawer line and the material are always
                            ' added, the same as when the condition passes.
                            If zargenStueckPreisSet = False Then
                                'Schublade zu List
                                cabDrawing.addHWtoPartList(objStr & Replace(Mid(idList, 2), ";", ",") & "/" & drawerLength & "/" & drawerWidth & "/" & drawerHeight, 0, useDrawer.drawerDescription, 0, "", False)
                                zargenStueckPreisSet = True
                            End If
                            For i As Integer = 1 To CInt(useAnzahl)
                                cabDrawing.addHWtoPartList(globalVars.m3NULLStr & cncZarge(0).matName & "/" & cncZarge(0).matText, cncZarge(0).matPreis, "", 0, "", False)
                            Next
                        End If
                    End If
                End If

            Next
        End If
    End Sub
End Module
