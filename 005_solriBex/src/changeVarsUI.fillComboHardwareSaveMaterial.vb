' Refills the hardware selection combo boxes on the TelteDex2017 form from the global CNC catalog
' lists, and writes the material lists to disk. fillComboHardware clears each combo and puts an
' empty entry first. It then adds names from a sorted copy of each list, skipping blanks and
' repeats by checking a semicolon-delimited string of names already added. One pass over the
' connection list feeds many combos at once, and the free-pattern list is sorted once and split
' among three combos by type. saveMaterial packs six material lists into a DataModel and saves it
' through a Session; when the version check passes it also calls saveMaterialTS24, which writes a
' second file limited to panels flagged panelAlsaViaMat.
Imports solriBex.globalVars
Imports solriBex.cabMath
Imports solriBex.cabColor
Imports solriBex.cabConstants
Partial Public Module changeVarsUI

    ''' <summary>
    ''' Reads the global catalog lists and cabParameterList at call time, so the combos only reflect
    ''' those lists as of this call. Calling it again rebuilds every combo from scratch, because
    ''' each one is cleared first.
    ''' </summary>
    Public Sub fillComboHardware()
        ' tmpOldList collects every name already added as ";name;" pieces, and InStr returning 0
        ' means the name is not there yet. The semicolons keep "Box" from matching inside ";Box
        ' XL;". For example, after A and B the string is ";A;;B;", so a second A finds ";A;" at
        ' position 1 and is skipped.
        Dim tmpOldList As String = ""
        Dim tmpOldDrawerList As String = ""


        TelteDex2017.ComboBoxItem3.Items.Clear()
        TelteDex2017.ComboBoxItem3.Items.Add("")
        TelteDex2017.ComboBoxItem16.Items.Clear()
        TelteDex2017.ComboBoxItem16.Items.Add("")

        ' The excludeDrawers value seeds both seen-lists, so any family written there as ";name;"
        ' counts as already added and never appears. Copying it into tmpOldDrawerList lets the two
        ' drawer combos share those exclusions but dedupe separately, so a family with both type 1
        ' and type 2 entries can appear in both. Entries with any other drawerType go to neither
        ' combo.
        tmpOldList = INI.Lesen("Display", "excludeDrawers", iniTelteDex)
        tmpOldDrawerList = tmpOldList
        For Each tmpOBj As cncDrawers In (From cncDrawers In cabCNCDrawersList Order By cncDrawers.drawerFamilyName).ToList
            If tmpOBj.drawerType = 1 And InStr(tmpOldList, ";" & tmpOBj.drawerFamilyName & ";") = 0 Then
                tmpOldList = tmpOldList & ";" & tmpOBj.drawerFamilyName & ";"
                TelteDex2017.ComboBoxItem3.Items.Add(tmpOBj.drawerFamilyName)
            End If
            If tmpOBj.drawerType = 2 And InStr(tmpOldDrawerList, ";" & tmpOBj.drawerFamilyName & ";") = 0 Then
                tmpOldDrawerList = tmpOldDrawerList & ";" & tmpOBj.drawerFamilyName & ";"
                TelteDex2017.ComboBoxItem16.Items.Add(tmpOBj.drawerFamilyName)
            End If
        Next

        TelteDex2017.ComboBoxItem4.Items.Clear()
        TelteDex2017.ComboBoxItem4.Items.Add("")
        tmpOldList = ""
        For Each tmpOBj As cncHinges In (From cncHinges In cabCNCHingesList Order By cncHinges.hingeFamilyName).ToList
            If InStr(tmpOldList, ";" & tmpOBj.hingeFamilyName & ";") = 0 And tmpOBj.hingeFamilyName.Length > 0 Then
                tmpOldList = tmpOldList & ";" & tmpOBj.hingeFamilyName & ";"
                TelteDex2017.ComboBoxItem4.Items.Add(tmpOBj.hingeFamilyName)
            End If
        Next

        TelteDex2017.ComboBoxItem6.Items.Clear()
        TelteDex2017.ComboBoxItem6.Items.Add("")
        tmpOldList = ""
        For Each tmpOBj As cncLid In (From cncLid In cabCNCLidList Order By cncLid.lidName).ToList
            ' VB's And evaluates both operands, so the Nothing test has to be a separate If to
            ' keep Length from being read on Nothing.
            If tmpOBj.lidName IsNot Nothing Then

                If InStr(tmpOldList, ";" & tmpOBj.lidName & ";") = 0 And tmpOBj.lidName.Length > 0 Then
                    tmpOldList = tmpOldList & ";" & tmpOBj.lidName & ";"
                    TelteDex2017.ComboBoxItem6.Items.Add(tmpOBj.lidName)
                End If
            End If
        Next

        ' ComboBoxItem5 is only cleared here, and the sliding-door loop fills ComboBoxItem13
        ' alone. ComboBoxItem5 gets connection names later, and only when checkVersionOK(202118)
        ' returns True.
        TelteDex2017.ComboBoxItem5.Items.Clear()
        TelteDex2017.ComboBoxItem5.Items.Add("")
        TelteDex2017.ComboBoxItem13.Items.Clear()
        TelteDex2017.ComboBoxItem13.Items.Add("")
        tmpOldList = ""
        For Each tmpOBj As cncSlidingDoor In (From cncSlidingDoor In cabCNCSlidingDoorsList Order By cncSlidingDoor.slidingDoorName).ToList
            If InStr(tmpOldList, ";" & tmpOBj.slidingDoorName & ";") = 0 Then
                tmpOldList = tmpOldList & ";" & tmpOBj.slidingDoorName & ";"
                TelteDex2017.ComboBoxItem13.Items.Add(tmpOBj.slidingDoorName)
            End If
        Next

        TelteDex2017.ComboBoxItem8.Items.Clear()
        TelteDex2017.ComboBoxItem8.Items.Add("")
        TelteDex2017.ComboBoxItem9.Items.Clear()
        TelteDex2017.ComboBoxItem9.Items.Add("")
        ' The "--" entry is only offered when startPelraTo is off.
        If Not startPelraTo Then TelteDex2017.ComboBoxItem9.Items.Add("--")
        TelteDex2017.ComboBoxItem10.Items.Clear()
        TelteDex2017.ComboBoxItem10.Items.Add("")
        If Not startPelraTo Then
            TelteDex2017.ComboBoxItem10.Items.Add("--")
        Else
            ' With startPelraTo on, "Nut/Feder" is added here as a fixed entry, and the loop below
            ' skips that name so it appears only once.
            TelteDex2017.ComboBoxItem10.Items.Add("Nut/Feder")
        End If
        TelteDex2017.ComboBoxItem11.Items.Clear()
        TelteDex2017.ComboBoxItem11.Items.Add("")
        If Not startPelraTo Then TelteDex2017.ComboBoxItem11.Items.Add("--")
        TelteDex2017.ComboBoxItem1.Items.Clear()
        TelteDex2017.ComboBoxItem1.Items.Add("")
        TelteDex2017.ComboBoxItem2.Items.Clear()
        TelteDex2017.ComboBoxItem2.Items.Add("")
        TelteDex2017.ComboBoxItem21.Items.Clear()
        TelteDex2017.ComboBoxItem21.Items.Add("")
        TelteDex2017.ComboBoxItem22.Items.Clear()
        TelteDex2017.ComboBoxItem22.Items.Add("")
        TelteDex2017.ComboBoxItem29.Items.Clear()
        TelteDex2017.ComboBoxItem29.Items.Add("")
        TelteDex2017.ComboBoxItem23.Items.Clear()
        TelteDex2017.ComboBoxItem23.Items.Add("")
        TelteDex2017.ComboBoxItem24.Items.Clear()
        TelteDex2017.ComboBoxItem24.Items.Add("")
        If Not startPelraTo Then TelteDex2017.ComboBoxItem24.Items.Add("--")
        TelteDex2017.ComboBoxItem25.Items.Clear()
        TelteDex2017.ComboBoxItem25.Items.Add("")
        TelteDex2017.ComboBoxItem33.Items.Clear()
        TelteDex2017.ComboBoxItem33.Items.Add("")
        tmpOldList = ""
        ' Connections with connectionValidFrom above 10 feed up to thirteen combos in one pass
        ' that shares one seen-list. Every one of those combos therefore gets the same names in
        ' the same alphabetical order, after its own leading "" and any "--" or "Nut/Feder" entry.
        Dim comboList As List(Of cncConnections) = (From cncConnections In cabCNCConnectionList Order By cncConnections.connectionName).ToList

        For Each tmpOBj As cncConnections In comboList
            ' With startPelraTo on, a connection named "Nut/Feder" fails the last term and is
            ' skipped here. With startPelraTo off, that term is always True.
            If InStr(tmpOldList, ";" & tmpOBj.connectionName & ";") = 0 And tmpOBj.connectionName <> "" And tmpOBj.connectionValidFrom > 10 And (tmpOBj.connectionName <> "Nut/Feder" Or Not startPelraTo) Then
                tmpOldList = tmpOldList & ";" & tmpOBj.connectionName & ";"
                If checkVersionOK(202118) Then TelteDex2017.ComboBoxItem5.Items.Add(tmpOBj.connectionName)
                TelteDex2017.ComboBoxItem8.Items.Add(tmpOBj.connectionName)
                TelteDex2017.ComboBoxItem9.Items.Add(tmpOBj.connectionName)
                TelteDex2017.ComboBoxItem10.Items.Add(tmpOBj.connectionName)
                TelteDex2017.ComboBoxItem11.Items.Add(tmpOBj.connectionName)
                TelteDex2017.ComboBoxItem1.Items.Add(tmpOBj.connectionName)
                TelteDex2017.ComboBoxItem2.Items.Add(tmpOBj.connectionName)
                TelteDex2017.ComboBoxItem21.Items.Add(tmpOBj.connectionName)
                TelteDex2017.ComboBoxItem22.Items.Add(tmpOBj.connectionName)
                TelteDex2017.ComboBoxItem29.Items.Add(tmpOBj.connectionName)
                TelteDex2017.ComboBoxItem23.Items.Add(tmpOBj.connectionName)
                TelteDex2017.ComboBoxItem24.Items.Add(tmpOBj.connectionName)
                TelteDex2017.ComboBoxItem25.Items.Add(tmpOBj.connectionName)
            End If
        Next
        ' P2P families fill only ComboBoxItem33, with empty names and repeats skipped.
        Dim comboP2PList As List(Of cncConnectionsP2PFamily) = (From cncConnectionsP2PFamily In cabCNCConnectionP2PFamilyList Order By cncConnectionsP2PFamily.connectionP2PName).ToList
        tmpOldList = ""
        For Each tmpOBj As cncConnectionsP2PFamily In comboP2PList
            If InStr(tmpOldList, ";" & tmpOBj.connectionP2PName & ";") = 0 And tmpOBj.connectionP2PName <> "" Then
                tmpOldList = tmpOldList & ";" & tmpOBj.connectionP2PName & ";"
                TelteDex2017.ComboBoxItem33.Items.Add(tmpOBj.connectionP2PName)
            End If
        Next


        TelteDex2017.ComboBoxItem7.Items.Clear()
        TelteDex2017.ComboBoxItem7.Items.Add("")
        tmpOldList = ""
        ' The other group, connections with connectionValidFrom at or below 10, goes only to
        ' ComboBoxItem7. This query has no Order By, so the names keep the order they have in
        ' cabCNCConnectionList.
        Dim laufConnection As List(Of cncConnections) = (From cncConnections In cabCNCConnectionList Where cncConnections.connectionValidFrom <= 10).ToList
        For Each tmpOBj As cncConnections In laufConnection
            If InStr(tmpOldList, ";" & tmpOBj.connectionName & ";") = 0 And tmpOBj.connectionName <> "" Then
                tmpOldList = tmpOldList & ";" & tmpOBj.connectionName & ";"
                TelteDex2017.ComboBoxItem7.Items.Add(tmpOBj.connectionName)
            End If
        Next

        ' Shows the cabDrawerName of the active parameter set as the combo's text after the
        ' refill.
        TelteDex2017.ComboBoxItem7.Text = cabParameterList(cabParameterActive).cabDrawerName

        TelteDex2017.ComboBoxItem12.Items.Clear()
        TelteDex2017.ComboBoxItem12.Items.Add("")
        tmpOldList = ""
        For Each tmpOBj As cncClothRail In (From cncClothRail In cabCNCClothRailList Order By cncClothRail.clothRailName).ToList
            If InStr(tmpOldList, ";" & tmpOBj.clothRailName & ";") = 0 And tmpOBj.clothRailName <> "" Then
                tmpOldList = tmpOldList & ";" & tmpOBj.clothRailName & ";"
                TelteDex2017.ComboBoxItem12.Items.Add(tmpOBj.clothRailName)
            End If
        Next
        ' Clearing Text leaves no earlier selection showing in the rebuilt combo, and the same is
        ' done for the plinth-leg and free-pattern combos below.
        TelteDex2017.ComboBoxItem12.Text = ""

        TelteDex2017.ComboBoxItem17.Items.Clear()
        TelteDex2017.ComboBoxItem17.Items.Add("")
        tmpOldList = ""
        For Each tmpOBj As cncPlinthLeg In (From cncPlinthLeg In cabCNCPlinthLegList Order By cncPlinthLeg.legFamilyName).ToList
            If InStr(tmpOldList, ";" & tmpOBj.legFamilyName & ";") = 0 And tmpOBj.legFamilyName <> "" Then
                tmpOldList = tmpOldList & ";" & tmpOBj.legFamilyName & ";"
                TelteDex2017.ComboBoxItem17.Items.Add(tmpOBj.legFamilyName)
            End If
        Next
        TelteDex2017.ComboBoxItem17.Text = ""

        ' Sorted once and reused by the three loops below, which split the list by
        ' freePatternType. ComboBoxItem18 takes every type except "Haengeschrankbeschlag" and
        ' "Schloss", ComboBoxItem19 takes only the first of those and ComboBoxItem20 only the
        ' second. All three drop empty names and names equal to nameHandle, and each loop resets
        ' tmpOldList, so dedup works per combo.
        Dim freePatternList As List(Of cncFreePattern) = (From cncFreePattern In cabCNCFreePatternList Order By cncFreePattern.freePatternName).ToList

        TelteDex2017.ComboBoxItem18.Items.Clear()
        TelteDex2017.ComboBoxItem18.Items.Add("")
        tmpOldList = ""
        For Each tmpOBj As cncFreePattern In freePatternList
            If InStr(tmpOldList, ";" & tmpOBj.freePatternName & ";") = 0 And tmpOBj.freePatternName <> "" And tmpOBj.freePatternName <> nameHandle And tmpOBj.freePatternType <> "Haengeschrankbeschlag" And tmpOBj.freePatternType <> "Schloss" Then
                tmpOldList = tmpOldList & ";" & tmpOBj.freePatternName & ";"
                TelteDex2017.ComboBoxItem18.Items.Add(tmpOBj.freePatternName)
            End If
        Next
        TelteDex2017.ComboBoxItem18.Text = ""
        TelteDex2017.ComboBoxItem19.Items.Clear()
        TelteDex2017.ComboBoxItem19.Items.Add("")
        tmpOldList = ""
        For Each tmpOBj As cncFreePattern In freePatternList
            If InStr(tmpOldList, ";" & tmpOBj.freePatternName & ";") = 0 And tmpOBj.freePatternType = "Haengeschrankbeschlag" And tmpOBj.freePatternName <> "" And tmpOBj.freePatternName <> nameHandle Then
                tmpOldList = tmpOldList & ";" & tmpOBj.freePatternName & ";"
                TelteDex2017.ComboBoxItem19.Items.Add(tmpOBj.freePatternName)
            End If
        Next
        TelteDex2017.ComboBoxItem19.Text = ""

        TelteDex2017.ComboBoxItem20.Items.Clear()
        TelteDex2017.ComboBoxItem20.Items.Add("")
        tmpOldList = ""
        For Each tmpOBj As cncFreePattern In freePatternList
            If InStr(tmpOldList, ";" & tmpOBj.freePatternName & ";") = 0 And tmpOBj.freePatternType = "Schloss" And tmpOBj.freePatternName <> "" And tmpOBj.freePatternName <> nameHandle Then
                tmpOldList = tmpOldList & ";" & tmpOBj.freePatternName & ";"
                TelteDex2017.ComboBoxItem20.Items.Add(tmpOBj.freePatternName)
            End If
        Next
        TelteDex2017.ComboBoxItem20.Text = ""


    End Sub

    ''' <summary>
    ''' Writes the six material lists in full to materialPathName\materialFileName. The DataModel is
    ''' created with False, filled, and handed to a Session, whose Save writes the file.
    ''' </summary>
    Public Sub saveMaterial()

        Dim filename As String = materialPathName & "\" & materialFileName

        Dim data As New DataModel(False)


        data.cabMaterialsetListDM = cabMaterialsetList
        data.cabPanelListDM = cabPanelList
        data.cabVeneerListDM = cabVeneerList
        data.cabSurfaceListDM = cabSurfaceList
        data.cabEdgeListDM = cabEdgeList
        data.cabPricingListDM = cabPricingList

        Dim session As New Session(data)
        session.Save(filename)

        ' The second file is written only when checkVersionOK(202533) returns True, and always
        ' after the main file.
        If checkVersionOK(202533) Then saveMaterialTS24()

    End Sub
    ''' <summary>
    ''' Writes ts24Mat.tcMAT into the same folder as the main material file. Materialsets are kept
    ''' only when their materialPanel has panelAlsaViaMat True, and panels only when they are
    ''' flagged themselves. The veneer, surface, edge and pricing lists pass through whole. For
    ''' example, with three panels of which one is flagged, the panel list saved holds one panel,
    ''' and the materialset list holds only the sets built on a flagged panel.
    ''' </summary>
    Public Sub saveMaterialTS24()

        Dim filename As String = materialPathName & "\ts24Mat.tcMAT"

        Dim data As New DataModel(False)


        ' ToList runs each query now, so the saved lists hold the matches as of this call.
        data.cabMaterialsetListDM = (From Materialsets In cabMaterialsetList Where Materialsets.materialPanel.panelAlsaViaMat = True).ToList
        data.cabPanelListDM = (From Panel In cabPanelList Where Panel.panelAlsaViaMat = True).ToList
        data.cabVeneerListDM = cabVeneerList
        data.cabSurfaceListDM = cabSurfaceList
        data.cabEdgeListDM = cabEdgeList
        data.cabPricingListDM = cabPricingList

        Dim session As New Session(data)
        session.Save(filename)

    End Sub

End Module
