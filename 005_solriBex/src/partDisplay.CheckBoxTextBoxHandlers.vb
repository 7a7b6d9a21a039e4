' Keeps the CNC export options on this form in step with the settings file: each check box or text
' box change is written by INI_Schreiben under section "CNC" to iniTelteDex, mostly only once
' formLoading is False, so filling the controls during load writes nothing. Several groups of
' boxes are made mutually exclusive by having one handler set the others. The shared flags
' checkedNoChange (drilling group, X23, X26, X24) and checkBoxChange (groove group) make the
' handlers fired by those nested assignments return at once, so only the outer handler decides
' what is written. Handlers without a flag, such as the format and hinge groups, rely on the
' nested handler running and writing its own key. Size-related controls also call calcCuttingSize,
' which turns the finished part size, edge thicknesses and typed allowances into the cutting size
' shown in LabelX9.
Partial Public Class partDisplay
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Part of a four-box group (X4, X8, X9, X17) in which each branch leaves exactly one box
    ''' checked. Checking X8 clears the other three, while unchecking it moves the choice to X4, so
    ''' the group is not left empty. Raising checkedNoChange first makes the handlers fired by these
    ''' assignments do nothing.
    ''' </summary>
    Private Sub CheckBoxX8_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxX8.CheckedChanged
        If checkedNoChange = False Then
            checkedNoChange = True
            If (CheckBoxX8.Checked) Then
                CheckBoxX4.Checked = False
                CheckBoxX9.Checked = False
                CheckBoxX17.Checked = False
            Else
                ' Unchecking X8 by hand falls back to X4, e.g. X8 going from True to False leaves
                ' X4 True and X8, X9 and X17 False.
                CheckBoxX9.Checked = False
                CheckBoxX4.Checked = True
                CheckBoxX17.Checked = False
            End If
            ' The exclusion above is applied even while the form loads; only the settings writes
            ' wait until loading is over.
            If formLoading = False Then
                ' All four keys come from the states the boxes hold after the changes above, because
                ' the nested handlers wrote nothing.
                INI_Schreiben("CNC", "Nesting", CheckBoxX17.Checked, iniTelteDex, True)
                INI_Schreiben("CNC", "HDrillInOwnFile", CheckBoxX9.Checked, iniTelteDex, True)
                INI_Schreiben("CNC", "HDrillInTop", CheckBoxX4.Checked, iniTelteDex, True)
                INI_Schreiben("CNC", "HDrillInBottom", CheckBoxX8.Checked, iniTelteDex, True)
            End If
            ' Must be reset here, since every handler guarded by checkedNoChange ignores its event
            ' while the flag is True.
            checkedNoChange = False
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as the X8 handler, but unchecking X4 hands the choice to X9 instead, so
    ''' clicking off the selected box in turn alternates between X4 and X9.
    ''' </summary>
    Private Sub CheckBoxX4_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxX4.CheckedChanged
        If checkedNoChange = False Then
            checkedNoChange = True
            If (CheckBoxX4.Checked) Then
                CheckBoxX8.Checked = False
                CheckBoxX9.Checked = False
                CheckBoxX17.Checked = False
            Else
                CheckBoxX8.Checked = False
                CheckBoxX9.Checked = True
                CheckBoxX17.Checked = False
            End If
            If formLoading = False Then
                INI_Schreiben("CNC", "Nesting", CheckBoxX17.Checked, iniTelteDex, True)
                ' HDrillInOwnFile is written as the negation of X4 rather than from X9; after the
                ' branch above the two agree, e.g. X4 unchecked sets X9 True and writes True, X4
                ' checked clears X9 and writes False.
                INI_Schreiben("CNC", "HDrillInOwnFile", CheckBoxX4.Checked = False, iniTelteDex, True)
                INI_Schreiben("CNC", "HDrillInTop", CheckBoxX4.Checked, iniTelteDex, True)
                INI_Schreiben("CNC", "HDrillInBottom", CheckBoxX8.Checked, iniTelteDex, True)
            End If
            checkedNoChange = False
        End If
    End Sub

    ''' <summary>
    ''' Checking X9 makes it the only selected box of the group; unchecking it returns the choice to
    ''' X4.
    ''' </summary>
    Private Sub CheckBoxX9_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxX9.CheckedChanged
        If checkedNoChange = False Then
            checkedNoChange = True
            If (CheckBoxX9.Checked) Then
                CheckBoxX4.Checked = False
                CheckBoxX8.Checked = False
                CheckBoxX17.Checked = False
            Else
                CheckBoxX8.Checked = False
                CheckBoxX4.Checked = True
                CheckBoxX17.Checked = False
            End If
            If formLoading = False Then
                INI_Schreiben("CNC", "Nesting", CheckBoxX17.Checked, iniTelteDex, True)
                INI_Schreiben("CNC", "HDrillInOwnFile", CheckBoxX9.Checked, iniTelteDex, True)
                INI_Schreiben("CNC", "HDrillInTop", CheckBoxX4.Checked, iniTelteDex, True)
                INI_Schreiben("CNC", "HDrillInBottom", CheckBoxX8.Checked, iniTelteDex, True)
            End If
            checkedNoChange = False
        End If
    End Sub

    ''' <summary>
    ''' Stores the option both in the settings file and in the field hDrillKeepEdge as 1 or 0. There
    ''' is no formLoading test, so the key is written whenever this handler runs; while
    ''' checkedNoChange is raised by another handler the change is ignored entirely and the field
    ''' keeps its old value.
    ''' </summary>
    Private Sub CheckBoxX23_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxX23.CheckedChanged
        If checkedNoChange = False Then
            checkedNoChange = True
            INI_Schreiben("CNC", "HDrillKeepEdge", CheckBoxX23.Checked, iniTelteDex, True)
            If CheckBoxX23.Checked Then
                hDrillKeepEdge = 1
            Else
                hDrillKeepEdge = 0
            End If
            checkedNoChange = False
        End If
    End Sub

    ''' <summary>
    ''' Same shape as the X23 handler: the key AngularSawOwnFile and the field angularSawSeparated
    ''' (1 or 0) are updated together, without a formLoading test.
    ''' </summary>
    Private Sub CheckBoxX26_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxX26.CheckedChanged
        If checkedNoChange = False Then
            checkedNoChange = True
            INI_Schreiben("CNC", "AngularSawOwnFile", CheckBoxX26.Checked, iniTelteDex, True)
            If CheckBoxX26.Checked Then
                angularSawSeparated = 1
            Else
                angularSawSeparated = 0
            End If
            checkedNoChange = False
        End If
    End Sub

    ''' <summary>
    ''' Checking X17 clears the three drilling boxes; unchecking it falls back to X8, not to X4 as
    ''' the X8 and X9 handlers do.
    ''' </summary>
    Private Sub CheckBoxX17_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxX17.CheckedChanged
        If checkedNoChange = False Then
            checkedNoChange = True
            If (CheckBoxX17.Checked) Then
                CheckBoxX8.Checked = False
                CheckBoxX9.Checked = False
                CheckBoxX4.Checked = False
            Else
                CheckBoxX9.Checked = False
                CheckBoxX8.Checked = True
                CheckBoxX4.Checked = False
            End If
            If formLoading = False Then
                INI_Schreiben("CNC", "Nesting", CheckBoxX17.Checked, iniTelteDex, True)
                INI_Schreiben("CNC", "HDrillInOwnFile", CheckBoxX9.Checked, iniTelteDex, True)
                INI_Schreiben("CNC", "HDrillInTop", CheckBoxX4.Checked, iniTelteDex, True)
                ' HDrillInBottom is written as X8 Or X17, which after the branch above is True in
                ' both cases: with X17 checked X8 is False but X17 is True, and with X17 unchecked
                ' X8 has just been set True.
                INI_Schreiben("CNC", "HDrillInBottom", CheckBoxX8.Checked Or CheckBoxX17.Checked, iniTelteDex, True)
            End If
            checkedNoChange = False
        End If
    End Sub

    ''' <summary>
    ''' The groove boxes X3, X6 and X7 stand for GrooveManufacture values 1, 2 and 3. Any change of
    ''' X6 clears the other two while checkBoxChange is raised, so their handlers write nothing. The
    ''' flag is lowered again before the settings writes.
    ''' </summary>
    Private Sub CheckBoxX6_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxX6.CheckedChanged
        If checkBoxChange = False Then
            checkBoxChange = True
            CheckBoxX3.Checked = False
            CheckBoxX7.Checked = False
            checkBoxChange = False
            If formLoading = False Then
                ' The number is written first and then replaced by an empty value when no groove
                ' box is left checked, e.g. unchecking X6 writes "2" and then "", while checking
                ' it leaves "2".
                INI_Schreiben("CNC", "GrooveManufacture", "2", iniTelteDex, True)
                If CheckBoxX3.Checked = False And CheckBoxX6.Checked = False And CheckBoxX7.Checked = False Then
                    INI_Schreiben("CNC", "GrooveManufacture", "", iniTelteDex, True)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same as the X6 handler, with value 3.
    ''' </summary>
    Private Sub CheckBoxX7_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxX7.CheckedChanged
        If checkBoxChange = False Then
            checkBoxChange = True
            CheckBoxX3.Checked = False
            CheckBoxX6.Checked = False
            checkBoxChange = False
            If formLoading = False Then
                INI_Schreiben("CNC", "GrooveManufacture", "3", iniTelteDex, True)
                If CheckBoxX3.Checked = False And CheckBoxX6.Checked = False And CheckBoxX7.Checked = False Then
                    INI_Schreiben("CNC", "GrooveManufacture", "", iniTelteDex, True)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same as the X6 handler, with value 1.
    ''' </summary>
    Private Sub CheckBoxX3_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxX3.CheckedChanged
        If checkBoxChange = False Then
            checkBoxChange = True
            CheckBoxX6.Checked = False
            CheckBoxX7.Checked = False
            checkBoxChange = False
            If formLoading = False Then
                INI_Schreiben("CNC", "GrooveManufacture", "1", iniTelteDex, True)
                If CheckBoxX3.Checked = False And CheckBoxX6.Checked = False And CheckBoxX7.Checked = False Then
                    INI_Schreiben("CNC", "GrooveManufacture", "", iniTelteDex, True)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' calcCuttingSize runs before the formLoading test, so the label is refreshed also while the
    ''' form is being filled.
    ''' </summary>
    Private Sub CheckBoxX2_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxX2.CheckedChanged
        calcCuttingSize()
        If formLoading = False Then
            INI_Schreiben("CNC", "Format", CheckBoxX2.Checked, iniTelteDex, True)
            ' X2, X22 and X25 allow at most one checked box, but only outside loading. There is no
            ' reentry flag: clearing X22 or X25 when it was checked fires its handler, which
            ' writes its own key as False and, being unchecked, changes nothing further.
            If CheckBoxX2.Checked Then
                CheckBoxX22.Checked = False
                CheckBoxX25.Checked = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checking X22 clears X2, whose handler then writes Format as False and recomputes the cutting
    ''' size without the allowances.
    ''' </summary>
    Private Sub CheckBoxX22_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxX22.CheckedChanged
        If formLoading = False Then
            INI_Schreiben("CNC", "FormatShapesOnly", CheckBoxX22.Checked, iniTelteDex, True)
            If CheckBoxX22.Checked Then
                CheckBoxX2.Checked = False
                CheckBoxX25.Checked = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same exclusion as X22, from the cut-outs side.
    ''' </summary>
    Private Sub CheckBoxX25_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxX25.CheckedChanged
        If formLoading = False Then
            INI_Schreiben("CNC", "FormatCutoutsOnly", CheckBoxX25.Checked, iniTelteDex, True)
            If CheckBoxX25.Checked Then
                CheckBoxX22.Checked = False
                CheckBoxX2.Checked = False
            End If
        End If
    End Sub

    Private Sub CheckBoxX18_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxX18.CheckedChanged
        calcCuttingSize()
        If formLoading = False Then INI_Schreiben("CNC", "FormatDoorFirst", CheckBoxX18.Checked, iniTelteDex, True)
    End Sub

    ''' <summary>
    ''' X5 also changes the cutting size, since calcCuttingSize keeps the edge thicknesses in the
    ''' size only when X5 is checked.
    ''' </summary>
    Private Sub CheckBoxX5_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxX5.CheckedChanged
        calcCuttingSize()
        If formLoading = False Then
            INI_Schreiben("CNC", "PremillEdge", CheckBoxX5.Checked, iniTelteDex, True)
            ' X5 and X24 may both be checked only when the key PremillWithCNC2NoEdges reads "1";
            ' otherwise checking X5 clears X24. The key is read from the file on each change, so a
            ' new value there counts at the next click.
            If CheckBoxX24.Checked And CheckBoxX5.Checked And INI.Lesen("CNC", "PremillWithCNC2NoEdges", iniTelteDex) <> "1" Then
                CheckBoxX24.Checked = False
                ' Unless checkedNoChange is raised, the X24 handler fired by the assignment above
                ' has already written this same value.
                INI_Schreiben("CNC", "CNC2NoEdges", CheckBoxX24.Checked, iniTelteDex, True)
            End If
        End If
    End Sub

    Private Sub CheckBoxX11_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxX11.CheckedChanged
        If formLoading = False Then INI_Schreiben("CNC", "SortMaterial", CheckBoxX11.Checked, iniTelteDex, True)
    End Sub

    Private Sub CheckBoxX12_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxX12.CheckedChanged
        If formLoading = False Then INI_Schreiben("CNC", "RotateToX", CheckBoxX12.Checked, iniTelteDex, True)
    End Sub

    Private Sub CheckBoxX13_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxX13.CheckedChanged
        If formLoading = False Then INI_Schreiben("CNC", "ExportOnlyWithHoles", CheckBoxX13.Checked, iniTelteDex, True)
    End Sub

    Private Sub CheckBoxX14_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxX14.CheckedChanged
        If formLoading = False Then INI_Schreiben("CNC", "NoSubDirectories", CheckBoxX14.Checked, iniTelteDex, True)
    End Sub

    Private Sub CheckBoxX27_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxX27.CheckedChanged
        If formLoading = False Then INI_Schreiben("CNC", "FilterIdentical", CheckBoxX27.Checked, iniTelteDex, True)
    End Sub

    Private Sub CheckBoxX16_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxX16.CheckedChanged
        If formLoading = False Then INI_Schreiben("CNC", "IDasFilename", CheckBoxX16.Checked, iniTelteDex, True)
    End Sub

    Private Sub CheckBoxX15_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxX15.CheckedChanged
        If formLoading = False Then INI_Schreiben("CNC", "CornerContourBack", CheckBoxX15.Checked, iniTelteDex, True)
    End Sub

    ''' <summary>
    ''' HingePosition is 0 with neither X20 nor X21 checked, 1 with X20 only and 2 with X21 only.
    ''' When both are checked, the box just checked wins: here the key becomes 1 and X21 is cleared,
    ''' and the X21 handler that then fires sees X20 alone and writes 1 again.
    ''' </summary>
    Private Sub CheckBoxX20_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxX20.CheckedChanged
        If formLoading = False Then
            If CheckBoxX20.Checked And CheckBoxX21.Checked = False Then
                INI_Schreiben("CNC", "HingePosition", "1", iniTelteDex, True)
            ElseIf CheckBoxX21.Checked And CheckBoxX20.Checked = False Then
                INI_Schreiben("CNC", "HingePosition", "2", iniTelteDex, True)
            ElseIf CheckBoxX20.Checked And CheckBoxX21.Checked Then
                INI_Schreiben("CNC", "HingePosition", "1", iniTelteDex, True)
                CheckBoxX21.Checked = False
            Else
                INI_Schreiben("CNC", "HingePosition", "0", iniTelteDex, True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirror of the X20 handler: if both are checked X21 wins, the key becomes 2 and X20 is
    ''' cleared.
    ''' </summary>
    Private Sub CheckBoxX21_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxX21.CheckedChanged
        If formLoading = False Then
            If CheckBoxX20.Checked And CheckBoxX21.Checked = False Then
                INI_Schreiben("CNC", "HingePosition", "1", iniTelteDex, True)
            ElseIf CheckBoxX21.Checked And CheckBoxX20.Checked = False Then
                INI_Schreiben("CNC", "HingePosition", "2", iniTelteDex, True)
            ElseIf CheckBoxX20.Checked And CheckBoxX21.Checked Then
                INI_Schreiben("CNC", "HingePosition", "2", iniTelteDex, True)
                CheckBoxX20.Checked = False
            Else
                INI_Schreiben("CNC", "HingePosition", "0", iniTelteDex, True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirror of the X5 rule seen from X24. Unlike the X5 handler it writes even while formLoading
    ''' is True. It raises checkedNoChange, but X5 is not guarded by that flag, so clearing X5 here
    ''' runs the X5 handler in full, including calcCuttingSize; that handler does not clear X24,
    ''' because X5 is then unchecked.
    ''' </summary>
    Private Sub CheckBoxX24_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxX24.CheckedChanged
        If checkedNoChange = False Then
            checkedNoChange = True
            INI_Schreiben("CNC", "CNC2NoEdges", CheckBoxX24.Checked, iniTelteDex, True)
            If CheckBoxX24.Checked And CheckBoxX5.Checked And INI.Lesen("CNC", "PremillWithCNC2NoEdges", iniTelteDex) <> "1" Then
                CheckBoxX5.Checked = False
                INI_Schreiben("CNC", "PremillEdge", CheckBoxX5.Checked, iniTelteDex, True)
            End If
            checkedNoChange = False
        End If
    End Sub

    ''' <summary>
    ''' Text is stored exactly as typed; calcCuttingSize reads this box as the length allowance.
    ''' </summary>
    Private Sub TextBoxX2_TextChanged(sender As Object, e As EventArgs) Handles TextBoxX2.TextChanged
        calcCuttingSize()
        If formLoading = False Then INI_Schreiben("CNC", "AddLength", TextBoxX2.Text, iniTelteDex, True)
    End Sub

    Private Sub TextBoxX27_TextChanged(sender As Object, e As EventArgs) Handles TextBoxX27.TextChanged
        calcCuttingSize()
        If formLoading = False Then INI_Schreiben("CNC", "KAMPremillMM", TextBoxX27.Text, iniTelteDex, True)
    End Sub

    Private Sub TextBoxX29_TextChanged(sender As Object, e As EventArgs) Handles TextBoxX29.TextChanged
        If formLoading = False Then INI_Schreiben("CNC", "OffsetFormatCutouts", TextBoxX29.Text, iniTelteDex, True)
    End Sub

    Private Sub TextBoxX30_TextChanged(sender As Object, e As EventArgs) Handles TextBoxX30.TextChanged
        If formLoading = False Then INI_Schreiben("CNC", "OffsetGroove", TextBoxX30.Text, iniTelteDex, True)
    End Sub

    Private Sub TextBoxX41_TextChanged(sender As Object, e As EventArgs) Handles TextBoxX41.TextChanged
        If formLoading = False Then INI_Schreiben("CNC", "MinRouterGroove", TextBoxX41.Text, iniTelteDex, True)
    End Sub

    Private Sub TextBoxX42_TextChanged(sender As Object, e As EventArgs) Handles TextBoxX42.TextChanged
        If formLoading = False Then INI_Schreiben("CNC", "MinPocketGroove", TextBoxX42.Text, iniTelteDex, True)
    End Sub

    Private Sub TextBoxX31_TextChanged(sender As Object, e As EventArgs) Handles TextBoxX31.TextChanged
        If formLoading = False Then INI_Schreiben("CNC", "OffsetRebate", TextBoxX31.Text, iniTelteDex, True)
    End Sub

    Private Sub TextBoxX32_TextChanged(sender As Object, e As EventArgs) Handles TextBoxX32.TextChanged
        If formLoading = False Then INI_Schreiben("CNC", "TriggerDistanceGroove", TextBoxX32.Text, iniTelteDex, True)
    End Sub

    ''' <summary>
    ''' Width allowance, read by calcCuttingSize the same way as the length allowance.
    ''' </summary>
    Private Sub TextBoxX3_TextChanged(sender As Object, e As EventArgs) Handles TextBoxX3.TextChanged
        calcCuttingSize()
        If formLoading = False Then INI_Schreiben("CNC", "AddWidth", TextBoxX3.Text, iniTelteDex, True)
    End Sub

    Private Sub TextBoxX4_TextChanged(sender As Object, e As EventArgs) Handles TextBoxX4.TextChanged
        calcCuttingSize()
        If formLoading = False Then INI_Schreiben("CNC", "RouterToolNo", TextBoxX4.Text, iniTelteDex, True)
    End Sub

    Private Sub TextBoxX1_TextChanged(sender As Object, e As EventArgs) Handles TextBoxX1.TextChanged
        If formLoading = False Then INI_Schreiben("CNC", "GrooveAddDepth", TextBoxX1.Text, iniTelteDex, True)
    End Sub

    Private Sub TextBoxX8_TextChanged(sender As Object, e As EventArgs) Handles TextBoxX8.TextChanged
        If formLoading = False Then INI_Schreiben("CNC", "GrooveAddWidth", TextBoxX8.Text, iniTelteDex, True)
    End Sub

    Private Sub TextBoxX6_TextChanged(sender As Object, e As EventArgs) Handles TextBoxX6.TextChanged
        If formLoading = False Then INI_Schreiben("CNC", "GrooveToolSaw", TextBoxX6.Text, iniTelteDex, True)
    End Sub

    Private Sub TextBoxX26_TextChanged(sender As Object, e As EventArgs) Handles TextBoxX26.TextChanged
        If formLoading = False Then INI_Schreiben("CNC", "DiameterSaw", TextBoxX26.Text, iniTelteDex, True)
    End Sub

    Private Sub TextBoxX33_TextChanged(sender As Object, e As EventArgs) Handles TextBoxX33.TextChanged
        If formLoading = False Then INI_Schreiben("CNC", "OffsetForDiameterSaw", TextBoxX33.Text, iniTelteDex, True)
    End Sub

    Private Sub TextBoxX7_TextChanged(sender As Object, e As EventArgs) Handles TextBoxX7.TextChanged
        If formLoading = False Then INI_Schreiben("CNC", "GrooveToolMill", TextBoxX7.Text, iniTelteDex, True)
    End Sub

    Private Sub TextBoxX34_TextChanged(sender As Object, e As EventArgs) Handles TextBoxX34.TextChanged
        If formLoading = False Then INI_Schreiben("CNC", "GrooveToolMillPocket", TextBoxX34.Text, iniTelteDex, True)
    End Sub

    Private Sub TextBoxX5_TextChanged(sender As Object, e As EventArgs) Handles TextBoxX5.TextChanged
        calcCuttingSize()
        If formLoading = False Then INI_Schreiben("CNC", "RebateToolMill", TextBoxX5.Text, iniTelteDex, True)
    End Sub

    Private Sub TextBoxX19_TextChanged(sender As Object, e As EventArgs) Handles TextBoxX19.TextChanged
        calcCuttingSize()
        If formLoading = False Then INI_Schreiben("CNC", "JoinGrooveUpTo", TextBoxX19.Text, iniTelteDex, True)
    End Sub

    Private Sub TextBoxX20_TextChanged(sender As Object, e As EventArgs) Handles TextBoxX20.TextChanged
        If formLoading = False Then INI_Schreiben("CNC", "UsePocketFromDiameter", TextBoxX20.Text, iniTelteDex, True)
    End Sub

    Private Sub TextBoxX39_TextChanged(sender As Object, e As EventArgs) Handles TextBoxX39.TextChanged
        If formLoading = False Then INI_Schreiben("CNC", "drillDiameterOnCNC", TextBoxX39.Text, iniTelteDex, True)
    End Sub

    Private Sub TextBoxX21_TextChanged(sender As Object, e As EventArgs) Handles TextBoxX21.TextChanged
        If formLoading = False Then INI_Schreiben("CNC", "PocketToolNo", TextBoxX21.Text, iniTelteDex, True)
    End Sub

    Private Sub TextBoxX23_TextChanged(sender As Object, e As EventArgs) Handles TextBoxX23.TextChanged
        If formLoading = False Then INI_Schreiben("CNC", "NextNumber", TextBoxX23.Text, iniTelteDex, True)
    End Sub

    Private Sub TextBoxX24_TextChanged(sender As Object, e As EventArgs) Handles TextBoxX24.TextChanged
        If formLoading = False Then INI_Schreiben("CNC", "Prefix", TextBoxX24.Text, iniTelteDex, True)
    End Sub
    ''' <summary>
    ''' Derives the cutting size from partFinishedLength and partFinishedWidth and shows it in
    ''' LabelX9. X2 adds the allowances typed in TextBoxX2 (length) and TextBoxX3 (width). With X5
    ''' unchecked the edge thicknesses are subtracted, and with X5 checked they stay in the size.
    ''' The four branches cover every combination of the two boxes.
    ''' </summary>
    Sub calcCuttingSize()
        If CheckBoxX2.Checked And CheckBoxX5.Checked Then
            ' Replacing the comma lets Val, which only takes the period as decimal sign, read
            ' "2,5" as 2.5. Val stops at the first character it cannot use and gives 0 for an
            ' empty or non-numeric box, e.g. "3mm" counts as 3.
            partCuttingLength = partFinishedLength + (Val(Replace(TextBoxX2.Text, ",", ".")))
            partCuttingWidth = partFinishedWidth + (Val(Replace(TextBoxX3.Text, ",", ".")))
        ElseIf CheckBoxX2.Checked And CheckBoxX5.Checked = False Then
            ' Example: finished 600 x 400, every edge 1, allowances "2,5" and "2": this branch
            ' gives 600-1-1+2.5 = 600.5 and 400-1-1+2 = 400. The branch above gives 602.5 x 402,
            ' X2 off with X5 on gives 600 x 400, and both off gives 598 x 398.
            partCuttingLength = partFinishedLength - edgeLeftThickness - edgeRightThickness + (Val(Replace(TextBoxX2.Text, ",", ".")))
            partCuttingWidth = partFinishedWidth - edgeFrontThickness - edgeBackThickness + (Val(Replace(TextBoxX3.Text, ",", ".")))
        ElseIf CheckBoxX2.Checked = False And CheckBoxX5.Checked Then
            partCuttingLength = partFinishedLength
            partCuttingWidth = partFinishedWidth
        ElseIf CheckBoxX2.Checked = False And CheckBoxX5.Checked = False Then
            partCuttingLength = partFinishedLength - edgeLeftThickness - edgeRightThickness
            partCuttingWidth = partFinishedWidth - edgeFrontThickness - edgeBackThickness
        End If
        ' The label is set on every call, including during loading, because the callers run this
        ' method before their formLoading test.
        LabelX9.Text = partCuttingLength & " x " & partCuttingWidth
    End Sub

End Class
