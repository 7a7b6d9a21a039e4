' Rebuilds the active cabinet from the comma-separated part rows in cabAlsaVia24String. Each row
' is parsed by its labels, converted into this program's axes, and becomes one of: an area (raw
' BoardType "CA"), an interior area ("SBA"), a front, a back, or a drawn board. Row order matters,
' because boards look up their parent area by index in cabAreaList and record themselves in that
' area's side lists, so areas must already exist when later rows refer to them. After the rows,
' the sub draws plinth legs, derives the cabinet frame from the boards' bounding box, draws backs,
' builds connection areas between touching parts of different orientation, and finally draws hole
' rows and area cubes. All state is read from and written to
' globalVars.cabParameterList(cabParameterActive), so the active index must be set before the
' call.
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports devDept.Graphics

Module drawAlsaVia24

    ''' <summary>
    ''' Takes no arguments. Its input is the row list of the active parameter set plus the global
    ''' room, texture and material settings. Its result is the rebuilt area list, the added parts,
    ''' fronts and connection areas, and the frame values of that set.
    ''' </summary>
    Sub drawTS24()

        ' Running count of areas added by the CA and SBA branches. It is the id passed to the add
        ' calls and part of the "<active>_<n>_ts24" key, so the first area row gets 0, the next 1,
        ' and so on. Front keys also use it plus one.
        Dim addNewArea As Integer = 0
        ' Set once the single back for area 0 has been drawn inside the row loop. This stops a
        ' second back row, and the back pass after the loop, from drawing it again.
        Dim backDrawnInLoopTS24 As Boolean = False

        ' Placeholder depth; it is overwritten after the loop from the Y extent of the boards.
        globalVars.cabDepth = 500

        ' Areas and both divider-section counters are rebuilt from the rows on every call. The
        ' counters are increased below for each level-1 area that is narrower or lower than the
        ' first area.
        globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Clear()
        globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoVDprop = 0
        globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoHDprop = 0

        ' Bounding-box accumulators for all non-area rows. They start at opposite extremes so the
        ' first board sets both min and max. If no row reaches the accumulation block, they keep
        ' these values and the derived frame width becomes -199998.
        Dim XMinFrame As Double = 99999
        Dim XMaxFrame As Double = -99999
        Dim YMinFrame As Double = 99999
        Dim YMaxFrame As Double = -99999
        Dim ZMinFrame As Double = 99999
        Dim ZMaxFrame As Double = -99999

        ' Holds the ID of the first CA or SBA row. While it is -1, the next such row also sets the
        ' cabinet's angle and wall from its AreaOrientation, so only that first area row decides
        ' the angle.
        Dim cabNoCAD0 As Integer = -1
        ' Back thickness, read from MaterialRWThickness of the first accepted row only and then
        ' reused for every depth correction in the loop.
        Dim cabCADThickness As Double = -1
        Dim appendStr As String = ""

        ' Rows are handled strictly in list order. The parent index of a board, a back's ID and
        ' the divider comparisons all read areas that earlier rows must already have added.
        For fa As Integer = 0 To globalVars.cabParameterList(globalVars.cabParameterActive).cabAlsaVia24String.Count - 1
            ' Each row is a list of "Label:value" fields, e.g.
            ' "X:100,Y:0,Z:40,Width:600,Height:720,Depth:560,BoardType:CabinetBoardLeftOT,...",
            ' split on commas.
            Dim partNameArray() As String = Split(globalVars.cabParameterList(globalVars.cabParameterActive).cabAlsaVia24String(fa), ",")

            ' Rows with fewer than seven fields are skipped, as is any row whose text contains the
            ' exact substring "BoardType:CAdfghj".
            If partNameArray.Length > 6 And Not globalVars.cabParameterList(globalVars.cabParameterActive).cabAlsaVia24String(fa).Contains("BoardType:CAdfghj") Then

                ' Default field positions, used when a row lacks the matching label. The program's
                ' Y defaults to field 2 and its Z to field 1, in line with the label swap in the
                ' scan below.
                Dim cabPosXTS24 As Integer = 0
                Dim cabPosYTS24 As Integer = 2
                Dim cabPosZTS24 As Integer = 1

                Dim cabWidthTS24 As Integer = 3
                Dim cabHeightTS24 As Integer = 4
                Dim cabDepthTS24 As Integer = 5

                Dim cabBoardTypeTS24 As Integer = 6
                Dim cabMaterialNameTS24 As Integer = 7
                Dim cabMaterialThickTS24 As Integer = 9
                ' RW thickness, ID, orientation, level and angle default to field 0, so a row
                ' without those labels reads them from its first field.
                Dim cabMaterialRWThickTS24 As Integer = 0
                Dim cabMaterialID As Integer = 11

                Dim cabIDTS24 As Integer = 0
                Dim cabAreaLevelprop As Integer = 0
                Dim cabAreaOrientationprop As Integer = 0
                Dim cabShelfBoardAreaIDnoTS24 As Integer = 10
                Dim cabYAngleTS24 As Integer = 0

                ' Scans every field and records where each known label sits, so fields may come in
                ' any order. InStr matches a label anywhere in a field, and in each field only the
                ' first matching ElseIf counts.
                For i1 As Integer = 0 To partNameArray.Length - 1

                    If InStr(partNameArray(i1), "X:") > 0 Then
                        cabPosXTS24 = i1
                    ElseIf InStr(partNameArray(i1), "Y:") > 0 Then
                        ' The input's "Y:" goes to this program's Z (height) and its "Z:" to this
                        ' program's Y (depth), swapping those two axes for every value read below.
                        cabPosZTS24 = i1
                    ElseIf InStr(partNameArray(i1), "Z:") > 0 Then
                        cabPosYTS24 = i1
                    ElseIf InStr(partNameArray(i1), "Width:") > 0 Then
                        cabWidthTS24 = i1
                    ElseIf InStr(partNameArray(i1), "Height:") > 0 Then
                        cabHeightTS24 = i1
                    ElseIf InStr(partNameArray(i1), "Depth:") > 0 Then
                        cabDepthTS24 = i1
                    ElseIf InStr(partNameArray(i1), "BoardType:") > 0 Then
                        cabBoardTypeTS24 = i1
                    ElseIf InStr(partNameArray(i1), "MaterialName:") > 0 Then
                        cabMaterialNameTS24 = i1
                    ElseIf InStr(partNameArray(i1), "MaterialThickness:") > 0 Then
                        cabMaterialThickTS24 = i1
                    ElseIf InStr(partNameArray(i1), "MaterialRWThickness:") > 0 Then
                        cabMaterialRWThickTS24 = i1
                    ElseIf InStr(partNameArray(i1), "ShelfBoardAreaID:") > 0 Then
                        ' "ShelfBoardAreaID:" is stored in cabMaterialID and "ParentAreaID:" in
                        ' cabShelfBoardAreaIDnoTS24. The reads further down follow these
                        ' positions, not the variable names.
                        cabMaterialID = i1
                    ElseIf InStr(partNameArray(i1), "ParentAreaID:") > 0 Then
                        cabShelfBoardAreaIDnoTS24 = i1
                    ElseIf InStr(partNameArray(i1), "MaterialID:") > 0 Then

                    ElseIf InStr(partNameArray(i1), "AreaOrientation:") > 0 Then
                        ' AreaOrientation is only consulted for the first area row, where "Right"
                        ' and "Left" set the cabinet angle.
                        cabAreaOrientationprop = i1
                    ElseIf InStr(partNameArray(i1), "AreaLevel:") > 0 Then
                        cabAreaLevelprop = i1
                    ElseIf InStr(partNameArray(i1), "ID:") > 0 Then
                        ' This plain "ID:" test sits after ShelfBoardAreaID, ParentAreaID and
                        ' MaterialID, which all contain "ID:" as well. The earlier branches catch
                        ' them, and the empty MaterialID branch keeps those fields from being
                        ' taken as the row ID.
                        cabIDTS24 = i1
                    ElseIf InStr(partNameArray(i1), "YAngle:") > 0 Then
                        cabYAngleTS24 = i1
                    End If


                Next

                ' Mid from 8 skips the seven characters of "YAngle:". Val reads the leading number
                ' and gives 0 for text that does not start with one, so a row without an angle
                ' gives 0.
                Dim cabAngle As Double = Math.Round(Val(Mid(partNameArray(cabYAngleTS24), 8)), 2)

                ' A nonzero angle is stored as its complement to 360, e.g. YAngle 90 gives
                ' cabPosAngle 270. Because this runs for every accepted row, the last row's angle
                ' is the one kept.
                If cabAngle <> 0 Then
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPosAngle = 360 - cabAngle
                Else
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPosAngle = 0
                End If

                ' Each Mid start is the label length plus one: "X:" is 2 characters (start 3),
                ' "Width:" and "Depth:" 6 (start 7), "Height:" 7 (start 8). E.g. "Width:600.456"
                ' gives 600.46 after rounding to two decimals. This assumes the label opens its
                ' field.
                Dim cabPosXTS24prop As Double = Math.Round(Val(Mid(partNameArray(cabPosXTS24), 3)), 2)
                Dim cabPosYTS24prop As Double = Math.Round(Val(Mid(partNameArray(cabPosYTS24), 3)), 2)
                Dim cabPosZTS24prop As Double = Math.Round(Val(Mid(partNameArray(cabPosZTS24), 3)), 2)
                Dim cabWidthTS24prop As Double = Math.Round(Val(Mid(partNameArray(cabWidthTS24), 7)), 2)
                Dim cabDepthTS24prop As Double = Math.Round(Val(Mid(partNameArray(cabDepthTS24), 7)), 2)
                Dim cabHeightTS24prop As Double = Math.Round(Val(Mid(partNameArray(cabHeightTS24), 8)), 2)

                ' Read after "ParentAreaID:" (13 characters). It is the parent area's position in
                ' cabAreaList for SBA rows and cover boards, and for the other boards unless the
                ' geometric search below replaces it.
                Dim cabShelfBoardAreaIDnoTS24prop As Double = Math.Round(Val(Mid(partNameArray(cabShelfBoardAreaIDnoTS24), 14)), 2)

                ' Offsets 4 and 18 skip "ID:" and "ShelfBoardAreaID:". The ID indexes cabAreaList
                ' for back boards and is the value kept in cabNoCAD0. The shelf-board area id is
                ' only passed to the interior-area add.
                Dim cabParameterTS24 As Integer = Val(Mid(partNameArray(cabIDTS24), 4))
                Dim cabShelfBoardAreaID As Integer = Val(Mid(partNameArray(cabMaterialID), 18))

                ' Offsets skip "AreaOrientation:" (16 characters), "BoardType:" (10),
                ' "MaterialName:" (13), "MaterialThickness:" (18) and "AreaLevel:" (10). Type and
                ' material stay strings for the name mapping and material lookup.
                Dim cabAreaOrientationpropString As String = Mid(partNameArray(cabAreaOrientationprop), 17)
                Dim cabBoardTypeTS24String As String = Mid(partNameArray(cabBoardTypeTS24), 11)
                Dim cabMaterialNameTS24String As String = Mid(partNameArray(cabMaterialNameTS24), 14)
                Dim cabMaterialThickTS24prop As Double = Val(Mid(partNameArray(cabMaterialThickTS24), 19))
                ' A level of 1 is what the divider counting for CA and SBA rows looks for.
                Dim cabAreaLevelpropTS24 As Double = Val(Mid(partNameArray(cabAreaLevelprop), 11))
                ' The orientation stays "XY" unless width or depth equals the material thickness
                ' below. The part type stays 0 for board types that are not mapped, so they all
                ' share partType(0).
                Dim partTypeOrientation As String = "XY"
                Dim cabPartTypeTS24 As Integer = 0

                If cabCADThickness = -1 Then
                    ' "MaterialRWThickness:" is 20 characters. Once set here, the value is no
                    ' longer -1, so later rows never re-read it.
                    cabCADThickness = Math.Round(Val(Mid(partNameArray(cabMaterialRWThickTS24), 21)), 2)
                End If

                ' Converts the input depth coordinate into this program's Y: it is negated and
                ' shifted by the depth, so the board spans from the returned Y up to minus the
                ' input value. E.g. Z:40 with Depth:560 gives Y = -600, spanning -600 to -40.
                cabPosYTS24prop = -cabPosYTS24prop - cabDepthTS24prop

                ' Known board types are mapped to this program's part names and partType indices.
                ' Back boards and any unlisted type keep the raw string, which is how "CA" and
                ' "SBA" rows reach their branches further down.
                If cabBoardTypeTS24String = "CabinetBoardTopOT" Then
                    cabBoardTypeTS24String = cabConstants.nameBodenOben
                    cabPartTypeTS24 = 1
                    ' Unless cabDetailBack is 3, a top board gains the back thickness in depth.
                    ' When topBehindBack is set, the addition is taken out again, e.g. 560 + 8 - 8
                    ' stays 560.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack <> 3 Then
                        cabDepthTS24prop = cabDepthTS24prop + cabCADThickness
                        If globalVars.cabParameterList(globalVars.cabParameterActive).topBehindBack Then
                            cabDepthTS24prop = cabDepthTS24prop - cabCADThickness
                        End If
                    End If
                ElseIf cabBoardTypeTS24String = "CabinetBoardBottomOT" Then
                    cabBoardTypeTS24String = cabConstants.nameBodenUnten
                    cabPartTypeTS24 = 2
                    ' Bottom boards follow the same rule as the top, with bottomBehindBack instead
                    ' of topBehindBack.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack <> 3 Then
                        cabDepthTS24prop = cabDepthTS24prop + cabCADThickness
                        If globalVars.cabParameterList(globalVars.cabParameterActive).bottomBehindBack Then
                            cabDepthTS24prop = cabDepthTS24prop - cabCADThickness
                        End If
                    End If
                ElseIf cabBoardTypeTS24String = "CabinetBoardLeftOT" Then
                    cabBoardTypeTS24String = cabConstants.nameSeiteLinks
                    cabPartTypeTS24 = 5
                    ' Side boards always gain the back thickness when cabDetailBack is not 3, e.g.
                    ' depth 560 with an 8 thick back becomes 568.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack <> 3 Then
                        cabDepthTS24prop = cabDepthTS24prop + cabCADThickness
                    End If
                ElseIf cabBoardTypeTS24String = "CabinetBoardRightOT" Then
                    cabBoardTypeTS24String = cabConstants.nameSeiteRechts
                    cabPartTypeTS24 = 6
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack <> 3 Then
                        cabDepthTS24prop = cabDepthTS24prop + cabCADThickness
                    End If
                ElseIf cabBoardTypeTS24String = "CabinetBoardBackOT" Then
                    ' Back boards keep their raw name and are not drawn as parts. With
                    ' cabDetailBack 3 they store the back's height offset on the area at the row's
                    ' ID, e.g. back Z 100 against area Z 80 gives offsetBackBottom 20; that area
                    ' must already be in the list.
                    cabPartTypeTS24 = 9
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 3 Then
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabParameterTS24).cabAreaParameters.offsetBackBottom = cabPosZTS24prop - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabParameterTS24).posZprop
                    End If
                ElseIf cabBoardTypeTS24String = "VerticalDividerOT" Then
                    cabBoardTypeTS24String = cabConstants.nameMittelSeite
                    cabPartTypeTS24 = 8
                ElseIf cabBoardTypeTS24String = "HorizontalDividerOT" Then
                    cabBoardTypeTS24String = cabConstants.nameZwischenBoden
                    cabPartTypeTS24 = 3
                ElseIf cabBoardTypeTS24String = "ShelfBoardOT" Then
                    cabBoardTypeTS24String = cabConstants.nameFachBoden
                    cabPartTypeTS24 = 4
                ElseIf cabBoardTypeTS24String = "DrawerFrontPanelOT" Then
                    cabBoardTypeTS24String = cabConstants.nameDrawerFront
                    cabPartTypeTS24 = 14
                ElseIf cabBoardTypeTS24String = "CabinetDoubleDoorRightOT" Then
                    cabBoardTypeTS24String = cabConstants.nameDoorRight
                    cabPartTypeTS24 = 13
                ElseIf cabBoardTypeTS24String = "CabinetDoubleDoorLeftOT" Then
                    cabBoardTypeTS24String = cabConstants.nameDoorLeft
                    cabPartTypeTS24 = 12
                ElseIf cabBoardTypeTS24String = "CabinetDoorRightOT" Then
                    cabBoardTypeTS24String = cabConstants.nameDoorRight
                    cabPartTypeTS24 = 13
                ElseIf cabBoardTypeTS24String = "CabinetDoorLeftOT" Then
                    cabBoardTypeTS24String = cabConstants.nameDoorLeft
                    cabPartTypeTS24 = 12
                ElseIf cabBoardTypeTS24String = "CabinetHandleOT" Then
                    cabBoardTypeTS24String = cabConstants.nameHandle
                    cabPartTypeTS24 = 32
                ElseIf cabBoardTypeTS24String = "DrawerBoardOT" Then
                    cabBoardTypeTS24String = cabConstants.nameDrawerBox
                    cabPartTypeTS24 = 33
                ElseIf cabBoardTypeTS24String = "SocleOT" Then
                    cabBoardTypeTS24String = cabConstants.nameSockel
                    cabPartTypeTS24 = 11
                ElseIf cabBoardTypeTS24String = "CoverPlateOT" Then
                    cabBoardTypeTS24String = cabConstants.nameBenchtop
                    cabPartTypeTS24 = 16
                ElseIf cabBoardTypeTS24String = "CoverBoardOT" Then
                    ' Cover boards default to the left blende (45). When the parent area's X is
                    ' smaller than the board's X, the board becomes the right one (46). The parent
                    ' index here is still the raw ParentAreaID value.
                    cabBoardTypeTS24String = cabConstants.nameBlendeLinks
                    cabPartTypeTS24 = 45
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabShelfBoardAreaIDnoTS24prop).posXprop < cabPosXTS24prop Then
                        cabBoardTypeTS24String = cabConstants.nameBlendeRechts
                        cabPartTypeTS24 = 46
                    End If

                Else
                    ' Unlisted types, including CA, SBA and the back board, keep their raw name.
                    cabBoardTypeTS24String = cabBoardTypeTS24String
                End If

                ' Material sets match by exact name or by the name with a leading "@". Only the
                ' first match is used; with no match, the part type keeps the material it had
                ' before.
                Dim SearchMaterialset = From list In globalVars.cabMaterialsetList Where (list.materialName = cabMaterialNameTS24String Or list.materialName = "@" & cabMaterialNameTS24String)

                Dim mySearchMaterialset = SearchMaterialset.ToList

                If mySearchMaterialset.Count > 0 Then

                    ' Panel, texture and the four edge values go into the partType slot of this
                    ' board type, so a later row of the same type overwrites them.
                    globalVars.cabParameterList(globalVars.cabParameterActive).partType(cabPartTypeTS24).partTypeMaterialName = cabMaterialNameTS24String
                    globalVars.cabParameterList(globalVars.cabParameterActive).partType(cabPartTypeTS24).partTypePanel = mySearchMaterialset(0).materialPanel
                    globalVars.cabParameterList(globalVars.cabParameterActive).partType(cabPartTypeTS24).partTypeTexture = mySearchMaterialset(0).materialPanelTexture
                    globalVars.cabParameterList(globalVars.cabParameterActive).partType(cabPartTypeTS24).partTypeEdgeBack = mySearchMaterialset(0).materialEdgeBack
                    globalVars.cabParameterList(globalVars.cabParameterActive).partType(cabPartTypeTS24).partTypeEdgeFront = mySearchMaterialset(0).materialEdgeFront
                    globalVars.cabParameterList(globalVars.cabParameterActive).partType(cabPartTypeTS24).partTypeEdgeLeft = mySearchMaterialset(0).materialEdgeLeft
                    globalVars.cabParameterList(globalVars.cabParameterActive).partType(cabPartTypeTS24).partTypeEdgeRight = mySearchMaterialset(0).materialEdgeRight

                    Dim fileExist As Integer = 0

                    ' A texture path starting with ".\" is resolved against texturePathName before
                    ' the existence check.
                    If IO.File.Exists(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).partType(cabPartTypeTS24).partTypeTexture, ".\", globalVars.texturePathName & "\")) Then
                        fileExist = 1
                    End If
                    ' The log line is built from the existence flag, " - 1", material/board
                    ' name/type index, then the material's texture, the assigned texture and the
                    ' resolved path joined by ":". It is appended to AlsaViaTexture.log next to
                    ' the executable only when the texture file is absent.
                    appendStr = fileExist & " - " & "1" & cabMaterialNameTS24String & "/" & cabBoardTypeTS24String & "/" & cabPartTypeTS24 & ":" & mySearchMaterialset(0).materialPanelTexture & ":" & globalVars.cabParameterList(globalVars.cabParameterActive).partType(cabPartTypeTS24).partTypeTexture & ":" & Replace(globalVars.cabParameterList(globalVars.cabParameterActive).partType(cabPartTypeTS24).partTypeTexture, ".\", globalVars.texturePathName & "\")
                    If fileExist = 0 Then
                        cabMath.appendToFile(Application.StartupPath & "\AlsaViaTexture.log", Replace(appendStr, ".\", globalVars.texturePathName & "\"))
                    End If
                    ' Cleared so each row starts a fresh log line.
                    appendStr = ""
                End If

                ' Uses exact comparison on the rounded values. A width equal to the material
                ' thickness means a board thin along X ("YZ", e.g. width 19 with thickness 19); a
                ' depth equal to it means a board thin along Y ("XZ"). Depth here already includes
                ' the back-thickness additions above.
                If cabWidthTS24prop = cabMaterialThickTS24prop Then
                    partTypeOrientation = "YZ"
                ElseIf cabDepthTS24prop = cabMaterialThickTS24prop Then
                    partTypeOrientation = "XZ"
                End If

                ' Rows whose raw BoardType is "CA" become cabinet areas. They pass through the
                ' same rotation and depth correction as boards before being added.
                If cabBoardTypeTS24String = "CA" Then
                    If cabNoCAD0 = -1 Then
                        cabNoCAD0 = cabParameterTS24
                        ' Only "Right" and "Left" change the angle and wall. Any other orientation
                        ' leaves cabAngleZprop and cabWall as they were before this call.
                        If cabAreaOrientationpropString = "Right" Then
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabWall = 1
                        ElseIf cabAreaOrientationpropString = "Left" Then
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabWall = 2
                        End If
                    End If

                    ' Saved so the angle can be set back after the area has been added.
                    Dim cabAngle267 As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop

                    ' At 270 degrees, the board's Y becomes its X measured from roomDepth1, its X
                    ' becomes a negative Y, and width and depth swap. E.g. X 100, Y -600, width
                    ' 600, depth 560, roomDepth1 3000 gives X 2400, Y -700, width 560, depth 600.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                        Dim temp1 As Double = cabDimensions.roomDepth1 + cabPosYTS24prop
                        Dim temp2 As Double = -cabPosXTS24prop - cabWidthTS24prop

                        cabPosXTS24prop = temp1
                        cabPosYTS24prop = temp2

                        Dim temp3 As Double = cabWidthTS24prop
                        cabWidthTS24prop = cabDepthTS24prop
                        cabDepthTS24prop = temp3
                    End If

                    ' At 90 degrees, new X = -(Y + depth) and new Y = -(roomWidth - X), then width
                    ' and depth swap. E.g. Y -600, depth 560, X 100, roomWidth 4000 gives X 40 and
                    ' Y -3900. Only one of the two angle tests can hold.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                        Dim temp1 As Double = -1 * (cabPosYTS24prop + cabDepthTS24prop)
                        Dim temp2 As Double = -1 * (cabDimensions.roomWidth - cabPosXTS24prop)

                        cabPosXTS24prop = temp1
                        cabPosYTS24prop = temp2

                        Dim temp3 As Double = cabWidthTS24prop
                        cabWidthTS24prop = cabDepthTS24prop
                        cabDepthTS24prop = temp3
                    End If

                    ' cabDetailBack 1 and 2 deepen the area by the back thickness minus the groove
                    ' or rebate distance, e.g. 560 + 8 - 10 = 558. Other values leave the depth
                    ' unchanged.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 1 Then
                        cabDepthTS24prop = cabDepthTS24prop + cabCADThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabBackGrooveDist
                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 2 Then
                        cabDepthTS24prop = cabDepthTS24prop + cabCADThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabBackRebateDist
                    End If

                    ' Looks for a stored area parameter under the key this area is about to get,
                    ' "<active>_<addNewArea>_ts24", e.g. "0_0_ts24". A positive stored height
                    ' replaces the imported one; zero or no entry keeps the row's height.
                    Dim SearchCabAreaParam = From listp In globalVars.cabAreaParameterBackupList Where (listp.cabParameterActiveID = globalVars.cabParameterActive And listp.cabIDSubArea = 0 And listp.areaIDString = (globalVars.cabParameterActive.ToString & "_" & addNewArea.ToString & "_ts24"))

                    Dim mySearchCabAreaParam = SearchCabAreaParam.ToList

                    If mySearchCabAreaParam.Count > 0 Then
                        If mySearchCabAreaParam(0).areaHeight > 0 Then
                            cabHeightTS24prop = mySearchCabAreaParam(0).areaHeight
                        End If
                    End If

                    ' The area's id is addNewArea, its level comes from AreaLevel, and its key
                    ' matches the lookup above. The remaining numeric arguments are passed as
                    ' zeros.
                    cabDrawing.cabAreaListAdd(addNewArea, 0, cabAreaLevelpropTS24, 0, 0, True, True, cabPosXTS24prop, cabPosYTS24prop, cabPosZTS24prop, cabWidthTS24prop, cabDepthTS24prop, cabHeightTS24prop, 0, 0, 0, 0, 0, globalVars.cabParameterActive.ToString & "_" & addNewArea.ToString & "_ts24")

                    addNewArea += 1
                    ' cabAngleZprop is set back to the value read before the rotation, so a change
                    ' made during the add does not carry over to later rows.
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = cabAngle267

                    ' The new area is taken as the last list entry and compared with
                    ' cabAreaList(0), the first area added in this call.
                    Dim cabAreaTS24 As cabArea = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Last

                    ' A level-1 area narrower than the first area counts as a vertical divider
                    ' section; otherwise, one lower than it counts as a horizontal section. Either
                    ' case turns off top and bottom division. An area matching the first area in
                    ' both sizes counts as neither.
                    If cabAreaLevelpropTS24 = 1 And cabAreaTS24.widthprop < globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).widthprop Then

                        globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoVDprop += 1
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabDivideTop = False
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabDivideBottom = False
                    ElseIf cabAreaLevelpropTS24 = 1 And cabAreaTS24.heightprop < globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).heightprop Then
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoHDprop += 1
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabDivideTop = False
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabDivideBottom = False
                    End If


                ElseIf cabBoardTypeTS24String = "SBA" Then
                    If cabNoCAD0 = -1 Then
                        cabNoCAD0 = cabParameterTS24
                        If cabAreaOrientationpropString = "Right" Then
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabWall = 1
                        ElseIf cabAreaOrientationpropString = "Left" Then
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabWall = 2
                        End If

                    End If

                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                        Dim temp1 As Double = cabDimensions.roomDepth1 + cabPosYTS24prop
                        Dim temp2 As Double = -cabPosXTS24prop - cabWidthTS24prop

                        cabPosXTS24prop = temp1
                        cabPosYTS24prop = temp2

                        Dim temp3 As Double = cabWidthTS24prop
                        cabWidthTS24prop = cabDepthTS24prop
                        cabDepthTS24prop = temp3
                    End If

                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                        Dim temp1 As Double = -1 * (cabPosYTS24prop + cabDepthTS24prop)
                        Dim temp2 As Double = -1 * (cabDimensions.roomWidth - cabPosXTS24prop)

                        cabPosXTS24prop = temp1
                        cabPosYTS24prop = temp2

                        Dim temp3 As Double = cabWidthTS24prop
                        cabWidthTS24prop = cabDepthTS24prop
                        cabDepthTS24prop = temp3
                    End If
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 1 Then
                        cabDepthTS24prop = cabDepthTS24prop + cabCADThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabBackGrooveDist
                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 2 Then
                        cabDepthTS24prop = cabDepthTS24prop + cabCADThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabBackRebateDist
                    End If

                    ' Passes the ShelfBoardAreaID value, the running area count and the
                    ' ParentAreaID index along with the converted geometry.
                    cabDrawing.cabInteriorAreaListAdd(cabShelfBoardAreaID, addNewArea, cabShelfBoardAreaIDnoTS24prop, cabAreaLevelpropTS24, 0, 0, True, True, cabPosXTS24prop, cabPosYTS24prop, cabPosZTS24prop, cabWidthTS24prop, cabDepthTS24prop, cabHeightTS24prop, 0, 0, 0, 0)

                    addNewArea += 1

                    ' The divider counting reads the last entry of cabAreaList, as in the CA
                    ' branch.
                    Dim cabAreaTS24 As cabArea = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Last

                    If cabAreaLevelpropTS24 = 1 And cabAreaTS24.widthprop < globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).widthprop Then
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoVDprop += 1
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabDivideTop = False
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabDivideBottom = False
                    ElseIf cabAreaLevelpropTS24 = 1 And cabAreaTS24.heightprop < globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).heightprop Then
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoHDprop += 1
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabDivideTop = False
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabDivideBottom = False
                    End If

                Else
                    ' All remaining rows are boards, fronts, handles or backs. The angle is saved
                    ' so it can be set back after drawPart.
                    Dim cabAngle267 As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop

                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                        Dim temp1 As Double = cabDimensions.roomDepth1 + cabPosYTS24prop
                        Dim temp2 As Double = -cabPosXTS24prop - cabWidthTS24prop

                        cabPosXTS24prop = temp1
                        cabPosYTS24prop = temp2

                        Dim temp3 As Double = cabWidthTS24prop
                        cabWidthTS24prop = cabDepthTS24prop
                        cabDepthTS24prop = temp3
                    End If

                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                        Dim temp1 As Double = -1 * (cabPosYTS24prop + cabDepthTS24prop)
                        Dim temp2 As Double = -1 * (cabDimensions.roomWidth - cabPosXTS24prop)

                        cabPosXTS24prop = temp1
                        cabPosYTS24prop = temp2

                        Dim temp3 As Double = cabWidthTS24prop
                        cabWidthTS24prop = cabDepthTS24prop
                        cabDepthTS24prop = temp3
                    End If

                    ' Except for right double doors, the parent area is found geometrically: an
                    ' area whose posY equals the board's far Y face (posY + depth) and which
                    ' overlaps the board in X and Z. The last such area wins; with no match, the
                    ' ParentAreaID value stays. Exact equality is required.
                    If Mid(partNameArray(cabBoardTypeTS24), 11) <> "CabinetDoubleDoorRightOT" Then
                        For Each cabAreaTS24 As cabArea In globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList
                            If cabPosYTS24prop + cabDepthTS24prop = cabAreaTS24.posYprop And cabPosZTS24prop + cabHeightTS24prop > cabAreaTS24.posZprop And cabPosZTS24prop < cabAreaTS24.posZprop + cabAreaTS24.heightprop And cabPosXTS24prop + cabWidthTS24prop > cabAreaTS24.posXprop And cabPosXTS24prop < cabAreaTS24.posXprop + cabAreaTS24.widthprop Then
                                cabShelfBoardAreaIDnoTS24prop = cabAreaTS24.idCAprop
                            End If
                        Next
                    End If

                    ' Middle sides in an area below cabDivideBackLevel gain the full back
                    ' thickness. At or above that level they get the groove or rebate correction
                    ' instead. Nothing changes when cabDetailBack is 3. The parent index must lie
                    ' within cabAreaList.
                    If cabBoardTypeTS24String = cabConstants.nameMittelSeite Then
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack <> 3 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabShelfBoardAreaIDnoTS24prop).idLevelprop < globalVars.cabParameterList(globalVars.cabParameterActive).cabDivideBackLevel Then
                            cabDepthTS24prop = cabDepthTS24prop + cabCADThickness
                        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack <> 3 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabShelfBoardAreaIDnoTS24prop).idLevelprop >= globalVars.cabParameterList(globalVars.cabParameterActive).cabDivideBackLevel Then
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 1 Then
                                cabDepthTS24prop = cabDepthTS24prop + cabCADThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabBackGrooveDist
                            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 2 Then
                                cabDepthTS24prop = cabDepthTS24prop + cabCADThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabBackRebateDist
                            End If

                        End If

                    ElseIf cabBoardTypeTS24String = cabConstants.nameFachBoden Then
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack <> 3 Then
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 1 Then
                                cabDepthTS24prop = cabDepthTS24prop + cabCADThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabBackGrooveDist
                            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 2 Then
                                cabDepthTS24prop = cabDepthTS24prop + cabCADThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabBackRebateDist
                            End If

                        End If
                    ElseIf cabBoardTypeTS24String = cabConstants.nameZwischenBoden Then
                        ' Intermediate floors follow the same level rule as middle sides.
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack <> 3 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabShelfBoardAreaIDnoTS24prop).idLevelprop < globalVars.cabParameterList(globalVars.cabParameterActive).cabDivideBackLevel Then
                            cabDepthTS24prop = cabDepthTS24prop + cabCADThickness
                        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack <> 3 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabShelfBoardAreaIDnoTS24prop).idLevelprop >= globalVars.cabParameterList(globalVars.cabParameterActive).cabDivideBackLevel Then
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 1 Then
                                cabDepthTS24prop = cabDepthTS24prop + cabCADThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabBackGrooveDist
                            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 2 Then
                                cabDepthTS24prop = cabDepthTS24prop + cabCADThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabBackRebateDist
                            End If
                        End If
                    End If


                    ' Handles are neither drawn nor added as fronts, but they still count toward
                    ' the frame and the area side lists below.
                    If cabBoardTypeTS24String = cabConstants.nameHandle Then
                    ElseIf cabBoardTypeTS24String = cabConstants.nameDrawerFront Then
                        ' Drawer fronts add a front of kind 5 to the parent area and draw it under
                        ' the key "<active+1>_<addNewArea+1>", e.g. "1_4" for the first cabinet
                        ' after three areas. Position and height come from this row.
                        Dim newCabFrontitem = New cabAreaParameter.front(5)

                        globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabShelfBoardAreaIDnoTS24prop).cabAreaParameters.fronts.Add(newCabFrontitem)
                        Dim areaIDString As String = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabShelfBoardAreaIDnoTS24prop).cabAreaParameters.areaIDString & "_f" & 1
                        areaIDString = (globalVars.cabParameterActive + 1).ToString & "_" & (addNewArea + 1).ToString & "_f" & 1
                        cabDrawingMiddle.drawcabFrontPartsMiddle(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabShelfBoardAreaIDnoTS24prop), newCabFrontitem, cabPosZTS24prop, cabHeightTS24prop, (globalVars.cabParameterActive + 1).ToString & "_" & (addNewArea + 1).ToString, 0, cabHeightTS24prop)

                    ElseIf Mid(partNameArray(cabBoardTypeTS24), 11) = "CabinetDoubleDoorLeftOT" Then

                    ElseIf Mid(partNameArray(cabBoardTypeTS24), 11) = "CabinetDoubleDoorRightOT" Then
                        ' The raw BoardType is tested here because double doors share the
                        ' single-door names, and these tests come before the single-door branches
                        ' so double doors never reach them. A left double door draws nothing; a
                        ' right double door adds front kind 3 to its ParentAreaID area.
                        Dim newCabFrontitem = New cabAreaParameter.front(3)

                        globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabShelfBoardAreaIDnoTS24prop).cabAreaParameters.fronts.Add(newCabFrontitem)
                        Dim areaIDString As String = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabShelfBoardAreaIDnoTS24prop).cabAreaParameters.areaIDString & "_f" & 1
                        areaIDString = (globalVars.cabParameterActive + 1).ToString & "_" & (addNewArea + 1).ToString & "_f" & 1
                        cabDrawingMiddle.drawcabFrontPartsMiddle(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabShelfBoardAreaIDnoTS24prop), newCabFrontitem, cabPosZTS24prop, cabHeightTS24prop, (globalVars.cabParameterActive + 1).ToString & "_" & (addNewArea + 1).ToString, 0, cabHeightTS24prop)

                    ElseIf cabBoardTypeTS24String = cabConstants.nameDoorRight Then
                        ' Single right doors add front kind 2, and left doors kind 1 below. Both
                        ' are drawn under "<active+1>_<addNewArea+1>_f1", e.g. "1_4_f1".
                        Dim newCabFrontitem = New cabAreaParameter.front(2)

                        globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabShelfBoardAreaIDnoTS24prop).cabAreaParameters.fronts.Add(newCabFrontitem)
                        Dim areaIDString As String = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabShelfBoardAreaIDnoTS24prop).cabAreaParameters.areaIDString & "_f" & 1
                        areaIDString = (globalVars.cabParameterActive + 1).ToString & "_" & (addNewArea + 1).ToString & "_f" & 1
                        cabDrawingMiddle.drawcabFrontPartsMiddle(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabShelfBoardAreaIDnoTS24prop), newCabFrontitem, cabPosZTS24prop, cabHeightTS24prop, areaIDString, 0, cabHeightTS24prop)

                    ElseIf cabBoardTypeTS24String = cabConstants.nameDoorLeft Then
                        Dim newCabFrontitem = New cabAreaParameter.front(1)

                        globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabShelfBoardAreaIDnoTS24prop).cabAreaParameters.fronts.Add(newCabFrontitem)
                        Dim areaIDString As String = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabShelfBoardAreaIDnoTS24prop).cabAreaParameters.areaIDString & "_f" & 1
                        areaIDString = (globalVars.cabParameterActive + 1).ToString & "_" & (addNewArea + 1).ToString & "_f" & 1

                        cabDrawingMiddle.drawcabFrontPartsMiddle(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabShelfBoardAreaIDnoTS24prop), newCabFrontitem, cabPosZTS24prop, cabHeightTS24prop, areaIDString, 0, cabHeightTS24prop)

                    ElseIf cabBoardTypeTS24String = "CabinetBoardBackOT" And globalVars.cabParameterList(globalVars.cabParameterActive).cabDivideBackLevel = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 3 Then

                        ' A back is drawn here only with cabDivideBackLevel 0 and cabDetailBack 3,
                        ' and only once, for area 0. Back rows draw nothing otherwise.
                        If Not backDrawnInLoopTS24 Then
                            cabDrawingMiddle.drawcabBackMiddle(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0))
                            backDrawnInLoopTS24 = True
                        End If
                    ElseIf cabBoardTypeTS24String <> "CabinetBoardBackOT" Then
                        ' Every other board is drawn as a part at its converted position and size,
                        ' under its mapped name and orientation.
                        cabDrawing.drawPart(cabPosXTS24prop, cabPosYTS24prop, cabPosZTS24prop, cabWidthTS24prop, cabDepthTS24prop, cabHeightTS24prop, 0, cabBoardTypeTS24String, partTypeOrientation, 0, 0, 0, 0, 0, 0, 0, 0)
                        ' The thickness of the newest part is set to the row's MaterialThickness.
                        ' With an empty part list, nothing is stored.
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count > 0 Then
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1).partThickness = cabMaterialThickTS24prop
                        Else
                            cabMaterialThickTS24prop = cabMaterialThickTS24prop
                        End If

                        ' Set back so rotation and drawing of later rows start from the same
                        ' angle.
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = cabAngle267
                    End If

                    ' Frame accumulation covers every row that reaches this branch, including
                    ' handles, fronts and backs, not only drawn parts.
                    If cabPosXTS24prop < XMinFrame Then
                        XMinFrame = cabPosXTS24prop
                    End If

                    If cabPosXTS24prop + cabWidthTS24prop > XMaxFrame Then
                        XMaxFrame = cabPosXTS24prop + cabWidthTS24prop
                    End If

                    If cabPosYTS24prop < YMinFrame Then
                        YMinFrame = cabPosYTS24prop
                    End If

                    If cabPosYTS24prop + cabDepthTS24prop > YMaxFrame Then
                        YMaxFrame = cabPosYTS24prop + cabDepthTS24prop
                    End If

                    If cabPosZTS24prop < ZMinFrame Then
                        ZMinFrame = cabPosZTS24prop
                    End If

                    If cabPosZTS24prop + cabHeightTS24prop > ZMaxFrame Then
                        ZMaxFrame = cabPosZTS24prop + cabHeightTS24prop
                    End If

                    ' Records the board in each area it bounds. A board whose right face is at the
                    ' area's left edge and covers it in Y and Z goes to idLeftprop; top, right and
                    ' bottom work the same way, and front uses overlap. Only the first matching
                    ' side is kept per area. The stored value is the last index of cabPartList.
                    For Each cabAreaTS24 As cabArea In globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList
                        If cabPosXTS24prop + cabWidthTS24prop = cabAreaTS24.posXprop And cabPosYTS24prop <= cabAreaTS24.posYprop And cabPosZTS24prop <= cabAreaTS24.posZprop And cabPosYTS24prop + cabDepthTS24prop >= cabAreaTS24.posYprop + cabAreaTS24.depthprop And cabPosZTS24prop + cabHeightTS24prop >= cabAreaTS24.posZprop + cabAreaTS24.heightprop Then
                            cabAreaTS24.idLeftprop.Add(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1)
                        ElseIf cabPosZTS24prop = cabAreaTS24.posZprop + cabAreaTS24.heightprop And cabPosYTS24prop <= cabAreaTS24.posYprop And cabPosXTS24prop <= cabAreaTS24.posXprop And cabPosYTS24prop + cabDepthTS24prop >= cabAreaTS24.posYprop + cabAreaTS24.depthprop And cabPosXTS24prop + cabWidthTS24prop >= cabAreaTS24.posXprop + cabAreaTS24.widthprop Then
                            cabAreaTS24.idTopprop.Add(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1)
                        ElseIf cabPosXTS24prop = cabAreaTS24.posXprop + cabAreaTS24.widthprop And cabPosYTS24prop <= cabAreaTS24.posYprop And cabPosZTS24prop <= cabAreaTS24.posZprop And cabPosYTS24prop + cabDepthTS24prop >= cabAreaTS24.posYprop + cabAreaTS24.depthprop And cabPosZTS24prop + cabHeightTS24prop >= cabAreaTS24.posZprop + cabAreaTS24.heightprop Then
                            cabAreaTS24.idRightprop.Add(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1)
                        ElseIf cabPosZTS24prop + cabHeightTS24prop = cabAreaTS24.posZprop And cabPosYTS24prop <= cabAreaTS24.posYprop And cabPosXTS24prop <= cabAreaTS24.posXprop And cabPosYTS24prop + cabDepthTS24prop >= cabAreaTS24.posYprop + cabAreaTS24.depthprop And cabPosXTS24prop + cabWidthTS24prop >= cabAreaTS24.posXprop + cabAreaTS24.widthprop Then
                            cabAreaTS24.idBottomprop.Add(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1)
                        ElseIf cabPosYTS24prop + cabDepthTS24prop = cabAreaTS24.posYprop And cabPosZTS24prop + cabHeightTS24prop > cabAreaTS24.posZprop And cabPosZTS24prop < cabAreaTS24.posZprop + cabAreaTS24.heightprop And cabPosXTS24prop + cabWidthTS24prop > cabAreaTS24.posXprop And cabPosXTS24prop < cabAreaTS24.posXprop + cabAreaTS24.widthprop Then
                            cabAreaTS24.idFrontprop.Add(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1)
                        End If
                    Next

                End If
            End If
        Next

        ' Plinth legs go under area 0 when there are no vertical divider sections; otherwise under
        ' areas 1 to cabParaNoVDprop, e.g. two sections give legs for areas 1 and 2. This relies
        ' on those sections sitting at those list positions.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthLegs Then
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoVDprop = 0 Then
                cabDrawingMiddle.drawcabPlinthLegsMiddle(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0))

            Else
                For cabLegItem1 As Integer = 1 To globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoVDprop
                    cabDrawingMiddle.drawcabPlinthLegsMiddle(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabLegItem1))
                Next
            End If

        End If
        ' Frame values come from the bounding box. cabPosYprop = YMin + depth, which equals YMax,
        ' e.g. Y from -700 to -100 gives depth 600 and posY -100.
        globalVars.cabDepth = YMaxFrame - YMinFrame
        globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop = XMinFrame
        globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop = YMinFrame + globalVars.cabDepth
        globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop = ZMinFrame
        globalVars.cabParameterList(globalVars.cabParameterActive).cabParaWidthprop = XMaxFrame - XMinFrame
        globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop = YMaxFrame - YMinFrame
        globalVars.cabParameterList(globalVars.cabParameterActive).cabParaHeightprop = ZMaxFrame - ZMinFrame

        ' Set when area 0 got its back in the no-divider case below. This stops the level-matching
        ' branch from drawing another back for later areas.
        Dim addBackDrawnTS24 As Boolean = False

        For Each cabAreaTS24 As cabArea In globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList
            Dim cabAreaIDString As String = (globalVars.cabParameterActive + 1).ToString & "_" & (addNewArea + 1).ToString
            Dim SearchCabAreaParam = From listp In globalVars.cabAreaParameterBackupList Where (listp.cabParameterActiveID = globalVars.cabParameterActive And listp.cabIDSubArea = 0 And listp.areaIDString = cabAreaIDString)

            Dim mySearchCabAreaParam = SearchCabAreaParam.ToList

            ' Backs are drawn only when cabDetailBack is above 0. With cabDivideBackLevel 0, area
            ' 0 gets the single back unless the row loop already drew it.
            If (globalVars.cabParameterList(globalVars.cabParameterActive).cabDivideBackLevel = 0) And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack > 0 And cabAreaTS24.idCAprop = 0 Then
                If Not backDrawnInLoopTS24 Then
                    cabDrawingMiddle.drawcabBackMiddle(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0))
                End If

            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabDivideBackLevel = cabAreaTS24.idLevelprop And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack > 0 And addBackDrawnTS24 = False Then
                cabDrawingMiddle.drawcabBackMiddle(cabAreaTS24)

            ElseIf cabAreaTS24.idCAprop > 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDivideBackLevel > cabAreaTS24.idLevelprop And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack > 0 And cabAreaTS24.cabAreaParameters.noHDivider = 0 And cabAreaTS24.cabAreaParameters.noVDivider = 0 Then

                cabDrawingMiddle.drawcabBackMiddle(cabAreaTS24)

            ElseIf cabAreaTS24.idCAprop = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDivideBackLevel > cabAreaTS24.idLevelprop And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack > 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoHDprop = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoVDprop = 0 Then
                cabDrawingMiddle.drawcabBackMiddle(cabAreaTS24)
                addBackDrawnTS24 = True
            End If

        Next

        ' cad0 and connectionList are the positions of part and connectionPart in cabPartList.
        ' They index the part-type thickness and Y rotation passed for each pair.
        Dim cad0 As Integer = 0

        For Each part As cabParts In globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList
            Dim connectionList As Integer = 0
            For Each connectionPart As cabParts In globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList

                ' Every ordered pair of distinct parts (by idPartCAD) with different orientations
                ' is tested, so a touching pair can yield one entry from each side. Drawer boxes
                ' are skipped on both sides, and benchtops only as the first part.
                If part.idPartCAD <> connectionPart.idPartCAD AndAlso (part.partOrientation <> connectionPart.partOrientation And part.partName <> cabConstants.nameDrawerBox And connectionPart.partName <> cabConstants.nameDrawerBox And part.partName <> cabConstants.nameBenchtop) Then
                    ' A horizontal part ("XY") is matched against the other part's top or bottom
                    ' face, within 0.1.
                    If part.partOrientation = "XY" Then

                        If connectionPart.partOrientation = "XZ" Then
                            ' When the part rests on connectionPart's top, the face is
                            ' connectionPart's X/Y footprint at its top Z, passed with 180. The
                            ' next arguments are both parts' indices, part-type thickness and Y
                            ' rotation, then the angle, a flag, the plane and the face's two
                            ' extents. E.g. a side up to Z 720 under a top at 720.05 matches.
                            If Math.Abs(part.posZprop - (connectionPart.posZprop + connectionPart.lengthZprop)) < 0.1 Then
                                changeVarsUI.cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(connectionPart.posXprop, connectionPart.posYprop, (connectionPart.posZprop + connectionPart.lengthZprop), (connectionPart.posXprop + connectionPart.lengthXprop), (connectionPart.posYprop + connectionPart.lengthYprop), (connectionPart.posZprop + connectionPart.lengthZprop), connectionList, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(connectionList).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(connectionList).rotateYprop, cad0, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cad0).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cad0).rotateYprop, 180, 0, True, "XY", connectionPart.lengthXprop, connectionPart.lengthYprop, 0, 0))
                            ElseIf Math.Abs(connectionPart.posZprop - (part.posZprop + part.lengthZprop)) < 0.1 Then
                                changeVarsUI.cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(connectionPart.posXprop, connectionPart.posYprop, connectionPart.posZprop, (connectionPart.posXprop + connectionPart.lengthXprop), (connectionPart.posYprop + connectionPart.lengthYprop), (connectionPart.posZprop), connectionList, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(connectionList).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(connectionList).rotateYprop, cad0, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cad0).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cad0).rotateYprop, 0, 0, True, "XY", connectionPart.lengthXprop, connectionPart.lengthYprop, 0, 0))
                            End If
                        ElseIf connectionPart.partOrientation <> "" Then
                            If Math.Abs(part.posZprop - (connectionPart.posZprop + connectionPart.lengthZprop)) < 0.1 Then
                                changeVarsUI.cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(connectionPart.posXprop, connectionPart.posYprop, (connectionPart.posZprop + connectionPart.lengthZprop), (connectionPart.posXprop + connectionPart.lengthXprop), (connectionPart.posYprop + connectionPart.lengthYprop), (connectionPart.posZprop + connectionPart.lengthZprop), connectionList, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(connectionList).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(connectionList).rotateYprop, cad0, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cad0).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cad0).rotateYprop, 180, 0, True, "XY", connectionPart.lengthYprop, connectionPart.lengthXprop, 0, 0))
                            ElseIf Math.Abs(connectionPart.posZprop - (part.posZprop + part.lengthZprop)) < 0.1 Then
                                changeVarsUI.cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(connectionPart.posXprop, connectionPart.posYprop, connectionPart.posZprop, (connectionPart.posXprop + connectionPart.lengthXprop), (connectionPart.posYprop + connectionPart.lengthYprop), (connectionPart.posZprop), connectionList, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(connectionList).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(connectionList).rotateYprop, cad0, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cad0).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cad0).rotateYprop, 0, 0, True, "XY", connectionPart.lengthYprop, connectionPart.lengthXprop, 0, 0))
                            End If
                        End If
                    ElseIf part.partOrientation = "YZ" And globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                        If connectionPart.partOrientation = "XY" Then
                            ' When the part's left face meets connectionPart's right end, the face
                            ' is at that end X and is passed with 180. Intermediate floors pass
                            ' False where every other partner passes True.
                            If Math.Abs(part.posXprop - (connectionPart.posXprop + connectionPart.lengthXprop)) < 0.1 Then
                                If connectionPart.partName = cabConstants.nameZwischenBoden Then
                                    changeVarsUI.cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(connectionPart.posXprop + connectionPart.lengthXprop, connectionPart.posYprop, connectionPart.posZprop, (connectionPart.posXprop + connectionPart.lengthXprop), (connectionPart.posYprop + connectionPart.lengthYprop), (connectionPart.posZprop + connectionPart.lengthZprop), connectionList, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(connectionList).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(connectionList).rotateYprop, cad0, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cad0).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cad0).rotateYprop, 180, 0, False, "YZ", connectionPart.lengthYprop, connectionPart.lengthZprop, 0, 0))
                                Else
                                    changeVarsUI.cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(connectionPart.posXprop + connectionPart.lengthXprop, connectionPart.posYprop, connectionPart.posZprop, (connectionPart.posXprop + connectionPart.lengthXprop), (connectionPart.posYprop + connectionPart.lengthYprop), (connectionPart.posZprop + connectionPart.lengthZprop), connectionList, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(connectionList).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(connectionList).rotateYprop, cad0, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cad0).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cad0).rotateYprop, 180, 0, True, "YZ", connectionPart.lengthYprop, connectionPart.lengthZprop, 0, 0))
                                End If

                            ElseIf Math.Abs(connectionPart.posXprop - (part.posXprop + part.lengthXprop)) < 0.1 Then
                                ' When connectionPart starts at the part's right face, the face is
                                ' at connectionPart's start X and is passed with 0, again with
                                ' False for intermediate floors.
                                If connectionPart.partName = cabConstants.nameZwischenBoden Then
                                    changeVarsUI.cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(connectionPart.posXprop, connectionPart.posYprop, connectionPart.posZprop, (connectionPart.posXprop), (connectionPart.posYprop + connectionPart.lengthYprop), (connectionPart.posZprop + connectionPart.lengthZprop), connectionList, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(connectionList).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(connectionList).rotateYprop, cad0, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cad0).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cad0).rotateYprop, 0, 0, False, "YZ", connectionPart.lengthYprop, connectionPart.lengthZprop, 0, 0))
                                Else
                                    changeVarsUI.cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(connectionPart.posXprop, connectionPart.posYprop, connectionPart.posZprop, (connectionPart.posXprop), (connectionPart.posYprop + connectionPart.lengthYprop), (connectionPart.posZprop + connectionPart.lengthZprop), connectionList, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(connectionList).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(connectionList).rotateYprop, cad0, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cad0).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cad0).rotateYprop, 0, 0, True, "YZ", connectionPart.lengthYprop, connectionPart.lengthZprop, 0, 0))
                                End If

                            End If
                        ElseIf connectionPart.partOrientation = "XZ" Then
                            ' Plinth against plinth meets along Y (0 or 270); a non-plinth part
                            ' meets XZ partners along X (270 or 0). A plinth paired with a
                            ' non-plinth XZ part produces no entry.
                            If part.partName = cabConstants.nameSockel And connectionPart.partName = cabConstants.nameSockel And connectionPart.partOrientation = "XZ" Then
                                If Math.Abs(part.posYprop - (connectionPart.posYprop + connectionPart.lengthYprop)) < 0.1 Then

                                    ' The face spans the part's X range at the contact Y and
                                    ' connectionPart's Z range. Its extents are connectionPart's
                                    ' height and the part's X length.
                                    changeVarsUI.cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(part.posXprop, (connectionPart.posYprop + connectionPart.lengthYprop), connectionPart.posZprop, (part.posXprop + part.lengthXprop), (connectionPart.posYprop + connectionPart.lengthYprop), (connectionPart.posZprop + connectionPart.lengthZprop), connectionList, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(connectionList).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(connectionList).rotateYprop, cad0, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cad0).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cad0).rotateYprop, 0, 0, True, connectionPart.partOrientation, connectionPart.lengthZprop, part.lengthXprop, 0, 0))
                                ElseIf Math.Abs(connectionPart.posYprop - (part.posYprop + part.lengthYprop)) < 0.1 Then

                                    changeVarsUI.cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(part.posXprop, connectionPart.posYprop, connectionPart.posZprop, (part.posXprop + part.lengthXprop), (connectionPart.posYprop), (connectionPart.posZprop + connectionPart.lengthZprop), connectionList, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(connectionList).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(connectionList).rotateYprop, cad0, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cad0).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cad0).rotateYprop, 270, 0, True, connectionPart.partOrientation, connectionPart.lengthZprop, part.lengthXprop, 0, 0))
                                End If
                            ElseIf part.partName <> cabConstants.nameSockel Then
                                If Math.Abs(part.posXprop - (connectionPart.posXprop + connectionPart.lengthXprop)) < 0.1 Then

                                    changeVarsUI.cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas((connectionPart.posXprop + connectionPart.lengthXprop), connectionPart.posYprop, connectionPart.posZprop, (connectionPart.posXprop + connectionPart.lengthXprop), (connectionPart.posYprop + connectionPart.lengthYprop), (connectionPart.posZprop + connectionPart.lengthZprop), connectionList, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(connectionList).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(connectionList).rotateYprop, cad0, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cad0).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cad0).rotateYprop, 270, 0, True, "YZ", connectionPart.lengthZprop, connectionPart.lengthYprop, 0, 0))
                                ElseIf Math.Abs(connectionPart.posXprop - (part.posXprop + part.lengthXprop)) < 0.1 Then

                                    changeVarsUI.cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(connectionPart.posXprop, connectionPart.posYprop, connectionPart.posZprop, (connectionPart.posXprop), (connectionPart.posYprop + connectionPart.lengthYprop), (connectionPart.posZprop + connectionPart.lengthZprop), connectionList, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(connectionList).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(connectionList).rotateYprop, cad0, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cad0).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cad0).rotateYprop, 0, 0, True, "YZ", connectionPart.lengthZprop, connectionPart.lengthYprop, 0, 0))
                                End If

                            End If
                        ElseIf connectionPart.partOrientation <> "" Then
                            ' Other partners use the same X contacts. The second case puts the
                            ' face at connectionPart's top Z with plane "XY".
                            If Math.Abs(part.posXprop - (connectionPart.posXprop + connectionPart.lengthXprop)) < 0.1 Then

                                changeVarsUI.cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(connectionPart.posXprop + connectionPart.lengthXprop, connectionPart.posYprop, connectionPart.posZprop, (connectionPart.posXprop + connectionPart.lengthXprop), (connectionPart.posYprop + connectionPart.lengthYprop), (connectionPart.posZprop + connectionPart.lengthZprop), connectionList, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(connectionList).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(connectionList).rotateYprop, cad0, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cad0).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cad0).rotateYprop, 180, 0, True, "YZ", connectionPart.lengthZprop, connectionPart.lengthYprop, 0, 0))
                            ElseIf Math.Abs(connectionPart.posXprop - (part.posXprop + part.lengthXprop)) < 0.1 Then

                                changeVarsUI.cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(connectionPart.posXprop, connectionPart.posYprop, (connectionPart.posZprop + connectionPart.lengthZprop), connectionPart.posXprop, (connectionPart.posYprop + connectionPart.lengthYprop), (connectionPart.posZprop + connectionPart.lengthZprop), connectionList, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(connectionList).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(connectionList).rotateYprop, cad0, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cad0).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cad0).rotateYprop, 0, 0, True, "XY", connectionPart.lengthZprop, connectionPart.lengthYprop, 0, 0))
                            End If

                        End If
                    ElseIf part.partOrientation = "XZ" And globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop <> 0 Then
                        If connectionPart.partOrientation = "XY" Then
                            If Math.Abs(part.posYprop - (connectionPart.posYprop + connectionPart.lengthYprop)) < 0.1 Then

                                changeVarsUI.cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(connectionPart.posXprop, (connectionPart.posYprop + connectionPart.lengthYprop), connectionPart.posZprop, (connectionPart.posXprop + connectionPart.lengthXprop), (connectionPart.posYprop + connectionPart.lengthYprop), (connectionPart.posZprop + connectionPart.lengthZprop), connectionList, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(connectionList).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(connectionList).rotateYprop, cad0, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cad0).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cad0).rotateYprop, 180, 0, True, "XZ", connectionPart.lengthXprop, connectionPart.lengthZprop, 0, 0))
                            ElseIf Math.Abs(connectionPart.posYprop - (part.posYprop + part.lengthYprop)) < 0.1 Then

                                changeVarsUI.cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(connectionPart.posXprop, connectionPart.posYprop, connectionPart.posZprop, (connectionPart.posXprop + connectionPart.lengthXprop), (connectionPart.posYprop), (connectionPart.posZprop + connectionPart.lengthZprop), connectionList, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(connectionList).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(connectionList).rotateYprop, cad0, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cad0).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cad0).rotateYprop, 0, 0, True, "XZ", connectionPart.lengthXprop, connectionPart.lengthZprop, 0, 0))
                            End If

                        ElseIf connectionPart.partOrientation <> "" Then

                            If Math.Abs(part.posXprop - (connectionPart.posXprop + connectionPart.lengthXprop)) < 0.1 Then

                                changeVarsUI.cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(connectionPart.posXprop + connectionPart.lengthXprop, connectionPart.posYprop, connectionPart.posZprop, (connectionPart.posXprop + connectionPart.lengthXprop), (connectionPart.posYprop + connectionPart.lengthYprop), (connectionPart.posZprop + connectionPart.lengthZprop), connectionList, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(connectionList).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(connectionList).rotateYprop, cad0, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cad0).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cad0).rotateYprop, 180, 0, True, "YZ", connectionPart.lengthZprop, part.lengthYprop, 0, 0))
                            ElseIf Math.Abs(connectionPart.posXprop - (part.posXprop + part.lengthXprop)) < 0.1 Then

                                changeVarsUI.cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(connectionPart.posXprop, connectionPart.posYprop, (connectionPart.posZprop + connectionPart.lengthZprop), connectionPart.posXprop, (connectionPart.posYprop + connectionPart.lengthYprop), (connectionPart.posZprop + connectionPart.lengthZprop), connectionList, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(connectionList).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(connectionList).rotateYprop, cad0, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cad0).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cad0).rotateYprop, 0, 0, True, "XY", connectionPart.lengthZprop, connectionPart.lengthYprop, 0, 0))
                            End If

                        End If
                    End If

                End If
                ' Advanced on every inner pass, skipped pairs included, so it stays equal to
                ' connectionPart's list position.
                connectionList += 1
            Next
            ' Advanced per outer pass, so cad0 stays equal to the part's list position.
            cad0 += 1
        Next

        ' Both sizes are passed unchanged to the cube drawing of every area.
        Dim areaCubeParam1 As Double = 50
        Dim areaCubeParam2 As Double = 50

        For Each cabAreaHoles As cabArea In globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList
            Dim subAreaFollows As Boolean = False
            ' An area counts as followed by a sub-area when the next entry, or for area 0 the one
            ' after it, has idSubAreaprop 10 or more. The test runs only when the list holds more
            ' than idCAprop + 2 entries, and it treats idCAprop as the area's list position.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count > cabAreaHoles.idCAprop + 2 Then
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaHoles.idCAprop + 1).idSubAreaprop >= 10 Then
                    subAreaFollows = True
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaHoles.idCAprop + 2).idSubAreaprop >= 10 And cabAreaHoles.idCAprop = 0 Then
                    subAreaFollows = True
                End If
            End If

            ' With hole-row type 1, area 0 gets holes only when there are no vertical divider
            ' sections, and every other area always does; both cases need cabIDCI 0.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesType = 1 And cabAreaHoles.cabAreaParameters.cabIDCI = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoVDprop = 0 And cabAreaHoles.idCAprop = 0 Then
                cabDrawing.drawRowOfHoles(cabAreaHoles, 0, -1, -1)
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesType = 1 And cabAreaHoles.cabAreaParameters.cabIDCI = 0 And cabAreaHoles.idCAprop > 0 Then
                cabDrawing.drawRowOfHoles(cabAreaHoles, 0, -1, -1)
            ElseIf (globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesType = 2 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesType = 3) And cabAreaHoles.cabAreaParameters.cabIDCI = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoHDprop = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoVDprop = 0 And cabAreaHoles.idCAprop = 0 Then
                If Not subAreaFollows Then
                    cabDrawing.drawRowOfHoles(cabAreaHoles, 0, -1, -1)
                End If
            ElseIf (globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesType = 2 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesType = 3) And Not cabAreaHoles.cabAreaParameters.noHoles And cabAreaHoles.cabAreaParameters.cabIDCI = 0 And cabAreaHoles.cabAreaParameters.noHDivider = 0 And cabAreaHoles.cabAreaParameters.noVDivider = 0 And cabAreaHoles.idCAprop > 0 Then
                cabDrawing.drawRowOfHoles(cabAreaHoles, 0, -1, -1)
            End If

            ' Every area is drawn as a cube; interior areas (idCI above 0) use the interior
            ' variant.
            If cabAreaHoles.idCI > 0 Then
                cabDrawingMiddle.DrawInteriorAreaCubeMiddle(cabAreaHoles, areaCubeParam1, areaCubeParam2)
            Else
                cabDrawingMiddle.DrawAreaCubeMiddle(cabAreaHoles, areaCubeParam1, areaCubeParam2)
            End If
        Next

        If appendStr.Length > 2 Then
            cabMath.appendToFile(Application.StartupPath & "\AlsaViaTexture.log", Replace(appendStr, ".\", globalVars.texturePathName & "\"))
        End If
    End Sub

End Module
