' Cuts fixed polygon outlines out of a front panel's solid along its edges and writes part-list
' entries for each profiled edge. The method finds the front from the panel name, drops edge
' entries whose profile the material's INI entry does not list, and clears their part-list slots.
' It picks an outline by profileID, by the entry text and by front thickness, turns it by edge
' position, places it from the mesh's bounding box and cabWall, and extrudes it out of the solid.
' An open front is turned to its closed pose for the cut and back afterwards.
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry

Partial Public Class TelteDex2017
    Inherits DevComponents.DotNetBar.Metro.MetroForm

    ''' <summary>
    ''' Returns True once at least one outline has been extruded out of ps. pm is only read for its
    ''' bounding box and turned along with ps, and profileID picks the outline when startPelraTo is
    ''' off. Part-list slots of the active list's last part are changed as a side effect, even when
    ''' nothing is cut.
    ''' </summary>
    Public Function drawEdgeProfile(panelName As String, partOrientation As String, vertexCurveListBottom As System.Collections.Generic.List(Of vec3DTC), pm As Mesh, ps As Solid, profileID As Integer) As Boolean

        ' Setting the function name gives the default result, so every Exit Function below returns
        ' False.
        drawEdgeProfile = False

        Dim subtractionCurve As CompositeCurve
        Dim subtractionRegion As Region
        ' Set to True just before a cut is made and returned at the end, so it reports whether any
        ' cut happened.
        Dim neu As Boolean = False
        ' Reused for each outline and cleared before the segments of a new outline are added.
        Dim subtractionCurveList As New List(Of ICurve)

        Dim frontPart As cabParts

        ' Last throws on an empty part list, so the active parameter set must already hold at
        ' least one part. The edge slots 6, 9, 12 and 15 written below belong to this part.
        frontPart = cabParameterList(cabParameterActive).cabPartList.Last

        Dim languBoehrung As String
        Dim languNut As String

        languBoehrung = useLanguage.PartDisplayBohrungLanguage.ToUpper
        languNut = useLanguage.PartDisplayNutLanguage.ToUpper
        ' Splitting at "_f" yields the front number, e.g. "front_f2" gives {"front", "2"}.
        Dim sp1 As String() = Split(panelName, "_f")
        Dim activeIndex As Integer = 0
        If sp1.Length > 1 Then
            ' Val reads the leading digits, so "2" gives index 1. If nothing follows "_f", Val
            ' gives 0 and the index becomes -1.
            activeIndex = Val(sp1(1)) - 1
        ElseIf panelName = cabConstants.nameSpuehlmaschine Then
            activeIndex = 0
        Else
            ' Any other panel name leaves with False before anything is read or changed.
            Exit Function
        End If
        ' The front is found through the area that owns the last part, at the index taken from the
        ' panel name.
        Dim useThickness As Double = cabParameterList(cabParameterActive).cabAreaList(frontPart.idParentAreaprop).cabAreaParameters.fronts(activeIndex).useFrontThickness
        ' This name is the key for the material lookup in the next step.
        Dim namePanel As String = cabParameterList(cabParameterActive).cabAreaList(frontPart.idParentAreaprop).cabAreaParameters.fronts(activeIndex).useFrontPanelName

        ' sp2 holds the ";"-separated values that INI.Lesen returns for this panel name from the
        ' "Material" section; an edge profile is kept only if its part-list name is among them.
        Dim sp2 As String() = Split(INI.Lesen("Material", namePanel, m3KantenINIsStr), ";")
        ' The front stores up to four edge entries separated by "/", and each entry is itself
        ' ";"-separated. Field 3 of an entry is compared with the long profile names, and the
        ' entry's position picks its part-list slot.
        Dim namesARR As String() = Split(cabParameterList(cabParameterActive).cabAreaList(frontPart.idParentAreaprop).cabAreaParameters.fronts(activeIndex).frontEdgeProfile, "/")
        ' Counts every entry, even the short ones skipped below, so the count always equals the
        ' entry's position.
        Dim kntCount As Integer = 0

        For Each item In namesARR
            Dim si As String() = Split(item, ";")
            Dim gefunden As Boolean = False
            ' Entries with fewer than four fields, including empty positions, are never checked or
            ' removed.
            If si.Length > 3 Then
                ' An entry passes when any listed profile has a long name equal to field 3 and a
                ' part-list name that appears in sp2. A match on the long name alone is not
                ' enough.
                For Each kante As PelraTo.m3KantenProfil In PelraTo.m3KantenProfile

                    If si(3) = kante.Namelong Then
                        If sp2.Contains(kante.NamePartlist) Then
                            gefunden = True
                        End If
                    End If
                Next
                If Not gefunden Then
                    ' Replace removes every occurrence of the entry's text but keeps the "/"
                    ' separators. With E0/E1/E2/E3 and E1 rejected, the stored string becomes
                    ' E0//E2/E3, so the later entries keep their positions.
                    cabParameterList(cabParameterActive).cabAreaList(frontPart.idParentAreaprop).cabAreaParameters.fronts(activeIndex).frontEdgeProfile = Replace(cabParameterList(cabParameterActive).cabAreaList(frontPart.idParentAreaprop).cabAreaParameters.fronts(activeIndex).frontEdgeProfile, item, "")

                    ' Position p clears slot 6 + 3 × p, so positions 0 to 3 clear slots 6, 9, 12
                    ' and 15. A fifth or later entry clears nothing.
                    If kntCount = 0 Then
                        frontPart.partListArray(6) = ""
                    ElseIf kntCount = 1 Then
                        frontPart.partListArray(9) = ""
                    ElseIf kntCount = 2 Then
                        frontPart.partListArray(12) = ""
                    ElseIf kntCount = 3 Then
                        frontPart.partListArray(15) = ""
                    End If
                End If
            End If
            kntCount += 1
        Next

        ' Holds the 1-based position of the first entry that starts with "P". It stays -1 when
        ' there are fewer than four entries or none starts with "P". For example, {"A;..",
        ' "P2;..", "", ""} gives 2.
        Dim changeRotReg As Integer = -1
        If namesARR.Length > 3 Then
            If namesARR(0).StartsWith("P") Then
                changeRotReg = 1
            ElseIf namesARR(1).StartsWith("P") Then
                changeRotReg = 2
            ElseIf namesARR(2).StartsWith("P") Then
                changeRotReg = 3
            ElseIf namesARR(3).StartsWith("P") Then
                changeRotReg = 4

            End If
        End If

        ' Becomes 1 only when the BOL outline is chosen. That outline gets its own centred
        ' placement and a fixed cut depth of 16 below.
        Dim varA4 As Integer = 0
        ' Width of the BOL outline along X: with 100, it spans X from -50 to 50.
        Dim varDL As Integer = 100

        ' Each table lists the corners of one outline in the X = 0 plane as (Y, Z) pairs. The cut
        ' joins them in list order and closes the last point back to the first, so DOL's five
        ' points give five segments.
        Dim DOL As New List(Of Point3D)
        DOL.Add(New Point3D(0, -2, 2))
        DOL.Add(New Point3D(0, -2, -10))
        DOL.Add(New Point3D(0, 2, -20))
        DOL.Add(New Point3D(0, 16, -20))
        DOL.Add(New Point3D(0, 16, 2))

        Dim DOZ As New List(Of Point3D)
        DOZ.Add(New Point3D(0, -2, 2))
        DOZ.Add(New Point3D(0, -2, 0))
        DOZ.Add(New Point3D(0, 2, 0))
        DOZ.Add(New Point3D(0, 22, -22))
        DOZ.Add(New Point3D(0, 22, 2))

        ' Unlike the others, BOL lies in the plane Y = -2 and spans X from -varDL / 2 to varDL /
        ' 2. With varDL = 100 that is -50 to 50, narrowing to -40 and 40 at Z = -20.
        Dim BOL As New List(Of Point3D)
        BOL.Add(New Point3D(-varDL / 2, -2, 2))
        BOL.Add(New Point3D(-varDL / 2, -2, -10))
        BOL.Add(New Point3D(-varDL / 2 + 10, -2, -20))
        BOL.Add(New Point3D(varDL / 2 - 10, -2, -20))
        BOL.Add(New Point3D(varDL / 2, -2, -10))
        BOL.Add(New Point3D(varDL / 2, -2, 2))

        ' DWSK and DWSK2 serve the G4_1 and G4_2 entries at both thicknesses 22 and 19.
        Dim DWSK As New List(Of Point3D)
        DWSK.Add(New Point3D(0, -2, 2))
        DWSK.Add(New Point3D(0, -2, -22))
        DWSK.Add(New Point3D(0, 3, -22))
        DWSK.Add(New Point3D(0, 4.1, -28.5))
        DWSK.Add(New Point3D(0, 9, -31))
        DWSK.Add(New Point3D(0, 13.9, -28.5))
        DWSK.Add(New Point3D(0, 15, -24.5))
        DWSK.Add(New Point3D(0, 15, 2))

        Dim DWSK2 As New List(Of Point3D)
        DWSK2.Add(New Point3D(0, 3, 2))
        DWSK2.Add(New Point3D(0, 3, -3))
        DWSK2.Add(New Point3D(0, 5.5, -7.8))
        DWSK2.Add(New Point3D(0, 9, -9))
        DWSK2.Add(New Point3D(0, 12.5, -7.8))
        DWSK2.Add(New Point3D(0, 15, -3))
        DWSK2.Add(New Point3D(0, 15, 2))

        Dim DSN As New List(Of Point3D)
        DSN.Add(New Point3D(0, 3.4, 2))
        DSN.Add(New Point3D(0, 7, -10))
        DSN.Add(New Point3D(0, 16, -10))
        DSN.Add(New Point3D(0, 16, 2))

        ' WSK and DSN serve the G6_1 and G6_2 entries at both thicknesses.
        Dim WSK As New List(Of Point3D)
        WSK.Add(New Point3D(0, -2, -22))
        WSK.Add(New Point3D(0, 4, -22))
        WSK.Add(New Point3D(0, 7, -32))
        WSK.Add(New Point3D(0, 16, -32))
        WSK.Add(New Point3D(0, 16, 2))
        WSK.Add(New Point3D(0, -2, 2))

        ' W_WSK and W_DWSK are picked only by the thickness-19 entries G14_1 and G14_2.
        Dim W_WSK As New List(Of Point3D)
        W_WSK.Add(New Point3D(0, -2, 2))
        W_WSK.Add(New Point3D(0, -2, -28))
        W_WSK.Add(New Point3D(0, 4, -28))
        W_WSK.Add(New Point3D(0, 5.6, -36.4))
        W_WSK.Add(New Point3D(0, 11, -39))
        W_WSK.Add(New Point3D(0, 16.4, -36.4))
        W_WSK.Add(New Point3D(0, 18, -32))
        W_WSK.Add(New Point3D(0, 18, 2))

        Dim W_DWSK As New List(Of Point3D)
        W_DWSK.Add(New Point3D(0, 4, 2))
        W_DWSK.Add(New Point3D(0, 4, -4))
        W_DWSK.Add(New Point3D(0, 6.9, -9.6))
        W_DWSK.Add(New Point3D(0, 11, -11))
        W_DWSK.Add(New Point3D(0, 15.1, -9.6))
        W_DWSK.Add(New Point3D(0, 18, -4))
        W_DWSK.Add(New Point3D(0, 18, 2))

        ' K_Df is the thickness-19 outline for G20_45, and K_Df1 is the thickness-22 outline. Both
        ' are triangles, with corners at Y = 21 and Y = 24.
        Dim K_Df As New List(Of Point3D)
        K_Df.Add(New Point3D(0, 0, 2))
        K_Df.Add(New Point3D(0, 21, -19))
        K_Df.Add(New Point3D(0, 21, 2))

        Dim K_Df1 As New List(Of Point3D)
        K_Df1.Add(New Point3D(0, 0, 2))
        K_Df1.Add(New Point3D(0, 24, -22))
        K_Df1.Add(New Point3D(0, 24, 2))

        ' K_links serves G21_35 at thickness 19, and K_rechts serves it at thickness 22.
        Dim K_links As New List(Of Point3D)
        K_links.Add(New Point3D(0, -0.9, 2))
        K_links.Add(New Point3D(0, 21, -13.33))
        K_links.Add(New Point3D(0, 21, 2))

        Dim K_rechts As New List(Of Point3D)
        K_rechts.Add(New Point3D(0, -0.9, 2))
        K_rechts.Add(New Point3D(0, 24, -15.44))
        K_rechts.Add(New Point3D(0, 24, 2))

        ' KUV and KO serve the G2_1 and G2_2 entries at both thicknesses.
        Dim KUV As New List(Of Point3D)
        KUV.Add(New Point3D(0, -2, 2))
        KUV.Add(New Point3D(0, -2, -26))
        KUV.Add(New Point3D(0, 2, -26))
        KUV.Add(New Point3D(0, 10.5, -33.5))
        KUV.Add(New Point3D(0, 14.7, -33))
        KUV.Add(New Point3D(0, 18, -25))
        KUV.Add(New Point3D(0, 18, 2))

        Dim KO As New List(Of Point3D)
        KO.Add(New Point3D(0, 0, 2))
        KO.Add(New Point3D(0, 11.05, -7.7))
        KO.Add(New Point3D(0, 14.75, -6.98))
        KO.Add(New Point3D(0, 16.78, -3.81))
        KO.Add(New Point3D(0, 18.45, 2))

        ' Ky and KZ are picked only by the thickness-19 entries G19_2 and G19_1.
        Dim Ky As New List(Of Point3D)
        Ky.Add(New Point3D(0, 2.4, 2))
        Ky.Add(New Point3D(0, 6, -10))
        Ky.Add(New Point3D(0, 15, -10))
        Ky.Add(New Point3D(0, 15, 2))

        Dim KZ As New List(Of Point3D)
        KZ.Add(New Point3D(0, -2, 2))
        KZ.Add(New Point3D(0, -2, -22))
        KZ.Add(New Point3D(0, 2.8, -22))
        KZ.Add(New Point3D(0, 6, -32))
        KZ.Add(New Point3D(0, 15, -32))
        KZ.Add(New Point3D(0, 15, 2))

        ' KM and MS are picked only by the thickness-19 entries G26_2 and G26_1.
        Dim KM As New List(Of Point3D)
        KM.Add(New Point3D(0, -0.3, 2))
        KM.Add(New Point3D(0, 10, -7))
        KM.Add(New Point3D(0, 15, -7))
        KM.Add(New Point3D(0, 15, 2))

        Dim MS As New List(Of Point3D)
        MS.Add(New Point3D(0, -2, 2))
        MS.Add(New Point3D(0, -2, -26))
        MS.Add(New Point3D(0, 2, -26))
        MS.Add(New Point3D(0, 10.2, -33))
        MS.Add(New Point3D(0, 15, -33))
        MS.Add(New Point3D(0, 15, 2))

        ' KREG is the triangle for entries naming "Griffprofil G35", and KREG1 is the one for
        ' "Griffprofil G45". Both reach Y = 50 and differ only in depth.
        Dim KREG As New List(Of Point3D)
        KREG.Add(New Point3D(0, -2, 2))
        KREG.Add(New Point3D(0, 50, -35))
        KREG.Add(New Point3D(0, 50, 2))

        Dim KREG1 As New List(Of Point3D)
        KREG1.Add(New Point3D(0, -2, 2))
        KREG1.Add(New Point3D(0, 50, -50))
        KREG1.Add(New Point3D(0, 50, 2))

        ' Assigning a table to MDREILANG shares the list and does not copy it. The cut builds new
        ' Line objects from its coordinates, so turning the curve never moves the table points.
        Dim MDREILANG As New List(Of Point3D)
        ' Without startPelraTo, profileID chooses the outline: 1 gives DOL, 2 gives DOZ and 3 gives
        ' BOL. Any other value returns False before anything is cut. With startPelraTo the list
        ' stays empty until an edge entry picks an outline.
        If Not startPelraTo Then 'PELRATO
            If profileID = 1 Then
                MDREILANG = DOL
            Else
                If profileID = 2 Then
                    MDREILANG = DOZ
                Else
                    If profileID = 3 Then
                        MDREILANG = BOL
                        ' Only the BOL choice sets varA4, which switches to the centred placement
                        ' below.
                        varA4 = 1
                    Else
                        Exit Function
                    End If
                End If
            End If
        End If

        ' When checkVersionOK(202448) is True, each "P" entry is cut on its own with the outline
        ' named in it. Otherwise one cut is made with the outline chosen from the passed
        ' profileID.
        If checkVersionOK(202448) Then

            ' Reads positions 0 to 3 directly, so the profile string must split into at least four
            ' entries here.
            For i = 0 To 3
                ' Only entries starting with "P" are cut; the others only went through the
                ' material check above.
                If namesARR(i).StartsWith("P") Then
                    ' Each "P" entry sets the position that drives the turn and placement below,
                    ' so the last handled entry's value is the one left afterwards.
                    changeRotReg = i + 1
                    varA4 = 0
                    ' Mid starts after the "P" and Val stops at the first non-digit, so "P2;a;b;c"
                    ' gives profileID 2. This overwrites the passed value for the fallback choice
                    ' further down.
                    profileID = Val(Mid(namesARR(i), 2))

                    ' The G35 and G45 names are checked before the thickness tables, so such an
                    ' entry never looks at the front thickness.
                    If namesARR(i).Contains("Griffprofil G35") Then
                        MDREILANG = KREG
                        ' The entry already contains "Griffprofil", so this test always passes
                        ' here.
                        If namesARR(i).Contains("G") Then
                            Dim sp4 As String() = Split(namesARR(i), ";")
                            ' Field 3 of the entry is the key in the "Beschlag" section, so the
                            ' entry needs at least four fields at this point.
                            Dim sp5 As String() = Split(INI.Lesen("Beschlag", sp4(3), m3ValmetraBeschlagINIsStr), ";")
                            ' The first field of the INI value becomes the part-list text for this
                            ' edge's slot.
                            Dim partList3 As String = sp5(0)
                            ' Edge i writes slot 6 + 3 × i, the same slot the material check
                            ' clears.
                            If i = 0 Then

                                If sp4.Length > 3 Then
                                    frontPart.partListArray(6) = partList3
                                Else
                                    frontPart.partListArray(6) = Mid(namesARR(i), 4)
                                End If

                                If sp5.Length > 1 Then
                                    ' The second INI field is added as a number to slot 22 and the
                                    ' sum is stored back. If slot 22 holds "4" and the field is
                                    ' "2", slot 22 becomes 6. Nothing here resets slot 22, so
                                    ' every handled entry adds to it again.
                                    cabParameterList(cabParameterActive).cabPartList.Last.partListArray(22) = valFromString(cabParameterList(cabParameterActive).cabPartList.Last.partListArray(22)) + valFromString(sp5(1))
                                End If

                            ElseIf i = 1 Then
                                If sp4.Length > 3 Then
                                    frontPart.partListArray(9) = partList3
                                Else
                                    frontPart.partListArray(9) = Mid(namesARR(i), 4)
                                End If
                                If sp5.Length > 1 Then
                                    cabParameterList(cabParameterActive).cabPartList.Last.partListArray(22) = valFromString(cabParameterList(cabParameterActive).cabPartList.Last.partListArray(22)) + valFromString(sp5(1))
                                End If

                            ElseIf i = 2 Then
                                If sp4.Length > 3 Then
                                    frontPart.partListArray(12) = partList3
                                Else
                                    frontPart.partListArray(12) = Mid(namesARR(i), 4)
                                End If
                                If sp5.Length > 1 Then
                                    cabParameterList(cabParameterActive).cabPartList.Last.partListArray(22) = valFromString(cabParameterList(cabParameterActive).cabPartList.Last.partListArray(22)) + valFromString(sp5(1))
                                End If

                            ElseIf i = 3 Then
                                If sp4.Length > 3 Then
                                    frontPart.partListArray(15) = partList3
                                Else
                                    frontPart.partListArray(15) = Mid(namesARR(i), 4)
                                End If
                                If sp5.Length > 1 Then
                                    cabParameterList(cabParameterActive).cabPartList.Last.partListArray(22) = valFromString(cabParameterList(cabParameterActive).cabPartList.Last.partListArray(22)) + valFromString(sp5(1))
                                End If

                            End If


                        End If

                    Else
                        ' Same recording as for G35, but the entry gets the deeper KREG1 triangle.
                        If namesARR(i).Contains("Griffprofil G45") Then
                            MDREILANG = KREG1
                            If namesARR(i).Contains("G") Then
                                Dim sp6 As String() = Split(namesARR(i), ";")
                                Dim sp7 As String() = Split(INI.Lesen("Beschlag", sp6(3), m3ValmetraBeschlagINIsStr), ";")
                                Dim partList4 As String = sp7(0)

                                If i = 0 Then
                                    If sp6.Length > 3 Then
                                        frontPart.partListArray(6) = partList4
                                    Else
                                        frontPart.partListArray(6) = Mid(namesARR(i), 4)
                                    End If
                                    If sp7.Length > 1 Then
                                        cabParameterList(cabParameterActive).cabPartList.Last.partListArray(22) = valFromString(cabParameterList(cabParameterActive).cabPartList.Last.partListArray(22)) + valFromString(sp7(1))
                                    End If

                                ElseIf i = 1 Then
                                    If sp6.Length > 3 Then
                                        frontPart.partListArray(9) = partList4
                                    Else
                                        frontPart.partListArray(9) = Mid(namesARR(i), 4)
                                    End If
                                    If sp7.Length > 1 Then
                                        cabParameterList(cabParameterActive).cabPartList.Last.partListArray(22) = valFromString(cabParameterList(cabParameterActive).cabPartList.Last.partListArray(22)) + valFromString(sp7(1))
                                    End If

                                ElseIf i = 2 Then
                                    If sp6.Length > 3 Then
                                        frontPart.partListArray(12) = partList4
                                    Else
                                        frontPart.partListArray(12) = Mid(namesARR(i), 4)
                                    End If
                                    If sp7.Length > 1 Then
                                        cabParameterList(cabParameterActive).cabPartList.Last.partListArray(22) = valFromString(cabParameterList(cabParameterActive).cabPartList.Last.partListArray(22)) + valFromString(sp7(1))
                                    End If

                                ElseIf i = 3 Then
                                    If sp6.Length > 3 Then
                                        frontPart.partListArray(15) = partList4
                                    Else
                                        frontPart.partListArray(15) = Mid(namesARR(i), 4)
                                    End If
                                    If sp7.Length > 1 Then
                                        cabParameterList(cabParameterActive).cabPartList.Last.partListArray(22) = valFromString(cabParameterList(cabParameterActive).cabPartList.Last.partListArray(22)) + valFromString(sp7(1))
                                    End If


                                End If

                            End If

                        Else
                            ' With startPelraTo, the thickness must equal 22 or 19 exactly. Any
                            ' other thickness keeps the previous outline and records no hardware.
                            ' The two tables differ for G20_45 and G21_35, and only 19 has G14,
                            ' G19 and G26.
                            If startPelraTo And cabParameterList(cabParameterActive).cabAreaList(frontPart.idParentAreaprop).cabAreaParameters.fronts(activeIndex).useFrontThickness = 22 Then

                                ' The first name found in the entry wins, and names are matched as
                                ' substrings anywhere in the entry. If none matches, MDREILANG
                                ' keeps whatever the previous position chose.
                                If namesARR(i).Contains("22_G4_1") Then
                                    MDREILANG = DWSK
                                ElseIf namesARR(i).Contains("22_G4_2") Then
                                    MDREILANG = DWSK2
                                ElseIf namesARR(i).Contains("22_G20_45") Then
                                    MDREILANG = K_Df1
                                ElseIf namesARR(i).Contains("22_G21_35") Then
                                    MDREILANG = K_rechts
                                ElseIf namesARR(i).Contains("22_G2_1") Then
                                    MDREILANG = KUV
                                ElseIf namesARR(i).Contains("22_G2_2") Then
                                    MDREILANG = KO
                                ElseIf namesARR(i).Contains("22_G6_1") Then
                                    MDREILANG = WSK
                                ElseIf namesARR(i).Contains("22_G6_2") Then
                                    MDREILANG = DSN
                                End If
                                ' Slot and slot-22 recording follow the same rules as for the G35
                                ' entries above.
                                If namesARR(i).Contains("G") Then
                                    Dim sp6 As String() = Split(namesARR(i), ";")
                                    Dim sp7 As String() = Split(INI.Lesen("Beschlag", sp6(3), m3ValmetraBeschlagINIsStr), ";")
                                    Dim partList4 As String = sp7(0)

                                    If i = 0 Then
                                        If sp6.Length > 3 Then
                                            frontPart.partListArray(6) = partList4
                                        Else
                                            frontPart.partListArray(6) = Mid(namesARR(i), 4)
                                        End If
                                        If sp7.Length > 1 Then
                                            cabParameterList(cabParameterActive).cabPartList.Last.partListArray(22) = valFromString(cabParameterList(cabParameterActive).cabPartList.Last.partListArray(22)) + valFromString(sp7(1))
                                        End If

                                    ElseIf i = 1 Then
                                        If sp6.Length > 3 Then
                                            frontPart.partListArray(9) = partList4
                                        Else
                                            frontPart.partListArray(9) = Mid(namesARR(i), 4)
                                        End If
                                        If sp7.Length > 1 Then
                                            cabParameterList(cabParameterActive).cabPartList.Last.partListArray(22) = valFromString(cabParameterList(cabParameterActive).cabPartList.Last.partListArray(22)) + valFromString(sp7(1))
                                        End If

                                    ElseIf i = 2 Then
                                        If sp6.Length > 3 Then
                                            frontPart.partListArray(12) = partList4
                                        Else
                                            frontPart.partListArray(12) = Mid(namesARR(i), 4)
                                        End If
                                        If sp7.Length > 1 Then
                                            cabParameterList(cabParameterActive).cabPartList.Last.partListArray(22) = valFromString(cabParameterList(cabParameterActive).cabPartList.Last.partListArray(22)) + valFromString(sp7(1))
                                        End If

                                    ElseIf i = 3 Then
                                        If sp6.Length > 3 Then
                                            frontPart.partListArray(15) = partList4
                                        Else
                                            frontPart.partListArray(15) = Mid(namesARR(i), 4)
                                        End If
                                        If sp7.Length > 1 Then
                                            cabParameterList(cabParameterActive).cabPartList.Last.partListArray(22) = valFromString(cabParameterList(cabParameterActive).cabPartList.Last.partListArray(22)) + valFromString(sp7(1))
                                        End If

                                    End If


                                End If

                            Else

                                If startPelraTo And cabParameterList(cabParameterActive).cabAreaList(frontPart.idParentAreaprop).cabAreaParameters.fronts(activeIndex).useFrontThickness = 19 Then
                                    ' The thickness-19 table has all names of the 22 table plus
                                    ' G14, G19 and G26. For example, an entry containing
                                    ' "19_G14_1" gets W_WSK.
                                    If namesARR(i).Contains("19_G4_1") Then
                                        MDREILANG = DWSK
                                    ElseIf namesARR(i).Contains("19_G4_2") Then
                                        MDREILANG = DWSK2
                                    ElseIf namesARR(i).Contains("19_G20_45") Then
                                        MDREILANG = K_Df
                                    ElseIf namesARR(i).Contains("19_G21_35") Then
                                        MDREILANG = K_links
                                    ElseIf namesARR(i).Contains("19_G2_1") Then
                                        MDREILANG = KUV
                                    ElseIf namesARR(i).Contains("19_G2_2") Then
                                        MDREILANG = KO
                                    ElseIf namesARR(i).Contains("19_G6_1") Then
                                        MDREILANG = WSK
                                    ElseIf namesARR(i).Contains("19_G6_2") Then
                                        MDREILANG = DSN
                                    ElseIf namesARR(i).Contains("19_G14_1") Then
                                        MDREILANG = W_WSK
                                    ElseIf namesARR(i).Contains("19_G14_2") Then
                                        MDREILANG = W_DWSK
                                    ElseIf namesARR(i).Contains("19_G19_1") Then
                                        MDREILANG = KZ
                                    ElseIf namesARR(i).Contains("19_G19_2") Then
                                        MDREILANG = Ky
                                    ElseIf namesARR(i).Contains("19_G26_1") Then
                                        MDREILANG = MS
                                    ElseIf namesARR(i).Contains("19_G26_2") Then
                                        MDREILANG = KM
                                    End If
                                    ' Records this edge's part-list slot and the slot-22 sum the
                                    ' same way as the other branches.
                                    If namesARR(i).Contains("G") Then
                                        Dim sp6 As String() = Split(namesARR(i), ";")
                                        Dim sp7 As String() = Split(INI.Lesen("Beschlag", sp6(3), m3ValmetraBeschlagINIsStr), ";")
                                        Dim partList4 As String = sp7(0)

                                        If i = 0 Then
                                            If sp6.Length > 3 Then
                                                frontPart.partListArray(6) = partList4
                                            Else
                                                frontPart.partListArray(6) = Mid(namesARR(i), 4)
                                            End If
                                            If sp7.Length > 1 Then
                                                cabParameterList(cabParameterActive).cabPartList.Last.partListArray(22) = valFromString(cabParameterList(cabParameterActive).cabPartList.Last.partListArray(22)) + valFromString(sp7(1))
                                            End If

                                        ElseIf i = 1 Then
                                            If sp6.Length > 3 Then
                                                frontPart.partListArray(9) = partList4
                                            Else
                                                frontPart.partListArray(9) = Mid(namesARR(i), 4)
                                            End If
                                            If sp7.Length > 1 Then
                                                cabParameterList(cabParameterActive).cabPartList.Last.partListArray(22) = valFromString(cabParameterList(cabParameterActive).cabPartList.Last.partListArray(22)) + valFromString(sp7(1))
                                            End If

                                        ElseIf i = 2 Then
                                            If sp6.Length > 3 Then
                                                frontPart.partListArray(12) = partList4
                                            Else
                                                frontPart.partListArray(12) = Mid(namesARR(i), 4)
                                            End If
                                            If sp7.Length > 1 Then
                                                cabParameterList(cabParameterActive).cabPartList.Last.partListArray(22) = valFromString(cabParameterList(cabParameterActive).cabPartList.Last.partListArray(22)) + valFromString(sp7(1))
                                            End If

                                        ElseIf i = 3 Then
                                            If sp6.Length > 3 Then
                                                frontPart.partListArray(15) = partList4
                                            Else
                                                frontPart.partListArray(15) = Mid(namesARR(i), 4)
                                            End If
                                            If sp7.Length > 1 Then
                                                cabParameterList(cabParameterActive).cabPartList.Last.partListArray(22) = valFromString(cabParameterList(cabParameterActive).cabPartList.Last.partListArray(22)) + valFromString(sp7(1))
                                            End If

                                        End If

                                    End If


                                Else
                                    ' Used only when startPelraTo is off, with the profileID just
                                    ' parsed from the entry. Unlike the check before the loop, an
                                    ' ID other than 1, 2 or 3 does not exit; it keeps the previous
                                    ' outline.
                                    If Not startPelraTo Then
                                        If profileID = 1 Then
                                            MDREILANG = DOL
                                        Else
                                            If profileID = 2 Then
                                                MDREILANG = DOZ
                                            Else
                                                If profileID = 3 Then
                                                    MDREILANG = BOL
                                                    varA4 = 1
                                                End If
                                            End If
                                        End If
                                    End If

                                End If

                            End If

                        End If


                    End If
                    ' Skips the cut when no outline has been chosen yet, e.g. with startPelraTo on
                    ' and no matching name in any entry so far.
                    If MDREILANG.Count = 0 Then Continue For
                    ' Marks that at least one cut is about to be made, so the method returns True.
                    neu = True
                    subtractionCurveList.Clear()
                    ' Adds one segment between each pair of neighbouring points: n points give n -
                    ' 1 segments here.
                    For ID1 = 1 To MDREILANG.Count - 1
                        subtractionCurveList.Add(New Line(MDREILANG(ID1 - 1).X, MDREILANG(ID1 - 1).Y, MDREILANG(ID1 - 1).Z, MDREILANG(ID1).X, MDREILANG(ID1).Y, MDREILANG(ID1).Z))
                    Next
                    ' The closing segment from the last point back to the first makes a closed
                    ' loop, which New Region needs as a boundary.
                    subtractionCurveList.Add(New Line(MDREILANG(MDREILANG.Count - 1).X, MDREILANG(MDREILANG.Count - 1).Y, MDREILANG(MDREILANG.Count - 1).Z, MDREILANG(0).X, MDREILANG(0).Y, MDREILANG(0).Z))
                    subtractionCurve = New CompositeCurve(subtractionCurveList)


                    ' On a type-3 front whose last part id contains "frontDOL", an edge at
                    ' position 1 is treated as position 3. The part-list groups 6–8 and 12–14 are
                    ' exchanged so that the recorded slots move with it.
                    If cabParameterList(cabParameterActive).cabAreaList(frontPart.idParentAreaprop).cabAreaParameters.fronts(activeIndex).typeID = 3 And cabParameterList(cabParameterActive).cabPartList.Last.idPartStr.Contains("frontDOL") Then
                        If changeRotReg = 1 Then
                            changeRotReg = 3
                            Dim t1, t2, t3 As String
                            ' Keeps the three slots of the first group before they are overwritten
                            ' from the third group.
                            t1 = cabParameterList(cabParameterActive).cabPartList.Last.partListArray(6)
                            t2 = cabParameterList(cabParameterActive).cabPartList.Last.partListArray(7)
                            t3 = cabParameterList(cabParameterActive).cabPartList.Last.partListArray(8)
                            cabParameterList(cabParameterActive).cabPartList.Last.partListArray(6) = cabParameterList(cabParameterActive).cabPartList.Last.partListArray(12)
                            cabParameterList(cabParameterActive).cabPartList.Last.partListArray(7) = cabParameterList(cabParameterActive).cabPartList.Last.partListArray(13)
                            cabParameterList(cabParameterActive).cabPartList.Last.partListArray(8) = cabParameterList(cabParameterActive).cabPartList.Last.partListArray(14)

                            cabParameterList(cabParameterActive).cabPartList.Last.partListArray(12) = t1
                            cabParameterList(cabParameterActive).cabPartList.Last.partListArray(13) = t2
                            cabParameterList(cabParameterActive).cabPartList.Last.partListArray(14) = t3
                        End If

                    Else
                        ' Mirrors the previous case for "frontDOR": position 3 becomes 1, with the
                        ' same exchange of slots 6–8 and 12–14.
                        If cabParameterList(cabParameterActive).cabAreaList(frontPart.idParentAreaprop).cabAreaParameters.fronts(activeIndex).typeID = 3 And cabParameterList(cabParameterActive).cabPartList.Last.idPartStr.Contains("frontDOR") Then
                            If changeRotReg = 3 Then
                                changeRotReg = 1
                                Dim t1, t2, t3 As String
                                t1 = cabParameterList(cabParameterActive).cabPartList.Last.partListArray(6)
                                t2 = cabParameterList(cabParameterActive).cabPartList.Last.partListArray(7)
                                t3 = cabParameterList(cabParameterActive).cabPartList.Last.partListArray(8)
                                cabParameterList(cabParameterActive).cabPartList.Last.partListArray(6) = cabParameterList(cabParameterActive).cabPartList.Last.partListArray(12)
                                cabParameterList(cabParameterActive).cabPartList.Last.partListArray(7) = cabParameterList(cabParameterActive).cabPartList.Last.partListArray(13)
                                cabParameterList(cabParameterActive).cabPartList.Last.partListArray(8) = cabParameterList(cabParameterActive).cabPartList.Last.partListArray(14)

                                cabParameterList(cabParameterActive).cabPartList.Last.partListArray(12) = t1
                                cabParameterList(cabParameterActive).cabPartList.Last.partListArray(13) = t2
                                cabParameterList(cabParameterActive).cabPartList.Last.partListArray(14) = t3
                            End If
                        End If
                    End If

                    ' Pre-turns the outline by edge position. Position 1 takes a quarter turn
                    ' about the Y axis, which moves the X = 0 outline into the Z = 0 plane, and is
                    ' then shifted to the box minimum in X and Y. Positions 2 and -1 get no
                    ' pre-turn.
                    If changeRotReg = 1 Then

                        If varA4 = 1 Then
                            subtractionCurve.Rotate(-Math.PI / 2, New Point3D(0, 0, 0), New Point3D(0, 1, 0))
                            subtractionCurve.Rotate(0, New Point3D(0, 0, 0), New Point3D(0, 0, 1))
                        Else
                            subtractionCurve.Rotate(-Math.PI / 2, New Point3D(0, 0, 0), New Point3D(0, 1, 0))
                            subtractionCurve.Rotate(0, New Point3D(0, 0, 0), New Point3D(0, 0, 1))
                        End If

                        ' With two arguments, only X and Y are shifted and Z stays as it is.
                        subtractionCurve.Translate(pm.BoxMin.X, pm.BoxMin.Y)
                    Else
                        ' Position 3 turns the opposite way about Y and is shifted to the box's
                        ' maximum X.
                        If changeRotReg = 3 Then
                            If varA4 = 1 Then
                                subtractionCurve.Rotate(Math.PI / 2, New Point3D(0, 0, 0), New Point3D(0, 1, 0))
                            Else
                                subtractionCurve.Rotate(Math.PI / 2, New Point3D(0, 0, 0), New Point3D(0, 1, 0))

                            End If

                            subtractionCurve.Translate(pm.BoxMax.X, pm.BoxMin.Y)

                        Else
                            ' Position 4 takes a half turn about Y, which negates Z. A point at
                            ' (0, 16, -20) goes to (0, 16, 20), and the shift with BoxSize.Z = 19
                            ' moves it to Z = 1.
                            If changeRotReg = 4 Then
                                If varA4 = 1 Then
                                    subtractionCurve.Rotate(Math.PI, New Point3D(0, 0, 0), New Point3D(0, 1, 0))
                                Else
                                    subtractionCurve.Rotate(Math.PI, New Point3D(0, 0, 0), New Point3D(0, 1, 0))
                                End If

                                subtractionCurve.Translate(0, 0, -pm.BoxSize.Z)

                            End If
                        End If
                    End If

                    ' An open front is first turned back by the last door angle about a
                    ' Z-direction axis through lastDoorAxis. The cut then works on the closed
                    ' pose, and the box values read below come from that pose.
                    If panelName.StartsWith("front") And openFront Then
                        ps.Rotate(-lastDoorAngle, New Vector3D(0, 0, 1), lastDoorAxis)
                        pm.Rotate(-lastDoorAngle, New Vector3D(0, 0, 1), lastDoorAxis)
                    End If

                    ' The BOL cut uses a fixed depth of 16 instead of a depth derived from the
                    ' box.
                    If varA4 = 1 Then
                        If cabParameterList(cabParameterActive).cabWall = 1 Then
                            subtractionCurve.Rotate(Math.PI / 2, New Point3D(0, 0, 0), New Point3D(0, 0, 1))
                            ' The outline is centred on the box in Y. With BoxMin.Y = 0 and
                            ' BoxSize.Y = 600 it goes to Y = 300, and after the quarter turn about
                            ' Z an outline without a pre-turn spans Y 250 to 350.
                            subtractionCurve.Translate(pm.BoxMax.X, pm.BoxMin.Y + pm.BoxSize.Y / 2, pm.BoxMax.Z)

                            subtractionRegion = New Region(subtractionCurve)
                            ' Removes from ps the volume the outline sweeps along the vector, here
                            ' 16 towards -X from the box's maximum X.
                            ps.ExtrudeRemove(subtractionRegion, New Vector3D(-16, 0, 0), 0.1, False)
                        Else
                            If cabParameterList(cabParameterActive).cabWall = 2 Then
                                subtractionCurve.Rotate(Math.PI / 2, New Point3D(0, 0, 0), New Point3D(0, 0, 1))
                                subtractionCurve.Translate(pm.BoxMin.X, pm.BoxMin.Y + pm.BoxSize.Y / 2, pm.BoxMax.Z)

                                subtractionRegion = New Region(subtractionCurve)
                                ' Mirrors the cabWall 1 case at the box's minimum X and cuts 16
                                ' towards +X.
                                ps.ExtrudeRemove(subtractionRegion, New Vector3D(16, 0, 0), 0.1, False)
                            Else
                                subtractionCurve.Rotate(0, New Point3D(0, 0, 0), New Point3D(0, 0, 1))
                                ' Without a turn, BOL is centred along X. With a box from X 0 to
                                ' 600 and no pre-turn (position 2), it spans X 250 to 350 and is
                                ' cut 16 deep towards +Y.
                                subtractionCurve.Translate(pm.BoxMin.X + pm.BoxSize.X / 2, pm.BoxMin.Y, pm.BoxMax.Z)

                                subtractionRegion = New Region(subtractionCurve)
                                ps.ExtrudeRemove(subtractionRegion, New Vector3D(0, 16, 0), 0.1, False)
                            End If

                        End If

                    Else
                        ' For other outlines the placement depends on the edge position and on
                        ' cabWall. cabWall 1 and 2 turn the curve a quarter about Z in opposite
                        ' directions and start it at the maximum or minimum X corner.
                        If changeRotReg = 1 Then

                            If cabParameterList(cabParameterActive).cabWall = 1 Then
                                subtractionCurve.Rotate(Math.PI / 2, New Point3D(0, 0, 0), New Point3D(0, 0, 1))
                                subtractionCurve.Translate(pm.BoxMax.X, pm.BoxMin.Y, pm.BoxMax.Z)
                                subtractionRegion = New Region(subtractionCurve)
                                ' Starting at BoxMin.Y, a depth of twice BoxSize.Y reaches past
                                ' BoxMax.Y. With a box from Y 0 to 500, the sweep ends at Y 1000.
                                ps.ExtrudeRemove(subtractionRegion, New Vector3D(0, pm.BoxSize.Y * 2, 0), 0.1, False)

                            Else
                                If cabParameterList(cabParameterActive).cabWall = 2 Then
                                    subtractionCurve.Rotate(-Math.PI / 2, New Point3D(0, 0, 0), New Point3D(0, 0, 1))
                                    subtractionCurve.Translate(pm.BoxMin.X, pm.BoxMin.Y, pm.BoxMax.Z)
                                    subtractionRegion = New Region(subtractionCurve)
                                    ps.ExtrudeRemove(subtractionRegion, New Vector3D(0, pm.BoxSize.Y * 2, 0), 0.1, False)

                                Else

                                    ' For any other cabWall the outline is only lifted by
                                    ' cabPosZprop and then swept along +Z.
                                    subtractionCurve.Translate(0, 0, cabParameterList(cabParameterActive).cabPosZprop)
                                    subtractionRegion = New Region(subtractionCurve)
                                    ' Position 1 sweeps four times BoxSize.Z, while position 3
                                    ' below sweeps twice BoxSize.Z.
                                    ps.ExtrudeRemove(subtractionRegion, New Vector3D(0, 0, pm.BoxSize.Z * 4), 0.1, False)
                                End If
                            End If

                        Else
                            If changeRotReg = 3 Then
                                If cabParameterList(cabParameterActive).cabWall = 1 Then

                                    subtractionCurve.Rotate(Math.PI / 2, New Point3D(0, 0, 0), New Point3D(0, 0, 1))
                                    subtractionCurve.Translate(pm.BoxMax.X, pm.BoxMin.Y, pm.BoxMax.Z)
                                    subtractionRegion = New Region(subtractionCurve)
                                    ps.ExtrudeRemove(subtractionRegion, New Vector3D(0, pm.BoxSize.Y * 2, 0), 0.1, False)

                                Else
                                    If cabParameterList(cabParameterActive).cabWall = 2 Then
                                        subtractionCurve.Rotate(-Math.PI / 2, New Point3D(0, 0, 0), New Point3D(0, 0, 1))
                                        subtractionCurve.Translate(pm.BoxMin.X, pm.BoxMin.Y, pm.BoxMax.Z)
                                        subtractionRegion = New Region(subtractionCurve)
                                        ps.ExtrudeRemove(subtractionRegion, New Vector3D(0, pm.BoxSize.Y * 2, 0), 0.1, False)

                                    Else

                                        subtractionCurve.Translate(0, 0, cabParameterList(cabParameterActive).cabPosZprop)
                                        subtractionRegion = New Region(subtractionCurve)
                                        ps.ExtrudeRemove(subtractionRegion, New Vector3D(0, 0, pm.BoxSize.Z * 2), 0.1, False)
                                    End If
                                End If
                            Else
                                ' Positions other than 1 and 3 use the same cabWall 1 and 2
                                ' placements. Any other cabWall starts the outline at the box's
                                ' minimum corner and sweeps twice BoxSize.X along +X.
                                If cabParameterList(cabParameterActive).cabWall = 1 Then
                                    subtractionCurve.Rotate(Math.PI / 2, New Point3D(0, 0, 0), New Point3D(0, 0, 1))
                                    subtractionCurve.Translate(pm.BoxMax.X, pm.BoxMin.Y, pm.BoxMax.Z)
                                    subtractionRegion = New Region(subtractionCurve)
                                    ps.ExtrudeRemove(subtractionRegion, New Vector3D(0, pm.BoxSize.Y * 2, 0), 0.1, False)
                                Else
                                    If cabParameterList(cabParameterActive).cabWall = 2 Then
                                        subtractionCurve.Rotate(-Math.PI / 2, New Point3D(0, 0, 0), New Point3D(0, 0, 1))
                                        subtractionCurve.Translate(pm.BoxMin.X, pm.BoxMin.Y, pm.BoxMax.Z)
                                        subtractionRegion = New Region(subtractionCurve)
                                        ps.ExtrudeRemove(subtractionRegion, New Vector3D(0, pm.BoxSize.Y * 2, 0), 0.1, False)
                                    Else

                                        subtractionCurve.Rotate(0, New Point3D(0, 0, 0), New Point3D(0, 0, 1))
                                        subtractionCurve.Translate(pm.BoxMin.X, pm.BoxMin.Y, pm.BoxMax.Z)
                                        subtractionRegion = New Region(subtractionCurve)
                                        ps.ExtrudeRemove(subtractionRegion, New Vector3D(pm.BoxSize.X * 2, 0, 0), 0.1, False)
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Turns ps and pm forward by the same angle about the same axis, returning an
                    ' open front to the pose it had before the cut.
                    If panelName.StartsWith("front") And openFront Then
                        ps.Rotate(lastDoorAngle, New Vector3D(0, 0, 1), lastDoorAxis)
                        pm.Rotate(lastDoorAngle, New Vector3D(0, 0, 1), lastDoorAxis)
                    End If
                End If
            Next

            ' Hides the four entities just before the last one: with 10 entities, indexes 5 to 8
            ' are hidden and index 9 stays visible. Model1 needs at least five entities here, and
            ' this runs even when no edge was cut.
            Model1.Entities(Model1.Entities.Count - 5).Visible = False
            Model1.Entities(Model1.Entities.Count - 4).Visible = False
            Model1.Entities(Model1.Entities.Count - 3).Visible = False
            Model1.Entities(Model1.Entities.Count - 2).Visible = False

            ' True if any "P" entry produced a cut, otherwise False.
            Return neu

        Else
            ' Makes one cut only when some entry starts with "P" and an outline was chosen. With
            ' startPelraTo on, MDREILANG is still empty here, so nothing is cut and the method
            ' returns False.
            If changeRotReg > 0 And MDREILANG.Count > 0 Then
                subtractionCurveList.Clear()
                ' Builds the same closed loop from the table points as the per-edge loop does.
                For ID1 = 1 To MDREILANG.Count - 1

                    subtractionCurveList.Add(New Line(MDREILANG(ID1 - 1).X, MDREILANG(ID1 - 1).Y, MDREILANG(ID1 - 1).Z, MDREILANG(ID1).X, MDREILANG(ID1).Y, MDREILANG(ID1).Z))
                Next
                subtractionCurveList.Add(New Line(MDREILANG(MDREILANG.Count - 1).X, MDREILANG(MDREILANG.Count - 1).Y, MDREILANG(MDREILANG.Count - 1).Z, MDREILANG(0).X, MDREILANG(0).Y, MDREILANG(0).Z))
                subtractionCurve = New CompositeCurve(subtractionCurveList)


                ' The pre-turn by position matches the per-edge loop, but no type-3 slot exchange
                ' is done in this branch.
                If changeRotReg = 1 Then

                    If varA4 = 1 Then
                        subtractionCurve.Rotate(-Math.PI / 2, New Point3D(0, 0, 0), New Point3D(0, 1, 0))
                        subtractionCurve.Rotate(0, New Point3D(0, 0, 0), New Point3D(0, 0, 1))
                    Else
                        subtractionCurve.Rotate(-Math.PI / 2, New Point3D(0, 0, 0), New Point3D(0, 1, 0))
                        subtractionCurve.Rotate(0, New Point3D(0, 0, 0), New Point3D(0, 0, 1))
                    End If

                    subtractionCurve.Translate(pm.BoxMin.X, pm.BoxMin.Y)
                Else
                    If changeRotReg = 3 Then
                        If varA4 = 1 Then
                            subtractionCurve.Rotate(Math.PI / 2, New Point3D(0, 0, 0), New Point3D(0, 1, 0))
                        Else
                            subtractionCurve.Rotate(Math.PI / 2, New Point3D(0, 0, 0), New Point3D(0, 1, 0))

                        End If

                        subtractionCurve.Translate(pm.BoxMax.X, pm.BoxMin.Y)

                    Else
                        If changeRotReg = 4 Then
                            If varA4 = 1 Then
                                subtractionCurve.Rotate(Math.PI, New Point3D(0, 0, 0), New Point3D(0, 1, 0))
                            Else
                                subtractionCurve.Rotate(Math.PI, New Point3D(0, 0, 0), New Point3D(0, 1, 0))
                            End If
                            subtractionCurve.Translate(0, 0, -pm.BoxSize.Z)
                        End If
                    End If
                End If


                ' Same closed-pose turn for an open front as in the per-edge loop, with the box
                ' read after it.
                If panelName.StartsWith("front") And openFront Then
                    ps.Rotate(-lastDoorAngle, New Vector3D(0, 0, 1), lastDoorAxis)
                    pm.Rotate(-lastDoorAngle, New Vector3D(0, 0, 1), lastDoorAxis)
                End If

                ' The BOL placement and the fixed depth of 16 match the per-edge loop.
                If varA4 = 1 Then
                    If cabParameterList(cabParameterActive).cabWall = 1 Then

                        subtractionCurve.Rotate(Math.PI / 2, New Point3D(0, 0, 0), New Point3D(0, 0, 1))
                        subtractionCurve.Translate(pm.BoxMax.X, pm.BoxMin.Y + pm.BoxSize.Y / 2, pm.BoxMax.Z)
                        subtractionRegion = New Region(subtractionCurve)
                        ps.ExtrudeRemove(subtractionRegion, New Vector3D(-16, 0, 0), 0.1, False)
                    Else
                        If cabParameterList(cabParameterActive).cabWall = 2 Then
                            subtractionCurve.Rotate(Math.PI / 2, New Point3D(0, 0, 0), New Point3D(0, 0, 1))
                            subtractionCurve.Translate(pm.BoxMin.X, pm.BoxMin.Y + pm.BoxSize.Y / 2, pm.BoxMax.Z)
                            subtractionRegion = New Region(subtractionCurve)
                            ps.ExtrudeRemove(subtractionRegion, New Vector3D(16, 0, 0), 0.1, False)
                        Else
                            subtractionCurve.Rotate(0, New Point3D(0, 0, 0), New Point3D(0, 0, 1))
                            subtractionCurve.Translate(pm.BoxMin.X + pm.BoxSize.X / 2, pm.BoxMin.Y, pm.BoxMax.Z)
                            subtractionRegion = New Region(subtractionCurve)
                            ps.ExtrudeRemove(subtractionRegion, New Vector3D(0, 16, 0), 0.1, False)
                        End If
                    End If

                Else
                    ' The positions and cabWall values place the outline as in the per-edge loop.
                    If changeRotReg = 1 Then


                        If cabParameterList(cabParameterActive).cabWall = 1 Then
                            subtractionCurve.Rotate(Math.PI / 2, New Point3D(0, 0, 0), New Point3D(0, 0, 1))
                            subtractionCurve.Translate(pm.BoxMax.X, pm.BoxMin.Y, pm.BoxMax.Z)
                            subtractionRegion = New Region(subtractionCurve)
                            ps.ExtrudeRemove(subtractionRegion, New Vector3D(0, pm.BoxSize.Y * 2, 0), 0.1, False)
                        Else
                            If cabParameterList(cabParameterActive).cabWall = 2 Then
                                subtractionCurve.Rotate(-Math.PI / 2, New Point3D(0, 0, 0), New Point3D(0, 0, 1))
                                subtractionCurve.Translate(pm.BoxMin.X, pm.BoxMin.Y, pm.BoxMax.Z)
                                subtractionRegion = New Region(subtractionCurve)
                                ps.ExtrudeRemove(subtractionRegion, New Vector3D(0, pm.BoxSize.Y * 2, 0), 0.1, False)
                            Else
                                ' In this branch the Z sweep starts without the cabPosZprop lift,
                                ' directly from where the pre-turn left the outline.
                                subtractionRegion = New Region(subtractionCurve)
                                ps.ExtrudeRemove(subtractionRegion, New Vector3D(0, 0, pm.BoxSize.Z * 4), 0.1, False)
                            End If

                        End If
                    Else
                        If changeRotReg = 3 Then
                            If cabParameterList(cabParameterActive).cabWall = 1 Then

                                subtractionCurve.Rotate(Math.PI / 2, New Point3D(0, 0, 0), New Point3D(0, 0, 1))
                                subtractionCurve.Translate(pm.BoxMax.X, pm.BoxMin.Y, pm.BoxMax.Z)
                                subtractionRegion = New Region(subtractionCurve)
                                ps.ExtrudeRemove(subtractionRegion, New Vector3D(0, pm.BoxSize.Y * 2, 0), 0.1, False)
                            Else
                                If cabParameterList(cabParameterActive).cabWall = 2 Then
                                    subtractionCurve.Rotate(-Math.PI / 2, New Point3D(0, 0, 0), New Point3D(0, 0, 1))
                                    subtractionCurve.Translate(pm.BoxMin.X, pm.BoxMin.Y, pm.BoxMax.Z)
                                    subtractionRegion = New Region(subtractionCurve)
                                    ps.ExtrudeRemove(subtractionRegion, New Vector3D(0, pm.BoxSize.Y * 2, 0), 0.1, False)

                                Else
                                    subtractionRegion = New Region(subtractionCurve)
                                    ' Position 3 sweeps twice BoxSize.Z, as in the per-edge loop.
                                    ps.ExtrudeRemove(subtractionRegion, New Vector3D(0, 0, pm.BoxSize.Z * 2), 0.1, False)

                                End If
                            End If
                        Else
                            If cabParameterList(cabParameterActive).cabWall = 1 Then
                                subtractionCurve.Rotate(Math.PI / 2, New Point3D(0, 0, 0), New Point3D(0, 0, 1))
                                subtractionCurve.Translate(pm.BoxMax.X, pm.BoxMin.Y, pm.BoxMax.Z)
                                subtractionRegion = New Region(subtractionCurve)
                                ps.ExtrudeRemove(subtractionRegion, New Vector3D(0, pm.BoxSize.Y * 2, 0), 0.1, False)
                            Else
                                If cabParameterList(cabParameterActive).cabWall = 2 Then
                                    subtractionCurve.Rotate(-Math.PI / 2, New Point3D(0, 0, 0), New Point3D(0, 0, 1))
                                    subtractionCurve.Translate(pm.BoxMin.X, pm.BoxMin.Y, pm.BoxMax.Z)
                                    subtractionRegion = New Region(subtractionCurve)
                                    ps.ExtrudeRemove(subtractionRegion, New Vector3D(0, pm.BoxSize.Y * 2, 0), 0.1, False)
                                Else
                                    ' The remaining positions start at the box's minimum corner
                                    ' and sweep twice BoxSize.X along +X.
                                    subtractionCurve.Rotate(0, New Point3D(0, 0, 0), New Point3D(0, 0, 1))
                                    subtractionCurve.Translate(pm.BoxMin.X, pm.BoxMin.Y, pm.BoxMax.Z)
                                    subtractionRegion = New Region(subtractionCurve)
                                    ps.ExtrudeRemove(subtractionRegion, New Vector3D(pm.BoxSize.X * 2, 0, 0), 0.1, False)
                                End If
                            End If

                        End If

                    End If
                End If


                ' Turns the open front back to its shown pose after the single cut.
                If panelName.StartsWith("front") And openFront Then
                    ps.Rotate(lastDoorAngle, New Vector3D(0, 0, 1), lastDoorAxis)
                    pm.Rotate(lastDoorAngle, New Vector3D(0, 0, 1), lastDoorAxis)
                End If

                ' Only reached after the cut, so the method returns True in this branch.
                neu = True


                ' Here the four entities are hidden only when a cut was made, unlike after the
                ' per-edge loop.
                Model1.Entities(Model1.Entities.Count - 5).Visible = False
                Model1.Entities(Model1.Entities.Count - 4).Visible = False
                Model1.Entities(Model1.Entities.Count - 3).Visible = False
                Model1.Entities(Model1.Entities.Count - 2).Visible = False


            End If

        End If

        ' Reached only on the single-cut path. It returns True when that cut ran and False when it
        ' was skipped.
        Return neu
    End Function

End Class
