' Rebuilds the settings list for one area of the active cabinet. It picks the area matching
' hotspotAreaSelected into useNTCA, puts the cabinet and area in Me.Text, fills listSettings with
' dataSettings entries (label, flag image, help text, value), then copies the labelled entries
' into DataGridView1. listSettings always receives 72 entries in a fixed order, whatever the
' area's level, divider direction, bottom part or checkVersionOK results; a setting that does not
' apply is replaced by an entry with an empty label in the same slot. The grid loop skips those
' empty-labelled entries, so grid rows and valListOfSettings are indexed densely and fall behind
' listSettings indices by the number of placeholders already passed. TelteDex2017.TreeView1 must
' have a selected node and cabParameterActive must index an existing cabinet, because both are
' dereferenced before any check.
Imports System.Linq   'LINQ abfragen aktivieren
Imports Newtonsoft.Json.Linq
Imports Eyeshot = devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Graphics
Imports g3 = devDept.Geometry


Partial Public Class SettingsArea
    Private Sub fillList()
        Dim splitName As String() = Split(TelteDex2017.TreeView1.SelectedNode.Name, "_")
        Dim nodeNumberList As Integer = Val(Replace(hotspotAreaSelected, "cubeArea", ""))

        ' Collects every area of the active cabinet whose idCAprop equals hotspotAreaSelected. The
        ' rest of the method works only on one of these matches, held in the shared field useNTCA.
        Dim readCAlist As List(Of cabArea) = (From cabAr In cabParameterList(cabParameterActive).cabAreaList Where cabAr.idCAprop = hotspotAreaSelected).ToList  'Alle Kinder Bereiche finden
        ' The first match is the default choice; with no match FirstOrDefault yields the default
        ' value and the Count check below skips the rebuild.
        useNTCA = readCAlist.FirstOrDefault
        ' With several matches the entry stored at index hotspotAreaSelected of cabAreaList
        ' decides: if its idSubAreaprop is 10 the last match is used, otherwise the first one
        ' stays selected.
        If readCAlist.Count > 1 Then
            If cabParameterList(cabParameterActive).cabAreaList(hotspotAreaSelected).idSubAreaprop = 10 Then
                useNTCA = readCAlist.Last
            End If
        End If

        ' With no matching area nothing below runs, so the title, listSettings, the grid,
        ' valListOfSettings and idNameDrawerFamily keep whatever an earlier call left in them.
        If readCAlist.Count > 0 Then
            ' In VB, + binds tighter than &, so the zero-based cabParameterActive is incremented
            ' numerically before it is joined into the text. For example, active index 0, cabName
            ' K1 and idCAprop 7 give the language title followed by " (1 - K1 - ID : 7)".
            Me.Text = useLanguage.SettingsAreaTitleLanguage & " (" & cabParameterActive + 1 & " - " & cabParameterList(cabParameterActive).cabName & " - ID : " & useNTCA.idCAprop & ")"
            ' Cleared so the adds below define the layout from index 0; every positional lookup
            ' later on, such as Item(68) in the grid loop, depends on this exact order.
            listSettings.Clear()

            'alles aufbauen
            'Ist direkt unter CAB Gebiet
            If useNTCA.idLevelprop = 1 Then
                ' Indices 0 to 4: a level 1 area shows its front, back and top offsets and its
                ' bottom and top distances. Any other level gets five empty-labelled placeholders
                ' in the same slots.
                listSettings.Add(New dataSettings(SettingsAreaText_RuecksprungVornConst, My.Resources.flag_germany, SettingsAreaText_RuecksprungVornHilfe1Const, useNTCA.cabAreaParameters.yDiffFront))
                listSettings.Add(New dataSettings(SettingsAreaText_RuecksprungHintenConst, My.Resources.flag_germany, SettingsAreaText_RuecksprungHintenHilfe1Const, useNTCA.cabAreaParameters.yDiffBack))
                listSettings.Add(New dataSettings(SettingsAreaText_RuecksprungObenConst, My.Resources.flag_germany, SettingsAreaText_RuecksprungObenHilfe1Const, useNTCA.cabAreaParameters.yDiffTopFront))
                listSettings.Add(New dataSettings(SettingsAreaText_AbstBodenConst, My.Resources.flag_germany, SettingsAreaText_AbstBodenHilfe1Const, useNTCA.cabAreaParameters.zDiffBottom))
                listSettings.Add(New dataSettings(SettingsAreaText_AbstOberkanteConst, My.Resources.flag_germany, SettingsAreaText_AbstOberkanteHilfe1Const, useNTCA.cabAreaParameters.zDiffTop))
            Else
                listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", ""))
                listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", ""))
                listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", ""))
                listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", ""))
                listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", ""))
            End If

            If useNTCA.directionDividersprop = 1 Then
                ' Indices 5 to 8 are filled only when directionDividersprop is 1. The second entry
                ' carries areaDrawerType under an empty label, so it sits in listSettings but
                ' never reaches the grid.
                listSettings.Add(New dataSettings(SettingsAreaText_BreiteConst, My.Resources.flag_germany, SettingsAreaText_BreiteHilfe1Const, useNTCA.cabAreaParameters.areaWidth))
                listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", useNTCA.cabAreaParameters.areaDrawerType))
                listSettings.Add(New dataSettings(SettingsAreaText_UeberstandSeiteVornConst, My.Resources.flag_germany, SettingsAreaText_UeberstandSeiteVornHilfe1Const, useNTCA.cabAreaParameters.overlapVerticalFront))
                listSettings.Add(New dataSettings(SettingsAreaText_UeberstandSeiteHintenConst, My.Resources.flag_germany, SettingsAreaText_UeberstandSeiteHintenHilfe1Const, useNTCA.cabAreaParameters.overlapVerticalBack))
            Else
                ' Four placeholders keep indices 5 to 8 occupied when the area does not divide by
                ' width.
                listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", ""))
                listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", ""))
                listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", ""))
                listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", ""))
            End If
            If useNTCA.directionDividersprop = 2 Then
                ' Indices 9 to 12 are filled only when directionDividersprop is 2. The two checks
                ' are independent, so at most one group is filled and any other direction value
                ' leaves both groups as placeholders.
                listSettings.Add(New dataSettings(SettingsAreaText_HoeheConst, My.Resources.flag_germany, SettingsAreaText_HoeheHilfe1Const, useNTCA.cabAreaParameters.areaHeight))
                listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", useNTCA.cabAreaParameters.areaDrawerType))
                listSettings.Add(New dataSettings(SettingsAreaText_UeberstandBodenVornConst, My.Resources.flag_germany, SettingsAreaText_UeberstandBodenVornHilfe1Const, useNTCA.cabAreaParameters.overlapHorizontalFront))
                listSettings.Add(New dataSettings(SettingsAreaText_UeberstandBodenHintenConst, My.Resources.flag_germany, SettingsAreaText_UeberstandBodenHintenHilfe1Const, useNTCA.cabAreaParameters.overlapHorizontalBack))
            Else
                listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", ""))
                listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", ""))
                listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", ""))
                listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", ""))
            End If
            ' Indices 13 (offsetBack) and 14 (offsetParts) are added for every area.
            listSettings.Add(New dataSettings(SettingsAreaText_AbstandRWConst, My.Resources.flag_germany, SettingsAreaText_AbstandRWHilfe1Const, useNTCA.cabAreaParameters.offsetBack))

            listSettings.Add(New dataSettings(SettingsAreaText_RuecksprungTeilConst, My.Resources.flag_germany, SettingsAreaText_RuecksprungTeilHilfe1Const, useNTCA.cabAreaParameters.offsetParts))

            ' Index 15. When checkVersionOK(202438) holds, the value joins both interior offsets
            ' with a slash, e.g. 10 and 20 give "10/20"; otherwise only offsetInterior is shown.
            ' Both help texts end with the cabinet's cabOffsetInterior, so the user can compare
            ' the area value with the cabinet value.
            If checkVersionOK(202438) Then
                listSettings.Add(New dataSettings(SettingsAreaText_RuecksprungInnenConst, My.Resources.flag_germany,
                                                  SettingsAreaText_RuecksprungInnenHilfe1Const & vbCrLf &
                                                  useLanguage.SettingsCabinetTitleLanguage & " = " & cabParameterList(cabParameterActive).cabOffsetInterior,
                                                  useNTCA.cabAreaParameters.offsetInterior & "/" & useNTCA.cabAreaParameters.offsetInteriorDrawer))
            Else
                listSettings.Add(New dataSettings(SettingsAreaText_RuecksprungInnenConst, My.Resources.flag_germany,
                                                  SettingsAreaText_RuecksprungInnenHilfe1Const & vbCrLf &
                                                  useLanguage.SettingsCabinetTitleLanguage & " = " & cabParameterList(cabParameterActive).cabOffsetInterior,
                                                  useNTCA.cabAreaParameters.offsetInterior))
            End If

            If useNTCA.idLevelprop = 0 Then
                ' Indices 16 and 17: a level 0 area shows the cabinet's own divider counts from
                ' cabParameterList.
                listSettings.Add(New dataSettings(SettingsAreaText_AnzahlMSConst, My.Resources.flag_germany, SettingsAreaText_AnzahlMSHilfe1Const, cabParameterList(cabParameterActive).cabParaNoVDprop))
                listSettings.Add(New dataSettings(SettingsAreaText_AnzahlZBConst, My.Resources.flag_germany, SettingsAreaText_AnzahlZBHilfe1Const, cabParameterList(cabParameterActive).cabParaNoHDprop))
            Else
                ' Any level other than 0 shows the divider counts stored on the area itself.
                listSettings.Add(New dataSettings(SettingsAreaText_AnzahlMSConst, My.Resources.flag_germany, SettingsAreaText_AnzahlMSHilfe1Const, useNTCA.cabAreaParameters.noVDivider))
                listSettings.Add(New dataSettings(SettingsAreaText_AnzahlZBConst, My.Resources.flag_germany, SettingsAreaText_AnzahlZBHilfe1Const, useNTCA.cabAreaParameters.noHDivider))
            End If
            ' Index 18 is added for every area.
            listSettings.Add(New dataSettings(SettingsAreaText_AnzahlFBConst, My.Resources.flag_germany, SettingsAreaText_AnzahlFBHilfe1Const, useNTCA.cabAreaParameters.noHDividerInterior))


            ' The bottom and top panel help texts for indices 19 and 20 are built up first,
            ' because the idCI and checkVersionOK branches below append option lines to them
            ' before the rows are added.
            Dim typeOfTopHilfe As String = SettingsAreaText_BodenObenHilfe0Const & vbCrLf & SettingsAreaText_BodenObenHilfe2Const & vbCrLf & SettingsAreaText_BodenObenHilfe3Const & vbCrLf & SettingsAreaText_BodenObenHilfe4Const
            ' The default bottom help uses a German option line; the language check below replaces
            ' it for other labels.
            Dim typeOfBottomHilfe As String = nameBodenUnten & vbCrLf & "0 - Kein Boden unten" & vbCrLf & "1 - " & nameBodenUnten & vbCrLf & SettingsAreaText_BodenObenHilfe4Const
            If useLanguage.nameBodenUntenLanguage = "Bottompanel" Then
                typeOfBottomHilfe = nameBodenUnten & vbCrLf & "0 - No bottom" & vbCrLf & "1 - " & nameBodenUnten & vbCrLf & SettingsAreaText_BodenObenHilfe4Const
            ElseIf useLanguage.nameBodenUntenLanguage <> "Boden Unten" Then
                typeOfBottomHilfe = nameBodenUnten & vbCrLf & Replace(SettingsAreaText_BodenObenHilfe2Const, nameBodenOben, nameBodenUnten) & vbCrLf & "1 - " & nameBodenUnten & vbCrLf & SettingsAreaText_BodenObenHilfe4Const
            End If

            'wenn Teilerboden aktiviert ist
            If useNTCA.idCI > 0 Then
                ' When idCI is above 0, the top help is rebuilt with two extra lines, Hilfe5 and
                ' Hilfe6, before any version-dependent lines are appended.
                typeOfTopHilfe = SettingsAreaText_BodenObenHilfe0Const & vbCrLf & SettingsAreaText_BodenObenHilfe2Const & vbCrLf & SettingsAreaText_BodenObenHilfe3Const & vbCrLf & SettingsAreaText_BodenObenHilfe4Const & vbCrLf & SettingsAreaText_BodenObenHilfe5Const & vbCrLf & SettingsAreaText_BodenObenHilfe6Const
            End If

            ' Without checkVersionOK(202316) neither help text grows further. With it, idCI above
            ' 0 extends only the top help, while any other idCI extends both top and bottom help.
            If checkVersionOK(202316) Then
                If useNTCA.idCI > 0 Then

                    ' checkTeiler becomes False when the area touches a cabinet edge of end type
                    ' 5: its posX equals that of cabAreaList(0) with cabEndLeftprop 5, or its
                    ' right edge (posX + width) equals the right edge of cabAreaList(0) with
                    ' cabEndRightprop 5. Example: cabAreaList(0) at posX 0, width 800 and this
                    ' area at posX 600, width 200 give 800 = 800, so cabEndRightprop 5 makes it
                    ' False.
                    Dim checkTeiler As Boolean = True
                    If useNTCA.posXprop = cabParameterList(cabParameterActive).cabAreaList(0).posXprop And cabParameterList(cabParameterActive).cabEndLeftprop = 5 Then
                        checkTeiler = False
                    ElseIf useNTCA.posXprop + useNTCA.widthprop = cabParameterList(cabParameterActive).cabAreaList(0).posXprop + cabParameterList(cabParameterActive).cabAreaList(0).widthprop _
                    And cabParameterList(cabParameterActive).cabEndRightprop = 5 Then
                        checkTeiler = False
                    End If

                    ' Both conditions are combined, so an edge area without checkVersionOK(202349)
                    ' falls to the Else and gets Hilfe8 like a non-edge area.
                    If checkVersionOK(202349) And checkTeiler = False Then

                        ' The edge case offers the ZBgeteilt line after Hilfe7.
                        typeOfTopHilfe = typeOfTopHilfe & vbCrLf & SettingsAreaText_BodenObenHilfe7Const &
                                vbCrLf & useLanguage.ZBgeteilt
                        ' From checkVersionOK(202511) one more line is derived from ZBgeteilt by
                        ' replacing every "6" with "7" and appending the gehrung text in
                        ' parentheses.
                        If checkVersionOK(202511) Then
                            typeOfTopHilfe = typeOfTopHilfe & vbCrLf & Replace(useLanguage.ZBgeteilt, "6", "7") & "(" & useLanguage.gehrung & ")"
                        End If
                    Else
                        ' Non-edge areas, and every area without 202349, get Hilfe7 and Hilfe8.
                        typeOfTopHilfe = typeOfTopHilfe & vbCrLf & SettingsAreaText_BodenObenHilfe7Const &
                                        vbCrLf & SettingsAreaText_BodenObenHilfe8Const
                    End If
                Else
                    ' With idCI not above 0, the top and bottom help receive identical additions,
                    ' so both rows list the same extra options.
                    If checkVersionOK(202349) Then
                        typeOfTopHilfe = typeOfTopHilfe & vbCrLf & SettingsAreaText_BodenObenHilfe7Const &
                                  vbCrLf & useLanguage.ZBgeteilt
                        typeOfBottomHilfe = typeOfBottomHilfe & vbCrLf & SettingsAreaText_BodenObenHilfe7Const &
                                  vbCrLf & useLanguage.ZBgeteilt
                        ' The same derived line as in the idCI branch is added, this time to both
                        ' texts.
                        If checkVersionOK(202511) Then
                            typeOfTopHilfe = typeOfTopHilfe & vbCrLf & Replace(useLanguage.ZBgeteilt, "6", "7") & "(" & useLanguage.gehrung & ")"
                            typeOfBottomHilfe = typeOfBottomHilfe & vbCrLf & Replace(useLanguage.ZBgeteilt, "6", "7") & "(" & useLanguage.gehrung & ")"
                        End If
                    Else
                        ' Without 202349 each text only gains Hilfe7.
                        typeOfTopHilfe = typeOfTopHilfe & vbCrLf & SettingsAreaText_BodenObenHilfe7Const
                        typeOfBottomHilfe = typeOfBottomHilfe & vbCrLf & SettingsAreaText_BodenObenHilfe7Const
                    End If
                End If
            End If

            'Handelt es sich um einen Anschraubboden
            If useNTCA.idLevelprop = 1 And useNTCA.lastInRowprop And useNTCA.directionDividersprop = 2 Then
                ' This branch and the two after it each add exactly two rows, so index 19 is
                ' always the bottom slot and index 20 the top slot. A level 1 area that is last in
                ' its row and divides by height shows a placeholder for the bottom. Its top row
                ' shows the parent's typeOfTop, using idParentCAprop as an index into cabAreaList.
                listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", ""))
                listSettings.Add(New dataSettings(SettingsAreaText_BodenObenConst, My.Resources.flag_germany, typeOfTopHilfe, cabParameterList(cabParameterActive).cabAreaList(useNTCA.idParentCAprop).cabAreaParameters.typeOfTop))
            ElseIf useNTCA.idLevelprop < 2 Then
                listSettings.Add(New dataSettings(nameBodenUnten, My.Resources.flag_germany, typeOfBottomHilfe, useNTCA.cabAreaParameters.typeOfBottom))
                listSettings.Add(New dataSettings(SettingsAreaText_BodenObenConst, My.Resources.flag_germany, typeOfTopHilfe, useNTCA.cabAreaParameters.typeOfTop))
            Else
                ' Levels above 1 that have a bottom part first reset the bottom help to the plain
                ' German default. This drops the language variants and version lines added above.
                If useNTCA.idBottomprop.Count > 0 Then
                    typeOfBottomHilfe = nameBodenUnten & vbCrLf & "0 - Kein Boden unten" & vbCrLf & "1 - " & nameBodenUnten & vbCrLf & SettingsAreaText_BodenObenHilfe4Const
                    ' The bottom row is shown only when the part at idBottomprop(0) in cabPartList
                    ' is named nameBodenUnten; otherwise a placeholder takes index 19.
                    If cabParameterList(cabParameterActive).cabPartList(useNTCA.idBottomprop(0)).partName = nameBodenUnten Then
                        listSettings.Add(New dataSettings(nameBodenUnten, My.Resources.flag_germany, typeOfBottomHilfe, useNTCA.cabAreaParameters.typeOfBottom))
                        listSettings.Add(New dataSettings(SettingsAreaText_BodenObenConst, My.Resources.flag_germany, typeOfTopHilfe, useNTCA.cabAreaParameters.typeOfTop))
                    Else
                        listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", ""))
                        listSettings.Add(New dataSettings(SettingsAreaText_BodenObenConst, My.Resources.flag_germany, typeOfTopHilfe, useNTCA.cabAreaParameters.typeOfTop))
                    End If

                Else
                    ' Levels above 1 without a bottom part show the bottom row unless typeOfBottom
                    ' is already 1, in which case index 19 is a placeholder; the top row is added
                    ' in both cases.
                    If useNTCA.cabAreaParameters.typeOfBottom <> 1 Then
                        typeOfBottomHilfe = nameBodenUnten & vbCrLf & "0 - Kein Boden unten" & vbCrLf & "1 - " & nameBodenUnten & vbCrLf & SettingsAreaText_BodenObenHilfe4Const
                        listSettings.Add(New dataSettings(nameBodenUnten, My.Resources.flag_germany, typeOfBottomHilfe, useNTCA.cabAreaParameters.typeOfBottom))
                        listSettings.Add(New dataSettings(SettingsAreaText_BodenObenConst, My.Resources.flag_germany, typeOfTopHilfe, useNTCA.cabAreaParameters.typeOfTop))
                    Else
                        listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", ""))
                        listSettings.Add(New dataSettings(SettingsAreaText_BodenObenConst, My.Resources.flag_germany, typeOfTopHilfe, useNTCA.cabAreaParameters.typeOfTop))
                    End If
                End If
            End If


            'Traverse Vorn
            If checkVersionOK(202305) Then
                ' Index 21. With checkVersionOK(202305) the front rail help gets a fifth line; the
                ' row count is the same either way.
                listSettings.Add(New dataSettings(SettingsAreaText_TraverseVornConst, My.Resources.flag_germany,
                                                  SettingsAreaText_TraverseVornHilfe0Const & vbCrLf &
                                                  SettingsAreaText_TraverseVornHilfe2Const & vbCrLf &
                                                  SettingsAreaText_TraverseVornHilfe3Const & vbCrLf &
                                                  SettingsAreaText_TraverseVornHilfe4Const & vbCrLf &
                                                  SettingsAreaText_TraverseVornHilfe5Const,
                                                  useNTCA.cabAreaParameters.railFrontType))
            Else
                listSettings.Add(New dataSettings(SettingsAreaText_TraverseVornConst, My.Resources.flag_germany,
                                                  SettingsAreaText_TraverseVornHilfe0Const & vbCrLf &
                                                  SettingsAreaText_TraverseVornHilfe2Const & vbCrLf &
                                                  SettingsAreaText_TraverseVornHilfe3Const & vbCrLf &
                                                  SettingsAreaText_TraverseVornHilfe4Const,
                                                  useNTCA.cabAreaParameters.railFrontType))
            End If

            ' Index 22. The Replace works on the value's text form, so a width rendered as 18,5
            ' shows as 18.5. The same conversion is applied to the rail back width, front
            ' overlaps, back offsets and the later hole-row measures, but not to the other numeric
            ' rows.
            listSettings.Add(New dataSettings(SettingsAreaText_BreiteTraverseVornConst, My.Resources.flag_germany, SettingsAreaText_BreiteTraverseVornHilfe1Const, Replace(useNTCA.cabAreaParameters.railFrontWidth, ",", ".")))
            'Traverse Hinten
            listSettings.Add(New dataSettings(SettingsAreaText_TraverseHintenConst, My.Resources.flag_germany,
                                              SettingsAreaText_TraverseHintenHilfe0Const & vbCrLf &
                                              SettingsAreaText_TraverseHintenHilfe2Const & vbCrLf &
                                              SettingsAreaText_TraverseHintenHilfe3Const & vbCrLf &
                                              SettingsAreaText_TraverseHintenHilfe4Const,
                                              useNTCA.cabAreaParameters.railBackType))
            ' Index 24; the rail back type row before it is index 23 and has no version-dependent
            ' help line.
            listSettings.Add(New dataSettings(SettingsAreaText_BreiteTraverseHintenConst, My.Resources.flag_germany, SettingsAreaText_BreiteTraverseHintenHilfe1Const, Replace(useNTCA.cabAreaParameters.railBackWidth, ",", ".")))

            'Welcher Fronttyp
            listSettings.Add(New dataSettings(SettingsAreaText_FronttypConst, My.Resources.flag_germany, SettingsAreaText_FronttypHilfe0Const & vbCrLf & SettingsAreaText_FronttypHilfe2Const & vbCrLf & SettingsAreaText_FronttypHilfe3Const, useNTCA.cabAreaParameters.Fronttype))
            'Frontüberstand 
            listSettings.Add(New dataSettings(SettingsAreaText_UeberstandFrontObenConst, My.Resources.flag_germany, SettingsAreaText_UeberstandFrontObenHilfe1Const, Replace(useNTCA.cabAreaParameters.overlapFrontTop, ",", ".")))
            ' Front overlaps fill indices 26 to 29 (top, bottom, right, left), after the front
            ' type at index 25.
            listSettings.Add(New dataSettings(SettingsAreaText_UeberstandFrontUntenConst, My.Resources.flag_germany, SettingsAreaText_UeberstandFrontUntenHilfe1Const, Replace(useNTCA.cabAreaParameters.overlapFrontBottom, ",", ".")))
            listSettings.Add(New dataSettings(SettingsAreaText_UeberstandFrontRechtsConst, My.Resources.flag_germany, SettingsAreaText_UeberstandFrontRechtsHilfe1Const, Replace(useNTCA.cabAreaParameters.overlapFrontRight, ",", ".")))
            listSettings.Add(New dataSettings(SettingsAreaText_UeberstandFrontLinksConst, My.Resources.flag_germany, SettingsAreaText_UeberstandFrontLinksHilfe1Const, Replace(useNTCA.cabAreaParameters.overlapFrontLeft, ",", ".")))

            'Schubladenbeschlag
            listSettings.Add(New dataSettings("", My.Resources.flag_germany, "Hilfetext Drawertype", useNTCA.cabAreaParameters.areaDrawerType))
            ' Indices 30 to 33 (drawer type, drawer name, maximum drawer height and area name) all
            ' have empty labels. They hold fixed slots but never reach the grid; the area name is
            ' shown again with a label at index 63.
            listSettings.Add(New dataSettings("", My.Resources.flag_germany, SettingsAreaText_SchubladenbeschlagHilfe1Const, useNTCA.cabAreaParameters.areaDrawerName))
            listSettings.Add(New dataSettings("", My.Resources.flag_germany, "Hilfetext Drawer max. height", useNTCA.cabAreaParameters.areaDrawerMaxHeight))

            'Name des Bereichs
            listSettings.Add(New dataSettings("", My.Resources.flag_germany, SettingsAreaText_NameBereichHilfe1Const, useNTCA.cabAreaParameters.areaNameString))

            'Soll Rückwand um diesen Bereich gekappt werden?
            If useNTCA.cabAreaParameters.backDelete Then
                ' Index 34. This flag and the ones below are written as the strings "1" or "0"
                ' rather than as Booleans.
                listSettings.Add(New dataSettings(SettingsAreaText_RWwegConst, My.Resources.flag_germany, SettingsAreaText_RWwegHilfe0Const & vbCrLf & SettingsAreaText_RWwegHilfe2Const & vbCrLf & SettingsAreaText_RWwegHilfe3Const, "1"))
            Else
                listSettings.Add(New dataSettings(SettingsAreaText_RWwegConst, My.Resources.flag_germany, SettingsAreaText_RWwegHilfe0Const & vbCrLf & SettingsAreaText_RWwegHilfe2Const & vbCrLf & SettingsAreaText_RWwegHilfe3Const, "0"))
            End If

            'Rückwand Abstand Oberkante
            listSettings.Add(New dataSettings(SettingsAreaText_offsetBackTopConst, My.Resources.flag_germany, SettingsAreaText_offsetBackTopHilfe1Const, Replace(useNTCA.cabAreaParameters.offsetBackTop, ",", ".")))
            'Rückwand Abstand Unterkante
            listSettings.Add(New dataSettings(SettingsAreaText_offsetBackBottomConst, My.Resources.flag_germany, SettingsAreaText_offsetBackBottomHilfe1Const, Replace(useNTCA.cabAreaParameters.offsetBackBottom, ",", ".")))
            'Rückwand Abstand Links
            listSettings.Add(New dataSettings(SettingsAreaText_offsetBackLeftConst, My.Resources.flag_germany, SettingsAreaText_offsetBackLeftHilfe1Const, Replace(useNTCA.cabAreaParameters.offsetBackLeft, ",", ".")))
            'Rückwand Abstand Rechts
            listSettings.Add(New dataSettings(SettingsAreaText_offsetBackRightConst, My.Resources.flag_germany, SettingsAreaText_offsetBackRightHilfe1Const, Replace(useNTCA.cabAreaParameters.offsetBackRight, ",", ".")))

            'Rückwand Verbindungstyp
            If useNTCA.cabAreaParameters.backDetail = 4 Then
                ' Index 39 is "1" only when backDetail is exactly 4 and "0" for every other value;
                ' its label and help text are the same string. Indices 35 to 38 before it hold the
                ' four back offsets.
                listSettings.Add(New dataSettings(nameRW & " : " & useLanguage.ButtonItem111_Verbinder, My.Resources.flag_germany, nameRW & " : " & useLanguage.ButtonItem111_Verbinder, "1"))
            Else
                listSettings.Add(New dataSettings(nameRW & " : " & useLanguage.ButtonItem111_Verbinder, My.Resources.flag_germany, nameRW & " : " & useLanguage.ButtonItem111_Verbinder, "0"))
            End If

            'Zwischenboden Hinten
            listSettings.Add(New dataSettings(SettingsAreaText_addBackLevelConst, My.Resources.flag_germany, SettingsAreaText_addBackLevelHilfe1Const, useNTCA.cabAreaParameters.idAddBackLevel))

            'Ist es ein offener Bereich
            If useNTCA.cabAreaParameters.openArea Then
                ' Index 41; index 40 before it holds idAddBackLevel, and index 42 after it holds
                ' the noHoles flag.
                listSettings.Add(New dataSettings(SettingsAreaText_openAreaConst, My.Resources.flag_germany, SettingsAreaText_openAreaHilfe0Const & vbCrLf & SettingsAreaText_openAreaHilfe2Const & vbCrLf & SettingsAreaText_openAreaHilfe3Const, "1"))
            Else
                listSettings.Add(New dataSettings(SettingsAreaText_openAreaConst, My.Resources.flag_germany, SettingsAreaText_openAreaHilfe0Const & vbCrLf & SettingsAreaText_openAreaHilfe2Const & vbCrLf & SettingsAreaText_openAreaHilfe3Const, "0"))
            End If

            'Sollen Bohrungen auf der linken und rechten Seite gemacht werden
            If useNTCA.cabAreaParameters.noHoles Then
                listSettings.Add(New dataSettings(SettingsAreaText_LRwegConst, My.Resources.flag_germany, SettingsAreaText_LRwegHilfe0Const & vbCrLf & SettingsAreaText_LRwegHilfe2Const & vbCrLf & SettingsAreaText_LRwegHilfe3Const, "1"))
            Else
                listSettings.Add(New dataSettings(SettingsAreaText_LRwegConst, My.Resources.flag_germany, SettingsAreaText_LRwegHilfe0Const & vbCrLf & SettingsAreaText_LRwegHilfe2Const & vbCrLf & SettingsAreaText_LRwegHilfe3Const, "0"))
            End If

            'Lochreihe
            listSettings.Add(New dataSettings(useLanguage.ButtonItem6_Lochreihe & ": " & useLanguage.SettingsCabinetText_RoHDistFront, My.Resources.flag_germany, useLanguage.SettingsCabinetText_RoHDistFrontHilfe1, useNTCA.cabAreaParameters.areaRowOfHolesDistFront))
            ' Indices 43 to 46, the four hole-row distances, are always present and are not passed
            ' through the comma Replace.
            listSettings.Add(New dataSettings(useLanguage.ButtonItem6_Lochreihe & ": " & useLanguage.SettingsCabinetText_RoHDistBack, My.Resources.flag_germany, useLanguage.SettingsCabinetText_RoHDistBackHilfe1, useNTCA.cabAreaParameters.areaRowOfHolesDistBack))
            listSettings.Add(New dataSettings(useLanguage.ButtonItem6_Lochreihe & ": " & useLanguage.SettingsCabinetText_RoHDistTop, My.Resources.flag_germany, useLanguage.SettingsCabinetText_RoHDistTopHilfe1, useNTCA.cabAreaParameters.areaRowOfHolesDistTop))
            listSettings.Add(New dataSettings(useLanguage.ButtonItem6_Lochreihe & ": " & useLanguage.SettingsCabinetText_RoHDistBottom, My.Resources.flag_germany, useLanguage.SettingsCabinetText_RoHDistBottomHilfe1, useNTCA.cabAreaParameters.areaRowOfHolesDistBottom))
            ' Indices 47 to 52 hold six more hole-row measures from checkVersionOK(202349);
            ' otherwise six placeholders keep those slots.
            If checkVersionOK(202349) Then
                listSettings.Add(New dataSettings(useLanguage.ButtonItem6_Lochreihe & ": " & SettingsCabinetText_RoHDepthConst, My.Resources.flag_germany, SettingsCabinetText_RoHDepthHilfe1Const, Replace(useNTCA.cabAreaParameters.areaRowOfHolesDepth, ",", ".")))
                listSettings.Add(New dataSettings(useLanguage.ButtonItem6_Lochreihe & ": " & SettingsCabinetText_RoHDiameterConst, My.Resources.flag_germany, SettingsCabinetText_RoHDiameterHilfe1Const, Replace(useNTCA.cabAreaParameters.areaRowOfHolesDiameter, ",", ".")))
                listSettings.Add(New dataSettings(useLanguage.ButtonItem6_Lochreihe & ": " & SettingsCabinetText_RoHMaxDepthConst, My.Resources.flag_germany, SettingsCabinetText_RoHMaxDepthHilfe1Const, Replace(useNTCA.cabAreaParameters.areaRowOfHolesMaxDepth, ",", ".")))
                listSettings.Add(New dataSettings(useLanguage.ButtonItem6_Lochreihe & ": " & SettingsCabinetText_RoHPosRow3Const, My.Resources.flag_germany, SettingsCabinetText_RoHPosRow3Hilfe1Const, Replace(useNTCA.cabAreaParameters.areaRowOfHolesPosRow3, ",", ".")))
                listSettings.Add(New dataSettings(useLanguage.ButtonItem6_Lochreihe & ": " & SettingsCabinetText_RoHDistConst, My.Resources.flag_germany, SettingsCabinetText_RoHDistHilfe1Const, Replace(useNTCA.cabAreaParameters.areaRowOfHolesDist, ",", ".")))
                listSettings.Add(New dataSettings(useLanguage.ButtonItem6_Lochreihe & ": " & SettingsCabinetText_ShelfDistConst, My.Resources.flag_germany, SettingsCabinetText_ShelfDistHilfe1Const, Replace(useNTCA.cabAreaParameters.areaShelfDist, ",", ".")))
            Else
                listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", ""))
                listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", ""))
                listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", ""))
                listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", ""))
                listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", ""))
                listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", ""))
            End If

            If useNTCA.cabAreaParameters.noConnectors Then
                ' Index 53; indices 54 and 55 follow with the equal-front-height and
                ' equal-drawer-height flags.
                listSettings.Add(New dataSettings(SettingsAreaText_noConnectorConst, My.Resources.flag_germany, SettingsAreaText_noConnectorsHilfe1Const & vbCrLf & SettingsAreaText_noConnectorsHilfe2Const & vbCrLf & SettingsAreaText_noConnectorsHilfe3Const, "1"))
            Else
                listSettings.Add(New dataSettings(SettingsAreaText_noConnectorConst, My.Resources.flag_germany, SettingsAreaText_noConnectorsHilfe1Const & vbCrLf & SettingsAreaText_noConnectorsHilfe2Const & vbCrLf & SettingsAreaText_noConnectorsHilfe3Const, "0"))
            End If

            'Ist die Front dieses Bereichs gleichgesetzt
            If useNTCA.cabAreaParameters.areaEqualFrontHeight Then
                listSettings.Add(New dataSettings(SettingsAreaText_areaEqualHeightFrontConst, My.Resources.flag_germany, SettingsAreaText_areaEqualHeightFrontHilfe1Const & vbCrLf & SettingsAreaText_areaEqualHeightFrontHilfe2Const & vbCrLf & SettingsAreaText_areaEqualHeightFrontHilfe3Const, "1"))
            Else
                listSettings.Add(New dataSettings(SettingsAreaText_areaEqualHeightFrontConst, My.Resources.flag_germany, SettingsAreaText_areaEqualHeightFrontHilfe1Const & vbCrLf & SettingsAreaText_areaEqualHeightFrontHilfe2Const & vbCrLf & SettingsAreaText_areaEqualHeightFrontHilfe3Const, "0"))
            End If

            'Ist die Schublade in diesem Bereiche gleichgesetzt
            If useNTCA.cabAreaParameters.areaDrawerSameHeight Then
                listSettings.Add(New dataSettings(SettingsAreaText_areaEqualHeightDrawerConst, My.Resources.flag_germany, SettingsAreaText_areaEqualHeightDrawerHilfe1Const & vbCrLf & SettingsAreaText_areaEqualHeightDrawerHilfe2Const & vbCrLf & SettingsAreaText_areaEqualHeightDrawerHilfe3Const, "1"))
            Else
                listSettings.Add(New dataSettings(SettingsAreaText_areaEqualHeightDrawerConst, My.Resources.flag_germany, SettingsAreaText_areaEqualHeightDrawerHilfe1Const & vbCrLf & SettingsAreaText_areaEqualHeightDrawerHilfe2Const & vbCrLf & SettingsAreaText_areaEqualHeightDrawerHilfe3Const, "0"))
            End If

            'Waagerechter Überstand unter dem Deckel
            If useNTCA.idBottomprop.Count = 0 Or useNTCA.idLevelprop > 1 Then ' Ohne Boden unten oder Zwischenboden
                ' Indices 56 to 59 always take four rows. This outer branch runs when there is no
                ' bottom part or the level is above 1. Only a level 1 area without a bottom part
                ' shows the two top overlaps here.
                If useNTCA.idBottomprop.Count = 0 And useNTCA.idLevelprop = 1 Then
                    listSettings.Add(New dataSettings(SettingsAreaText_UeberstandBodenVornConst & "-" & nameBodenOben, My.Resources.flag_germany, SettingsAreaText_UeberstandBodenVornHilfe1Const, useNTCA.cabAreaParameters.overlapHorizontalTopFront))
                    listSettings.Add(New dataSettings(SettingsAreaText_UeberstandBodenHintenConst & "-" & nameBodenOben, My.Resources.flag_germany, SettingsAreaText_UeberstandBodenHintenHilfe1Const, useNTCA.cabAreaParameters.overlapHorizontalTopBack))
                Else
                    listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", ""))
                    listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", ""))
                End If

                ' In this branch the two bottom-overlap slots are always placeholders.
                listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", ""))
                listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", ""))
            Else
                ' This Else is reached only when idBottomprop has at least one entry and the level
                ' is at most 1, so idBottomprop(0) is a valid index. The four overlap rows appear
                ' only when that part is named nameBodenUnten or nameRail.
                If cabParameterList(cabParameterActive).cabPartList(useNTCA.idBottomprop(0)).partName = nameBodenUnten Or cabParameterList(cabParameterActive).cabPartList(useNTCA.idBottomprop(0)).partName = nameRail Then
                    listSettings.Add(New dataSettings(SettingsAreaText_UeberstandBodenVornConst & "-" & nameBodenOben, My.Resources.flag_germany, SettingsAreaText_UeberstandBodenVornHilfe1Const, useNTCA.cabAreaParameters.overlapHorizontalTopFront))
                    listSettings.Add(New dataSettings(SettingsAreaText_UeberstandBodenHintenConst & "-" & nameBodenOben, My.Resources.flag_germany, SettingsAreaText_UeberstandBodenHintenHilfe1Const, useNTCA.cabAreaParameters.overlapHorizontalTopBack))

                    Dim SettingsAreaText_UeberstandBodenUntenVornHilfe1Const As String = SettingsAreaText_UeberstandBodenVornHilfe1Const
                    Dim SettingsAreaText_UeberstandBodenUntenHintenHilfe1Const As String = SettingsAreaText_UeberstandBodenHintenHilfe1Const
                    ' The bottom-overlap rows reuse the top help texts unless the language
                    ' supplies its own bottom text and its abstand word, uppercased, equals
                    ' ABSTAND. In that case both language texts are used.
                    If useLanguage.SettingsAreaText_UeberstandBodenUntenVornHilfe1 <> "" And useLanguage.abstand.ToUpper = "ABSTAND" Then
                        SettingsAreaText_UeberstandBodenUntenVornHilfe1Const = useLanguage.SettingsAreaText_UeberstandBodenUntenVornHilfe1
                        SettingsAreaText_UeberstandBodenUntenHintenHilfe1Const = useLanguage.SettingsAreaText_UeberstandBodenUntenHintenHilfe1
                    End If
                    ' Labels join the generic overlap label with nameBodenUnten, as the top rows
                    ' above do with nameBodenOben.
                    listSettings.Add(New dataSettings(SettingsAreaText_UeberstandBodenVornConst & "-" & nameBodenUnten, My.Resources.flag_germany, SettingsAreaText_UeberstandBodenUntenVornHilfe1Const, useNTCA.cabAreaParameters.overlapHorizontalBottomFront))
                    listSettings.Add(New dataSettings(SettingsAreaText_UeberstandBodenHintenConst & "-" & nameBodenUnten, My.Resources.flag_germany, SettingsAreaText_UeberstandBodenUntenHintenHilfe1Const, useNTCA.cabAreaParameters.overlapHorizontalBottomBack))
                Else
                    listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", ""))
                    listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", ""))
                    listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", ""))
                    listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", ""))
                End If
            End If

            'Abstand der Front zum Einlegeboden
            listSettings.Add(New dataSettings(SettingsFrontText_DistInlayFrontConst, My.Resources.flag_germany, SettingsFrontText_DistInlayFrontHilfe1Const, useNTCA.cabAreaParameters.offsetInlayFront))

            ' Below 202316 two placeholders keep every later row at the same position in
            ' listSettings, like the other version checks, which keep the count fixed.
            If checkVersionOK(202316) Then
                'Winkel horizontale Füße 
                listSettings.Add(New dataSettings(useLanguage.angleHorizontal, My.Resources.flag_germany, useLanguage.angleHorizontalHelp, useNTCA.cabAreaParameters.angleHorizontal))
                'Stopper Breite
                listSettings.Add(New dataSettings(useLanguage.widthStopper, My.Resources.flag_germany, useLanguage.widthStopperHelp, useNTCA.cabAreaParameters.widthStopper))
            Else
                listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", ""))
                listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", ""))
            End If

            'Name des Bereichs
            listSettings.Add(New dataSettings(SettingsAreaText_NameBereichConst, My.Resources.flag_germany, SettingsAreaText_NameBereichHilfe1Const, useNTCA.cabAreaParameters.areaNameString))

            'Sollen Bohrungen auf der linken und rechten Seite gemacht werden
            If useNTCA.cabAreaParameters.noConnectorsMSL And checkVersionOK(202410) Then
                ' Index 64 comes after the labelled area name at index 63. The row always has a
                ' label; without checkVersionOK(202410) its value is "0" even when noConnectorsMSL
                ' is set.
                listSettings.Add(New dataSettings(SettingsAreaText_noConnectorConst & " L", My.Resources.flag_germany, SettingsAreaText_noConnectorsHilfe1Const & " (Haengeschrankbeschlag)" & vbCrLf & SettingsAreaText_noConnectorsHilfe2Const & vbCrLf & SettingsAreaText_noConnectorsHilfe3Const, "1"))
            Else
                listSettings.Add(New dataSettings(SettingsAreaText_noConnectorConst & " L", My.Resources.flag_germany, SettingsAreaText_noConnectorsHilfe1Const & " (Haengeschrankbeschlag)" & vbCrLf & SettingsAreaText_noConnectorsHilfe2Const & vbCrLf & SettingsAreaText_noConnectorsHilfe3Const, "0"))
            End If

            ' Index 65 follows the same rule for noConnectorsMSR.
            If useNTCA.cabAreaParameters.noConnectorsMSR And checkVersionOK(202410) Then
                listSettings.Add(New dataSettings(SettingsAreaText_noConnectorConst & " R", My.Resources.flag_germany, SettingsAreaText_noConnectorsHilfe1Const & " (Haengeschrankbeschlag)" & vbCrLf & SettingsAreaText_noConnectorsHilfe2Const & vbCrLf & SettingsAreaText_noConnectorsHilfe3Const, "1"))
            Else
                listSettings.Add(New dataSettings(SettingsAreaText_noConnectorConst & " R", My.Resources.flag_germany, SettingsAreaText_noConnectorsHilfe1Const & " (Haengeschrankbeschlag)" & vbCrLf & SettingsAreaText_noConnectorsHilfe2Const & vbCrLf & SettingsAreaText_noConnectorsHilfe3Const, "0"))
            End If

            'Konstruktion durchgehen der Seitenteile nach oben
            If useNTCA.cabAreaParameters.msThroughTop And checkVersionOK(202438) Then
                ' Index 66, and index 67 below, exist as labelled rows only with
                ' checkVersionOK(202438). Without it each slot is a placeholder, whatever the
                ' msThroughTop or msThroughBottom flag holds.
                listSettings.Add(New dataSettings(useLanguage.SettingsVerticalText_KonstruktionOben, My.Resources.flag_germany, useLanguage.SettingsVerticalText_KonstruktionObenHilfe2, "1"))
            ElseIf checkVersionOK(202438) Then
                listSettings.Add(New dataSettings(useLanguage.SettingsVerticalText_KonstruktionOben, My.Resources.flag_germany, useLanguage.SettingsVerticalText_KonstruktionObenHilfe2, "0"))
            Else
                listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", ""))
            End If

            'Konstruktion durchgehen der Seitenteile nach unten
            If useNTCA.cabAreaParameters.msThroughBottom And checkVersionOK(202438) Then
                listSettings.Add(New dataSettings(useLanguage.SettingsVerticalText_KonstruktionUnten, My.Resources.flag_germany, useLanguage.SettingsVerticalText_KonstruktionObenHilfe2, "1"))
            ElseIf checkVersionOK(202438) Then
                listSettings.Add(New dataSettings(useLanguage.SettingsVerticalText_KonstruktionUnten, My.Resources.flag_germany, useLanguage.SettingsVerticalText_KonstruktionObenHilfe2, "0"))
            Else
                listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", ""))
            End If

            'Name der Schublade(ArtID) im Bereich 
            Dim splitName2 As String() = Split(useNTCA.cabAreaParameters.areaDrawerName, " >> ")
            ' Indices 68 and 69 come from areaDrawerName split on " >> ": the first part, with "0"
            ' turned into an empty string, and the last part only when there are at least two
            ' parts. Example: "A >> B" gives A and B, "0" gives two empty values, and "A >> B >>
            ' C" gives A and C.
            Dim nameSchubladeVorn As String = splitName2.First
            If nameSchubladeVorn = "0" Then nameSchubladeVorn = ""
            Dim nameSchubladeHinten As String = ""
            If splitName2.Length >= 2 Then nameSchubladeHinten = splitName2.Last
            ' Index 68 is the row the grid loop later finds by label to set idNameDrawerFamily.
            ' The "_1" suffix on the next label keeps the two labels distinct.
            listSettings.Add(New dataSettings(SettingsFrontText_NameHWConst & " (" & useLanguage.nameInteriorDrawerBoxLanguage & ")", My.Resources.flag_germany, SettingsFrontText_NameHWHilfe1Const, nameSchubladeVorn))
            listSettings.Add(New dataSettings(SettingsFrontText_NameHWConst & " (" & useLanguage.nameInteriorDrawerBoxLanguage & "_1)", My.Resources.flag_germany, SettingsFrontText_NameHWHilfe1Const, nameSchubladeHinten))

            'Name der Fachbodenartikel
            If startPelraTo = True Or checkVersionOK(202511) Then
                ' Index 70 shows the shelf connector when startPelraTo is True or
                ' checkVersionOK(202511) holds.
                listSettings.Add(New dataSettings(SettingsFrontText_NameHWConst & " (" & nameFachBoden & ")", My.Resources.flag_germany, SettingsFrontText_NameHWHilfe1Const, useNTCA.cabAreaParameters.areaShelfconn))
            Else
                listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", ""))
            End If

            If checkVersionOK(202533) Then
                ' Index 71, the last entry: from checkVersionOK(202533) its value is the number of
                ' entries in freePatterns, not their content.
                listSettings.Add(New dataSettings(useLanguage.ButtonItem240_Bohrungen, My.Resources.flag_germany, useLanguage.ButtonItem240_Bohrungen, useNTCA.cabAreaParameters.freePatterns.Count))
            Else
                listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", ""))
            End If

            ' maxRows counts every entry, placeholders included, so it is always 72 here and not
            ' the number of grid rows.
            maxRows = listSettings.Count
            minCabinetRow = 1
            Dim i = 0
            ' The array is sized for every entry, but only the first i slots (one per labelled
            ' row) are filled; the remaining slots stay Nothing.
            ReDim valListOfSettings(listSettings.Count - 1)

            ' listSettings always holds 72 entries at this point, so this check always passes.
            If listSettings.Count > 0 Then
                ' Clearing first keeps rows of a previously shown area out of the grid.
                DataGridView1.Rows.Clear()
                For Each datasettings In listSettings
                    ' Entries with an empty label are placeholders. They get no grid row and no
                    ' valListOfSettings slot, and they do not advance i, so i always equals the
                    ' number of grid rows added so far.
                    If datasettings.nameSetting <> "" Then
                        ' Values whose text is "True" or "False" are displayed as "1" and "0",
                        ' matching the flag rows that already pass digits; valListOfSettings below
                        ' still receives the unconverted text.
                        If datasettings.valSetting = "True" Then
                            DataGridView1.Rows.Add(New Object() {datasettings.nameSetting, "1"})
                        ElseIf datasettings.valSetting = "False" Then
                            DataGridView1.Rows.Add(New Object() {datasettings.nameSetting, "0"})
                        Else
                            DataGridView1.Rows.Add(New Object() {datasettings.nameSetting, datasettings.valSetting})
                        End If

                        ' The text is overwritten for each labelled row, so after the loop the box
                        ' shows the help text of the last labelled row.
                        RichTextBox1.Text = datasettings.textSetting

                        ' The value is stored at the grid row index, not at the listSettings
                        ' index.
                        valListOfSettings(i) = datasettings.valSetting
                        i += 1

                        ' This matches the row whose label equals that of listSettings(68), the
                        ' first drawer-name row. Because i was already incremented, i - 1 is that
                        ' row's grid index. Example: with five placeholders before it,
                        ' idNameDrawerFamily becomes 68 - 5 = 63.
                        If datasettings.nameSetting = listSettings.Item(68).nameSetting Then
                            idNameDrawerFamily = i - 1
                        End If
                    End If
                Next
            End If
        End If



    End Sub
End Class
