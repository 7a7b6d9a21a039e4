' Checks a set of up to ten selected object IDs against drawer dimensions and, if they pass, turns
' the matching material and machining records into CNC holes, drawn 3D parts and parts-list
' entries. First, each nonzero ID's conditions are filled with the drawer sizes and evaluated
' through cabMath.solveEquation. Any failing ID marks the newest part of the active cabinet as
' invalid and stops. Otherwise each material reference under the first ID is filtered by which
' child IDs are selected, and its machining records are processed. "Schubkasten" records append
' holes to useDrawer, and "Volumen" records are positioned in the cabinet area and drawn into
' TelteDex2017.Model1, optionally with a mirrored copy. All state is shared through module-level
' lists, so the last entry of cabPartList must be the part being configured when this is called.
Imports devDept.Eyeshot
Imports devDept.Geometry

Partial Public Module PelraTo

    ''' <summary>
    ''' refBottomIDs must hold at least ten entries, because indexes 0 to 9 are read directly. Index
    ''' 0 is the key for the top-level material references. The left gap (referencePosXL2 -
    ''' referencePosXL1) is added to every relative X. The right gap (referencePosXR2 -
    ''' referencePosXR1) is used only when mirroring. referencePosXR1 - referencePosXL2 later
    ''' replaces drawerWidth. Since VB parameters are ByVal by default, that reassignment stays
    ''' local to this call.
    ''' </summary>
    Public Sub findZargen(refBottomIDs() As String, cabAreaInID As String, useDrawer As cncDrawers, drawerWidth As Double, drawerLength As Double, drawerHeight As Double, refZPos As Double, referencePosXL1 As Double, referencePosXL2 As Double,
                          referencePosXR1 As Double, referencePosXR2 As Double, referencePosY1 As Double)

        Dim refTempStr As String = ""
        ' Top-level material references are those whose objektBedingung equals the first ID. They
        ' are gathered before the condition check but are used only when every ID passes.
        Dim refTempBottomList As List(Of BGRObjektMatReferenz) = dataWizzardMatRefList.Where(Function(p) p.objektBedingung = refBottomIDs(0)).ToList()
        ' Builds a ';'-delimited list of the first ten IDs so that membership can be tested with
        ' ";id;". For example, "12","0","7" gives ";12;0;7;", and removing ";0;" leaves ";12;7;".
        refTempStr = ";" & refBottomIDs(0) & ";" & refBottomIDs(1) & ";" & refBottomIDs(2) & ";" & refBottomIDs(3) & ";" & refBottomIDs(4) & ";" & refBottomIDs(5) & ";" & refBottomIDs(6) & ";" & refBottomIDs(7) & ";" & refBottomIDs(8) & ";" & refBottomIDs(9) & ";"
        refTempStr = Replace(refTempStr, ";0;", ";")

        ' Val returns 0 for "0", for an empty string and for text that does not start with a
        ' number, so those slots are skipped without any condition lookup.
        For i = 0 To 9
            If Val(refBottomIDs(i)) > 0 Then
                ' The conditions are looked up by the ID value at array position i.
                ' ToList runs the query before i changes.
                Dim refObjektBedingungenList As List(Of BGRObjektBedingungen) = dataWizzardBedList.Where(Function(p) p.objektID = Val(refBottomIDs(i))).ToList()
                ' Starting at True means an ID that has no condition records passes.
                Dim bedIsOK As Boolean = True
                ' The newest part's entry at m3OBJIDPartlist is split on "/". Element 4, from its
                ' fifth character on, supplies the $GEW$ value; for example, Mid("abcd12", 5)
                ' gives "12".
                Dim refHardwareArray() As String = Split(cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabPartList.Count - 1).partListArray(m3OBJIDPartlist), "/")
                ' The loop ends with True as soon as one condition returns -99991. Otherwise it is
                ' False if any condition returned -99992, and True if none did. Other results
                ' leave the flag unchanged.
                For Each bedItem In refObjektBedingungenList

                    Dim bedingungsString As String = bedItem.Bedingung
                    ' Numeric values are turned into text by VB's implicit conversion before
                    ' substitution, so the expression carries them in the current culture's number
                    ' format.
                    bedingungsString = Replace(bedingungsString, "$B$", drawerWidth)
                    bedingungsString = Replace(bedingungsString, "$L$", drawerLength)
                    bedingungsString = Replace(bedingungsString, "$H$", drawerHeight)
                    If refHardwareArray.Length > 4 Then
                        ' When the hardware array has five or fewer elements, $GEW$ is left in
                        ' place, and the "$" check below then treats the condition as failed.
                        bedingungsString = Replace(bedingungsString, "$GEW$", Mid(refHardwareArray(4), 5))
                    End If
                    ' $HOF$ receives the same height as $H$, and $ASN$ is always replaced by 0.
                    bedingungsString = Replace(bedingungsString, "$HOF$", drawerHeight)
                    bedingungsString = Replace(bedingungsString, "$ASN$", 0)

                    ' The preset value equals the failure value that is tested below. A string
                    ' that still holds any "$" placeholder, such as an unknown token, is therefore
                    ' never solved and counts as failed.
                    Dim bedRes As Double = -99992
                    If Not (bedingungsString.Contains("$")) Then
                        bedRes = cabMath.solveEquation(bedingungsString)
                    End If

                    If bedRes = -99992 Then
                        bedIsOK = False
                    Else
                        If bedRes = -99991 Then
                            bedIsOK = True
                            Exit For
                        End If
                    End If
                Next

                ' One failing ID ends the whole call. The newest part is flagged too big, renamed
                ' "Ungültig" and has its entry 2 cleared. No holes, drawings or parts-list lines
                ' are produced, and the remaining IDs are not checked.
                If bedIsOK = False Then
                    cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabPartList.Count - 1).partIsTooBig = True
                    cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabPartList.Count - 1).partNameFull = "Ungültig"
                    cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabPartList.Count - 1).partListArray(2) = ""
                    Exit Sub
                End If
            End If
        Next

        ' Several top-level references may pass, but this flag keeps the combined hardware line to
        ' one per call.
        Dim refHardwareDrawerAdded As Boolean = False
        Dim refHWString As String = m3OBJStr
        ' With no top-level references nothing below runs. drawerHoles is then not cleared and
        ' keeps its earlier contents.
        If refTempBottomList.Count > 0 Then
            ' Holes are rebuilt from scratch on each call that has references, so repeated calls
            ' do not accumulate duplicates.
            useDrawer.drawerHoles.Clear()
            For Each itemRef In refTempBottomList
                ' Children are the material references whose objektBedingung equals this
                ' reference's objektID.
                Dim refItemMatInObjektList As List(Of BGRObjektMatReferenz) = dataWizzardMatRefList.Where(Function(p) p.objektBedingung = itemRef.objektID).ToList()
                ' The multiplier is the product of objektAnzahl over all selected children. For
                ' example, selected children with counts 2 and 3 give 1*2*3 = 6. It is kept in a
                ' String and converted back when it bounds the parts-list loops at the end.
                Dim refItemAnzahl As String

                ' -1 means no blocking child has been found. The loop below stores the numeric ID
                ' of the first unselected child that has no selected sub-entry, and a non-numeric
                ' ID gives 0, which also blocks.
                Dim refMatWidth As Integer = -1
                If refItemMatInObjektList.Count > 0 Then
                    refItemAnzahl = 1
                    For Each itemMat In refItemMatInObjektList
                        If (refTempStr.Contains(";" & itemMat.objektID & ";")) Then
                            refItemAnzahl = refItemAnzahl * Val(itemMat.objektAnzahl)
                        End If
                    Next
                End If

                ' A child that is not selected blocks this reference, unless another entry in the
                ' same child list has that child's ID as its objektBedingung and is itself
                ' selected.
                For Each itemMat In refItemMatInObjektList
                    If Not (refTempStr.Contains(";" & itemMat.objektID & ";")) Then

                        refMatWidth = Val(itemMat.objektID)

                        ' Sub-entries are searched only within this reference's child list, not
                        ' within the whole dataWizzardMatRefList.
                        Dim itemMatInObjektListSR As List(Of BGRObjektMatReferenz) = refItemMatInObjektList.Where(Function(p) p.objektBedingung = itemMat.objektID).ToList()
                        If (itemMatInObjektListSR.Count > 0) Then
                            For Each itemMatSR In itemMatInObjektListSR
                                If (refTempStr.Contains(";" & itemMatSR.objektID & ";")) Then
                                    refMatWidth = -1
                                    Exit For
                                End If
                            Next
                        End If

                        ' Once a blocking child is found, the search stops and the value stays
                        ' non-negative, which skips the material processing below.
                        If Not (refMatWidth = -1) Then
                            Exit For
                        End If
                    End If
                Next

                ' Processing needs both conditions: no blocking child, and at least one material
                ' data record for this reference's objektMatID. Only the first such record is used
                ' from here on.
                If (refMatWidth = -1) AndAlso dataWizzardMatDatenList.Any(Function(p) p.matBedingungID = itemRef.objektMatID) Then
                    Dim refItemMatDatenList As List(Of BGRObjektMatDaten) = dataWizzardMatDatenList.Where(Function(p) p.matBedingungID = itemRef.objektMatID).ToList()
                    ' The area index is taken from cabAreaInID by removing every "<active+1>_"
                    ' occurrence. For example, with cabParameterActive = 0, "1_3" becomes "3",
                    ' giving index 3. The same index is used for both cabPartList and cabAreaList.
                    Dim areaID As Integer = CInt(Val(Replace(cabAreaInID, (cabParameterActive + 1).ToString & "_", "")))
                    Dim areaIDParent As Integer = cabParameterList(cabParameterActive).cabPartList(areaID).idParentAreaprop
                    Dim moduleCabArea As cabArea = cabParameterList(cabParameterActive).cabAreaList(areaID)
                    Dim partPosX As Double = cabMath.valFromString(refItemMatDatenList(0).matPosX)
                    Dim partPosY As Double = cabMath.valFromString(refItemMatDatenList(0).matPosY)
                    Dim partPosZ As Double = cabMath.valFromString(refItemMatDatenList(0).matPosZ)
                    Dim partLX As Double = cabMath.valFromString(refItemMatDatenList(0).matLX)
                    Dim partMatName As String = refItemMatDatenList(0).matName
                    ' Sizes given as expressions are solved against the area. For example, a matLX
                    ' of "$B$-36" with an area width of 600 is passed to solveEquation as
                    ' "600-36". Only $B$ is replaced here, only $L$ for LY and only $H$ for LZ.
                    If (InStr(refItemMatDatenList(0).matLX, "$") > 0) Then
                        partLX = cabMath.solveEquation(Replace(refItemMatDatenList(0).matLX, "$B$", moduleCabArea.widthprop))
                    End If
                    Dim partLY As Double = cabMath.valFromString(refItemMatDatenList(0).matLY)
                    If (InStr(refItemMatDatenList(0).matLY, "$") > 0) Then
                        partLY = cabMath.solveEquation(Replace(refItemMatDatenList(0).matLY, "$L$", moduleCabArea.depthprop))
                    End If
                    Dim partLZ As Double = cabMath.valFromString(refItemMatDatenList(0).matLZ)
                    If (InStr(refItemMatDatenList(0).matLZ, "$") > 0) Then
                        partLZ = cabMath.solveEquation(Replace(refItemMatDatenList(0).matLZ, "$H$", moduleCabArea.heightprop))
                    End If

                    Dim partLXlength As Double = partLX
                    Dim partLYlength As Double = partLY
                    Dim partLZlength As Double = partLZ
                    If (partLX > 0 And partLXlength < partLYlength And partLXlength < partLZlength) Then

                    ElseIf (partLX > 0 And partLZlength < partLXlength And partLZlength < partLYlength) Then


                    End If

                    ' This list cannot be empty here, because the Any test above required a
                    ' matching record.
                    If (refItemMatDatenList.Count > 0) Then

                        ' The sentinels start outside any expected range, so the first drawn
                        ' volume sets both the upper and lower bound. They are reset for each
                        ' top-level reference.
                        Dim drawerMaxHeight As Double = -99999
                        Dim drawerMinHeight As Double = 99999
                        ' The material condition is looked up by the first material record's
                        ' matBedMatID, and only the first matching condition is evaluated.
                        Dim refTempMatBed As List(Of BGRMatBedingungen) = dataWizzardMatBedList.Where(Function(p) p.matBedingungID = refItemMatDatenList(0).matBedMatID).ToList()
                        ' Every top-level reference was selected by objektBedingung =
                        ' refBottomIDs(0), so this lookup returns the same machining records for
                        ' each of them.
                        Dim refTempDrawerBearbeitung As List(Of BGRObjektBearbeitungen) = dataWizzardBearbeitungenList.Where(Function(p) p.ObjektBedingungID = itemRef.objektBedingung).ToList()
                        ' Unlike the first check, this array comes from entry 2 of the newest
                        ' part. $GEW$ is taken from element 3 from the seventh character on, and
                        ' only when there are more than seven elements.
                        Dim drawerHWArray() As String = Split(cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabPartList.Count - 1).partListArray(2), "/")

                        ' From here on the width is the inner span between the left and right
                        ' references. For example, XL2 = 19 and XR1 = 581 give 562. This value
                        ' feeds $B$, $LX$ and the hardware line.
                        drawerWidth = referencePosXR1 - referencePosXL2

                        ' With a material condition, the machining records run only when that
                        ' condition passes, and each record may carry its own condition. Without
                        ' one, the Else path runs the records, checking only their ObjektID.
                        If (refTempMatBed.Count > 0) Then

                            ' Here the flag starts False, so the result must be exactly -99991 to
                            ' pass. Any other value, including one that is neither sentinel,
                            ' rejects this material.
                            Dim bedIsOK As Boolean = False

                            Dim vergleichZeichen() As String = Split(refTempMatBed(0).Bedingung, "<")
                            Dim vergleichZeichen2() As String = Split(refTempMatBed(0).Bedingung, ">")

                            Dim bedingungsString As String = refTempMatBed(0).Bedingung
                            bedingungsString = Replace(bedingungsString, "$B$", drawerWidth)
                            bedingungsString = Replace(bedingungsString, "$L$", drawerLength)
                            bedingungsString = Replace(bedingungsString, "$H$", drawerHeight)
                            If drawerHWArray.Length > 7 Then
                                bedingungsString = Replace(bedingungsString, "$GEW$", Mid(drawerHWArray(3), 7))
                            End If
                            bedingungsString = Replace(bedingungsString, "$HOF$", drawerHeight)
                            bedingungsString = Replace(bedingungsString, "$ASN$", 0)

                            Dim bedRes As Double = -99992
                            If Not (bedingungsString.Contains("$")) Then
                                bedRes = cabMath.solveEquation(bedingungsString)
                            End If

                            If bedRes = -99992 Then
                                bedIsOK = False
                            Else
                                If bedRes = -99991 Then
                                    bedIsOK = True
                                End If
                            End If

                            ' When the material condition fails, nothing is drawn or listed for
                            ' this reference, and the hardware line is not added by it.
                            If bedIsOK = True Then

                                If refTempDrawerBearbeitung.Count > 0 Then
                                    For Each bearbeitung In refTempDrawerBearbeitung
                                        Dim bedingungsIsOK As Boolean = True
                                        Dim objectIsOK As Boolean = True

                                        ' An empty per-record condition imposes no check. A
                                        ' non-empty one fails only on -99992, so every other
                                        ' result, including -99991, lets the record run.
                                        If Not bearbeitung.Bedingung = "" Then
                                            Dim bedingungsString2 As String = bearbeitung.Bedingung
                                            bedingungsString2 = Replace(bedingungsString2, "$B$", drawerWidth)
                                            bedingungsString2 = Replace(bedingungsString2, "$L$", drawerLength)
                                            bedingungsString2 = Replace(bedingungsString2, "$H$", drawerHeight)
                                            If drawerHWArray.Length > 7 Then
                                                bedingungsString2 = Replace(bedingungsString2, "$GEW$", Mid(drawerHWArray(3), 7))
                                            End If
                                            bedingungsString2 = Replace(bedingungsString2, "$HOF$", drawerHeight)
                                            bedingungsString2 = Replace(bedingungsString2, "$ASN$", 0)

                                            Dim bedRes2 As Double = -99992
                                            If Not (bedingungsString2.Contains("$")) Then
                                                bedRes2 = cabMath.solveEquation(bedingungsString2)
                                            End If
                                            If bedRes2 = -99992 Then
                                                bedingungsIsOK = False
                                            End If
                                        End If

                                        ' A record with an ObjektID applies only when that ID is
                                        ' among the selected ones; an empty ObjektID applies
                                        ' always.
                                        If Not bearbeitung.ObjektID = "" Then
                                            If Not (refTempStr.Contains(";" & bearbeitung.ObjektID & ";")) Then
                                                objectIsOK = False
                                            End If
                                        End If

                                        If Not (bedingungsIsOK = False Or objectIsOK = False) Then

                                            ' Holes are created only while SwitchButtonItem1 is on
                                            ' and movingMouse is False. A "Volumen" record is
                                            ' handled whatever these flags are.
                                            If bearbeitung.Bearbeitung = "Schubkasten" And TelteDex2017.SwitchButtonItem1.Value = True And movingMouse = False Then
                                                ' The hole is appended first and then filled through
                                                ' the last index, so each field assignment below
                                                ' targets this new entry.
                                                useDrawer.drawerHoles.Add(New cncHoles)
                                                ' Test order matters because the checks are
                                                ' substring matches. "Front 1 - Innen" must be
                                                ' tested before "Front 1", and both before "Front".
                                                ' For example, "Front 1 - Innen" gets 5 and not 2 or
                                                ' 1.
                                                If bearbeitung.Var1.Contains("Seite") Then
                                                    useDrawer.drawerHoles(useDrawer.drawerHoles.Count - 1).holeReferenceID = 0
                                                ElseIf bearbeitung.Var1.Contains("Front 1 - Innen") Then
                                                    useDrawer.drawerHoles(useDrawer.drawerHoles.Count - 1).holeReferenceID = 5
                                                ElseIf bearbeitung.Var1.Contains("Front 1") Then
                                                    useDrawer.drawerHoles(useDrawer.drawerHoles.Count - 1).holeReferenceID = 2
                                                ElseIf bearbeitung.Var1.Contains("Front 2") Then
                                                    useDrawer.drawerHoles(useDrawer.drawerHoles.Count - 1).holeReferenceID = 3
                                                ElseIf bearbeitung.Var1.Contains("Front") Then
                                                    useDrawer.drawerHoles(useDrawer.drawerHoles.Count - 1).holeReferenceID = 1
                                                ElseIf bearbeitung.Var1.Contains("unten links") Then
                                                    useDrawer.drawerHoles(useDrawer.drawerHoles.Count - 1).holeReferenceID = 4
                                                End If

                                                ' A Var8 containing "=1" shifts the reference ID by
                                                ' 20. For example, "Front 2" with Var8 "X=1" gives
                                                ' 23.
                                                If bearbeitung.Var8.Contains("=1") Then
                                                    useDrawer.drawerHoles(useDrawer.drawerHoles.Count - 1).holeReferenceID = useDrawer.drawerHoles(useDrawer.drawerHoles.Count - 1).holeReferenceID + 20
                                                End If

                                                ' "y-" is tested before the bare "x" test, so a Var2
                                                ' containing both resolves to -Y. Any Var2
                                                ' containing "x" gives -X. A Var2 matching none of
                                                ' these leaves holeDirection unset here.
                                                If bearbeitung.Var2.Contains("y-") Then
                                                    useDrawer.drawerHoles(useDrawer.drawerHoles.Count - 1).holeDirection = New vec3DTC(0, -1, 0)
                                                ElseIf bearbeitung.Var2.Contains("z-") Then
                                                    useDrawer.drawerHoles(useDrawer.drawerHoles.Count - 1).holeDirection = New vec3DTC(0, 0, -1)
                                                ElseIf bearbeitung.Var2.Contains("x") Then
                                                    useDrawer.drawerHoles(useDrawer.drawerHoles.Count - 1).holeDirection = New vec3DTC(-1, 0, 0)
                                                End If
                                                ' The prefixes "Tiefe=", "Durchmesser=", "dx=",
                                                ' "dy=" and "dz=" are removed before conversion, so
                                                ' each field holds the bare number text.
                                                useDrawer.drawerHoles(useDrawer.drawerHoles.Count - 1).holeDepth = cabMath.valFromString(Replace(bearbeitung.Var6, "Tiefe=", ""))
                                                useDrawer.drawerHoles(useDrawer.drawerHoles.Count - 1).holeDiameter = cabMath.valFromString(Replace(bearbeitung.Var7, "Durchmesser=", ""))
                                                useDrawer.drawerHoles(useDrawer.drawerHoles.Count - 1).holePosX = cabMath.valFromString(Replace(bearbeitung.Var3, "dx=", ""))
                                                ' A value starting with "dx==" is also stored as an
                                                ' expression. For example, "dx==$LX$/2" leaves
                                                ' "=$LX$/2" in holePosXEval, while holePosX still
                                                ' gets whatever valFromString returns for that text.
                                                If (bearbeitung.Var3.StartsWith("dx==")) Then
                                                    useDrawer.drawerHoles(useDrawer.drawerHoles.Count - 1).holePosXEval = Replace(bearbeitung.Var3, "dx=", "")
                                                End If
                                                useDrawer.drawerHoles(useDrawer.drawerHoles.Count - 1).holePosY = cabMath.valFromString(Replace(bearbeitung.Var4, "dy=", ""))
                                                useDrawer.drawerHoles(useDrawer.drawerHoles.Count - 1).holePosZ = cabMath.valFromString(Replace(bearbeitung.Var5, "dz=", ""))
                                            ElseIf bearbeitung.Bearbeitung = "Volumen" Then

                                                ' In volume records Var3 to Var5 hold the dimensions
                                                ' and Var6 to Var8 the relative position. Var8
                                                ' therefore means something different here than in
                                                ' hole records.
                                                Dim drawerPosXStr As String = Replace(bearbeitung.Var6, "dx=", "")
                                                Dim drawerPosYStr As String = Replace(bearbeitung.Var7, "dy=", "")
                                                Dim drawerPosZStr As String = Replace(bearbeitung.Var8, "dz=", "")
                                                Dim drawerDimXStr As String = Replace(bearbeitung.Var3, "DimX=", "")
                                                Dim drawerDimYStr As String = Replace(bearbeitung.Var4, "DimY=", "")
                                                Dim drawerDimZStr As String = Replace(bearbeitung.Var5, "DimZ=", "")


                                                ' The left gap is appended as "+gap", with any
                                                ' decimal comma turned into a point, and then $LX$
                                                ' becomes the inner width. For example, "$LX$/2"
                                                ' with a gap of 19 and a width of 562 becomes
                                                ' "562/2+19".
                                                drawerPosXStr = Replace(drawerPosXStr & "+" & Replace((referencePosXL2 - referencePosXL1).ToString, ",", "."), "$LX$", drawerWidth)

                                                drawerDimXStr = Replace(drawerDimXStr, "$LX$", drawerWidth)

                                                'Position mit Variabeln anpassen
                                                drawerPosXStr = cabMath.replaceVarInString(drawerPosXStr, moduleCabArea.idCAprop, cabParameterActive, 0)
                                                drawerPosYStr = cabMath.replaceVarInString(drawerPosYStr, moduleCabArea.idCAprop, cabParameterActive, 0)
                                                drawerPosZStr = cabMath.replaceVarInString(drawerPosZStr, moduleCabArea.idCAprop, cabParameterActive, 0)
                                                ' The dimension string gets the same variable
                                                ' replacement as the positions but is stored in a
                                                ' separate variable; only this replaced form is
                                                ' solved below.
                                                Dim drawerDimXEvalStr As String = cabMath.replaceVarInString(drawerDimXStr, moduleCabArea.idCAprop, cabParameterActive, 0)
                                                drawerDimYStr = cabMath.replaceVarInString(drawerDimYStr, moduleCabArea.idCAprop, cabParameterActive, 0)
                                                drawerDimZStr = cabMath.replaceVarInString(drawerDimZStr, moduleCabArea.idCAprop, cabParameterActive, 0)

                                                ' These are still relative to the area. The plane
                                                ' offsets and the front offset below turn them into
                                                ' model coordinates.
                                                Dim drawerPosX As Double = cabMath.solveEquation(drawerPosXStr)
                                                Dim drawerPosY As Double = cabMath.solveEquation(drawerPosYStr)
                                                Dim drawerPosZ As Double = cabMath.solveEquation(drawerPosZStr)
                                                Dim drawerDimXEval As Double = cabMath.solveEquation(drawerDimXEvalStr)
                                                Dim drawerDimY As Double = cabMath.solveEquation(drawerDimYStr)
                                                Dim drawerDimZ As Double = cabMath.solveEquation(drawerDimZStr)

                                                ' "oben links" measures Z from the top of the area,
                                                ' that is posZ + height. "unten links" adds posZ and
                                                ' then refZPos - posZ, which nets to relZ + refZPos;
                                                ' for example, -20 with refZPos 100 gives 80. Any
                                                ' other Var1 leaves X, Y and Z relative.
                                                If (bearbeitung.Var1 = "Ebene XZ=oben links") Then
                                                    drawerPosX += moduleCabArea.posXprop
                                                    drawerPosY += referencePosY1
                                                    drawerPosZ += moduleCabArea.posZprop
                                                    drawerPosZ += moduleCabArea.heightprop
                                                ElseIf (bearbeitung.Var1 = "Ebene XZ=unten links") Then
                                                    drawerPosX += moduleCabArea.posXprop
                                                    drawerPosY += referencePosY1
                                                    drawerPosZ += moduleCabArea.posZprop
                                                    drawerPosZ += (refZPos - moduleCabArea.posZprop)
                                                End If

                                                Dim drawerFrontOffset As Double = 0

                                                ' Which front sets the offset is decided in order:
                                                ' the area's own fronts, then the parent area's
                                                ' fronts when idCI = 1, then a fixed share of the
                                                ' depth when idCI = 1. Cabinet angles other than 0,
                                                ' 90 and 270 leave the offset at 0.
                                                If openFront = True Then
                                                    If moduleCabArea.idFrontprop.Count > 0 Then
                                                        For Each frontId In moduleCabArea.idFrontprop
                                                            ' The Z comparisons are strict, so a volume sitting
                                                            ' exactly on a front's lower or upper edge matches
                                                            ' no front. A front counts only when its open angle
                                                            ' is 0. When several fronts match, the last one
                                                            ' wins.
                                                            If (drawerPosZ > cabParameterList(cabParameterActive).cabPartList(frontId).posZprop And
                                                                   drawerPosZ < cabParameterList(cabParameterActive).cabPartList(frontId).posZprop + cabParameterList(cabParameterActive).cabPartList(frontId).lengthZprop And
                                                                   cabParameterList(cabParameterActive).cabPartList(frontId).partFrontOpenAngle = 0) Then
                                                                If cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                                                                    drawerFrontOffset = cabParameterList(cabParameterActive).cabPartList(frontId).partFrontOpenAxis.y
                                                                ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                                                                    drawerFrontOffset = cabParameterList(cabParameterActive).cabPartList(frontId).partFrontOpenAxis.x
                                                                ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                                                                    drawerFrontOffset = cabParameterList(cabParameterActive).cabPartList(frontId).partFrontOpenAxis.x
                                                                End If
                                                            End If
                                                        Next
                                                    ElseIf moduleCabArea.idCI = 1 And cabParameterList(cabParameterActive).cabAreaList(moduleCabArea.idParentCAprop).idFrontprop.Count > 0 Then
                                                        ' The parent's fronts are used without any
                                                        ' open-angle test and scaled by 0.75. Because the
                                                        ' ElseIf joins its tests with And rather than
                                                        ' AndAlso, idParentCAprop must be a valid
                                                        ' cabAreaList index whenever this line is reached.
                                                        For Each frontId In cabParameterList(cabParameterActive).cabAreaList(moduleCabArea.idParentCAprop).idFrontprop
                                                            If (drawerPosZ > cabParameterList(cabParameterActive).cabPartList(frontId).posZprop And
                                                                   drawerPosZ < cabParameterList(cabParameterActive).cabPartList(frontId).posZprop + cabParameterList(cabParameterActive).cabPartList(frontId).lengthZprop) Then
                                                                If cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                                                                    drawerFrontOffset = cabParameterList(cabParameterActive).cabPartList(frontId).partFrontOpenAxis.y * 0.75
                                                                ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                                                                    drawerFrontOffset = cabParameterList(cabParameterActive).cabPartList(frontId).partFrontOpenAxis.x * 0.75
                                                                ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                                                                    drawerFrontOffset = cabParameterList(cabParameterActive).cabPartList(frontId).partFrontOpenAxis.x * 0.75
                                                                End If
                                                            End If
                                                        Next

                                                    ElseIf moduleCabArea.idCI = 1 Then
                                                        ' With no front to follow, the offset is three
                                                        ' quarters of the area depth, negative for all three
                                                        ' handled angles.
                                                        If cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                                                            drawerFrontOffset = -moduleCabArea.depthprop * 0.75
                                                        ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                                                            drawerFrontOffset = -moduleCabArea.depthprop * 0.75
                                                        ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                                                            drawerFrontOffset = -moduleCabArea.depthprop * 0.75
                                                        End If
                                                    End If
                                                End If

                                                'Spezialbehandlung Funktionsteile
                                                If moduleCabArea.idSubAreaprop >= 10 Then
                                                    ' For sub-areas numbered 10 and up, Y is reflected
                                                    ' across the depth. For example, posY 0, depth 500,
                                                    ' Y 20, DimY 16 and cabPosY 0 give 0+500-20-16+500+0
                                                    ' = 964. The drawer length is also taken off the
                                                    ' front offset.
                                                    drawerPosY = moduleCabArea.posYprop + moduleCabArea.depthprop - drawerPosY - drawerDimY + moduleCabArea.depthprop + cabParameterList(cabParameterActive).cabPosYprop
                                                    drawerFrontOffset = drawerFrontOffset - drawerLength
                                                End If

                                                ' The front offset is applied last, so it shifts
                                                ' both the normal and the reflected Y.
                                                drawerPosY += drawerFrontOffset

                                                'Part zeichnen
                                                Dim partId As Integer = TelteDex2017.Model1.Entities.Count - 1

                                                ' The view follows the thinnest dimension: X
                                                ' thinnest gives "YZ", Z thinnest gives "XY", and
                                                ' everything else, including ties and a thin Y,
                                                ' gives "XZ". For example, 16×400×100 gives "YZ".
                                                Dim drawerView As String = "XZ"
                                                If (drawerDimXEval < drawerDimY And drawerDimXEval < drawerDimZ) Then
                                                    drawerView = "YZ"
                                                End If
                                                If (drawerDimZ < drawerDimY And drawerDimZ < drawerDimXEval) Then
                                                    drawerView = "XY"
                                                End If

                                                cabDrawing.drawPart(drawerPosX, drawerPosY, drawerPosZ, drawerDimXEval, drawerDimY, drawerDimZ, 0, "M3DingSK", drawerView, 0, "f0", 0,
                                                                                 0, 0, 0, 0, 0)

                                                ' The running top and bottom cover every volume
                                                ' drawn for this top-level reference, mirrored
                                                ' copies excluded.
                                                If drawerMaxHeight < drawerPosZ + drawerDimZ Then
                                                    drawerMaxHeight = drawerPosZ + drawerDimZ
                                                End If
                                                If drawerMinHeight > drawerPosZ Then
                                                    drawerMinHeight = drawerPosZ
                                                End If
                                                ' The entity count is compared before and after
                                                ' drawPart. The texture is applied to the newest
                                                ' entity only when the count grew, so a draw that
                                                ' added nothing leaves earlier entities untouched.
                                                Dim partId2 As Integer = TelteDex2017.Model1.Entities.Count - 1
                                                If Not (partId = partId2) Then
                                                    TelteDex2017.changeMatOnEntity(m3BaugruppenTexturPfad & bearbeitung.Textur, partId2)
                                                End If

                                                ' The copy is placed at the opposite side of the
                                                ' area width: area X + width - relative X - DimX + left gap - right gap.
                                                If bearbeitung.Var9 = "Spiegeln=1" Then
                                                    ' The count is captured again just before the
                                                    ' mirrored draw, so the texture check below refers
                                                    ' to that draw alone.
                                                    partId = TelteDex2017.Model1.Entities.Count - 1
                                                    ' The relative X is solved again from the string,
                                                    ' without the area and plane offsets. For example,
                                                    ' area X 0, width 600, relative X 29, DimX 16 and
                                                    ' left and right gaps of 19 give 0+600-29-16+19-19 =
                                                    ' 555.
                                                    cabDrawing.drawPart(moduleCabArea.posXprop + moduleCabArea.widthprop - cabMath.solveEquation(drawerPosXStr) - drawerDimXEval + (referencePosXL2 - referencePosXL1) - (referencePosXR2 - referencePosXR1), drawerPosY, drawerPosZ, drawerDimXEval, drawerDimY, drawerDimZ, 0,
                                                                                                         "M3DingSK", drawerView, 0, "f0", 0,
                                                                                                         0, 0, 0, 0, 0)
                                                    partId2 = TelteDex2017.Model1.Entities.Count - 1
                                                    If Not (partId = partId2) Then
                                                        TelteDex2017.changeMatOnEntity(m3BaugruppenTexturPfad & bearbeitung.Textur, partId2)
                                                    End If
                                                End If

                                                ' This is recomputed after every volume, so it ends
                                                ' up holding the full height span of all volumes
                                                ' drawn for this reference.
                                                useDrawer.drawerMinHeight = (drawerMaxHeight - drawerMinHeight)
                                            End If
                                        End If
                                    Next
                                End If
                                ' The hardware line is m3OBJStr, the selected IDs and the three
                                ' sizes. For example, ";12;7;" becomes "12,7," followed by
                                ' "/450/562/120". The width written is the inner width set above.
                                If refHardwareDrawerAdded = False Then
                                    cabDrawing.addHWtoPartList(refHWString & Replace(Mid(refTempStr, 2), ";", ",") & "/" & drawerLength & "/" & drawerWidth & "/" & drawerHeight, 0, useDrawer.drawerDescription, 0, "", False)
                                    refHardwareDrawerAdded = True
                                End If

                                ' The material record is listed once per unit of the child-count
                                ' product, each time with its matPreis; a product below 1 adds no
                                ' lines.
                                For i As Integer = 1 To refItemAnzahl
                                    cabDrawing.addHWtoPartList(m3NULLStr & refItemMatDatenList(0).matName & "/" & refItemMatDatenList(0).matText, refItemMatDatenList(0).matPreis, "", 0, "", False)
                                Next
                            End If

                        Else
                            ' Without a material condition, records run whenever their ObjektID is
                            ' selected. Their own Bedingung field is not evaluated in this path.
                            If refTempDrawerBearbeitung.Count > 0 Then
                                For Each bearbeitung In refTempDrawerBearbeitung
                                    ' The count stays 1 and is never changed, so the test below
                                    ' depends only on objectIsOK.
                                    Dim refBearbeitungAnzahl As Integer = 1
                                    Dim objectIsOK As Boolean = True

                                    If Not bearbeitung.ObjektID = "" Then
                                        If Not (refTempStr.Contains(";" & bearbeitung.ObjektID & ";")) Then
                                            objectIsOK = False
                                        End If
                                    End If

                                    If Not (refBearbeitungAnzahl = 0 Or objectIsOK = False) Then

                                        ' Hole creation follows the same rules as in the condition
                                        ' path: the switch and mouse gate, substring order for the
                                        ' reference ID, +20 for "=1" and the direction from Var2.
                                        If bearbeitung.Bearbeitung = "Schubkasten" And TelteDex2017.SwitchButtonItem1.Value = True And movingMouse = False Then
                                            useDrawer.drawerHoles.Add(New cncHoles)
                                            If bearbeitung.Var1.Contains("Seite") Then
                                                useDrawer.drawerHoles(useDrawer.drawerHoles.Count - 1).holeReferenceID = 0
                                            ElseIf bearbeitung.Var1.Contains("Front 1 - Innen") Then
                                                useDrawer.drawerHoles(useDrawer.drawerHoles.Count - 1).holeReferenceID = 5
                                            ElseIf bearbeitung.Var1.Contains("Front 1") Then
                                                useDrawer.drawerHoles(useDrawer.drawerHoles.Count - 1).holeReferenceID = 2
                                            ElseIf bearbeitung.Var1.Contains("Front 2") Then
                                                useDrawer.drawerHoles(useDrawer.drawerHoles.Count - 1).holeReferenceID = 3
                                            ElseIf bearbeitung.Var1.Contains("Front") Then
                                                useDrawer.drawerHoles(useDrawer.drawerHoles.Count - 1).holeReferenceID = 1
                                            ElseIf bearbeitung.Var1.Contains("unten links") Then
                                                useDrawer.drawerHoles(useDrawer.drawerHoles.Count - 1).holeReferenceID = 4
                                            End If

                                            If bearbeitung.Var8.Contains("=1") Then
                                                useDrawer.drawerHoles(useDrawer.drawerHoles.Count - 1).holeReferenceID = useDrawer.drawerHoles(useDrawer.drawerHoles.Count - 1).holeReferenceID + 20
                                            End If

                                            If bearbeitung.Var2.Contains("y-") Then
                                                useDrawer.drawerHoles(useDrawer.drawerHoles.Count - 1).holeDirection = New vec3DTC(0, -1, 0)
                                            ElseIf bearbeitung.Var2.Contains("z-") Then
                                                useDrawer.drawerHoles(useDrawer.drawerHoles.Count - 1).holeDirection = New vec3DTC(0, 0, -1)
                                            ElseIf bearbeitung.Var2.Contains("x") Then
                                                useDrawer.drawerHoles(useDrawer.drawerHoles.Count - 1).holeDirection = New vec3DTC(-1, 0, 0)
                                            End If
                                            useDrawer.drawerHoles(useDrawer.drawerHoles.Count - 1).holeDepth = cabMath.valFromString(Replace(bearbeitung.Var6, "Tiefe=", ""))
                                            useDrawer.drawerHoles(useDrawer.drawerHoles.Count - 1).holeDiameter = cabMath.valFromString(Replace(bearbeitung.Var7, "Durchmesser=", ""))
                                            useDrawer.drawerHoles(useDrawer.drawerHoles.Count - 1).holePosX = cabMath.valFromString(Replace(bearbeitung.Var3, "dx=", ""))
                                            If (bearbeitung.Var3.StartsWith("dx==")) Then
                                                useDrawer.drawerHoles(useDrawer.drawerHoles.Count - 1).holePosXEval = Replace(bearbeitung.Var3, "dx=", "")
                                            End If
                                            useDrawer.drawerHoles(useDrawer.drawerHoles.Count - 1).holePosY = cabMath.valFromString(Replace(bearbeitung.Var4, "dy=", ""))
                                            useDrawer.drawerHoles(useDrawer.drawerHoles.Count - 1).holePosZ = cabMath.valFromString(Replace(bearbeitung.Var5, "dz=", ""))

                                        ElseIf bearbeitung.Bearbeitung = "Volumen" Then

                                            ' Dimensions come from Var3 to Var5 and positions from
                                            ' Var6 to Var8, and the left gap and $LX$ are added to
                                            ' X as in the condition path.
                                            Dim drawerPosXStr As String = Replace(bearbeitung.Var6, "dx=", "")
                                            Dim drawerPosYStr As String = Replace(bearbeitung.Var7, "dy=", "")
                                            Dim drawerPosZStr As String = Replace(bearbeitung.Var8, "dz=", "")
                                            Dim drawerDimXStr As String = Replace(bearbeitung.Var3, "DimX=", "")
                                            Dim drawerDimYStr As String = Replace(bearbeitung.Var4, "DimY=", "")
                                            Dim drawerDimZStr As String = Replace(bearbeitung.Var5, "DimZ=", "")

                                            drawerPosXStr = Replace(drawerPosXStr & "+" & Replace((referencePosXL2 - referencePosXL1).ToString, ",", "."), "$LX$", drawerWidth)

                                            drawerDimXStr = Replace(drawerDimXStr, "$LX$", drawerWidth)

                                            'Position mit Variabeln anpassen
                                            drawerPosXStr = cabMath.replaceVarInString(drawerPosXStr, moduleCabArea.idCAprop, cabParameterActive, 0)
                                            drawerPosYStr = cabMath.replaceVarInString(drawerPosYStr, moduleCabArea.idCAprop, cabParameterActive, 0)
                                            drawerPosZStr = cabMath.replaceVarInString(drawerPosZStr, moduleCabArea.idCAprop, cabParameterActive, 0)
                                            Dim drawerDimXEvalStr As String = cabMath.replaceVarInString(drawerDimXStr, moduleCabArea.idCAprop, cabParameterActive, 0)
                                            drawerDimYStr = cabMath.replaceVarInString(drawerDimYStr, moduleCabArea.idCAprop, cabParameterActive, 0)
                                            drawerDimZStr = cabMath.replaceVarInString(drawerDimZStr, moduleCabArea.idCAprop, cabParameterActive, 0)

                                            Dim drawerPosX As Double = cabMath.solveEquation(drawerPosXStr)
                                            Dim drawerPosY As Double = cabMath.solveEquation(drawerPosYStr)
                                            Dim drawerPosZ As Double = cabMath.solveEquation(drawerPosZStr)
                                            Dim drawerDimXEval As Double = cabMath.solveEquation(drawerDimXEvalStr)
                                            Dim drawerDimY As Double = cabMath.solveEquation(drawerDimYStr)
                                            Dim drawerDimZ As Double = cabMath.solveEquation(drawerDimZStr)

                                            ' These re-solve the relative values before the plane
                                            ' and front offsets are added; drawerPosXCNC supplies
                                            ' the relative X for the mirrored copy.
                                            Dim drawerPosXCNC As Double = cabMath.solveEquation(drawerPosXStr)
                                            Dim drawerPosYCNC As Double = cabMath.solveEquation(drawerPosYStr)
                                            Dim drawerPosZCNC As Double = cabMath.solveEquation(drawerPosZStr)
                                            Dim drawerDimXCNC As Double = cabMath.solveEquation(drawerDimXEvalStr)
                                            Dim drawerDimYCNC As Double = cabMath.solveEquation(drawerDimYStr)
                                            Dim drawerDimZCNC As Double = cabMath.solveEquation(drawerDimZStr)

                                            ' The plane adjustments match the condition path:
                                            ' "oben links" adds the area top, and "unten links"
                                            ' nets to relZ + refZPos.
                                            If (bearbeitung.Var1 = "Ebene XZ=oben links") Then
                                                drawerPosX += moduleCabArea.posXprop
                                                drawerPosY += referencePosY1
                                                drawerPosZ += moduleCabArea.posZprop
                                                drawerPosZ += moduleCabArea.heightprop
                                            ElseIf (bearbeitung.Var1 = "Ebene XZ=unten links") Then
                                                drawerPosX += moduleCabArea.posXprop
                                                drawerPosY += referencePosY1
                                                drawerPosZ += moduleCabArea.posZprop
                                                drawerPosZ += (refZPos - moduleCabArea.posZprop)
                                            End If

                                            Dim drawerFrontOffset As Double = 0

                                            ' The front lookup has the same three stages as the
                                            ' condition path, but in this path every 270-degree
                                            ' case has its sign reversed.
                                            If openFront = True Then
                                                If moduleCabArea.idFrontprop.Count > 0 Then
                                                    For Each frontId In moduleCabArea.idFrontprop
                                                        If (drawerPosZ > cabParameterList(cabParameterActive).cabPartList(frontId).posZprop And
                                                               drawerPosZ < cabParameterList(cabParameterActive).cabPartList(frontId).posZprop + cabParameterList(cabParameterActive).cabPartList(frontId).lengthZprop And
                                                               cabParameterList(cabParameterActive).cabPartList(frontId).partFrontOpenAngle = 0) Then
                                                            If cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                                                                drawerFrontOffset = cabParameterList(cabParameterActive).cabPartList(frontId).partFrontOpenAxis.y
                                                            ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                                                                ' At 270 degrees this path takes the negated x of
                                                                ' the front's open axis, while 90 degrees keeps it
                                                                ' positive.
                                                                drawerFrontOffset = -cabParameterList(cabParameterActive).cabPartList(frontId).partFrontOpenAxis.x
                                                            ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                                                                drawerFrontOffset = cabParameterList(cabParameterActive).cabPartList(frontId).partFrontOpenAxis.x
                                                            End If
                                                        End If
                                                    Next
                                                ElseIf moduleCabArea.idCI = 1 And cabParameterList(cabParameterActive).cabAreaList(moduleCabArea.idParentCAprop).idFrontprop.Count > 0 Then
                                                    For Each frontId In cabParameterList(cabParameterActive).cabAreaList(moduleCabArea.idParentCAprop).idFrontprop
                                                        If (drawerPosZ > cabParameterList(cabParameterActive).cabPartList(frontId).posZprop And
                                                               drawerPosZ < cabParameterList(cabParameterActive).cabPartList(frontId).posZprop + cabParameterList(cabParameterActive).cabPartList(frontId).lengthZprop) Then
                                                            If cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                                                                drawerFrontOffset = cabParameterList(cabParameterActive).cabPartList(frontId).partFrontOpenAxis.y * 0.75
                                                            ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                                                                ' The parent-front fallback scales by 0.75 and again
                                                                ' negates x at 270 degrees.
                                                                drawerFrontOffset = -cabParameterList(cabParameterActive).cabPartList(frontId).partFrontOpenAxis.x * 0.75
                                                            ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                                                                drawerFrontOffset = cabParameterList(cabParameterActive).cabPartList(frontId).partFrontOpenAxis.x * 0.75
                                                            End If
                                                        End If
                                                    Next

                                                ElseIf moduleCabArea.idCI = 1 Then
                                                    If cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                                                        drawerFrontOffset = -moduleCabArea.depthprop * 0.75
                                                    ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                                                        ' At 270 degrees the depth share is positive, while
                                                        ' 0 and 90 degrees use the negative share.
                                                        drawerFrontOffset = moduleCabArea.depthprop * 0.75
                                                    ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                                                        drawerFrontOffset = -moduleCabArea.depthprop * 0.75
                                                    End If
                                                End If
                                            End If

                                            'Spezialbehandlung Funktionsteile
                                            If moduleCabArea.idSubAreaprop >= 10 Then
                                                ' This is the same depth reflection for sub-areas 10
                                                ' and up as in the condition path, including taking
                                                ' the drawer length off the offset.
                                                drawerPosY = moduleCabArea.posYprop + moduleCabArea.depthprop - drawerPosY - drawerDimY + moduleCabArea.depthprop + cabParameterList(cabParameterActive).cabPosYprop
                                                drawerFrontOffset = drawerFrontOffset - drawerLength
                                            End If
                                            drawerPosY += drawerFrontOffset

                                            'Part zeichnen
                                            Dim partId As Integer = TelteDex2017.Model1.Entities.Count - 1

                                            ' The view is again chosen by the thinnest evaluated
                                            ' dimension before the part is drawn.
                                            Dim drawerView As String = "XZ"
                                            If (drawerDimXEval < drawerDimY And drawerDimXEval < drawerDimZ) Then
                                                drawerView = "YZ"
                                            End If
                                            If (drawerDimZ < drawerDimY And drawerDimZ < drawerDimXEval) Then
                                                drawerView = "XY"
                                            End If

                                            cabDrawing.drawPart(drawerPosX, drawerPosY, drawerPosZ, drawerDimXEval, drawerDimY, drawerDimZ, 0, "M3DingSK", drawerView, 0, "f0", 0,
                                                                                 0, 0, 0, 0, 0)

                                            ' The top and bottom bounds for the height span are
                                            ' tracked as in the condition path.
                                            If drawerMaxHeight < drawerPosZ + drawerDimZ Then
                                                drawerMaxHeight = drawerPosZ + drawerDimZ
                                            End If
                                            If drawerMinHeight > drawerPosZ Then
                                                drawerMinHeight = drawerPosZ
                                            End If
                                            ' The texture is applied only when drawPart actually
                                            ' added an entity.
                                            Dim partId2 As Integer = TelteDex2017.Model1.Entities.Count - 1
                                            If Not (partId = partId2) Then
                                                TelteDex2017.changeMatOnEntity(m3BaugruppenTexturPfad & bearbeitung.Textur, partId2)
                                            End If

                                            If bearbeitung.Var9 = "Spiegeln=1" Then
                                                partId = TelteDex2017.Model1.Entities.Count - 1
                                                ' The mirror uses the pre-offset relative X from
                                                ' drawerPosXCNC in the same formula as in the
                                                ' condition path: area X + width - relX - DimX +
                                                ' left gap - right gap.
                                                cabDrawing.drawPart(moduleCabArea.posXprop + moduleCabArea.widthprop - drawerPosXCNC - drawerDimXEval + (referencePosXL2 - referencePosXL1) - (referencePosXR2 - referencePosXR1), drawerPosY, drawerPosZ, drawerDimXEval, drawerDimY, drawerDimZ, 0,
                                                                                                         "M3DingSK", drawerView, 0, "f0", 0,
                                                                                                         0, 0, 0, 0, 0)
                                                partId2 = TelteDex2017.Model1.Entities.Count - 1
                                                If Not (partId = partId2) Then
                                                    TelteDex2017.changeMatOnEntity(m3BaugruppenTexturPfad & bearbeitung.Textur, partId2)
                                                End If
                                            End If

                                            ' As before, the latest value holds the span of all
                                            ' volumes drawn so far for this reference.
                                            useDrawer.drawerMinHeight = (drawerMaxHeight - drawerMinHeight)
                                        End If

                                    End If
                                Next
                            End If
                            ' The shared flag keeps one hardware line per call across both paths
                            ' and all top-level references.
                            If refHardwareDrawerAdded = False Then
                                cabDrawing.addHWtoPartList(refHWString & Replace(Mid(refTempStr, 2), ";", ",") & "/" & drawerLength & "/" & drawerWidth & "/" & drawerHeight, 0, useDrawer.drawerDescription, 0, "", False)
                                refHardwareDrawerAdded = True
                            End If

                            ' As in the condition path, the material line is added once per unit
                            ' of the child-count product.
                            For i As Integer = 1 To refItemAnzahl
                                cabDrawing.addHWtoPartList(m3NULLStr & refItemMatDatenList(0).matName & "/" & refItemMatDatenList(0).matText, refItemMatDatenList(0).matPreis, "", 0, "", False)
                            Next
                        End If
                    End If
                End If

            Next
        End If
    End Sub

End Module
