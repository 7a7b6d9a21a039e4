Imports devDept.Geometry
Imports devDept.Eyeshot.Translators
Imports devDept.Eyeshot.Entities
Imports devDept.Graphics
Imports System.Math
Imports DevComponents.DotNetBar
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq 'wird benötigt um JSON selbst zu bauen
Imports RestSharp 'Wird benötigt zum Senden von JSON
Imports System.Windows.Forms

Partial Module tcCNC

    ''' <summary>
    ''' Writes one panel face's machining program through w and zeileSchreiben, and only when
    ''' sort3dc is 3; bottomCNC picks the run, where 0 counts into workCTop, 1 into workCBottom and
    ''' 2 collects horizontal drillings into workCHDrill. The same sequence of contour, pockets,
    ''' vertical drillings and grooves runs twice, first with TLFWorks empty and then with TLFWorks
    ''' set to "Works". In the plain layout each pass is followed by horizontal drillings in PLANE 1
    ''' to 5, the first inside ENTITIES and the second inside WORKS. When the CNC/TLFDXF INI value
    ''' is "1", DXF group-code lines separate and close the passes instead, and no PLANE blocks or
    ''' horizontal drillings are written. The first pass also relabels horizontal drillings to axis
    ''' angles, which the plane loops select on, and every emitted operation adds to the counters in
    ''' both passes.
    ''' </summary>
    Public Sub writeCNCFileTLF(bottomCNC As Integer,
                           contourBottom As Integer,
                           drillThroughBottom As Integer,
                           drillTop As Integer,
                           drillBottom As Integer,
                           drillThrough As Integer,
                           grooveTop As Integer,
                           grooveBottom As Integer,
                           cutoutTop As Integer,
                           cutoutBottom As Integer,
                           cutoutThrough As Integer)


        ' Face angle that PLANE 3 and PLANE 4 select on; it is set to 0 or 180 for each plane and
        ' swapped on the bottom face.
        Dim drillZangle As Integer


        ' Any sort3dc other than 3 leaves the file, the counters and TLFWorks untouched.
        If sort3dc <> 3 Then Exit Sub

        ' Empty TLFWorks marks the first pass; it becomes "Works" before the second pass, so the
        ' writers called below see a different value in each pass.
        TLFWorks = ""


        ' The header is written before any section marker in both layouts and receives bottomCNC
        ' like every writer below.
        writeHeader(w, bottomCNC)

        ' UCase makes the test case-insensitive, so "true" or "TRUE" both seed the top count with
        ' 1 before any operation is counted; any other text, empty included, leaves workCTop as it
        ' was.
        If UCase(useINIFormatDoorFirst) = "TRUE" Then workCTop = 1


        ' In the plain layout the first pass opens with ENTITIES and PLANE 0, which holds every
        ' face operation up to PLANE 1; in DXF mode nothing is written here and the header leads
        ' straight into the operations.
        If INI.Lesen("CNC", "TLFDXF", iniTelteDex) <> "1" Then
            zeileSchreiben("ENTITIES")
            zeileSchreiben("PLANE 0")
        End If

        ' tlfC is zeroed at every section or plane start so each block begins from zero.
        tlfC = 0

        ' The full contour goes on the face named by contourBottom, and contourBottom 2 sends it
        ' to the top run only; for example, contourBottom 2 with bottomCNC 1 writes no full
        ' contour here.
        If formatPart And (contourBottom = bottomCNC Or (contourBottom = 2 And (bottomCNC = 0))) Then
            writeContour(w, bottomCNC, False)
            'Gibt es beide Ansichten auch beim TLF?
        ElseIf ((Not isFormatted) Or (Not INIExportLayoutASaw = INIExportLayout)) And Not formatPart And (INIFormatCutoutsOnly = "True") _
            And (contourBottom = bottomCNC Or (contourBottom = 2 And (bottomCNC = 0))) Then
            ' The partial contour is only tried when the part is not fully formatted here, either
            ' because isFormatted is False or because the saw and general export layouts differ,
            ' and the INI asks for cutouts only; it follows the same face rule as the full
            ' contour.
            writeContourPartly(w, bottomCNC, False, 2)
            ' Non-rectangular parts count the contour by assignment, not addition, so any earlier
            ' value of that face's counter becomes exactly 1.
            If partCNCUse.partNonRectangular = 1 Then
                If bottomCNC = 0 Then
                    workCTop = 1
                Else
                    workCBottom = 1
                End If
            End If
        End If

        ' Each cutout takes the first matching case: through cutouts go to the drillThroughBottom
        ' run, then positive depths go to the top run and negative depths to the bottom run.
        For Each x As Cutout In partCNCUse.partCutouts

            ' A cutout at least as deep as the panel belongs to the drillThroughBottom run.
            ' Example: thickness 19, depth 19, drillThroughBottom 1: the bottom run writes it here
            ' and counts it in workCBottom, and the top run still writes it through the
            ' positive-depth case below because this test fails there.
            If x.cutoutDepth > 0 And bottomCNC = drillThroughBottom And x.cutoutDepth >= partCNCUse.partThickness Then
                If x.cutoutType = 1 Or x.cutoutType = 101 Then
                    ' Types 1 and 101 are circular pockets and 2 and 102 rectangular; any other
                    ' type writes nothing, yet the counter below still advances.
                    writeVPocketCircle(w, x, bottomCNC)
                ElseIf x.cutoutType = 2 Or x.cutoutType = 102 Then
                    writeVPocketRectangle(w, x, bottomCNC)
                End If
                ' The count follows drillThroughBottom rather than bottomCNC, so
                ' drillThroughBottom 2 with bottomCNC 2 counts through cutouts as top operations.
                If (drillThroughBottom = 0) Or (drillThroughBottom = 2) Then
                    workCTop = workCTop + 1
                Else
                    workCBottom = workCBottom + 1
                End If
            ElseIf x.cutoutDepth < 0 And bottomCNC = drillThroughBottom And -x.cutoutDepth >= partCNCUse.partThickness Then
                If x.cutoutType = 1 Or x.cutoutType = 101 Then
                    writeVPocketCircle(w, x, bottomCNC)
                ElseIf x.cutoutType = 2 Or x.cutoutType = 102 Then
                    writeVPocketRectangle(w, x, bottomCNC)
                End If
                If (drillThroughBottom = 0) Or (drillThroughBottom = 2) Then
                    workCTop = workCTop + 1
                Else
                    workCBottom = workCBottom + 1
                End If
            ElseIf x.cutoutDepth > 0 And bottomCNC = 0 Then
                If x.cutoutType = 1 Or x.cutoutType = 101 Then
                    writeVPocketCircle(w, x, bottomCNC)
                ElseIf x.cutoutType = 2 Or x.cutoutType = 102 Then
                    writeVPocketRectangle(w, x, bottomCNC)
                End If
                workCTop = workCTop + 1
            ElseIf x.cutoutDepth < 0 And bottomCNC = 1 Then
                If x.cutoutType = 1 Or x.cutoutType = 101 Then
                    writeVPocketCircle(w, x, bottomCNC)
                ElseIf x.cutoutType = 2 Or x.cutoutType = 102 Then
                    writeVPocketRectangle(w, x, bottomCNC)
                End If
                workCBottom = workCBottom + 1
            End If
        Next


        ' alle hier folgenden vorher auf 0
        drillTopSet = False
        drillLeftSet = False
        drillRightSet = False
        drillFrontSet = False
        drillBackSet = False
        drillBottomSet = False

        ' Sorting by drillFace descending lists vertical faces 1001 and 1000 first, then 900, then
        ' the edge angles; the sort is stable, so drillings sharing a face keep their list order,
        ' and ToList fixes that order before any face is relabelled inside the loop.
        For Each x As Drilling In partCNCUse.partDrillings.OrderByDescending(Function(d) d.drillFace).ToList

            ' erst durchgehend die normalen drillings
            If x.drillFace = 1000 And bottomCNC = drillThroughBottom And x.drilldepth >= partCNCUse.partThickness Then


                ' Through drillings follow drillThroughBottom, but the count follows the stored
                ' face. Example: face 1000, depth 19 on a 19 panel, drillThroughBottom 1 and
                ' bottomCNC 1 writes the hole in the bottom run and adds to workCTop; in the top
                ' run the same hole is written again through the plain face-1000 case.
                writeVDrilling(w, x, bottomCNC)
                'oben
                workCTop = workCTop + 1

            ElseIf x.drillFace = 1001 And bottomCNC = drillThroughBottom And x.drilldepth >= partCNCUse.partThickness Then
                ' A through drilling stored on face 1001 is handled the same way and counts as
                ' bottom work.
                writeVDrilling(w, x, bottomCNC)
                workCBottom = workCBottom + 1
            ElseIf x.drillFace = 1000 And bottomCNC = 0 Then
                ' Catches plain top-face holes, and also through holes on face 1000 whenever
                ' drillThroughBottom names another run.
                writeVDrilling(w, x, bottomCNC)
                workCTop = workCTop + 1
            ElseIf x.drillFace = 1001 And bottomCNC = 1 Then
                ' Bottom-face holes go only to the bottom run.
                writeVDrilling(w, x, bottomCNC)
                workCBottom = workCBottom + 1
            ElseIf x.drillFace < 1000 Then
                ' Anything below 1000 is treated as horizontal, and its face is reset to the axis
                ' it runs along, judged from start point to end point with 0.01 tolerance on the
                ' other two axes; e.g. (10,50,8) to (40,50,8) rises in X only and becomes 0. Only
                ' drillings that move along X alone or Y alone are touched, so one running along
                ' Z, diagonally or with equal endpoints keeps its value, 900 included.
                If x.drillPosX < x.drillPosX1 And Abs(x.drillPosY - x.drillPosY1) < 0.01 And
               Abs(x.drillPosZ - x.drillPosZ1) < 0.01 And x.drillFace <> 0 Then
                    x.drillFace = 0
                ElseIf x.drillPosX > x.drillPosX1 And Abs(x.drillPosY - x.drillPosY1) < 0.01 And
               Abs(x.drillPosZ - x.drillPosZ1) < 0.01 And x.drillFace <> 180 Then
                    ' Falling X gives 180.
                    x.drillFace = 180
                ElseIf x.drillPosY < x.drillPosY1 And Abs(x.drillPosX - x.drillPosX1) < 0.01 And
               Abs(x.drillPosZ - x.drillPosZ1) < 0.01 And x.drillFace <> 90 Then
                    ' Rising Y gives 90.
                    x.drillFace = 90
                ElseIf x.drillPosY > x.drillPosY1 And Abs(x.drillPosX - x.drillPosX1) < 0.01 And
               Abs(x.drillPosZ - x.drillPosZ1) < 0.01 And x.drillFace <> 270 Then
                    ' Falling Y gives 270; the plane loops further down select drillings by
                    ' exactly these four angles.
                    x.drillFace = 270
                End If
            End If
        Next

        '6.44 siehe auch writeCNCFileTXT()
        If partDisplay.CheckBoxX3.Checked And bottomCNC = 1 Then
            ' With the checkbox set, only the bottom run writes grooves here, and only those at
            ' groovePosZ 0, each counted as bottom work.
            For Each x As Groove In partCNCUse.partGrooves
                ' Eyshot hat die nut falschrum aufgezeichnet, bzw. macht hier nur für oben Sinn, unten wird wie oben behandelt
                If x.groovePosZ = 0 And bottomCNC = 1 Then ' oben
                    writeGroove(w, x, bottomCNC)
                    workCBottom = workCBottom + 1
                ElseIf bottomCNC = 0 Then ' unten
                    writeGroove(w, x, bottomCNC)
                    workCTop = workCTop + 1
                End If
            Next
        Else
            ' Otherwise grooves split by height: groovePosZ 0 goes to the bottom run, any positive
            ' value goes to the top run, and a negative value is written in neither.
            For Each x As Groove In partCNCUse.partGrooves
                If x.groovePosZ = 0 And bottomCNC = 1 Then ' oben
                    writeGroove(w, x, bottomCNC)
                    workCBottom = workCBottom + 1
                ElseIf x.groovePosZ > 0 And bottomCNC = 0 Then ' unten
                    writeGroove(w, x, bottomCNC)
                    workCTop = workCTop + 1
                End If
            Next
        End If

        ' In DXF mode the group-code pairs close the open table and its section and open the
        ' ENTITIES section, where the second pass writes its operations; no PLANE blocks or
        ' horizontal drillings follow in this mode.
        If INI.Lesen("CNC", "TLFDXF", iniTelteDex) = "1" Then
            zeileSchreiben("0")
            zeileSchreiben("ENDTAB")
            zeileSchreiben("0")
            zeileSchreiben("ENDSEC")
            zeileSchreiben("0")
            zeileSchreiben("SECTION")
            zeileSchreiben("2")
            zeileSchreiben("ENTITIES")
            ' Switching TLFWorks here, before the second pass, is what separates the two passes
            ' for the writers.
            TLFWorks = "Works"
        Else

            ' PLANE 1 holds drillings at 270 degrees.
            zeileSchreiben("PLANE 1")
            tlfC = 0

            For Each x As Drilling In partCNCUse.partDrillings.OrderByDescending(Function(d) d.drillFace).ToList
                ' erst durchgehend die normalen drillings oder bei Rückseitensammlung zu verbinden
                If x.drillFace = 270 And ((INIHDrillInTop = "True" And bottomCNC = 0 And ((drillThroughBottom = 0) Or (drillThroughBottom = 2))) Or
                                      (INIHDrillInBottom = "True" And (contourBottom = 0 Or contourBottom = 2) And drillBottom = 0 And bottomCNC = 0)) Then
                    ' The top run takes a horizontal drilling in two cases. One is when
                    ' INIHDrillInTop is set and through work stays on top (drillThroughBottom 0 or
                    ' 2). The other is when INIHDrillInBottom is set, the contour is on top
                    ' (contourBottom 0 or 2) and drillBottom is 0.
                    writeHDrilling(w, x, bottomCNC, False)
                    workCTop = workCTop + 1
                ElseIf x.drillFace = 270 And ((INIHDrillInBottom = "True" And bottomCNC = 1 And drillThroughBottom <> 2) Or
                                          (INIHDrillInTop = "True" And contourBottom = 1 And bottomCNC = 1)) Then
                    ' The bottom run takes it when INIHDrillInBottom is set and drillThroughBottom
                    ' is not 2, or when INIHDrillInTop is set and the contour is on the bottom.
                    ' Example: INIHDrillInTop only, contourBottom 0, drillThroughBottom 1 matches
                    ' neither this case nor the top case, so only the own-file run could emit it.
                    writeHDrilling(w, x, bottomCNC, False)
                    workCBottom = workCBottom + 1
                ElseIf x.drillFace = 270 And INIHDrillInOwnFile = "True" And bottomCNC = 2 Then
                    ' With bottomCNC 2 and INIHDrillInOwnFile set, horizontal drillings are
                    ' counted in workCHDrill instead of a face counter.
                    writeHDrilling(w, x, bottomCNC, False)
                    workCHDrill = workCHDrill + 1
                End If

            Next


            ' PLANE 2 holds 90-degree drillings under the same three run rules.
            zeileSchreiben("PLANE 2")
            tlfC = 0
            For Each x As Drilling In partCNCUse.partDrillings.OrderByDescending(Function(d) d.drillFace).ToList

                ' erst durchgehend die normalen drillings oder bei Rückseitensammlung zu verbinden
                If x.drillFace = 90 And ((INIHDrillInTop = "True" And bottomCNC = 0 And ((drillThroughBottom = 0) Or (drillThroughBottom = 2))) Or
                                      (INIHDrillInBottom = "True" And (contourBottom = 0 Or contourBottom = 2) And drillBottom = 0 And bottomCNC = 0)) Then
                    writeHDrilling(w, x, bottomCNC, False)
                    workCTop = workCTop + 1
                ElseIf x.drillFace = 90 And ((INIHDrillInBottom = "True" And bottomCNC = 1 And drillThroughBottom <> 2) Or
                                          (INIHDrillInTop = "True" And contourBottom = 1 And bottomCNC = 1)) Then
                    writeHDrilling(w, x, bottomCNC, False)
                    workCBottom = workCBottom + 1
                ElseIf x.drillFace = 90 And INIHDrillInOwnFile = "True" And bottomCNC = 2 Then
                    writeHDrilling(w, x, bottomCNC, False)
                    workCHDrill = workCHDrill + 1
                End If
            Next

            ' PLANE 3 and PLANE 4 hold the X-direction drillings; on the top run PLANE 3 takes 0
            ' and PLANE 4 takes 180, and the bottom run swaps them.
            zeileSchreiben("PLANE 3")
            tlfC = 0
            drillZangle = 0
            ' For the bottom face the 0 angle trades places with 180, so a 0-degree drilling lands
            ' in PLANE 4 there.
            If bottomCNC = 1 Then drillZangle = 180
            For Each x As Drilling In partCNCUse.partDrillings.OrderByDescending(Function(d) d.drillFace).ToList
                ' erst durchgehend die normalen drillings
                If x.drillFace = drillZangle And ((INIHDrillInTop = "True" And bottomCNC = 0 And ((drillThroughBottom = 0) Or (drillThroughBottom = 2))) Or
                                               (INIHDrillInBottom = "True" And (contourBottom = 0 Or contourBottom = 2) And drillBottom = 0 And bottomCNC = 0)) Then
                    writeHDrilling(w, x, bottomCNC, False)
                    workCTop = workCTop + 1
                ElseIf x.drillFace = drillZangle And ((INIHDrillInBottom = "True" And bottomCNC = 1 And (Not drillThroughBottom = 2)) Or
                                                  (INIHDrillInTop = "True" And contourBottom = 1 And bottomCNC = 1)) Then
                    writeHDrilling(w, x, bottomCNC, False)
                    workCBottom = workCBottom + 1
                ElseIf x.drillFace = drillZangle And INIHDrillInOwnFile = "True" And bottomCNC = 2 Then
                    writeHDrilling(w, x, bottomCNC, False)
                    workCHDrill = workCHDrill + 1
                End If
            Next

            zeileSchreiben("PLANE 4")
            tlfC = 0
            ' Mirror of PLANE 3: 180 on the top and own-file runs, 0 on the bottom run.
            drillZangle = 180
            If bottomCNC = 1 Then drillZangle = 0
            For Each x As Drilling In partCNCUse.partDrillings.OrderByDescending(Function(d) d.drillFace).ToList

                ' erst durchgehend die normalen drillings
                If x.drillFace = drillZangle And ((INIHDrillInTop = "True" And bottomCNC = 0 And ((drillThroughBottom = 0) Or (drillThroughBottom = 2))) Or
                                               (INIHDrillInBottom = "True" And (contourBottom = 0 Or contourBottom = 2) And drillBottom = 0 And bottomCNC = 0)) Then
                    writeHDrilling(w, x, bottomCNC, False)
                    workCTop = workCTop + 1
                ElseIf x.drillFace = drillZangle And ((INIHDrillInBottom = "True" And bottomCNC = 1 And (Not drillThroughBottom = 2)) Or
                                                  (INIHDrillInTop = "True" And contourBottom = 1 And bottomCNC = 1)) Then
                    writeHDrilling(w, x, bottomCNC, False)
                    workCBottom = workCBottom + 1
                ElseIf x.drillFace = drillZangle And INIHDrillInOwnFile = "True" And bottomCNC = 2 Then
                    writeHDrilling(w, x, bottomCNC, False)
                    workCHDrill = workCHDrill + 1
                End If
            Next


            ' PLANE 5 holds drillings whose face stayed 900 after the relabelling above.
            zeileSchreiben("PLANE 5")
            tlfC = 0
            For Each x As Drilling In partCNCUse.partDrillings.OrderByDescending(Function(d) d.drillFace).ToList

                ' erst durchgehend die normalen drillings
                If x.drillFace = 900 And ((INIHDrillInTop = "True" And bottomCNC = 0 And ((drillThroughBottom = 0) Or (drillThroughBottom = 2))) Or
                                      (INIHDrillInBottom = "True" And (contourBottom = 0 Or contourBottom = 2) And drillBottom = 0 And bottomCNC = 0)) Then
                    writeHDrilling(w, x, bottomCNC, False)
                    workCTop = workCTop + 1
                ElseIf x.drillFace = 900 And ((INIHDrillInBottom = "True" And bottomCNC = 1 And drillThroughBottom <> 2) Or
                                          (INIHDrillInTop = "True" And contourBottom = 1 And bottomCNC = 1)) Then
                    writeHDrilling(w, x, bottomCNC, False)
                    workCBottom = workCBottom + 1
                ElseIf x.drillFace = 900 And INIHDrillInOwnFile = "True" And bottomCNC = 2 Then
                    writeHDrilling(w, x, bottomCNC, False)
                    workCHDrill = workCHDrill + 1
                End If
            Next
            ' Closes the entity list and opens WORKS with PLANE 0; everything after this runs with
            ' TLFWorks set to "Works".
            zeileSchreiben("\ENTITIES")
            TLFWorks = "Works"
            zeileSchreiben("WORKS")
            zeileSchreiben("PLANE 0")
        End If
        ' tlfC restarts for the second pass.
        tlfC = 0

        ' The second pass repeats the contour choice, with a DXF-only branch placed between the
        ' full and partial cases.
        If formatPart And (contourBottom = bottomCNC Or (contourBottom = 2 And (bottomCNC = 0))) Then
            writeContour(w, bottomCNC, False)
            '3D Kontur im TLF Bottommbearbeitung
        ElseIf INI.Lesen("CNC", "TLFDXF", iniTelteDex) = "1" Then
            ' Contour in eigener Datei
            Dim formattedMerken As Boolean = isFormatted
            ' In DXF mode the contour is written with True even when formatPart is off;
            ' isFormatted is saved and put back so whatever writeContour does to it does not carry
            ' past this call.
            writeContour(w, bottomCNC, True)
            isFormatted = formattedMerken
            ' Kontur teilformatiert
            '
            ' unverzichtbar!!!!!
            ' muss vor drillings anderer Seiten ausgeführt werden, da es x- und y-
            ' Verschiebungen gibt
            '
        ElseIf ((Not isFormatted) Or (Not INIExportLayoutASaw = INIExportLayout)) And Not formatPart And (INIFormatCutoutsOnly = "True") _
            And (contourBottom = bottomCNC Or (contourBottom = 2 And (bottomCNC = 0))) Then
            ' Same partial-contour rule as the first pass; it is never reached in DXF mode because
            ' the branch above wins.
            writeContourPartly(w, bottomCNC, False, 2)
            ' Assignment again: the count for that face becomes 1, replacing everything the first
            ' pass counted on it.
            If partCNCUse.partNonRectangular = 1 Then
                If bottomCNC = 0 Then
                    workCTop = 1
                Else
                    workCBottom = 1
                End If
            End If

        End If

        ' Cutouts are written again under the same four cases and counted a second time.
        For Each x As Cutout In partCNCUse.partCutouts

            If x.cutoutDepth > 0 And bottomCNC = drillThroughBottom And x.cutoutDepth >= partCNCUse.partThickness Then
                If x.cutoutType = 1 Or x.cutoutType = 101 Then
                    writeVPocketCircle(w, x, bottomCNC)
                ElseIf x.cutoutType = 2 Or x.cutoutType = 102 Then
                    writeVPocketRectangle(w, x, bottomCNC)
                End If
                If (drillThroughBottom = 0) Or (drillThroughBottom = 2) Then
                    workCTop = workCTop + 1
                Else
                    workCBottom = workCBottom + 1
                End If
            ElseIf x.cutoutDepth < 0 And bottomCNC = drillThroughBottom And -x.cutoutDepth >= partCNCUse.partThickness Then
                If x.cutoutType = 1 Or x.cutoutType = 101 Then
                    writeVPocketCircle(w, x, bottomCNC)
                ElseIf x.cutoutType = 2 Or x.cutoutType = 102 Then
                    writeVPocketRectangle(w, x, bottomCNC)
                End If
                If (drillThroughBottom = 0) Or (drillThroughBottom = 2) Then
                    workCTop = workCTop + 1
                Else
                    workCBottom = workCBottom + 1
                End If
            ElseIf x.cutoutDepth > 0 And bottomCNC = 0 Then
                If x.cutoutType = 1 Or x.cutoutType = 101 Then
                    writeVPocketCircle(w, x, bottomCNC)
                ElseIf x.cutoutType = 2 Or x.cutoutType = 102 Then
                    writeVPocketRectangle(w, x, bottomCNC)
                End If
                workCTop = workCTop + 1
            ElseIf x.cutoutDepth < 0 And bottomCNC = 1 Then
                If x.cutoutType = 1 Or x.cutoutType = 101 Then
                    writeVPocketCircle(w, x, bottomCNC)
                ElseIf x.cutoutType = 2 Or x.cutoutType = 102 Then
                    writeVPocketRectangle(w, x, bottomCNC)
                End If
                workCBottom = workCBottom + 1
            End If
        Next

        ' Vertical drillings are written again; this loop has no relabelling case, so horizontal
        ' drillings are passed over here.
        For Each x As Drilling In partCNCUse.partDrillings.OrderByDescending(Function(d) d.drillFace).ToList

            ' erst durchgehend die normalen drillings
            If x.drillFace = 1000 And bottomCNC = drillThroughBottom And x.drilldepth >= partCNCUse.partThickness Then
                writeVDrilling(w, x, bottomCNC)
                'oben
                workCTop = workCTop + 1

            ElseIf x.drillFace = 1001 And bottomCNC = drillThroughBottom And x.drilldepth >= partCNCUse.partThickness Then
                writeVDrilling(w, x, bottomCNC)
                workCBottom = workCBottom + 1
            ElseIf x.drillFace = 1000 And bottomCNC = 0 Then
                writeVDrilling(w, x, bottomCNC)
                workCTop = workCTop + 1
            ElseIf x.drillFace = 1001 And bottomCNC = 1 Then
                writeVDrilling(w, x, bottomCNC)
                workCBottom = workCBottom + 1
            End If
        Next

        '6.44 siehe auch writeCNCFileTXT()
        If partDisplay.CheckBoxX3.Checked And bottomCNC = 1 Then
            ' Same groove rules as the first pass, and the grooves are counted again.
            For Each x As Groove In partCNCUse.partGrooves
                ' Eyshot hat die nut falschrum aufgezeichnet, bzw. macht hier nur für oben Sinn, unten wird wie oben behandelt
                If x.groovePosZ = 0 And bottomCNC = 1 Then ' oben
                    writeGroove(w, x, bottomCNC)
                    workCBottom = workCBottom + 1
                ElseIf bottomCNC = 0 Then ' unten
                    writeGroove(w, x, bottomCNC)
                    workCTop = workCTop + 1
                End If
            Next
        Else
            For Each x As Groove In partCNCUse.partGrooves
                If x.groovePosZ = 0 And bottomCNC = 1 Then ' oben
                    writeGroove(w, x, bottomCNC)
                    workCBottom = workCBottom + 1
                ElseIf x.groovePosZ > 0 And bottomCNC = 0 Then ' unten
                    writeGroove(w, x, bottomCNC)
                    workCTop = workCTop + 1
                End If
            Next
        End If

        ' DXF mode ends the entities section and the file here, so the WORKS plane blocks below
        ' are never written in that mode.
        If INI.Lesen("CNC", "TLFDXF", iniTelteDex) = "1" Then
            zeileSchreiben("0")
            zeileSchreiben("ENDSEC")
            zeileSchreiben("0")
            zeileSchreiben("EOF")
            Exit Sub
        End If
        ' Horizontal drillings for the WORKS section, with the same plane order and run rules as
        ' in ENTITIES.
        zeileSchreiben("PLANE 1")
        tlfC = 0

        For Each x As Drilling In partCNCUse.partDrillings.OrderByDescending(Function(d) d.drillFace).ToList
            ' erst durchgehend die normalen drillings oder bei Rückseitensammlung zu verbinden
            If x.drillFace = 270 And ((INIHDrillInTop = "True" And bottomCNC = 0 And ((drillThroughBottom = 0) Or (drillThroughBottom = 2))) Or
                                      (INIHDrillInBottom = "True" And (contourBottom = 0 Or contourBottom = 2) And drillBottom = 0 And bottomCNC = 0)) Then
                writeHDrilling(w, x, bottomCNC, False)
                workCTop = workCTop + 1
            ElseIf x.drillFace = 270 And ((INIHDrillInBottom = "True" And bottomCNC = 1 And drillThroughBottom <> 2) Or
                                          (INIHDrillInTop = "True" And contourBottom = 1 And bottomCNC = 1)) Then
                writeHDrilling(w, x, bottomCNC, False)
                workCBottom = workCBottom + 1
            ElseIf x.drillFace = 270 And INIHDrillInOwnFile = "True" And bottomCNC = 2 Then
                writeHDrilling(w, x, bottomCNC, False)
                workCHDrill = workCHDrill + 1
            End If

        Next


        zeileSchreiben("PLANE 2")
        tlfC = 0
        For Each x As Drilling In partCNCUse.partDrillings.OrderByDescending(Function(d) d.drillFace).ToList

            ' erst durchgehend die normalen drillings oder bei Rückseitensammlung zu verbinden
            If x.drillFace = 90 And ((INIHDrillInTop = "True" And bottomCNC = 0 And ((drillThroughBottom = 0) Or (drillThroughBottom = 2))) Or
                                      (INIHDrillInBottom = "True" And (contourBottom = 0 Or contourBottom = 2) And drillBottom = 0 And bottomCNC = 0)) Then
                writeHDrilling(w, x, bottomCNC, False)
                workCTop = workCTop + 1
            ElseIf x.drillFace = 90 And ((INIHDrillInBottom = "True" And bottomCNC = 1 And drillThroughBottom <> 2) Or
                                          (INIHDrillInTop = "True" And contourBottom = 1 And bottomCNC = 1)) Then
                writeHDrilling(w, x, bottomCNC, False)
                workCBottom = workCBottom + 1
            ElseIf x.drillFace = 90 And INIHDrillInOwnFile = "True" And bottomCNC = 2 Then
                writeHDrilling(w, x, bottomCNC, False)
                workCHDrill = workCHDrill + 1
            End If
        Next

        zeileSchreiben("PLANE 3")
        tlfC = 0
        ' Same 0/180 swap as before: the bottom run puts 180-degree drillings in PLANE 3.
        drillZangle = 0
        If bottomCNC = 1 Then drillZangle = 180
        For Each x As Drilling In partCNCUse.partDrillings.OrderByDescending(Function(d) d.drillFace).ToList
            ' erst durchgehend die normalen drillings
            If x.drillFace = drillZangle And ((INIHDrillInTop = "True" And bottomCNC = 0 And ((drillThroughBottom = 0) Or (drillThroughBottom = 2))) Or
                                               (INIHDrillInBottom = "True" And (contourBottom = 0 Or contourBottom = 2) And drillBottom = 0 And bottomCNC = 0)) Then
                writeHDrilling(w, x, bottomCNC, False)
                workCTop = workCTop + 1
            ElseIf x.drillFace = drillZangle And ((INIHDrillInBottom = "True" And bottomCNC = 1 And (Not drillThroughBottom = 2)) Or
                                                  (INIHDrillInTop = "True" And contourBottom = 1 And bottomCNC = 1)) Then
                writeHDrilling(w, x, bottomCNC, False)
                workCBottom = workCBottom + 1
            ElseIf x.drillFace = drillZangle And INIHDrillInOwnFile = "True" And bottomCNC = 2 Then
                writeHDrilling(w, x, bottomCNC, False)
                workCHDrill = workCHDrill + 1
            End If
        Next

        zeileSchreiben("PLANE 4")
        tlfC = 0
        drillZangle = 180
        If bottomCNC = 1 Then drillZangle = 0
        For Each x As Drilling In partCNCUse.partDrillings.OrderByDescending(Function(d) d.drillFace).ToList

            ' erst durchgehend die normalen drillings
            If x.drillFace = drillZangle And ((INIHDrillInTop = "True" And bottomCNC = 0 And ((drillThroughBottom = 0) Or (drillThroughBottom = 2))) Or
                                           (INIHDrillInBottom = "True" And (contourBottom = 0 Or contourBottom = 2) And drillBottom = 0 And bottomCNC = 0)) Then
                writeHDrilling(w, x, bottomCNC, False)
                workCTop = workCTop + 1
            ElseIf x.drillFace = drillZangle And ((INIHDrillInBottom = "True" And bottomCNC = 1 And (Not drillThroughBottom = 2)) Or
                                              (INIHDrillInTop = "True" And contourBottom = 1 And bottomCNC = 1)) Then
                writeHDrilling(w, x, bottomCNC, False)
                workCBottom = workCBottom + 1
            ElseIf x.drillFace = drillZangle And INIHDrillInOwnFile = "True" And bottomCNC = 2 Then
                writeHDrilling(w, x, bottomCNC, False)
                workCHDrill = workCHDrill + 1
            End If
        Next


        ' PLANE 5 again takes only face-900 drillings.
        zeileSchreiben("PLANE 5")
        tlfC = 0
        For Each x As Drilling In partCNCUse.partDrillings.OrderByDescending(Function(d) d.drillFace).ToList

            ' erst durchgehend die normalen drillings
            If x.drillFace = 900 And ((INIHDrillInTop = "True" And bottomCNC = 0 And ((drillThroughBottom = 0) Or (drillThroughBottom = 2))) Or
                                      (INIHDrillInBottom = "True" And (contourBottom = 0 Or contourBottom = 2) And drillBottom = 0 And bottomCNC = 0)) Then
                writeHDrilling(w, x, bottomCNC, False)
                workCTop = workCTop + 1
            ElseIf x.drillFace = 900 And ((INIHDrillInBottom = "True" And bottomCNC = 1 And drillThroughBottom <> 2) Or
                                          (INIHDrillInTop = "True" And contourBottom = 1 And bottomCNC = 1)) Then
                writeHDrilling(w, x, bottomCNC, False)
                workCBottom = workCBottom + 1
            ElseIf x.drillFace = 900 And INIHDrillInOwnFile = "True" And bottomCNC = 2 Then
                writeHDrilling(w, x, bottomCNC, False)
                workCHDrill = workCHDrill + 1
            End If
        Next
        ' Closes WORKS and ends the file; in the plain layout the method always finishes here once
        ' past the sort3dc check.
        zeileSchreiben("\WORKS")
        zeileSchreiben("EOF")
    End Sub

End Module
