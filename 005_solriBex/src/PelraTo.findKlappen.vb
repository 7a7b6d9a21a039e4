' Checks whether a lid's linked hardware may be used, then builds its hole patterns, draws its
' extra volumes and adds its hardware to the parts list. Condition strings from the wizard lists
' get the drawer sizes and other values put in for their placeholders and are solved with
' cabMath.solveEquation. A failed check on any of the ten reference IDs marks the last part of the
' active cabinet as invalid and stops. Otherwise each reference entry tied to this lid and to the
' first ID is checked against its related entries, its material conditions and its machining
' conditions. The lid's patternHoles, TelteDex2017.Model1 and the parts list are all changed along
' the way.
Imports devDept.Geometry
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Labels
Imports devDept.Eyeshot.Translators
Imports devDept.Graphics
Imports System.Globalization.CultureInfo

Partial Public Module PelraTo
    ''' <summary>
    ''' refBottomIDs must hold at least ten entries, because indexes 0 to 9 are read without a
    ''' length check. The last entry of the active cabinet's part list is read for its transform
    ''' string and is the entry marked invalid, so it must be this lid's part when the sub is
    ''' called.
    ''' </summary>
    Sub findKlappen(ByVal refBottomIDs() As String, ByVal cabAreaInID As String, ByVal useLid As cncLid, ByVal drawerWidth As Double, ByVal drawerLength As Double, ByVal drawerHeight As Double, ByVal refZPos As Double)
        Dim partRelIDString As String = ""
        Dim objName As String = useLid.lidName
        ' Index of the last part in the active cabinet. An empty part list gives -1, which is not
        ' a valid index for the reads below.
        Dim partsList As Integer = cabParameterList(cabParameterActive).cabPartList.Count - 1
        ' Reference entries of this lid that are marked objektUnterteil = 1 and belong to the
        ' first reference ID. Only these are processed after the validity check.
        Dim foundObjIDList = (From p In dataWizzardMatRefList Where p.cabinetObjektID = objName And p.objektUnterteil = 1 And p.objektRelID = refBottomIDs(0)).ToList
        ' Each ID is wrapped in ";" on both sides so that Contains(";" & id & ";") only matches
        ' whole IDs. For example ";12;" is not found in ";112;". Entries 0 to 9 go into this
        ' string.
        partRelIDString = ";" & refBottomIDs(0) & ";" & refBottomIDs(1) & ";" & refBottomIDs(2) & ";" & refBottomIDs(3) & ";" & refBottomIDs(4) & ";" & refBottomIDs(5) & ";" & refBottomIDs(6) & ";" & refBottomIDs(7) & ";" & refBottomIDs(8) & ";" & refBottomIDs(9) & ";"
        ' First pass over the ten IDs. Any ID whose conditions fail ends the whole sub before
        ' holes, volumes or hardware are touched.
        For i As Integer = 0 To 9
            ' Empty or non-numeric IDs give Val = 0 and are skipped.
            If Val(refBottomIDs(i)) > 0 Then
                ' The key is built from the numeric value, so leading zeros vanish: "012" gives
                ' Val 12 and the key "M3Ding_12".
                Dim foundBedingungen = (From p In dataWizzardBedList Where p.objektID = "M3Ding_" & Val(refBottomIDs(i))).ToList
                Dim bedStatement As Boolean = True
                ' The last part's entry at m3OBJIDPartlist is split on "/". Fields 3 and 4 are
                ' used only when the split gives that many pieces.
                Dim sTrafoProp() As String = Split(cabParameterList(cabParameterActive).cabPartList(partsList).partListArray(m3OBJIDPartlist), "/")
                For Each BGRObjektBedingungen In foundBedingungen
                    Dim bedingungen As String = BGRObjektBedingungen.Bedingung
                    ' Replace is given a Double here, so the number becomes text by implicit
                    ' conversion and its decimal separator follows the current culture.
                    bedingungen = Replace(bedingungen, "$B$", drawerWidth)
                    bedingungen = Replace(bedingungen, "$L$", drawerLength)
                    bedingungen = Replace(bedingungen, "$H$", drawerHeight)
                    If sTrafoProp.Length > 4 Then
                        ' Mid from position 5 drops the first four characters of field 4, so
                        ' "abcd25" puts "25" in place of $GEW$.
                        bedingungen = Replace(bedingungen, "$GEW$", Mid(sTrafoProp(4), 5))
                    End If
                    ' $HOF$ also takes the drawer height, and $ASN$ is always set to 0.
                    bedingungen = Replace(bedingungen, "$HOF$", drawerHeight)
                    bedingungen = Replace(bedingungen, "$ASN$", 0)
                    Dim result As Double = -99992
                    ' A placeholder still left in the string cannot be solved, so the result stays
                    ' -99992 and the condition counts as failed.
                    If bedingungen.Contains("$") = False Then
                        result = cabMath.solveEquation(bedingungen)
                    End If
                    ' -99992 clears the flag and -99991 sets it. Any other result leaves the flag
                    ' as it was, so with several conditions the last sentinel result wins: -99992
                    ' followed by -99991 ends True.
                    If result = -99992 Then
                        bedStatement = False
                    ElseIf result = -99991 Then
                        bedStatement = True
                    End If
                Next
                ' The last part is flagged as too big, renamed "Ungültig" and its field 2 is
                ' emptied. Its lid also loses its holes, so no partial pattern remains after the
                ' early exit.
                If bedStatement = False Then
                    cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabPartList.Count - 1).partIsTooBig = True
                    cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabPartList.Count - 1).partNameFull = "Ungültig"
                    cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabPartList.Count - 1).partListArray(2) = ""
                    useLid.patternHoles.Clear()
                    Exit Sub
                End If
            End If
        Next
        Dim drawFirstPlanned As Boolean = False
        Dim refKlappenString As String = m3OBJStr
        If foundObjIDList.Count > 0 Then     'kombination mit anderen abdeckelementen ausschließen
            ' Holes are rebuilt from scratch on each call with matches, so repeated calls do not
            ' pile up duplicate patterns.
            useLid.patternHoles.Clear()
            For Each Objekt In foundObjIDList
                ' All entries of this lid that share the current entry's objektRelID, whatever
                ' their objektUnterteil. The current entry itself meets this filter, so the list
                ' is never empty.
                Dim foundObjIDAnzList = (From p In dataWizzardMatRefList Where p.cabinetObjektID = objName And p.objektRelID = Objekt.objektRelID).ToList
                Dim searchedObjID As Integer = -1
                Dim amountBaugruppe As String
                If foundObjIDAnzList.Count > 0 Then
                    ' amountBaugruppe is a String, so each multiplication below converts it to a
                    ' number and back.
                    amountBaugruppe = 1
                    For Each Anz In foundObjIDAnzList
                        If partRelIDString.Contains(";" & Anz.objektID & ";") = True Then
                            ' The count is the product of objektAnzahl over the related entries
                            ' whose IDs are among the ten. For example, counts 2 and 3 give 6, and
                            ' if none match the count stays 1.
                            amountBaugruppe = amountBaugruppe * Anz.objektAnzahl
                        End If
                    Next
                End If
                ' searchedObjID ends as an ID only when some related entry is missing from the ten
                ' IDs and no entry with objektUnterteil = 1 is among them. The first such missing
                ' entry ends the search.
                For Each SearchedObjekt In foundObjIDAnzList
                    If partRelIDString.Contains(";" & SearchedObjekt.objektID & ";") = False Then
                        searchedObjID = SearchedObjekt.objektID
                        ' This list does not depend on SearchedObjekt, so its result is the same
                        ' on every pass of the outer loop.
                        Dim foundKonstrukt = (From p In foundObjIDAnzList Where p.cabinetObjektID = objName And p.objektUnterteil = 1).ToList
                        If foundKonstrukt.Count > 0 Then
                            For Each Konstrukt In foundKonstrukt
                                If partRelIDString.Contains(";" & Konstrukt.objektID & ";") = True Then
                                    searchedObjID = -1
                                    Exit For
                                End If
                            Next
                        End If
                        If searchedObjID <> -1 Then
                            Exit For
                        End If
                    End If
                Next
                ' The entry is processed only when every related entry is present, or when one of
                ' its objektUnterteil = 1 entries is present.
                If searchedObjID = -1 Then
                    Dim foundMaterialien = (From p In dataWizzardMatDatenList Where p.matDatenId = Objekt.objektID).ToList
                    ' Without material data for this object there is nothing to draw or list, so
                    ' the next reference entry is taken.
                    If foundMaterialien.Count = 0 Then Continue For
                    Dim cabObj As cabArea = cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabPartList(Val(Replace(cabAreaInID, cabParameterActive & "_", ""))).idParentAreaprop)
                    ' cabObj is set to the area at Val(cabAreaInID). That area supplies the width,
                    ' depth, height, position and front count used from here on.
                    cabObj = cabParameterList(cabParameterActive).cabAreaList(Val(cabAreaInID))

                    Dim posMatX As Double = cabMath.valFromString(foundMaterialien(0).matPosX)
                    Dim posMatY As Double = cabMath.valFromString(foundMaterialien(0).matPosY)
                    Dim posMatZ As Double = cabMath.valFromString(foundMaterialien(0).matPosZ)
                    Dim lenMatX As Double = cabMath.valFromString(foundMaterialien(0).matLX)
                    ' A length that holds a placeholder is solved with the area's matching size:
                    ' $B$ takes the width for X, $L$ the depth for Y and $H$ the height for Z.
                    If InStr(foundMaterialien(0).matLX, "$") > 0 Then
                        lenMatX = cabMath.solveEquation(Replace(foundMaterialien(0).matLX, "$B$", cabObj.widthprop))
                    End If
                    Dim lenMatY As Double = cabMath.valFromString(foundMaterialien(0).matLY)
                    If InStr(foundMaterialien(0).matLY, "$") > 0 Then
                        lenMatY = cabMath.solveEquation(Replace(foundMaterialien(0).matLY, "$L$", cabObj.depthprop))
                    End If
                    Dim lenMatZ As Double = cabMath.valFromString(foundMaterialien(0).matLZ)
                    If InStr(foundMaterialien(0).matLZ, "$") > 0 Then
                        lenMatZ = cabMath.solveEquation(Replace(foundMaterialien(0).matLZ, "$H$", cabObj.heightprop))
                    End If

                    Dim strMatLX As Double = lenMatX
                    Dim strMatLY As Double = lenMatY
                    Dim strMatLZ As Double = lenMatZ
                    If lenMatX > 0 And strMatLX < strMatLY And strMatLX < strMatLZ Then
                    ElseIf lenMatX > 0 And strMatLZ < strMatLX And strMatLZ < strMatLY Then
                    End If
                    If foundMaterialien.Count > 0 Then
                        ' Material conditions are looked up by "M3Ding_" plus the material ID.
                        ' Only the first one found is evaluated.
                        Dim foundMaterialBedingungen = (From p In dataWizzardMatBedList Where p.objektID = "M3Ding_" & foundMaterialien(0).matDatenId).ToList
                        ' The machining steps are those whose ObjektID equals this reference
                        ' entry's objektID.
                        Dim foundMaterialArbeitungen = (From p In dataWizzardBearbeitungenList Where p.ObjektID = Objekt.objektID).ToList
                        If foundMaterialBedingungen.Count > 0 Then
                            ' Unlike the first pass, the flag starts False here, so the material
                            ' condition must solve to exactly -99991 to let anything through.
                            Dim bedStatement As Boolean = False
                            Dim bedArray() As String = Split(foundMaterialBedingungen(0).Bedingung, "<")
                            Dim varArray() As String = Split(foundMaterialBedingungen(0).Bedingung, ">")
                            Dim sTrafoProp() As String = Split(cabParameterList(cabParameterActive).cabPartList(partsList).partListArray(m3OBJIDPartlist), "/")
                            Dim bedingungen As String = foundMaterialBedingungen(0).Bedingung
                            bedingungen = Replace(bedingungen, "$B$", drawerWidth)
                            bedingungen = Replace(bedingungen, "$L$", drawerLength)
                            If sTrafoProp.Length > 3 Then
                                ' $H$ takes field 3 of the split transform string when it exists.
                                ' Otherwise it is the drawer height times the area's number of
                                ' fronts, for example 200 × 3 = 600.
                                bedingungen = Replace(bedingungen, "$H$", sTrafoProp(3))
                            Else
                                bedingungen = Replace(bedingungen, "$H$", drawerHeight * cabObj.cabAreaParameters.fronts.Count)
                            End If
                            If sTrafoProp.Length > 4 Then
                                bedingungen = Replace(bedingungen, "$GEW$", Mid(sTrafoProp(4), 5))
                            End If
                            bedingungen = Replace(bedingungen, "$HOF$", drawerHeight)
                            bedingungen = Replace(bedingungen, "$ASN$", 0)
                            Dim result As Double = -99992
                            If bedingungen.Contains("$") = False Then
                                result = cabMath.solveEquation(bedingungen)
                            End If
                            ' -99991 passes and every other result fails, including -99992 from
                            ' leftover placeholders.
                            If result = -99992 Then
                                bedStatement = False
                            ElseIf result = -99991 Then
                                bedStatement = True
                            End If
                            ' Holes, volumes and hardware for this entry are produced only when
                            ' the material condition passes.
                            If bedStatement = True Then
                                If foundMaterialArbeitungen.Count > 0 Then
                                    For Each Arbeitung In foundMaterialArbeitungen
                                        Dim bedStatemArbeit As Boolean = True
                                        Dim ObjektIDStatemArbeit As Boolean = True
                                        ' "und" is turned into "and" before solving. The branch
                                        ' without material conditions below does not make this
                                        ' replacement.
                                        Dim bedingungen2 As String = Replace(Arbeitung.Bedingung, "und", "and")
                                        ' An empty condition passes. A filled one fails only on
                                        ' -99992, so any other solved value lets the step run.
                                        If Arbeitung.Bedingung <> "" Then
                                            bedingungen2 = Replace(bedingungen2, "$B$", drawerWidth)
                                            bedingungen2 = Replace(bedingungen2, "$L$", drawerLength)
                                            If sTrafoProp.Length > 3 Then
                                                bedingungen2 = Replace(bedingungen2, "$H$", sTrafoProp(3))
                                            Else
                                                bedingungen2 = Replace(bedingungen2, "$H$", drawerHeight * cabObj.cabAreaParameters.fronts.Count)
                                            End If
                                            If sTrafoProp.Length > 4 Then
                                                bedingungen2 = Replace(bedingungen2, "$GEW$", Mid(sTrafoProp(4), 5))
                                            End If
                                            bedingungen2 = Replace(bedingungen2, "$HOF$", drawerHeight)
                                            bedingungen2 = Replace(bedingungen2, "$ASN$", 0)
                                            Dim result2 As Double = -99992
                                            If bedingungen2.Contains("$") = False Then
                                                result2 = cabMath.solveEquation(bedingungen2)
                                            End If
                                            If result2 = -99992 Then
                                                bedStatemArbeit = False
                                            End If
                                        End If
                                        ' The step list was filtered on this ObjektID, so this
                                        ' checks whether the current object is among the ten
                                        ' reference IDs.
                                        If Arbeitung.ObjektID <> "" Then
                                            If partRelIDString.Contains(";" & Arbeitung.ObjektID & ";") = False Then
                                                ObjektIDStatemArbeit = False
                                            End If
                                        End If
                                        If bedStatemArbeit = False Or ObjektIDStatemArbeit = False Then
                                            Continue For
                                        End If
                                        ' Hole patterns are added only while SwitchButtonItem1 is
                                        ' on and the mouse is not moving. Volumes are drawn
                                        ' regardless of both.
                                        If Arbeitung.Bearbeitung = "Klappe" And TelteDex2017.SwitchButtonItem1.Value = True And movingMouse = False Then
                                            useLid.patternHoles.Add(New cncHoles)
                                            ' The order of tests matters because the texts
                                            ' overlap. "Front 1 - Innen" must be tested before
                                            ' "Front 1", and "Front 1"/"Front 2" before "Front",
                                            ' or they would map to 2 or 1. Text matching none of
                                            ' them leaves holeReferenceID unset.
                                            If Arbeitung.Var1.Contains("Seite") = True Then
                                                useLid.patternHoles(useLid.patternHoles.Count - 1).holeReferenceID = 0
                                            ElseIf Arbeitung.Var1.Contains("Front 1 - Innen") = True Then
                                                useLid.patternHoles(useLid.patternHoles.Count - 1).holeReferenceID = 5
                                            ElseIf Arbeitung.Var1.Contains("Front 1") = True Then
                                                useLid.patternHoles(useLid.patternHoles.Count - 1).holeReferenceID = 2
                                            ElseIf Arbeitung.Var1.Contains("Front 2") = True Then
                                                useLid.patternHoles(useLid.patternHoles.Count - 1).holeReferenceID = 3
                                            ElseIf Arbeitung.Var1.Contains("Front") = True Then
                                                useLid.patternHoles(useLid.patternHoles.Count - 1).holeReferenceID = 1
                                            ElseIf Arbeitung.Var1.Contains("unten links") = True Then
                                                useLid.patternHoles(useLid.patternHoles.Count - 1).holeReferenceID = 4
                                            End If
                                            ' "=1" in Var8 shifts the reference by 20, so "Front
                                            ' 2" with that flag gives 23.
                                            If Arbeitung.Var8.Contains("=1") Then
                                                useLid.patternHoles(useLid.patternHoles.Count - 1).holeReferenceID += 20
                                            End If
                                            ' "x+" is tested before "x", so any other text
                                            ' containing x gives the negative X direction. Text
                                            ' matching none, such as "y+", leaves the direction
                                            ' unset.
                                            If Arbeitung.Var2.Contains("y-") Then
                                                useLid.patternHoles(useLid.patternHoles.Count - 1).holeDirection = New vec3DTC(0, -1, 0)
                                            ElseIf Arbeitung.Var2.Contains("z-") Then
                                                useLid.patternHoles(useLid.patternHoles.Count - 1).holeDirection = New vec3DTC(0, 0, -1)
                                            ElseIf Arbeitung.Var2.Contains("x+") Then
                                                useLid.patternHoles(useLid.patternHoles.Count - 1).holeDirection = New vec3DTC(1, 0, 0)
                                            ElseIf Arbeitung.Var2.Contains("x") Then
                                                useLid.patternHoles(useLid.patternHoles.Count - 1).holeDirection = New vec3DTC(-1, 0, 0)
                                            End If
                                            ' Var3 minus its "dx=" prefix. A value left starting
                                            ' with "=" is kept as an expression in holePosXEval; a
                                            ' plain number goes to holePosX.
                                            Dim varPosX As String = Replace(Arbeitung.Var3, "dx=", "")
                                            ' The remaining hole values are the Var fields with
                                            ' their labels removed: depth from Var6, diameter from
                                            ' Var7, Y from Var4 and Z from Var5.
                                            useLid.patternHoles(useLid.patternHoles.Count - 1).holeDepth = cabMath.valFromString(Replace(Arbeitung.Var6, "Tiefe=", ""))
                                            useLid.patternHoles(useLid.patternHoles.Count - 1).holeDiameter = cabMath.valFromString(Replace(Arbeitung.Var7, "Durchmesser=", ""))
                                            If varPosX.StartsWith("=") Then
                                                useLid.patternHoles(useLid.patternHoles.Count - 1).holePosXEval = varPosX
                                            Else
                                                useLid.patternHoles(useLid.patternHoles.Count - 1).holePosX = cabMath.valFromString(varPosX)
                                            End If
                                            useLid.patternHoles(useLid.patternHoles.Count - 1).holePosY = cabMath.valFromString(Replace(Arbeitung.Var4, "dy=", ""))
                                            useLid.patternHoles(useLid.patternHoles.Count - 1).holePosZ = cabMath.valFromString(Replace(Arbeitung.Var5, "dz=", ""))
                                        ElseIf Arbeitung.Bearbeitung = "Volumen" Then
                                            ' In volume steps Var6 to Var8 hold the offsets and
                                            ' Var3 to Var5 the sizes, the reverse of the hole
                                            ' fields.
                                            Dim strVolX As String = Replace(Arbeitung.Var6, "dx=", "")
                                            Dim strVolY As String = Replace(Arbeitung.Var7, "dy=", "")
                                            Dim strVolZ As String = Replace(Arbeitung.Var8, "dz=", "")
                                            Dim strDimX As String = Replace(Arbeitung.Var3, "DimX=", "")
                                            Dim strDimY As String = Replace(Arbeitung.Var4, "DimY=", "")
                                            Dim strDimZ As String = Replace(Arbeitung.Var5, "DimZ=", "")
                                            ' $LX$ takes the area width in the X offset and the X
                                            ' size. All six strings then get the area's variables
                                            ' through replaceVarInString before solving.
                                            strVolX = Replace(strVolX, "$LX$", cabObj.widthprop)
                                            strDimX = Replace(strDimX, "$LX$", cabObj.widthprop)
                                            strVolX = cabMath.replaceVarInString(strVolX, cabObj.idCAprop, cabParameterActive, 0)
                                            strVolY = cabMath.replaceVarInString(strVolY, cabObj.idCAprop, cabParameterActive, 0)
                                            strVolZ = cabMath.replaceVarInString(strVolZ, cabObj.idCAprop, cabParameterActive, 0)
                                            strDimX = cabMath.replaceVarInString(strDimX, cabObj.idCAprop, cabParameterActive, 0)
                                            strDimY = cabMath.replaceVarInString(strDimY, cabObj.idCAprop, cabParameterActive, 0)
                                            strDimZ = cabMath.replaceVarInString(strDimZ, cabObj.idCAprop, cabParameterActive, 0)
                                            Dim posVolX As Double = cabMath.solveEquation(strVolX)
                                            Dim posVolY As Double = cabMath.solveEquation(strVolY)
                                            Dim posVolZ As Double = cabMath.solveEquation(strVolZ)
                                            Dim dimVolX As Double = cabMath.solveEquation(strDimX)
                                            Dim dimVolY As Double = cabMath.solveEquation(strDimY)
                                            Dim dimVolZ As Double = cabMath.solveEquation(strDimZ)
                                            ' With "oben links" the offsets are taken from the
                                            ' area's origin and its top face, posZ + height. Any
                                            ' other Var1 text leaves the solved offsets as
                                            ' absolute values.
                                            If Arbeitung.Var1 = "Ebene XZ=oben links" Then
                                                posVolX += cabObj.posXprop
                                                posVolY += cabObj.posYprop
                                                posVolZ += cabObj.posZprop + cabObj.heightprop
                                            ElseIf Arbeitung.Var1 = "Ebene XZ=oben rechts" Then
                                                ' "oben rechts" moves X so the volume's right edge
                                                ' meets the area's right side: area X 0, width 600
                                                ' and size 100 put it at 500 plus the offset.
                                                posVolX += cabObj.posXprop + cabObj.widthprop - dimVolX
                                                posVolY += cabObj.posYprop
                                                posVolZ += cabObj.posZprop + cabObj.heightprop
                                            End If
                                            ' The entity count before and after drawPart shows
                                            ' whether an entity was added. Only then is the
                                            ' texture applied to the newest entity.
                                            Dim firstPoint As Integer = TelteDex2017.Model1.Entities.Count - 1
                                            Dim faceViewDir As String = "XZ"
                                            ' The view plane follows the thinnest size: X thinnest
                                            ' gives "YZ", Z thinnest gives "XY", and anything
                                            ' else, ties included, keeps "XZ". Sizes 18, 300, 400
                                            ' give "YZ".
                                            If dimVolX < dimVolY And dimVolX < dimVolZ Then
                                                faceViewDir = "YZ"
                                            End If
                                            If dimVolZ < dimVolY And dimVolZ < dimVolX Then
                                                faceViewDir = "XY"
                                            End If
                                            drawPart(posVolX, posVolY, posVolZ, dimVolX, dimVolY, dimVolZ, 0, "M3Ding_" & Arbeitung.Gruppe & "_" & Arbeitung.Kurzzeichen, faceViewDir, 0, "f0", 0, 0, 0, 0, 0, 0)
                                            Dim lastPoint As Integer = TelteDex2017.Model1.Entities.Count - 1

                                            If lastPoint <> firstPoint Then TelteDex2017.changeMatOnEntity(m3BaugruppenTexturPfad & Arbeitung.Textur, lastPoint)
                                            ' "Spiegeln=1" draws a second copy shifted by the area
                                            ' width minus the volume width. A first copy at 20
                                            ' with width 600 and size 100 puts the copy at 520.
                                            If Arbeitung.Var9 = "Spiegeln=1" Then
                                                firstPoint = TelteDex2017.Model1.Entities.Count - 1
                                                drawPart(posVolX + cabObj.widthprop - dimVolX, posVolY, posVolZ, dimVolX, dimVolY, dimVolZ, 0, "M3Ding_" & Arbeitung.Gruppe & "_" & Arbeitung.Kurzzeichen, faceViewDir, 0, "f0", 0, 0, 0, 0, 0, 0)
                                                lastPoint = TelteDex2017.Model1.Entities.Count - 1
                                                If lastPoint <> firstPoint Then TelteDex2017.changeMatOnEntity(m3BaugruppenTexturPfad & Arbeitung.Textur, lastPoint)
                                            End If

                                        End If
                                    Next
                                End If
                                If drawFirstPlanned = False Then
                                    drawFirstPlanned = True
                                End If
                                ' One hardware line per counted unit is added, so a count of 6
                                ' adds six identical entries.
                                For j As Integer = 1 To amountBaugruppe
                                    addHWtoPartList(m3NULLStr & foundMaterialien(0).matName & "/" & foundMaterialien(0).matText, foundMaterialien(0).matPreis, "", 0, "", False)
                                Next

                            End If
                        Else
                            ' Without material conditions there is no gate: steps, volumes and
                            ' hardware are produced whenever the entry passed the reference
                            ' checks.
                            If foundMaterialArbeitungen.Count > 0 Then
                                Dim sTrafoProp() As String = Split(cabParameterList(cabParameterActive).cabPartList(partsList).partListArray(m3OBJIDPartlist), "/")
                                For Each Arbeitung In foundMaterialArbeitungen
                                    Dim bedStatemArbeit As Boolean = True
                                    Dim ObjektIDStatemArbeit As Boolean = True
                                    ' Steps are checked as in the branch above, but the condition
                                    ' text is solved without turning "und" into "and".
                                    If Arbeitung.Bedingung <> "" Then
                                        Dim bedingungen2 As String = Arbeitung.Bedingung
                                        bedingungen2 = Replace(bedingungen2, "$B$", drawerWidth)
                                        bedingungen2 = Replace(bedingungen2, "$L$", drawerLength)
                                        If sTrafoProp.Length > 3 Then
                                            bedingungen2 = Replace(bedingungen2, "$H$", sTrafoProp(3))
                                        Else
                                            bedingungen2 = Replace(bedingungen2, "$H$", drawerHeight * cabObj.cabAreaParameters.fronts.Count)
                                        End If
                                        If sTrafoProp.Length > 4 Then
                                            bedingungen2 = Replace(bedingungen2, "$GEW$", Mid(sTrafoProp(4), 5))
                                        End If
                                        bedingungen2 = Replace(bedingungen2, "$HOF$", drawerHeight)
                                        bedingungen2 = Replace(bedingungen2, "$ASN$", 0)
                                        Dim result2 As Double = -99992
                                        If bedingungen2.Contains("$") = False Then
                                            result2 = cabMath.solveEquation(bedingungen2)
                                        End If
                                        If result2 = -99992 Then
                                            bedStatemArbeit = False
                                        End If
                                    End If
                                    If Arbeitung.ObjektID <> "" Then
                                        If partRelIDString.Contains(";" & Arbeitung.ObjektID & ";") = False Then
                                            ObjektIDStatemArbeit = False
                                        End If
                                    End If
                                    If bedStatemArbeit = False Or ObjektIDStatemArbeit = False Then
                                        Continue For
                                    End If
                                    ' Hole references and directions are chosen as in the branch
                                    ' above.
                                    If Arbeitung.Bearbeitung = "Klappe" And TelteDex2017.SwitchButtonItem1.Value = True And movingMouse = False Then
                                        useLid.patternHoles.Add(New cncHoles)
                                        If Arbeitung.Var1.Contains("Seite") = True Then
                                            useLid.patternHoles(useLid.patternHoles.Count - 1).holeReferenceID = 0
                                        ElseIf Arbeitung.Var1.Contains("Front 1 - Innen") = True Then
                                            useLid.patternHoles(useLid.patternHoles.Count - 1).holeReferenceID = 5
                                        ElseIf Arbeitung.Var1.Contains("Front 1") = True Then
                                            useLid.patternHoles(useLid.patternHoles.Count - 1).holeReferenceID = 2
                                        ElseIf Arbeitung.Var1.Contains("Front 2") = True Then
                                            useLid.patternHoles(useLid.patternHoles.Count - 1).holeReferenceID = 3
                                        ElseIf Arbeitung.Var1.Contains("Front") = True Then
                                            useLid.patternHoles(useLid.patternHoles.Count - 1).holeReferenceID = 1
                                        ElseIf Arbeitung.Var1.Contains("unten links") = True Then
                                            useLid.patternHoles(useLid.patternHoles.Count - 1).holeReferenceID = 4
                                        End If
                                        If Arbeitung.Var8.Contains("=1") Then
                                            useLid.patternHoles(useLid.patternHoles.Count - 1).holeReferenceID += 20
                                        End If
                                        If Arbeitung.Var2.Contains("y-") Then
                                            useLid.patternHoles(useLid.patternHoles.Count - 1).holeDirection = New vec3DTC(0, -1, 0)
                                        ElseIf Arbeitung.Var2.Contains("z-") Then
                                            useLid.patternHoles(useLid.patternHoles.Count - 1).holeDirection = New vec3DTC(0, 0, -1)
                                        ElseIf Arbeitung.Var2.Contains("x+") Then
                                            useLid.patternHoles(useLid.patternHoles.Count - 1).holeDirection = New vec3DTC(1, 0, 0)
                                        ElseIf Arbeitung.Var2.Contains("x") Then
                                            useLid.patternHoles(useLid.patternHoles.Count - 1).holeDirection = New vec3DTC(-1, 0, 0)
                                        End If
                                        useLid.patternHoles(useLid.patternHoles.Count - 1).holeDepth = cabMath.valFromString(Replace(Arbeitung.Var6, "Tiefe=", ""))
                                        useLid.patternHoles(useLid.patternHoles.Count - 1).holeDiameter = cabMath.valFromString(Replace(Arbeitung.Var7, "Durchmesser=", ""))
                                        ' Here X is always read as a number, so a value starting
                                        ' with "=" is not kept as an expression.
                                        useLid.patternHoles(useLid.patternHoles.Count - 1).holePosX = cabMath.valFromString(Replace(Arbeitung.Var3, "dx=", ""))
                                        useLid.patternHoles(useLid.patternHoles.Count - 1).holePosY = cabMath.valFromString(Replace(Arbeitung.Var4, "dy=", ""))
                                        useLid.patternHoles(useLid.patternHoles.Count - 1).holePosZ = cabMath.valFromString(Replace(Arbeitung.Var5, "dz=", ""))
                                    ElseIf Arbeitung.Bearbeitung = "Volumen" Then
                                        ' Volume offsets and sizes in this branch are plain
                                        ' numbers. No placeholders or area variables are put in,
                                        ' and nothing is solved.
                                        Dim posVolX As Double, posVolY As Double, posVolZ As Double
                                        posVolX = cabMath.valFromString(Replace(Arbeitung.Var6, "dx=", ""))
                                        posVolY = cabMath.valFromString(Replace(Arbeitung.Var7, "dy=", ""))
                                        posVolZ = cabMath.valFromString(Replace(Arbeitung.Var8, "dz=", ""))
                                        Dim dimVolX As Double, dimVolY As Double, dimVolZ As Double
                                        dimVolX = cabMath.valFromString(Replace(Arbeitung.Var3, "DimX=", ""))
                                        dimVolY = cabMath.valFromString(Replace(Arbeitung.Var4, "DimY=", ""))
                                        dimVolZ = cabMath.valFromString(Replace(Arbeitung.Var5, "DimZ=", ""))
                                        ' The anchoring to the area's top left or top right corner
                                        ' works as in the branch above.
                                        If Arbeitung.Var1 = "Ebene XZ=oben links" Then
                                            posVolX += cabObj.posXprop
                                            posVolY += cabObj.posYprop
                                            posVolZ += cabObj.posZprop + cabObj.heightprop
                                        ElseIf Arbeitung.Var1 = "Ebene XZ=oben rechts" Then
                                            posVolX += cabObj.posXprop + cabObj.widthprop - dimVolX
                                            posVolY += cabObj.posYprop
                                            posVolZ += cabObj.posZprop + cabObj.heightprop
                                        End If
                                        ' The entity count before drawing again decides whether a
                                        ' texture is applied after drawPart.
                                        Dim firstPoint As Integer = TelteDex2017.Model1.Entities.Count - 1
                                        Dim faceViewDir As String = "XZ"
                                        If dimVolX < dimVolY And dimVolX < dimVolZ Then
                                            faceViewDir = "YZ"
                                        End If
                                        If dimVolZ < dimVolY And dimVolZ < dimVolX Then
                                            faceViewDir = "XY"
                                        End If
                                        drawPart(posVolX, posVolY, posVolZ, dimVolX, dimVolY, dimVolZ, 0, "M3Ding_" & Arbeitung.Gruppe & "_" & Arbeitung.Kurzzeichen, faceViewDir, 0, "f0", 0, 0, 0, 0, 0, 0)
                                        Dim lastPoint As Integer = TelteDex2017.Model1.Entities.Count - 1

                                        If lastPoint <> firstPoint Then TelteDex2017.changeMatOnEntity(m3BaugruppenTexturPfad & Arbeitung.Textur, lastPoint)
                                        ' The mirrored copy is compared against the count taken
                                        ' before the first copy was drawn.
                                        If Arbeitung.Var9 = "Spiegeln=1" Then
                                            drawPart(posVolX + cabObj.widthprop - dimVolX, posVolY, posVolZ, dimVolX, dimVolY, dimVolZ, 0, "M3Ding_" & Arbeitung.Gruppe & "_" & Arbeitung.Kurzzeichen, faceViewDir, 0, "f0", 0, 0, 0, 0, 0, 0)
                                            lastPoint = TelteDex2017.Model1.Entities.Count - 1
                                            If lastPoint <> firstPoint Then TelteDex2017.changeMatOnEntity(m3BaugruppenTexturPfad & Arbeitung.Textur, lastPoint)
                                        End If

                                    End If
                                Next
                            End If
                            If drawFirstPlanned = False Then
                                drawFirstPlanned = True
                            End If
                            ' Hardware lines are added as in the branch above, once per counted
                            ' unit.
                            For j As Integer = 1 To amountBaugruppe
                                addHWtoPartList(m3NULLStr & foundMaterialien(0).matName & "/" & foundMaterialien(0).matText, foundMaterialien(0).matPreis, "", 0, "", False)
                            Next
                        End If
                    End If
                End If
            Next
        End If

    End Sub

End Module
