Partial Public Class SettingsFront
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the raw value of each visible row, indexed by grid row. It keeps "True"/"False" as
    ''' they came, even where the grid cell shows "1"/"0".
    ''' </summary>
    Dim valListOfSettings() As Object
    ''' <summary>
    ''' Count of all entries in listSettings, placeholders included. It can be larger than the
    ''' number of grid rows.
    ''' </summary>
    Dim maxRows As Integer
    Dim minCabinetRow As Integer

    ''' <summary>
    ''' Fills listSettings and the grid for the front named by globalVars.hotspotSelected. The
    ''' string is split on "_": part 1 is the area index and part 2 the front index, e.g. "x_2_0"
    ''' selects area 2, front 0. Fewer than three parts, or a part CInt cannot convert, makes it
    ''' throw before anything is cleared.
    ''' </summary>
    Private Sub fillList()
        Dim hotspotParaList() As String = Split(globalVars.hotspotSelected, "_")
        ' The selected front. Most rows read per-front values from it, while the rest come from
        ' the active cabinet's parameters.
        Dim actualfrontpart = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CInt(hotspotParaList(1))).cabAreaParameters.fronts(CInt(hotspotParaList(2)))
        ' Area parameters shared by all fronts of the area; only oneFront is read from it below.
        Dim allFronts = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CInt(hotspotParaList(1))).cabAreaParameters
        ' The window title shows the cabinet as a 1-based number. Because + binds tighter than &,
        ' an active index of 2 with name "K" gives "(3 - K)".
        Me.Text = globalVars.useLanguage.ButtonItem84_Settings & " - " & globalVars.useLanguage.MetroTabItem2_Front & " (" & globalVars.cabParameterActive + 1 & " - " & globalVars.cabParameterList(globalVars.cabParameterActive).cabName & ")"
        listSettings.Clear()
        ' Shows the fixed height only when the ratio is exactly 0 or 1 and heightFix exceeds 10.
        ' Ratio 1.0 with heightFix 400 shows 400. Ratio 0.5 shows 0.5. Ratio 0 with heightFix 5
        ' shows 0.
        If (actualfrontpart.heightRatio = 0.0 Or actualfrontpart.heightRatio = 1.0) And actualfrontpart.heightFix > 10 Then
            listSettings.Add(New dataSettings(cabConstants.SettingsFrontText_HeightConst, My.Resources.flag_germany, cabConstants.SettingsFrontText_HeightHilfe1Const, actualfrontpart.heightFix))
        Else
            listSettings.Add(New dataSettings(cabConstants.SettingsFrontText_HeightConst, My.Resources.flag_germany, cabConstants.SettingsFrontText_HeightHilfe1Const, actualfrontpart.heightRatio))
        End If
        ' The front type comes from the area parameters, not from the front, so every front of the
        ' area shows the same value.
        listSettings.Add(New dataSettings(cabConstants.SettingsFrontText_InOnlayConst, My.Resources.flag_germany, cabConstants.SettingsFrontText_InOnlayHilfe0Const + vbNewLine + cabConstants.SettingsFrontText_InOnlayHilfe1Const, CStr(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CInt(hotspotParaList(1))).cabAreaParameters.Fronttype)))
        ' Clears a string on the shared language object each time the dialog fills. The handle row
        ' below builds its help from the cabConstants texts instead.
        globalVars.useLanguage.SettingsFrontText_HandleHilfe4 = ""
        ' The help lists the handle types; option 5 is appended with its text taken from the
        ' current language.
        listSettings.Add(New dataSettings(cabConstants.SettingsFrontText_HandleConst, My.Resources.flag_germany, cabConstants.SettingsFrontText_HandleHilfe0Const & vbNewLine & cabConstants.SettingsFrontText_HandleHilfe1Const & vbNewLine & cabConstants.SettingsFrontText_HandleHilfe2Const & vbNewLine & cabConstants.SettingsFrontText_HandleHilfe3Const & vbNewLine & cabConstants.SettingsFrontText_HandleHilfe4Const & vbNewLine & "5 - " & globalVars.useLanguage.namePocket, actualfrontpart.handleType))
        listSettings.Add(New dataSettings(cabConstants.SettingsFrontText_HandleSizeConst, My.Resources.flag_germany, cabConstants.SettingsFrontText_HandleSizeHilfe1Const, actualfrontpart.distHoles))
        listSettings.Add(New dataSettings(cabConstants.SettingsFrontText_HandleDistHorizontalConst, My.Resources.flag_germany, cabConstants.SettingsFrontText_HandleDistHorizontalHilfe1Const, actualfrontpart.distHandleHorizontal))
        ' For typeID 90 the vertical handle distance row is relabelled. The ueberstandCProfil text
        ' with "C-" removed serves as both name and help, but the value is still
        ' distHandleVertical.
        If actualfrontpart.typeID = 90 Then
            listSettings.Add(New dataSettings(Replace(globalVars.useLanguage.ueberstandCProfil, "C-", ""), My.Resources.flag_germany, Replace(globalVars.useLanguage.ueberstandCProfil, "C-", ""), actualfrontpart.distHandleVertical))
        Else
            listSettings.Add(New dataSettings(cabConstants.SettingsFrontText_HandleDistVerticalConst, My.Resources.flag_germany, cabConstants.SettingsFrontText_HandleDistVerticalHilfe1Const, actualfrontpart.distHandleVertical))
        End If
        ' This and the hinge rows up to the added width read cabinet-wide values rather than
        ' values of the selected front.
        listSettings.Add(New dataSettings(cabConstants.SettingsFrontText_HandleMaxPosZConst, My.Resources.flag_germany, cabConstants.SettingsFrontText_HandleMaxPosZHilfe1Const, globalVars.cabParameterList(globalVars.cabParameterActive).cabHandlePosHandleZMax))
        listSettings.Add(New dataSettings(cabConstants.SettingsFrontText_HandleMaxWidthDrawerConst, My.Resources.flag_germany, cabConstants.SettingsFrontText_HandleMaxWidthDrawerHilfe1Const, globalVars.cabParameterList(globalVars.cabParameterActive).cabHandleMaxWidthDrawer))
        listSettings.Add(New dataSettings(cabConstants.SettingsFrontText_HingeDistBottomConst, My.Resources.flag_germany, cabConstants.SettingsFrontText_HingeDistBottomHilfe1Const, globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeDistBottom))
        listSettings.Add(New dataSettings(cabConstants.SettingsFrontText_HingeDistTopConst, My.Resources.flag_germany, cabConstants.SettingsFrontText_HingeDistTopHilfe1Const, globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeDistTop))
        listSettings.Add(New dataSettings(cabConstants.SettingsFrontText_HingeMaxDistConst, My.Resources.flag_germany, cabConstants.SettingsFrontText_HingeMaxDistHilfe1Const, globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeMaxDist))
        listSettings.Add(New dataSettings(cabConstants.SettingsFrontText_HingeAddedWidthConst, My.Resources.flag_germany, cabConstants.SettingsFrontText_HingeAddedWidthHilfe1Const, globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeMaxWidth))

        ' Ten rows P1 to P10 map to doorHingeDistMoveZ indexes 0 to 9, so that array needs at
        ' least ten elements. The digit in each help text matches the P number.
        listSettings.Add(New dataSettings(cabConstants.SettingsFrontText_HingeMoveZConst & " P1", My.Resources.flag_germany, cabConstants.SettingsFrontText_HingeMoveZHilfe1Const & "1" & vbCrLf & globalVars.useLanguage.SettingsFrontText_HingeMoveZHilfe2, actualfrontpart.doorHingeDistMoveZ(0).ToString))
        listSettings.Add(New dataSettings(cabConstants.SettingsFrontText_HingeMoveZConst & " P2", My.Resources.flag_germany, cabConstants.SettingsFrontText_HingeMoveZHilfe1Const & "2" & vbCrLf & globalVars.useLanguage.SettingsFrontText_HingeMoveZHilfe2, actualfrontpart.doorHingeDistMoveZ(1).ToString))
        listSettings.Add(New dataSettings(cabConstants.SettingsFrontText_HingeMoveZConst & " P3", My.Resources.flag_germany, cabConstants.SettingsFrontText_HingeMoveZHilfe1Const & "3" & vbCrLf & globalVars.useLanguage.SettingsFrontText_HingeMoveZHilfe2, actualfrontpart.doorHingeDistMoveZ(2).ToString))
        listSettings.Add(New dataSettings(cabConstants.SettingsFrontText_HingeMoveZConst & " P4", My.Resources.flag_germany, cabConstants.SettingsFrontText_HingeMoveZHilfe1Const & "4" & vbCrLf & globalVars.useLanguage.SettingsFrontText_HingeMoveZHilfe2, actualfrontpart.doorHingeDistMoveZ(3).ToString))
        listSettings.Add(New dataSettings(cabConstants.SettingsFrontText_HingeMoveZConst & " P5", My.Resources.flag_germany, cabConstants.SettingsFrontText_HingeMoveZHilfe1Const & "5" & vbCrLf & globalVars.useLanguage.SettingsFrontText_HingeMoveZHilfe2, actualfrontpart.doorHingeDistMoveZ(4).ToString))
        listSettings.Add(New dataSettings(cabConstants.SettingsFrontText_HingeMoveZConst & " P6", My.Resources.flag_germany, cabConstants.SettingsFrontText_HingeMoveZHilfe1Const & "6" & vbCrLf & globalVars.useLanguage.SettingsFrontText_HingeMoveZHilfe2, actualfrontpart.doorHingeDistMoveZ(5).ToString))
        listSettings.Add(New dataSettings(cabConstants.SettingsFrontText_HingeMoveZConst & " P7", My.Resources.flag_germany, cabConstants.SettingsFrontText_HingeMoveZHilfe1Const & "7" & vbCrLf & globalVars.useLanguage.SettingsFrontText_HingeMoveZHilfe2, actualfrontpart.doorHingeDistMoveZ(6).ToString))
        listSettings.Add(New dataSettings(cabConstants.SettingsFrontText_HingeMoveZConst & " P8", My.Resources.flag_germany, cabConstants.SettingsFrontText_HingeMoveZHilfe1Const & "8" & vbCrLf & globalVars.useLanguage.SettingsFrontText_HingeMoveZHilfe2, actualfrontpart.doorHingeDistMoveZ(7).ToString))
        listSettings.Add(New dataSettings(cabConstants.SettingsFrontText_HingeMoveZConst & " P9", My.Resources.flag_germany, cabConstants.SettingsFrontText_HingeMoveZHilfe1Const & "9" & vbCrLf & globalVars.useLanguage.SettingsFrontText_HingeMoveZHilfe2, actualfrontpart.doorHingeDistMoveZ(8).ToString))
        listSettings.Add(New dataSettings(cabConstants.SettingsFrontText_HingeMoveZConst & " P10", My.Resources.flag_germany, cabConstants.SettingsFrontText_HingeMoveZHilfe1Const & "10" & vbCrLf & globalVars.useLanguage.SettingsFrontText_HingeMoveZHilfe2, actualfrontpart.doorHingeDistMoveZ(9).ToString))

        ' For startPelraToCustomer a placeholder takes this position, so later entries keep the
        ' same index in listSettings.
        If globalVars.startPelraToCustomer Then
            listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", ""))
        Else
            ' When checkVersionOK(202305) passes, the help gets one extra line from the language
            ' object; the value is the same in both branches.
            If checkVersionOK(202305) Then
                listSettings.Add(New dataSettings(cabConstants.SettingsFrontText_DrawerWoodTypeConst, My.Resources.flag_germany, cabConstants.SettingsFrontText_DrawerWoodTypeHilfe0Const & vbNewLine & cabConstants.SettingsFrontText_DrawerWoodTypeHilfe1Const & vbNewLine & cabConstants.SettingsFrontText_DrawerWoodTypeHilfe2Const & vbNewLine & cabConstants.SettingsFrontText_DrawerWoodTypeHilfe3Const & vbNewLine & cabConstants.SettingsFrontText_DrawerWoodTypeHilfe4Const & vbNewLine & globalVars.useLanguage.SettingsFrontText_DrawerWoodTypeHilfe5, CStr(globalVars.cabParameterList(globalVars.cabParameterActive).cabWoodenDrawerType)))
            Else
                listSettings.Add(New dataSettings(cabConstants.SettingsFrontText_DrawerWoodTypeConst, My.Resources.flag_germany, cabConstants.SettingsFrontText_DrawerWoodTypeHilfe0Const & vbNewLine & cabConstants.SettingsFrontText_DrawerWoodTypeHilfe1Const & vbNewLine & cabConstants.SettingsFrontText_DrawerWoodTypeHilfe2Const & vbNewLine & cabConstants.SettingsFrontText_DrawerWoodTypeHilfe3Const & vbNewLine & cabConstants.SettingsFrontText_DrawerWoodTypeHilfe4Const, CStr(globalVars.cabParameterList(globalVars.cabParameterActive).cabWoodenDrawerType)))
            End If
        End If
        listSettings.Add(New dataSettings(cabConstants.SettingsFrontText_DrawerWoodHeightConst, My.Resources.flag_germany, cabConstants.SettingsFrontText_DrawerHeightHilfe0Const, actualfrontpart.drawerHeight))
        listSettings.Add(New dataSettings(cabConstants.SettingsFrontText_DrawerWoodDepthConst, My.Resources.flag_germany, cabConstants.SettingsFrontText_DrawerDepthHilfe0Const, actualfrontpart.drawerDepth))
        listSettings.Add(New dataSettings(cabConstants.SettingsFrontText_DrawerWoodMaxHeightConst, My.Resources.flag_germany, cabConstants.SettingsFrontText_DrawerMaxHeightHilfe0Const, globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerMaxHeight))
        listSettings.Add(New dataSettings(globalVars.useLanguage.SettingsFrontMoveDrawer, My.Resources.flag_germany, globalVars.useLanguage.SettingsFrontMoveDrawerHilfe, actualfrontpart.moveDrawerZ))
        ' Writes 1 only if the area uses one front and the version check passes, otherwise 0. Both
        ' operands of And are always evaluated.
        If allFronts.oneFront And checkVersionOK(202305) Then
            listSettings.Add(New dataSettings(cabConstants.SettingsDrawerOneFrontConst, My.Resources.flag_germany, cabConstants.SettingsDrawerOneFrontHilfe1Const & vbNewLine & cabConstants.SettingsDrawerOneFrontHilfe2Const, 1))
        Else
            listSettings.Add(New dataSettings(cabConstants.SettingsDrawerOneFrontConst, My.Resources.flag_germany, cabConstants.SettingsDrawerOneFrontHilfe1Const & vbNewLine & cabConstants.SettingsDrawerOneFrontHilfe2Const, 0))
        End If

        ' Gap values are text because a second value may be appended. A top gap of 2 with
        ' cabGapTopFrontblende 3 shows "2/3", while -1 leaves just "2".
        Dim GapTopValue As String = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapTopprop.ToString
        Dim GapBottomValue As String = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapBottomprop.ToString
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabGapTopFrontblende <> -1 Then GapTopValue = GapTopValue & "/" & globalVars.cabParameterList(globalVars.cabParameterActive).cabGapTopFrontblende.ToString
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabGapBottomFrontblende <> -1 Then GapBottomValue = GapBottomValue & "/" & globalVars.cabParameterList(globalVars.cabParameterActive).cabGapBottomFrontblende.ToString
        ' The bottom gap row is added before the top gap row.
        listSettings.Add(New dataSettings(cabConstants.SettingsFrontText_GapBottomConst, My.Resources.flag_germany, cabConstants.SettingsFrontText_GapBottomHilfe1Const, GapBottomValue))
        listSettings.Add(New dataSettings(cabConstants.SettingsFrontText_GapTopConst, My.Resources.flag_germany, cabConstants.SettingsFrontText_GapTopHilfe1Const, GapTopValue))
        listSettings.Add(New dataSettings(cabConstants.SettingsFrontText_GapLeftConst, My.Resources.flag_germany, cabConstants.SettingsFrontText_GapLeftHilfe1Const, globalVars.cabParameterList(globalVars.cabParameterActive).cabGapLeftprop))
        listSettings.Add(New dataSettings(cabConstants.SettingsFrontText_GapRightConst, My.Resources.flag_germany, cabConstants.SettingsFrontText_GapRightHilfe1Const, globalVars.cabParameterList(globalVars.cabParameterActive).cabGapRightprop))
        listSettings.Add(New dataSettings(cabConstants.SettingsFrontText_GapInsideConst, My.Resources.flag_germany, cabConstants.SettingsFrontText_GapInsideHilfe1Const & vbNewLine & globalVars.useLanguage.DraggingPlinthHelp2, globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop))
        ' The "1/2 x " prefix is added to both name and help text only; the value shown is
        ' cabGapInside2MS unchanged.
        listSettings.Add(New dataSettings("1/2 x " & cabConstants.SettingsFrontText_GapInside2MSConst, My.Resources.flag_germany, "1/2 x " & cabConstants.SettingsFrontText_GapInside2MSHilfe1Const, globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInside2MS))
        ' startPelraTo only changes the label suffix (" in Höhe" instead of " z"); the value is
        ' cabGapInsideZ in both cases.
        If globalVars.startPelraTo Then
            listSettings.Add(New dataSettings(cabConstants.SettingsFrontText_GapInsideConst & " in Höhe", My.Resources.flag_germany, cabConstants.SettingsFrontText_GapInsideHilfe1Const & " z", globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideZ))
        Else
            listSettings.Add(New dataSettings(cabConstants.SettingsFrontText_GapInsideConst & " z", My.Resources.flag_germany, cabConstants.SettingsFrontText_GapInsideHilfe1Const & " z", globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideZ))
        End If
        listSettings.Add(New dataSettings(cabConstants.SettingsFrontText_DistInlayFrontConst, My.Resources.flag_germany, cabConstants.SettingsFrontText_DistInlayFrontHilfe1Const, globalVars.cabParameterList(globalVars.cabParameterActive).cabDistInlayFront))
        ' Seven placeholders stand in for the seven frame rows of the other branch, so both
        ' branches add the same number of entries.
        If globalVars.startPelraToCustomer Then
            listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", ""))
            listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", ""))
            listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", ""))
            listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", ""))
            listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", ""))
            listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", ""))
            listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", ""))
        Else
            ' drawFrontAsFrame is shown as a value. If its text is "True" or "False", the grid
            ' loop displays it as "1" or "0".
            listSettings.Add(New dataSettings(cabConstants.SettingsFrontText_FrameFrontConst, My.Resources.flag_germany, cabConstants.SettingsFrontText_FrameFrontHilfe1Const, actualfrontpart.drawFrontAsFrame))
            listSettings.Add(New dataSettings(cabConstants.SettingsFrontText_FrameWidthConst, My.Resources.flag_germany, cabConstants.SettingsFrontText_FrameWidthHilfe1Const, globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameWidth))
            listSettings.Add(New dataSettings(cabConstants.SettingsFrontText_FrameMinSizeConst, My.Resources.flag_germany, cabConstants.SettingsFrontText_FrameMinSizeHilfe1Const, globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameMinSize))
            listSettings.Add(New dataSettings(cabConstants.SettingsFrontText_FrameFillingOverlapConst, My.Resources.flag_germany, cabConstants.SettingsFrontText_FrameFillingOverlapHilfe1Const, globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameFillingOverlap))
            listSettings.Add(New dataSettings(cabConstants.SettingsFrontText_FrameTypeConst, My.Resources.flag_germany, cabConstants.SettingsFrontText_FrameTypeHilfe1Const & vbNewLine & cabConstants.SettingsFrontText_FrameTypeHilfe2Const & vbNewLine & cabConstants.SettingsFrontText_FrameTypeHilfe3Const & vbNewLine & "4 - " + globalVars.useLanguage.messageGehrung & vbNewLine & cabConstants.SettingsFrontText_FrameTypeHilfe5Const & vbNewLine & cabConstants.SettingsFrontText_FrameTypeHilfe6Const & vbNewLine & cabConstants.SettingsFrontText_FrameTypeHilfe7Const & vbNewLine & cabConstants.SettingsFrontText_FrameTypeHilfe8Const & vbNewLine, globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameType))
            listSettings.Add(New dataSettings(globalVars.useLanguage.SettingsFrontText_FrameDepthShakerPocket, My.Resources.flag_germany, globalVars.useLanguage.SettingsFrontText_FrameDepthShakerPocketHilfe1 & "", globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameDepthShakerPocket))
            listSettings.Add(New dataSettings(globalVars.useLanguage.SettingsFrontText_FrameDivider, My.Resources.flag_germany, globalVars.useLanguage.SettingsFrontText_FrameDividerHilfe1 & "", globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameDivider))
        End If
        ' The face frame flag is written as "1"/"0" text directly, rather than relying on the
        ' True/False mapping in the grid loop.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimFaceFrame Then
            listSettings.Add(New dataSettings(cabConstants.SettingsFrontText_FaceFrameConst, My.Resources.flag_germany, cabConstants.SettingsFrontText_FaceFrameHilfe1Const & vbNewLine & cabConstants.SettingsFrontText_FaceFrameHilfe2Const & "", "1"))
        Else
            listSettings.Add(New dataSettings(cabConstants.SettingsFrontText_FaceFrameConst, My.Resources.flag_germany, cabConstants.SettingsFrontText_FaceFrameHilfe1Const & vbNewLine & cabConstants.SettingsFrontText_FaceFrameHilfe2Const & "", "0"))
        End If
        listSettings.Add(New dataSettings(cabConstants.SettingsFrontText_FaceFrameWidthConst, My.Resources.flag_germany, cabConstants.SettingsFrontText_FaceFrameWidthHilfe1Const & "", globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimFaceFrameWidth))

        ' A single-line If/Else: the corner radius row, labelled with the MetroTabItem2 tab text,
        ' or a placeholder when checkVersionOK(202330) fails. Either way one entry is added.
        If checkVersionOK(202330) Then listSettings.Add(New dataSettings(TelteDex2017.MetroTabItem2.Text & " : " & cabConstants.labelRadius, My.Resources.flag_germany, TelteDex2017.MetroTabItem2.Text & " : " & cabConstants.labelRadius, globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontCornerRadius)) Else listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", ""))

        'name front
        Dim names As String() = Split(actualfrontpart.drawerName, " >> ")
        ' drawerName holds up to two names joined by " >> ". "A >> B" gives "A" and "B", and "A"
        ' alone gives "A" and "". With "A >> B >> C" only "A" and "C" are shown.
        Dim firstName As String = names.First
        Dim secondName As String = ""
        If names.Length >= 2 Then secondName = names.Last
        listSettings.Add(New dataSettings(cabConstants.SettingsFrontText_NameHWConst & " (" & cabConstants.nameDrawerFront & ")", My.Resources.flag_germany, cabConstants.SettingsFrontText_NameHWHilfe1Const, firstName))
        listSettings.Add(New dataSettings(cabConstants.SettingsFrontText_NameHWConst & " (" & cabConstants.nameDrawerFront & "_1)", My.Resources.flag_germany, cabConstants.SettingsFrontText_NameHWHilfe1Const, secondName))
        listSettings.Add(New dataSettings(cabConstants.SettingsFrontText_NameHWConst & " (" & globalVars.useLanguage.nameDoorLanguage & ")", My.Resources.flag_germany, cabConstants.SettingsFrontText_NameHWHilfe1Const, actualfrontpart.hingeName))
        ' Only startPelraTo shows the material name of partType(61), so that index must exist
        ' there; otherwise a placeholder keeps the count.
        If globalVars.startPelraTo Then
            listSettings.Add(New dataSettings(cabConstants.SettingsFrontText_NameHWConst & " (" & cabConstants.nameDrawerDist & ")", My.Resources.flag_germany, cabConstants.SettingsFrontText_NameHWHilfe1Const, globalVars.cabParameterList(globalVars.cabParameterActive).partType(61).partTypeMaterialName))
        Else
            listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", ""))
        End If

        ' When checkVersionOK(202619) passes, both overlaps get commas replaced by dots, so "1,5"
        ' displays as "1.5". Otherwise two placeholders keep the count.
        If checkVersionOK(202619) Then
            listSettings.Add(New dataSettings(cabConstants.SettingsAreaText_UeberstandFrontRechtsConst, My.Resources.flag_germany, cabConstants.SettingsAreaText_UeberstandFrontRechtsHilfe1Const, Replace(actualfrontpart.overlapfrontIndividualright, ",", ".")))
            listSettings.Add(New dataSettings(cabConstants.SettingsAreaText_UeberstandFrontLinksConst, My.Resources.flag_germany, cabConstants.SettingsAreaText_UeberstandFrontLinksHilfe1Const, Replace(actualfrontpart.overlapfrontIndividualleft, ",", ".")))
        Else
            listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", ""))
            listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", ""))
        End If

        ' Same version check as above, adding the buffer row and the hinge reference row, or two
        ' placeholders.
        If checkVersionOK(202619) Then
            ' The help states that -1 means the delete option for this buffer setting.
            listSettings.Add(New dataSettings(cabConstants.calcAnschlagpufferText, My.Resources.flag_germany, "-1 = " & globalVars.useLanguage.detailsLoeschen & ": " & cabConstants.calcAnschlagpufferText, actualfrontpart.pufferOnOff))

            ' The boolean cabHingeRefInArea is turned into "1"/"0" text; the help "0/1" names the
            ' allowed inputs.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeRefInArea Then
                listSettings.Add(New dataSettings("Topfband in Bereich referenzieren", My.Resources.flag_germany, "0/1", "1"))
            Else
                listSettings.Add(New dataSettings("Topfband in Bereich referenzieren", My.Resources.flag_germany, "0/1", "0"))
            End If
        Else
            listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", ""))
            listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", ""))
        End If

        ' Counted before placeholders are filtered out, so it can exceed DataGridView1.Rows.Count.
        maxRows = listSettings.Count
        minCabinetRow = 1
        Dim tmpRow = 0
        ' Sized to all entries. When placeholders are skipped, the trailing slots beyond the last
        ' grid row stay Nothing.
        ReDim valListOfSettings(listSettings.Count - 1)
        ' The rows above are added unconditionally, so this test always passes here.
        If listSettings.Count > 0 Then
            ' Clearing first lets fillList run again without duplicating rows.
            DataGridView1.Rows.Clear()
            For Each onesetting In listSettings
                ' Placeholders are skipped and do not advance tmpRow. Grid row i matches
                ' valListOfSettings(i), but matches listSettings(i) only while no placeholder
                ' precedes it.
                If onesetting.nameSetting <> "" Then
                    ' Value text "True" or "False" is displayed as "1" or "0"; any other text is
                    ' shown as it is.
                    If onesetting.valSetting = "True" Then
                        DataGridView1.Rows.Add(onesetting.nameSetting, "1")
                    Else
                        If onesetting.valSetting = "False" Then
                            DataGridView1.Rows.Add(onesetting.nameSetting, "0")
                        Else
                            DataGridView1.Rows.Add(onesetting.nameSetting, onesetting.valSetting)
                        End If
                    End If
                    ' Overwritten on every visible row, leaving the help of the last one.
                    RichTextBox1.Text = onesetting.textSetting
                    ' Stores the unmapped value at the grid row index, e.g. "True" even though the
                    ' cell shows "1".
                    valListOfSettings(tmpRow) = onesetting.valSetting
                    tmpRow = tmpRow + 1
                End If
            Next
        End If

    End Sub


End Class
