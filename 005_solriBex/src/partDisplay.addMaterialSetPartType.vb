' Applies the materials chosen in the form's combo boxes to one part type of the active cabinet
' parameter set. It first cuts each combo box text down to the code before any dash. It then looks
' the panel and the four edge names up in the global panel and edge catalogs and pushes the
' matched attributes through changeVarsUI setters keyed by partTypeID. Veneer and surface names
' are written as typed, without a catalog lookup, and only when the panel name matches. Because
' the trimming rewrites the combo boxes, it must come before every lookup and every later read of
' their text.
Partial Public Class partDisplay
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' partTypeID must be a valid index into partType of the parameter set selected by
    ''' globalVars.cabParameterActive, since it is used both to read the current names and as the
    ''' key for every changeVarsUI setter.
    ''' </summary>
    Private Sub addMaterialSetPartType(partTypeID As Integer)
        ' Snapshot of the part type's current material names, copied name by name into new Panels,
        ' Veneers, Surfaces and Edges objects rather than sharing the part type's own objects.
        Dim groupMaterialsetNew = New Materialsets()
        groupMaterialsetNew.materialPanel = New Panels()
        groupMaterialsetNew.materialPanel.panelName = globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTypeID).partTypePanel.panelName
        groupMaterialsetNew.materialVeneerInside = New Veneers()
        groupMaterialsetNew.materialVeneerInside.veneerName = globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTypeID).partTypeVeneerInside.veneerName
        groupMaterialsetNew.materialVeneerOutside = New Veneers()
        groupMaterialsetNew.materialVeneerOutside.veneerName = globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTypeID).partTypeVeneerOutside.veneerName
        groupMaterialsetNew.materialSurfaceInside = New Surfaces()
        groupMaterialsetNew.materialSurfaceInside.surfaceName = globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTypeID).partTypeSurfaceInside.surfaceName
        groupMaterialsetNew.materialSurfaceOutside = New Surfaces()
        groupMaterialsetNew.materialSurfaceOutside.surfaceName = globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTypeID).partTypeSurfaceOutside.surfaceName
        groupMaterialsetNew.materialEdgeFront = New Edges()
        groupMaterialsetNew.materialEdgeFront.edgeName = globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTypeID).partTypeEdgeFront.edgeName
        groupMaterialsetNew.materialEdgeRight = New Edges()
        groupMaterialsetNew.materialEdgeRight.edgeName = globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTypeID).partTypeEdgeRight.edgeName
        groupMaterialsetNew.materialEdgeBack = New Edges()
        groupMaterialsetNew.materialEdgeBack.edgeName = globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTypeID).partTypeEdgeBack.edgeName
        groupMaterialsetNew.materialEdgeLeft = New Edges()
        groupMaterialsetNew.materialEdgeLeft.edgeName = globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTypeID).partTypeEdgeLeft.edgeName

        ' Each non-empty combo box keeps only the text before its first dash, trimmed, so an entry
        ' like "A12 - oak" becomes "A12". Text without a dash is only trimmed. The result is
        ' written back into the box, and the catalog lookups below compare this trimmed code
        ' against panelName and edgeName exactly.
        If Not ComboBoxEx2.Text = "" Then
            Dim words As String() = Split(ComboBoxEx2.Text, "-")
            ComboBoxEx2.Text = Trim(words(0))
        End If
        If Not ComboBoxEx3.Text = "" Then
            Dim words As String() = Split(ComboBoxEx3.Text, "-")
            ComboBoxEx3.Text = Trim(words(0))
        End If
        If Not ComboBoxEx4.Text = "" Then
            Dim words As String() = Split(ComboBoxEx4.Text, "-")
            ComboBoxEx4.Text = Trim(words(0))
        End If
        If Not ComboBoxEx5.Text = "" Then
            Dim words As String() = Split(ComboBoxEx5.Text, "-")
            ComboBoxEx5.Text = Trim(words(0))
        End If
        If Not ComboBoxEx6.Text = "" Then
            Dim words As String() = Split(ComboBoxEx6.Text, "-")
            ComboBoxEx6.Text = Trim(words(0))
        End If
        If Not ComboBoxEx7.Text = "" Then
            Dim words As String() = Split(ComboBoxEx7.Text, "-")
            ComboBoxEx7.Text = Trim(words(0))
        End If
        If Not ComboBoxEx8.Text = "" Then
            Dim words As String() = Split(ComboBoxEx8.Text, "-")
            ComboBoxEx8.Text = Trim(words(0))
        End If
        If Not ComboBoxEx9.Text = "" Then
            Dim words As String() = Split(ComboBoxEx9.Text, "-")
            ComboBoxEx9.Text = Trim(words(0))
        End If
        If Not ComboBoxEx10.Text = "" Then
            Dim words As String() = Split(ComboBoxEx10.Text, "-")
            ComboBoxEx10.Text = Trim(words(0))
        End If

        ' Builds the chosen set from the trimmed boxes. The mapping does not follow box order: Ex6
        ' is the inside surface and Ex5 the outside, while Ex8 is the front, Ex10 the right, Ex7
        ' the back and Ex9 the left edge.
        Dim groupMaterialsetNewDoor = New Materialsets()
        groupMaterialsetNewDoor.materialPanel = New Panels()
        groupMaterialsetNewDoor.materialPanel.panelName = ComboBoxEx2.Text
        groupMaterialsetNewDoor.materialVeneerInside = New Veneers()
        groupMaterialsetNewDoor.materialVeneerInside.veneerName = ComboBoxEx3.Text
        groupMaterialsetNewDoor.materialVeneerOutside = New Veneers()
        groupMaterialsetNewDoor.materialVeneerOutside.veneerName = ComboBoxEx4.Text
        groupMaterialsetNewDoor.materialSurfaceInside = New Surfaces()
        groupMaterialsetNewDoor.materialSurfaceInside.surfaceName = ComboBoxEx6.Text
        groupMaterialsetNewDoor.materialSurfaceOutside = New Surfaces()
        groupMaterialsetNewDoor.materialSurfaceOutside.surfaceName = ComboBoxEx5.Text
        groupMaterialsetNewDoor.materialEdgeFront = New Edges()
        groupMaterialsetNewDoor.materialEdgeFront.edgeName = ComboBoxEx8.Text
        groupMaterialsetNewDoor.materialEdgeRight = New Edges()
        groupMaterialsetNewDoor.materialEdgeRight.edgeName = ComboBoxEx10.Text
        groupMaterialsetNewDoor.materialEdgeBack = New Edges()
        groupMaterialsetNewDoor.materialEdgeBack.edgeName = ComboBoxEx7.Text
        groupMaterialsetNewDoor.materialEdgeLeft = New Edges()
        groupMaterialsetNewDoor.materialEdgeLeft.edgeName = ComboBoxEx9.Text
        ' materialObject and the changerow flags are fixed here, so each of the five blocks below
        ' runs. An empty materialObject passes every edge test, whereas a letter "v", "b", "l" or
        ' "r" would let only one edge block through. Two flags are Integers tested with <> 0, and
        ' the rest are Booleans tested with = True.
        Dim materialObject = ""
        Dim changerow As Boolean = True
        Dim changerowEdgeFront As Boolean = True
        Dim changerowEdgeLeft As Boolean = True
        Dim changerowEdgeRight As Integer = 1
        Dim changerowEdgeBack As Integer = 1

        If changerow = True Then
            If materialObject = "" Then
                ' The first catalog panel whose name equals the trimmed text is used, and later
                ' duplicates are ignored. With no match nothing in this block is written, so the
                ' part type keeps its previous panel, veneers and surfaces.
                Dim materialObjectDecor As List(Of Panels) = globalVars.cabPanelList.Where(Function(a) a.panelName = ComboBoxEx2.Text).ToList()
                If materialObjectDecor.Count > 0 Then
                    changeVarsUI.cabParameterList_partType_partTypeRGB(partTypeID, materialObjectDecor(0).panelRGB)
                    changeVarsUI.cabParameterList_partType_partTypeTexture(partTypeID, materialObjectDecor(0).panelTexture)
                    changeVarsUI.cabParameterList_partType_partTypeThickness(partTypeID, materialObjectDecor(0).panelThickness)
                    ' Grain rotation is reset to False whenever a panel is applied. Raw length and
                    ' width are passed as strings via CStr.
                    changeVarsUI.cabParameterList_partType_grainRotated(partTypeID, False)
                    changeVarsUI.cabParameterList_partType_panelName(partTypeID, materialObjectDecor(0).panelName)
                    changeVarsUI.cabParameterList_partType_panelRawLength(partTypeID, CStr(materialObjectDecor(0).panelRawLength))
                    changeVarsUI.cabParameterList_partType_panelRawWidth(partTypeID, CStr(materialObjectDecor(0).panelRawWidth))
                    ' Veneer and surface names come straight from the boxes, unchecked against any
                    ' catalog. They are written only inside the matched-panel branch, so an empty
                    ' box here writes an empty name.
                    changeVarsUI.cabParameterList_partType_VeneerInsideName(partTypeID, ComboBoxEx3.Text)
                    changeVarsUI.cabParameterList_partType_VeneerOutsideName(partTypeID, ComboBoxEx4.Text)
                    changeVarsUI.cabParameterList_partType_surfaceInsideName(partTypeID, ComboBoxEx6.Text)
                    changeVarsUI.cabParameterList_partType_surfaceOutsideName(partTypeID, ComboBoxEx5.Text)
                End If
            End If
        End If
        If changerowEdgeFront = True Then
            If materialObject = "v" Or materialObject = "" Then
                ' The same first-match rule applies to edges. A match copies name, texture, RGB
                ' and thickness, plus the free-text edge info from TextBoxX14.
                Dim materialObjectDecor As List(Of Edges) = globalVars.cabEdgeList.Where(Function(a) a.edgeName = ComboBoxEx8.Text).ToList()
                If materialObjectDecor.Count > 0 Then
                    changeVarsUI.cabParameterList_partType_EdgeFrontName(partTypeID, materialObjectDecor(0).edgeName)
                    changeVarsUI.cabParameterList_partType_EdgeFrontTexture(partTypeID, materialObjectDecor(0).edgeTexture)
                    changeVarsUI.cabParameterList_partType_EdgeFrontRGB(partTypeID, materialObjectDecor(0).edgeRGB)
                    changeVarsUI.cabParameterList_partType_EdgeFrontThickness(partTypeID, materialObjectDecor(0).edgeThickness)
                    changeVarsUI.cabParameterList_partType_EdgeInfoFrontName(partTypeID, TextBoxX14.Text)
                ElseIf ComboBoxEx8.Text = "" Then
                    changeVarsUI.cabParameterList_partType_EdgeFrontName(partTypeID, "")
                End If
            End If
        End If

        If changerowEdgeBack <> 0 Then
            If materialObject = "b" Or materialObject = "" Then
                ' The back edge follows the front pattern, using ComboBoxEx7 for the name and
                ' TextBoxX16 for the info text.
                Dim materialObjectDecor As List(Of Edges) = globalVars.cabEdgeList.Where(Function(a) a.edgeName = ComboBoxEx7.Text).ToList()
                If materialObjectDecor.Count > 0 Then
                    changeVarsUI.cabParameterList_partType_EdgeBackName(partTypeID, materialObjectDecor(0).edgeName)
                    changeVarsUI.cabParameterList_partType_EdgeBackTexture(partTypeID, materialObjectDecor(0).edgeTexture)
                    changeVarsUI.cabParameterList_partType_EdgeBackRGB(partTypeID, materialObjectDecor(0).edgeRGB)
                    changeVarsUI.cabParameterList_partType_EdgeBackThickness(partTypeID, materialObjectDecor(0).edgeThickness)
                    changeVarsUI.cabParameterList_partType_EdgeInfoBackName(partTypeID, TextBoxX16.Text)
                ElseIf ComboBoxEx7.Text = "" Then
                    changeVarsUI.cabParameterList_partType_EdgeBackName(partTypeID, "")
                End If
            End If
        End If

        If changerowEdgeLeft = True Then
            If materialObject = "l" Or materialObject = "" Then
                ' The left edge uses ComboBoxEx9 with TextBoxX15, and the right edge below uses
                ' ComboBoxEx10 with TextBoxX17. The pairing of boxes to text fields does not
                ' follow their numbering, so check it when moving or renaming controls.
                Dim materialObjectDecor As List(Of Edges) = globalVars.cabEdgeList.Where(Function(a) a.edgeName = ComboBoxEx9.Text).ToList()
                If materialObjectDecor.Count > 0 Then
                    changeVarsUI.cabParameterList_partType_EdgeLeftName(partTypeID, materialObjectDecor(0).edgeName)
                    changeVarsUI.cabParameterList_partType_EdgeLeftTexture(partTypeID, materialObjectDecor(0).edgeTexture)
                    changeVarsUI.cabParameterList_partType_EdgeLeftRGB(partTypeID, materialObjectDecor(0).edgeRGB)
                    changeVarsUI.cabParameterList_partType_EdgeLeftThickness(partTypeID, materialObjectDecor(0).edgeThickness)
                    changeVarsUI.cabParameterList_partType_EdgeInfoLeftName(partTypeID, TextBoxX15.Text)
                ElseIf ComboBoxEx9.Text = "" Then
                    changeVarsUI.cabParameterList_partType_EdgeLeftName(partTypeID, "")
                End If
            End If
        End If

        ' Edges are handled independently in the order front, back, left, right, so one unmatched
        ' or empty edge does not stop the others from being applied.
        If changerowEdgeRight <> 0 Then
            If materialObject = "r" Or materialObject = "" Then
                Dim materialObjectDecor As List(Of Edges) = globalVars.cabEdgeList.Where(Function(a) a.edgeName = ComboBoxEx10.Text).ToList()
                If materialObjectDecor.Count > 0 Then
                    changeVarsUI.cabParameterList_partType_EdgeRightName(partTypeID, materialObjectDecor(0).edgeName)
                    changeVarsUI.cabParameterList_partType_EdgeRightTexture(partTypeID, materialObjectDecor(0).edgeTexture)
                    changeVarsUI.cabParameterList_partType_EdgeRightRGB(partTypeID, materialObjectDecor(0).edgeRGB)
                    changeVarsUI.cabParameterList_partType_EdgeRightThickness(partTypeID, materialObjectDecor(0).edgeThickness)
                    changeVarsUI.cabParameterList_partType_EdgeInfoRightName(partTypeID, TextBoxX17.Text)
                ElseIf ComboBoxEx10.Text = "" Then
                    changeVarsUI.cabParameterList_partType_EdgeRightName(partTypeID, "")
                End If
            End If
        End If
    End Sub

End Class
