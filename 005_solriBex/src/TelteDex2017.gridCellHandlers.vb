' Links the parts grid to the 3D model view and the part editor window. Entering a cell selects
' and redraws the CAD entities of that row's parts. Double-clicking a row opens partDisplay,
' either for the row's existing part or, in the pro version, for a new part. Part IDs take the
' form "cabinet_part", with both numbers 1-based, and index cabParameterList and then its
' cabPartList. They come from the grid's ID column when headerRowIDTeil is 0 or more, and from
' idsInGrid otherwise.
Imports devDept.Eyeshot
Imports devDept.Geometry
Imports devDept.Eyeshot.Entities
Imports devDept.Graphics

Partial Public Class TelteDex2017
    Inherits DevComponents.DotNetBar.Metro.MetroForm


    Private Sub DataGridView1_DoubleClick(sender As Object, e As MouseEventArgs) Handles DataGridView1.DoubleClick
        ' The e.Y test ignores double-clicks on the column headers.
        If ComboBox2.Text <> useLanguage.Materialschema AndAlso checkVersionOK(202140) AndAlso e.Y > DataGridView1.ColumnHeadersHeight Then
            partDisplay.partActiveIDs = ""
            Dim sp1 As Integer
            Dim sp2 As Integer
            ' A negative headerRowIDTeil means the grid has no ID column, so the IDs come from the
            ' idsInGrid list, aligned to the row index.
            If headerRowIDTeil < 0 Then
                Model1.Entities.ClearSelection()
                If idsInGrid.Count > DataGridView1.CurrentCell.RowIndex And isProVersion Then
                    Dim rowIdx As Integer = DataGridView1.CurrentCell.RowIndex
                    If rowIdx >= 0 Then
                        partDisplay.partActiveIDs = idsInGrid.Item(rowIdx) & ";"
                        ' Only the first ";"-separated ID is opened in the editor, while
                        ' partActiveIDs keeps the whole list. For example, "3_5;3_6" gives sp1=2
                        ' and sp2=4.
                        Dim ids = Split(idsInGrid.Item(rowIdx), ";")
                        Dim nrS = Split(ids(0), "_")
                        If nrS.Length > 1 And ListView2.Visible = False And
                            LabelX12.Visible = False And DataGridView1.Rows.Count > 2 Then
                            sp1 = Val(nrS(0)) - 1
                            sp2 = Val(nrS(1)) - 1
                        End If
                    End If
                End If
            Else
                Dim partNr = Split(DataGridView1(headerRowIDTeil, DataGridView1.CurrentCell.RowIndex).Value, "_")
                partDisplay.partActiveIDs = DataGridView1(headerRowIDTeil, DataGridView1.CurrentCell.RowIndex).Value
                ' The part number parsed above is still used when this clears partActiveIDs.
                ' Clearing it only switches the editor to new-part mode or leaves it unset.
                If idsInGrid.Count <= DataGridView1.CurrentCell.RowIndex Then
                    partDisplay.partActiveIDs = ""
                End If

                If partNr.Length > 1 And ListView2.Visible = False And
                    LabelX12.Visible = False And DataGridView1.Rows.Count > 2 Then
                    sp1 = Val(partNr(0)) - 1
                    sp2 = Val(partNr(1)) - 1
                End If
            End If
            Dim cabPL As New List(Of cabParts)
            ' The current cell must be non-empty, and sp1 must lie within cabParameterList, before
            ' a part is passed to drawPart.
            If sp1 >= 0 AndAlso sp1 < cabParameterList.Count AndAlso cabParameterList(sp1).cabPartList.Count > sp2 And DataGridView1(DataGridView1.CurrentCell.ColumnIndex, DataGridView1.CurrentCell.RowIndex).Value <> "" Then
                cabPL.Add(cabParameterList(sp1).cabPartList(sp2))
            End If
            ' When an active ID is set, the editor works on an existing part: ButtonX3 is shown
            ' and ButtonX13 hidden. The quantity box defaults to "1" unless the grid has a count
            ' column.
            If partDisplay.partActiveIDs <> "" Then
                partDisplay.ButtonX3.Visible = True
                partDisplay.ButtonX13.Visible = False
                partDisplay.TextBoxX38.Enabled = False
                partDisplay.TextBoxX35.Enabled = False
                partDisplay.TextBoxX36.Enabled = False
                partDisplay.TextBoxX37.Enabled = False
                partDisplay.TextBoxX37.Text = "1"
                If headerRowAnzahlTeil >= 0 And DataGridView1.Columns.Count > headerRowAnzahlTeil Then
                    partDisplay.TextBoxX37.Text = DataGridView1(headerRowAnzahlTeil, DataGridView1.CurrentCell.RowIndex).Value
                End If
                partDisplay.TextBoxX35.Enabled = True
                partDisplay.TextBoxX36.Enabled = True
                partDisplay.TextBoxX37.Enabled = True
                If startPelraTo Then
                    partDisplay.TextBoxX38.Enabled = True
                    ' In startPelraTo mode, strEinzelteilMarker is stripped from the TextBoxX38
                    ' text before the user edits it.
                    partDisplay.TextBoxX38.Text = Replace(partDisplay.TextBoxX38.Text, strEinzelteilMarker, "")
                    partDisplay.ButtonX13.Visible = True
                End If

            ElseIf isProVersion Then

                partDisplay.ButtonX13.Visible = True
                partDisplay.ButtonX3.Visible = False
                partDisplay.TextBoxX38.Enabled = True
                partDisplay.TextBoxX38.Text = ""

                partDisplay.TextBoxX35.Enabled = True
                partDisplay.TextBoxX36.Enabled = True
                partDisplay.TextBoxX37.Enabled = True
                partDisplay.TextBoxX37.Text = "1"

                partDisplay.partActiveIDs = "NewPart"
            End If
            partDisplay.SuperTabItem1.Visible = True
            ' The customer variant of startPelraTo hides the second tab and the extra combo boxes,
            ' buttons and text box.
            If startPelraTo And startPelraToCustomer Then
                partDisplay.SuperTabItem2.Visible = False


                partDisplay.ComboBoxEx3.Visible = False
                partDisplay.ComboBoxEx4.Visible = False
                partDisplay.LabelX18.Visible = False
                partDisplay.ComboBoxEx5.Visible = False
                partDisplay.ComboBoxEx6.Visible = False
                partDisplay.LabelX19.Visible = False


                partDisplay.ButtonX1.Visible = False
                partDisplay.ButtonX2.Visible = False
                partDisplay.ButtonX9.Visible = False
                partDisplay.ButtonX6.Visible = False
                partDisplay.ButtonX8.Visible = False
                partDisplay.ButtonX11.Visible = False


                partDisplay.TextBoxX22.Visible = False
                partDisplay.SuperTabItem2.Visible = False
            End If
            ' The count cell may be empty, so the quantity is forced back to "1".
            If partDisplay.TextBoxX37.Text = "" Then
                partDisplay.TextBoxX37.Text = "1"
            End If

            ' TopMost is set around Show so the editor opens in front of this form. It is then
            ' cleared so it does not stay above other windows.
            partDisplay.TopMost = True

            partDisplay.Show()
            partDisplay.TopMost = True
            partDisplay.drawPart(cabPL, 0)
            partDisplay.SuperTabControl1.SelectedTab = partDisplay.SuperTabItem1
            partDisplay.TopMost = False

        End If
    End Sub

    ''' <summary>
    ''' Only changes the model selection and never opens an editor. Rows without a valid ID leave
    ''' the model with nothing selected.
    ''' </summary>
    Private Sub DataGridView1_CellEnter(sender As Object, e As EventArgs) Handles DataGridView1.CellEnter
        If ComboBox2.Text <> useLanguage.Materialschema Then

            If headerRowIDTeil < 0 Then
                Model1.Entities.ClearSelection()
                If idsInGrid.Count > DataGridView1.CurrentCell.RowIndex And checkVersionOK(202140) And isProVersion Then
                    Dim rowIdx As Integer = DataGridView1.CurrentCell.RowIndex
                    If rowIdx >= 0 Then


                        Dim idsEntity = Split(idsInGrid.Item(rowIdx), ";")
                        ' A single row can stand for several parts. Each ID containing "_" selects
                        ' its own CAD entity.
                        For i1 = 0 To idsEntity.Length - 1
                            If idsEntity(i1).Contains("_") Then
                                Dim partNr = Split(idsEntity(i1), "_")
                                Try
                                    ' Each entity sits in its own Try, so a stale or out-of-range
                                    ' ID skips only that part and does not stop the rest of the
                                    ' loop.
                                    Model1.Entities.Item(cabParameterList(Val(partNr(0)) - 1).cabPartList(Val(partNr(1)) - 1).idPartCAD).Selected = True
                                    Model1.Invalidate()
                                Catch ex As Exception
                                End Try

                            End If
                        Next

                    End If
                End If
            Else
                Dim partNr = Split(DataGridView1(headerRowIDTeil, DataGridView1.CurrentCell.RowIndex).Value, "_")
                If partNr.Length > 1 And ListView2.Visible = False And
                    LabelX12.Visible = False And DataGridView1.Rows.Count > 2 And
                    Val(partNr(0)) - 1 < cabParameterList.Count Then
                    ' Both numbers must be at least 1 and within the lists before indexing. For
                    ' example, "0_2" or "2_99" selects nothing, and the previous selection stays.
                    If Val(partNr(0)) > 0 And Val(partNr(1)) > 0 AndAlso Val(partNr(1)) - 1 < cabParameterList(Val(partNr(0)) - 1).cabPartList.Count Then
                        Model1.Entities.ClearSelection()
                        Model1.Entities.Item(cabParameterList(Val(partNr(0)) - 1).cabPartList(Val(partNr(1)) - 1).idPartCAD).Selected = True

                        Model1.Invalidate()
                    End If
                End If

            End If
        End If
    End Sub
End Class
