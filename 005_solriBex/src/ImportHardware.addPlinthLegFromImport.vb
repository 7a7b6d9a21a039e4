' Imports plinth-leg hardware from one grid row into the shared list
' globalVars.cabCNCPlinthLegList, and drives the grid's tick-box selection. addPlinthLegFromImport
' reads blocks of seven cells from the row and evaluates any arithmetic in them. It takes the
' block whose text contains "/36_" as the leg itself and turns every other block into a hole
' placed relative to that block. If a leg with the same name and family already exists, it is
' rewritten in place; otherwise a new leg is appended. CheckBox1 sets the tick on every row, and
' CheckBox2 makes a tick click spread to all rows of the same family.
Partial Public Class ImportHardware
    Inherits System.Windows.Forms.Form

    Friend WithEvents CheckBox1 As CheckBox
    Friend WithEvents CheckBox2 As CheckBox

    ''' <summary>
    ''' dataC is the grid row to import; column 1 holds the family, column 2 the name, and the
    ''' hardware blocks start at column 5.
    ''' </summary>
    Private Sub addPlinthLegFromImport(dataC As Integer)
        Dim doubleIndex As Integer = -1
        Dim zaehler As Integer = 0
        ' Each first index is one block and each second index one of its seven fields; as used
        ' below, field 0 is direction text, 1 is diameter, 3 to 5 are X/Y/Z, and 6 is depth or
        ' height.
        Dim matArray(20, 6) As String
        ' If no block contains "/36_", this stays 0, so block 0 is treated as the leg.
        Dim matCorrectInt As Integer
        Dim maxInt As Integer = 0

        ' Block x occupies columns x*7+5 to x*7+11; for example, block 1 spans columns 12 to 18.
        For xCountField As Integer = 0 To 20
            ' Reading stops at the first block whose third cell (column x*7+7) is empty, and the
            ' xCountField = 20 test caps the import at blocks 0 to 19.
            If DataGridView1.Item(xCountField * 7 + 7, dataC).Value = "" Or xCountField = 20 Then Exit For
            For yCountField As Integer = 0 To 6
                ' Any cell containing "+" or "-" is tried as an expression; direction text such as
                ' "z+" also matches here, fails to compute, and is kept unchanged by the Catch.
                If (DataGridView1.Item(xCountField * 7 + 5 + yCountField, dataC).Value.ToString.Contains("+") Or DataGridView1.Item(xCountField * 7 + 5 + yCountField, dataC).Value.ToString.Contains("-")) Then
                    Dim interL As String
                    Dim xInt As String
                    Dim calculationString As String = DataGridView1.Item(xCountField * 7 + 5 + yCountField, dataC).Value.ToString
                    Try
                        Dim dt As New DataTable()
                        ' DataTable.Compute evaluates the text, so "100+25" becomes 125, which is
                        ' then normalised through valFromString and stored back as a string.
                        interL = dt.Compute(calculationString, Nothing).ToString
                        xInt = CStr(cabMath.valFromString(interL))
                        matArray(xCountField, yCountField) = xInt
                    Catch ex As Exception
                        interL = DataGridView1.Item(xCountField * 7 + 5 + yCountField, dataC).Value.ToString
                        matArray(xCountField, yCountField) = interL
                    End Try
                Else
                    matArray(xCountField, yCountField) = CStr(DataGridView1.Item(xCountField * 7 + 5 + yCountField, dataC).Value)
                End If
                ' If several blocks contain the marker, the last one wins.
                If matArray(xCountField, yCountField).ToString.Contains("/36_") Then matCorrectInt = xCountField
            Next
            ' maxInt ends as the index of the last block read, and it bounds the hole loops below.
            maxInt = xCountField
        Next

        For zaehlerV As Integer = 0 To globalVars.cabCNCPlinthLegList.Count - 1
            ' The match needs both name and family to be equal; zaehler always equals zaehlerV,
            ' and if several legs match, the last one wins.
            If globalVars.cabCNCPlinthLegList(zaehlerV).legName = DataGridView1.Item(2, dataC).Value And globalVars.cabCNCPlinthLegList(zaehlerV).legFamilyName = DataGridView1.Item(1, dataC).Value Then doubleIndex = zaehler
            zaehler += 1
        Next

        ' A new leg is created only when nothing matches and the family cell is not empty; a row
        ' with an empty family that matches nothing is ignored.
        If doubleIndex = -1 And DataGridView1.Item(1, dataC).Value <> "" Then
            globalVars.cabCNCPlinthLegList.Add(New cncPlinthLeg)
            globalVars.cabCNCPlinthLegList.Last.legName = CStr(DataGridView1.Item(2, dataC).Value)
            globalVars.cabCNCPlinthLegList.Last.legFamilyName = CStr(DataGridView1.Item(1, dataC).Value)
            ' The leg's diameter and height come from the reference block's fields 1 and 6,
            ' truncated to Integer.
            globalVars.cabCNCPlinthLegList.Last.legDiameter = CInt(cabMath.valFromString(matArray(matCorrectInt, 1)))
            globalVars.cabCNCPlinthLegList.Last.legHeight = CInt(cabMath.valFromString(matArray(matCorrectInt, 6)))
            ' The minimum height is one less than the height, so a height of 720 gives 719.
            globalVars.cabCNCPlinthLegList.Last.legHeightMin = CInt(cabMath.valFromString(matArray(matCorrectInt, 6)) - 1)

            ' The new leg's hole list is cleared before holes are added, so only this row's holes
            ' remain.
            globalVars.cabCNCPlinthLegList.Last.patternHoles.Clear()
            ' Every block except the reference block becomes one hole; if only block 0 exists and
            ' it is the reference, no holes are added.
            For writeHoles As Integer = 0 To maxInt
                If writeHoles <> matCorrectInt Then
                    globalVars.cabCNCPlinthLegList.Last.patternHoles.Add(New cncHoles)
                    globalVars.cabCNCPlinthLegList.Last.patternHoles.Last.holePartDrilled = 1
                    globalVars.cabCNCPlinthLegList.Last.patternHoles.Last.holeReferenceID = 0
                    ' "z+" maps to (0,0,1), "z-" to (0,0,-1) and "x-" to (-1,0,0); any other text
                    ' also falls back to (0,0,1). The checks run in that order, so text containing
                    ' both "z+" and "x-" yields (0,0,1).
                    If matArray(writeHoles, 0).Contains("z+") Then
                        globalVars.cabCNCPlinthLegList.Last.patternHoles.Last.holeDirection = New vec3DTC(0, 0, 1)
                    ElseIf matArray(writeHoles, 0).Contains("z-") Then
                        globalVars.cabCNCPlinthLegList.Last.patternHoles.Last.holeDirection = New vec3DTC(0, 0, -1)
                    ElseIf matArray(writeHoles, 0).Contains("x-") Then
                        globalVars.cabCNCPlinthLegList.Last.patternHoles.Last.holeDirection = New vec3DTC(-1, 0, 0)
                    Else
                        globalVars.cabCNCPlinthLegList.Last.patternHoles.Last.holeDirection = New vec3DTC(0, 0, 1)
                    End If
                    globalVars.cabCNCPlinthLegList.Last.patternHoles.Last.holeType = 2
                    ' Hole positions are offsets from the reference block: a hole at X 150 with
                    ' the leg at X 100 gets holePosX 50.
                    globalVars.cabCNCPlinthLegList.Last.patternHoles.Last.holePosX = cabMath.valFromString(matArray(writeHoles, 3)) - cabMath.valFromString(matArray(matCorrectInt, 3))
                    globalVars.cabCNCPlinthLegList.Last.patternHoles.Last.holePosY = cabMath.valFromString(matArray(writeHoles, 4)) - cabMath.valFromString(matArray(matCorrectInt, 4))
                    globalVars.cabCNCPlinthLegList.Last.patternHoles.Last.holePosZ = cabMath.valFromString(matArray(writeHoles, 5)) - cabMath.valFromString(matArray(matCorrectInt, 5))
                    ' Depth and diameter are taken from the hole's own block, not from the leg's
                    ' block.
                    globalVars.cabCNCPlinthLegList.Last.patternHoles.Last.holeDepth = cabMath.valFromString(matArray(writeHoles, 6))
                    globalVars.cabCNCPlinthLegList.Last.patternHoles.Last.holeDiameter = cabMath.valFromString(matArray(writeHoles, 1))
                End If
            Next
        ElseIf doubleIndex <> -1 Then
            ' The existing leg keeps its list position; its dimensions are overwritten and its old
            ' holes are discarded before the same block-to-hole mapping is rebuilt.
            globalVars.cabCNCPlinthLegList(doubleIndex).legName = CStr(DataGridView1.Item(2, dataC).Value)
            globalVars.cabCNCPlinthLegList(doubleIndex).legFamilyName = CStr(DataGridView1.Item(1, dataC).Value)
            globalVars.cabCNCPlinthLegList(doubleIndex).legDiameter = CInt(cabMath.valFromString(matArray(matCorrectInt, 1)))
            globalVars.cabCNCPlinthLegList(doubleIndex).legHeight = CInt(cabMath.valFromString(matArray(matCorrectInt, 6)))
            globalVars.cabCNCPlinthLegList(doubleIndex).legHeightMin = CInt(cabMath.valFromString(matArray(matCorrectInt, 6)) - 1)
            globalVars.cabCNCPlinthLegList(doubleIndex).patternHoles.Clear()
            For writeHoles As Integer = 0 To maxInt
                If writeHoles <> matCorrectInt Then
                    globalVars.cabCNCPlinthLegList(doubleIndex).patternHoles.Add(New cncHoles)
                    globalVars.cabCNCPlinthLegList(doubleIndex).patternHoles.Last.holePartDrilled = 1
                    globalVars.cabCNCPlinthLegList(doubleIndex).patternHoles.Last.holeReferenceID = 0
                    If matArray(writeHoles, 0).Contains("z+") Then
                        globalVars.cabCNCPlinthLegList(doubleIndex).patternHoles.Last.holeDirection = New vec3DTC(0, 0, 1)
                    ElseIf matArray(writeHoles, 0).Contains("z-") Then
                        globalVars.cabCNCPlinthLegList(doubleIndex).patternHoles.Last.holeDirection = New vec3DTC(0, 0, -1)
                    ElseIf matArray(writeHoles, 0).Contains("x-") Then
                        globalVars.cabCNCPlinthLegList(doubleIndex).patternHoles.Last.holeDirection = New vec3DTC(-1, 0, 0)
                    Else
                        globalVars.cabCNCPlinthLegList(doubleIndex).patternHoles.Last.holeDirection = New vec3DTC(0, 0, 1)
                    End If
                    globalVars.cabCNCPlinthLegList(doubleIndex).patternHoles.Last.holeType = 2
                    globalVars.cabCNCPlinthLegList(doubleIndex).patternHoles.Last.holePosX = cabMath.valFromString(matArray(writeHoles, 3)) - cabMath.valFromString(matArray(matCorrectInt, 3))
                    globalVars.cabCNCPlinthLegList(doubleIndex).patternHoles.Last.holePosY = cabMath.valFromString(matArray(writeHoles, 4)) - cabMath.valFromString(matArray(matCorrectInt, 4))
                    globalVars.cabCNCPlinthLegList(doubleIndex).patternHoles.Last.holePosZ = cabMath.valFromString(matArray(writeHoles, 5)) - cabMath.valFromString(matArray(matCorrectInt, 5))
                    globalVars.cabCNCPlinthLegList(doubleIndex).patternHoles.Last.holeDepth = cabMath.valFromString(matArray(writeHoles, 6))
                    globalVars.cabCNCPlinthLegList(doubleIndex).patternHoles.Last.holeDiameter = cabMath.valFromString(matArray(writeHoles, 1))
                End If
            Next
        End If
    End Sub

    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        ' The tick in column 0 of every row follows CheckBox1's state.
        For XCount As Integer = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows.Item(XCount).Cells(0).Value = CheckBox1.Checked
        Next
    End Sub

    Private Sub CheckBox2_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox2.CheckedChanged

    End Sub

    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
        ' The family name and the clicked row come from CurrentCell rather than from e, so they
        ' describe the row that currently holds focus.
        Dim checkBoxName As String = DataGridView1.Item(1, DataGridView1.CurrentCell.RowIndex).Value
        ' The negation of the stored tick value is taken as the state the clicked box is switching
        ' to, so every matching row is given that state.
        Dim checkboxBool As Boolean = Not DataGridView1.Item(0, DataGridView1.CurrentCell.RowIndex).Value
        ' Spreading happens only when CheckBox2 is ticked and the click is in the tick column;
        ' every row with the same family in column 1, including the clicked row, receives the new
        ' state.
        If CheckBox2.Checked = True And e.ColumnIndex = 0 Then
            For XCount As Integer = 0 To DataGridView1.Rows.Count - 1
                If (DataGridView1.Item(1, XCount).Value) = checkBoxName Then DataGridView1.Item(0, XCount).Value = checkboxBool
            Next
        End If
    End Sub

    ''' <summary>
    ''' Sets the captions of the ten category checkboxes and the two selection checkboxes from the
    ''' active language object when the form loads.
    ''' </summary>
    Private Sub ImportHardware_Load(sender As Object, e As EventArgs) Handles Me.Load
        CheckBoxX1.Text = globalVars.useLanguage.textTopfband
        CheckBoxX2.Text = globalVars.useLanguage.textAuszug
        CheckBoxX3.Text = globalVars.useLanguage.textSockelfuss
        CheckBoxX4.Text = globalVars.useLanguage.textBlende
        CheckBoxX5.Text = globalVars.useLanguage.textKlappe
        CheckBoxX6.Text = globalVars.useLanguage.textVerbinder
        CheckBoxX7.Text = globalVars.useLanguage.textKonstruktion
        CheckBoxX8.Text = globalVars.useLanguage.textBohrbild
        CheckBoxX9.Text = globalVars.useLanguage.textSchiebetuer
        CheckBoxX10.Text = globalVars.useLanguage.textKleiderstange
        CheckBox1.Text = globalVars.useLanguage.textAlle
        CheckBox2.Text = globalVars.useLanguage.textFamilie
    End Sub
End Class
