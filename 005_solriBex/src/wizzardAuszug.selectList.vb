' Narrows the drawer catalogue cabCNCDrawersList to the drawers that match a cascade of combo-box
' choices and lists the result in DataGridViewX1. A type change in ComboBoxEx1 first blanks every
' lower combo and id. In partner mode it then calls fillComboBoxBGR; otherwise selectList filters
' level by level and opens only the next hidden combo, and fillGrid shows the result.
' selectListAlt is a fixed-field variant that walks make, family, load capacity, colour,
' open/close and fixture, and stops at the first combo whose text equals its stored str field.
' ComboBoxEx11 and ComboBoxEx12 act as search fields that pick matching items in ComboBoxEx1 and
' ComboBoxEx2, and dataAuszug is the shared result that each filter pass replaces and fillGrid
' reads.
Imports devDept.Eyeshot
Imports devDept.Geometry
Imports System.Linq

Imports System.Drawing.Imaging
Partial Public Class wizzardAuszug
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 1 in partner mode (startPelraTo, whose start reads the partner catalogue, readBGRMDrei): a
    ''' type change fills the combos through fillComboBoxBGR; any other value runs selectList and
    ''' refreshes the grid.
    ''' </summary>
    Dim useBGR As Integer = If(startPelraTo, 1, 0)
    ''' <summary>
    ''' idZargensystem through idOeffnung are all set back to -1 on each ComboBoxEx1 type change,
    ''' before any combo is refilled.
    ''' </summary>
    Dim idZargensystem As Integer
    Dim idSystemhöhe As Integer
    Dim idNennlaenge As Integer
    Dim idFarbe As Integer
    Dim idAnwendung As Integer
    Dim idBelastbarkeit As Integer
    Dim idOeffnung As Integer
    ''' <summary>
    ''' Current filtered result, reassigned by selectList and selectListAlt on each pass and read by
    ''' fillGrid. It must be assigned before fillGrid runs, because fillGrid enumerates it and
    ''' counts it directly.
    ''' </summary>
    Private dataAuszug As List(Of cncDrawers)
    ''' <summary>
    ''' selectListAlt compares each combo against these texts: strNameZargensystem with ComboBoxEx2,
    ''' strBelastbarkeit with 3, strFarbe with 4, strOpenClose with 5 and strFrontbefestigung with
    ''' 10. A match stops the walk, and a filter that leaves no drawers writes the field back into
    ''' its combo. strBauart is only written back into ComboBoxEx1.
    ''' </summary>
    Dim strBauart As String
    Dim strNameZargensystem As String
    Dim strBelastbarkeit As String
    Dim strFarbe As String
    Dim strOpenClose As String
    Dim strFrontbefestigung As String
    ''' <summary>
    ''' Ten entries, indices 0 to 9; a partner-mode type change stores the part of ComboBoxEx1
    ''' before the first slash in entry 0.
    ''' </summary>
    Dim checkStrDrawerIDs(9) As String
    ''' <summary>
    ''' When true, a partner-mode type change makes ComboBoxEx12 visible.
    ''' </summary>
    Dim customerView As Boolean

    ''' <summary>
    ''' ComboBoxEx1 to ComboBoxEx10 are the filter levels, each paired with the LabelX of the same
    ''' number, whose text becomes the key in selectList. ComboBoxEx11 to ComboBoxEx20 form a second
    ''' row, of which 11 and 12 search the items of ComboBoxEx1 and ComboBoxEx2.
    ''' </summary>
    Friend WithEvents DataGridViewX1 As DevComponents.DotNetBar.Controls.DataGridViewX
    Friend WithEvents ComboBoxEx1 As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ComboBoxEx2 As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ComboBoxEx3 As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ComboBoxEx4 As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ComboBoxEx5 As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ComboBoxEx6 As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents LabelX7 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ComboBoxEx7 As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents LabelX8 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ComboBoxEx8 As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents LabelX9 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ComboBoxEx9 As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents LabelX10 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ComboBoxEx10 As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ComboBoxEx11 As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ComboBoxEx12 As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ComboBoxEx13 As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ComboBoxEx14 As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ComboBoxEx15 As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ComboBoxEx16 As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ComboBoxEx17 As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ComboBoxEx18 As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ComboBoxEx19 As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ComboBoxEx20 As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents LabelX11 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX12 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents LabelX13 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button

    ''' <summary>
    ''' Rebuilds the grid from dataAuszug: clears all rows, then adds one row per drawer. The cells
    ''' go in the fixed order family, system height, load capacity, min depth, colour, open/close
    ''' and fixture, which the grid columns must follow.
    ''' </summary>
    Private Sub fillGrid()
        DataGridViewX1.Rows.Clear()
        For Each auszug As cncDrawers In dataAuszug
            ' row(6) declares indices 0 to 6, so each row has seven cells.
            Dim row(6) As String
            row(0) = auszug.drawerFamilyName
            row(1) = auszug.drawerSystemHeight
            row(2) = auszug.drawerLoadCapacity
            row(3) = auszug.drawerMinDepth
            row(4) = auszug.drawerColor
            row(5) = auszug.drawerOpenClose
            row(6) = auszug.drawerFixture
            DataGridViewX1.Rows.Add(row)
        Next
        ' The caption shows matches over catalogue size; for example, 12 of 340 drawers gives
        ' "Auszug wählen (12/340 )".
        Me.Text = "Auszug wählen (" & dataAuszug.Count & "/" & cabCNCDrawersList.Count & " )"

    End Sub
    ''' <summary>
    ''' Filters the catalogue through the combos from top to bottom and opens the next level.
    ''' ComboBoxEx1 always filters, and every visible ComboBoxEx2–10 narrows the result further. The
    ''' first hidden one is filled through fillComboBox and shown, while every hidden one after it
    ''' stays hidden and is emptied.
    ''' </summary>
    Private Sub selectList()

        ' Records whether this pass has already opened a combo, so at most one new level appears
        ' per call.
        Dim bChoosing As Boolean
        Dim findstring As New DrawerFilter

        bChoosing = False
        ' The key is the label text and the combo text joined by "=" inside semicolons; for
        ' example, label "Bauart" with choice "Zargensystem" gives ";Bauart=Zargensystem;". How a
        ' drawer matches it is decided by DrawerFilter.findall.
        findstring.selectionname = ";" & LabelX1.Text & "=" & ComboBoxEx1.Text & ";"

        ' The first filter starts from the whole global list; each later one chains on dataAuszug,
        ' reusing the same findstring with a new key.
        dataAuszug = globalVars.cabCNCDrawersList.Where(AddressOf findstring.findall).ToList

        ' After a type change, ComboBoxEx2–10 are all hidden. This pass therefore filters by
        ' ComboBoxEx1 alone, fills and shows ComboBoxEx2, and hides and clears ComboBoxEx3–10.
        If ComboBoxEx2.Visible Then
            findstring.selectionname = ";" & LabelX2.Text & "=" & ComboBoxEx2.Text & ";"

            dataAuszug = dataAuszug.Where(AddressOf findstring.findall).ToList
        Else
            ' fillComboBox gets the level index, one less than the combo number, and is called
            ' only after the visible combos above have already narrowed dataAuszug.
            If bChoosing = False Then
                fillComboBox(1)
                ComboBoxEx2.Visible = True
                bChoosing = True
            Else
                ' Reached only after an earlier level was opened in this same pass, so every level
                ' below the newly shown combo loses its items.
                ComboBoxEx2.Visible = False
                ComboBoxEx2.Items.Clear()
            End If
        End If
        ' The same pattern repeats per level. A combo shown in this pass is not used as a filter
        ' until the next call, since its visibility was checked before it was shown.
        If ComboBoxEx3.Visible Then

            findstring.selectionname = ";" & LabelX3.Text & "=" & ComboBoxEx3.Text & ";"
            dataAuszug = dataAuszug.Where(AddressOf findstring.findall).ToList
        Else
            If bChoosing = False Then
                fillComboBox(2)
                ComboBoxEx3.Visible = True
                bChoosing = True
            Else
                ComboBoxEx3.Visible = False
                ComboBoxEx3.Items.Clear()
            End If
        End If

        If ComboBoxEx4.Visible Then

            findstring.selectionname = ";" & LabelX4.Text & "=" & ComboBoxEx4.Text & ";"
            dataAuszug = dataAuszug.Where(AddressOf findstring.findall).ToList
        Else
            If bChoosing = False Then
                fillComboBox(3)
                ComboBoxEx4.Visible = True
                bChoosing = True
            Else
                ComboBoxEx4.Visible = False
                ComboBoxEx4.Items.Clear()
            End If
        End If


        If ComboBoxEx5.Visible Then

            findstring.selectionname = ";" & LabelX5.Text & "=" & ComboBoxEx5.Text & ";"
            dataAuszug = dataAuszug.Where(AddressOf findstring.findall).ToList
        Else
            If bChoosing = False Then
                fillComboBox(4)
                ComboBoxEx5.Visible = True
                bChoosing = True
            Else
                ComboBoxEx5.Visible = False
                ComboBoxEx5.Items.Clear()
            End If
        End If
        If ComboBoxEx6.Visible Then

            findstring.selectionname = ";" & LabelX6.Text & "=" & ComboBoxEx6.Text & ";"
            dataAuszug = dataAuszug.Where(AddressOf findstring.findall).ToList
        Else
            If bChoosing = False Then
                fillComboBox(5)
                ComboBoxEx6.Visible = True
                bChoosing = True
            Else
                ComboBoxEx6.Visible = False
                ComboBoxEx6.Items.Clear()
            End If
        End If
        If ComboBoxEx7.Visible Then

            findstring.selectionname = ";" & LabelX7.Text & "=" & ComboBoxEx7.Text & ";"
            dataAuszug = dataAuszug.Where(AddressOf findstring.findall).ToList
        Else
            If bChoosing = False Then
                fillComboBox(6)
                ComboBoxEx7.Visible = True
                bChoosing = True
            Else
                ComboBoxEx7.Visible = False
                ComboBoxEx7.Items.Clear()
            End If
        End If

        If ComboBoxEx8.Visible Then

            findstring.selectionname = ";" & LabelX8.Text & "=" & ComboBoxEx8.Text & ";"
            dataAuszug = dataAuszug.Where(AddressOf findstring.findall).ToList
        Else
            If bChoosing = False Then
                fillComboBox(7)
                ComboBoxEx8.Visible = True
                bChoosing = True
            Else
                ComboBoxEx8.Visible = False
                ComboBoxEx8.Items.Clear()
            End If
        End If

        If ComboBoxEx9.Visible Then

            findstring.selectionname = ";" & LabelX9.Text & "=" & ComboBoxEx9.Text & ";"
            dataAuszug = dataAuszug.Where(AddressOf findstring.findall).ToList
        Else
            If bChoosing = False Then
                fillComboBox(8)
                ComboBoxEx9.Visible = True
                bChoosing = True
            Else
                ComboBoxEx9.Visible = False
                ComboBoxEx9.Items.Clear()
            End If
        End If
        ' Last level; nothing below ComboBoxEx10 is filtered or opened here.
        If ComboBoxEx10.Visible Then

            findstring.selectionname = ";" & LabelX10.Text & "=" & ComboBoxEx10.Text & ";"
            dataAuszug = dataAuszug.Where(AddressOf findstring.findall).ToList
        Else
            If bChoosing = False Then
                fillComboBox(9)
                ComboBoxEx10.Visible = True
                bChoosing = True
            Else
                ComboBoxEx10.Visible = False
                ComboBoxEx10.Items.Clear()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Fixed-field cascade that hides ComboBoxEx2–5 and 10, then filters by make, family, load
    ''' capacity, colour, open/close and fixture, showing each combo as it is reached. At each
    ''' level, a combo whose text equals its str field ends the walk with Exit Sub, leaving that
    ''' combo visible and the lower ones hidden. Otherwise the level filters, and if no drawer is
    ''' left the field is written back into the combo and nothing deeper is shown.
    ''' </summary>
    Private Sub selectListAlt()
        ComboBoxEx2.Visible = False
        ComboBoxEx3.Visible = False
        ComboBoxEx4.Visible = False
        ComboBoxEx5.Visible = False
        ComboBoxEx10.Visible = False

        ' Starts from the global list itself, and stays on it when ComboBoxEx1 holds neither type
        ' text, so no make filter applies.
        dataAuszug = cabCNCDrawersList
        ' "Holzschubkasten" keeps make 1 and "Zargensystem" keeps make 2.
        If ComboBoxEx1.Text <> "" And ComboBoxEx1.Text = "Holzschubkasten" Then
            dataAuszug = dataAuszug.Where(Function(a As cncDrawers) a.drawerMake = 1).ToList
        ElseIf ComboBoxEx1.Text <> "" And ComboBoxEx1.Text = "Zargensystem" Then
            dataAuszug = dataAuszug.Where(Function(a As cncDrawers) a.drawerMake = 2).ToList
        End If
        ComboBoxEx1.UseCustomBackColor = True
        ' An empty result after the make filter puts strBauart back into ComboBoxEx1 and ends the
        ' walk.
        If dataAuszug.Count = 0 Then
            ComboBoxEx1.Visible = True
            ComboBoxEx1.Text = strBauart
        Else
            ComboBoxEx1.Visible = True
            ' Example: with ComboBoxEx1 "Zargensystem" and ComboBoxEx2 equal to
            ' strNameZargensystem, dataAuszug keeps the make-2 drawers, ComboBoxEx2 is shown, and
            ' the sub returns with levels 3, 4, 5 and 10 hidden.
            If ComboBoxEx2.Text <> strNameZargensystem Then
                dataAuszug = dataAuszug.Where(Function(a As cncDrawers) a.drawerFamilyName = ComboBoxEx2.Text).ToList
            Else
                ComboBoxEx2.Text = strNameZargensystem
                ComboBoxEx2.Visible = True
                Exit Sub
            End If
            ComboBoxEx2.UseCustomBackColor = True
            ' A family name that no drawer has empties the list, so ComboBoxEx2 reverts to
            ' strNameZargensystem and no deeper combo is shown.
            If dataAuszug.Count = 0 Then
                ComboBoxEx2.Visible = True
                ComboBoxEx2.Text = strNameZargensystem
            Else
                ComboBoxEx2.Visible = True
                If ComboBoxEx3.Text <> strBelastbarkeit Then
                    dataAuszug = dataAuszug.Where(Function(a As cncDrawers) a.drawerLoadCapacity = ComboBoxEx3.Text).ToList
                Else
                    ComboBoxEx3.Text = strBelastbarkeit
                    ComboBoxEx3.Visible = True
                    Exit Sub
                End If
                ComboBoxEx3.UseCustomBackColor = True
                If dataAuszug.Count = 0 Then
                    ComboBoxEx3.Visible = True
                    ComboBoxEx3.Text = strBelastbarkeit
                Else
                    ComboBoxEx3.Visible = True
                    If ComboBoxEx4.Text <> strFarbe Then
                        dataAuszug = dataAuszug.Where(Function(a As cncDrawers) a.drawerColor = ComboBoxEx4.Text).ToList
                    Else
                        ComboBoxEx4.Text = strFarbe
                        ComboBoxEx4.Visible = True
                        Exit Sub
                    End If
                    ComboBoxEx4.UseCustomBackColor = True
                    If dataAuszug.Count = 0 Then
                        ComboBoxEx4.Visible = True
                        ComboBoxEx4.Text = strFarbe
                    Else
                        ComboBoxEx4.Visible = True
                        If ComboBoxEx5.Text <> strOpenClose Then
                            dataAuszug = dataAuszug.Where(Function(a As cncDrawers) a.drawerOpenClose = ComboBoxEx5.Text).ToList
                        Else
                            ComboBoxEx5.Text = strOpenClose
                            ComboBoxEx5.Visible = True
                            Exit Sub
                        End If
                        ComboBoxEx5.UseCustomBackColor = True
                        If dataAuszug.Count = 0 Then
                            ComboBoxEx5.Visible = True
                            ComboBoxEx5.Text = strOpenClose
                        Else
                            ComboBoxEx5.Visible = True
                            ' Fixture is read from ComboBoxEx10, so ComboBoxEx6 to ComboBoxEx9
                            ' play no part in this walk.
                            If ComboBoxEx10.Text <> strFrontbefestigung Then
                                dataAuszug = dataAuszug.Where(Function(a As cncDrawers) a.drawerFixture = ComboBoxEx10.Text).ToList
                            Else
                                ComboBoxEx10.Text = strFrontbefestigung
                                ComboBoxEx10.Visible = True
                                Exit Sub
                            End If
                            ComboBoxEx10.UseCustomBackColor = True
                            If dataAuszug.Count = 0 Then
                                ComboBoxEx10.Visible = True
                                ComboBoxEx10.Text = strFrontbefestigung
                            Else
                                ' All six levels matched: every reached combo is visible, and
                                ' dataAuszug holds the drawers matching all of them.
                                ComboBoxEx10.Visible = True
                            End If
                        End If
                    End If
                End If

            End If

        End If
    End Sub

    ''' <summary>
    ''' Picks the ComboBoxEx1 item that contains the typed text anywhere. The loop does not stop at
    ''' a hit, so the last matching item wins; for example, "12" matches both "12/A" and "112/B" and
    ''' selects "112/B". Empty text changes nothing.
    ''' </summary>
    Private Sub ComboBoxEx11_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxEx11.SelectedIndexChanged
        For a = 0 To ComboBoxEx1.Items.Count - 1
            If ComboBoxEx1.Items(a).Contains(ComboBoxEx11.Text) = True Then
                If ComboBoxEx11.Text <> "" Then
                    ' Setting the text can select that item and so run
                    ' ComboBoxEx1_SelectedIndexChanged, which resets all lower levels.
                    ComboBoxEx1.Text = ComboBoxEx1.Items(a)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Type change: empties and hides ComboBoxEx2–10, hides ComboBoxEx13–20 and resets the id
    ''' fields, all before refilling. The refill for the new type therefore never sees choices left
    ''' over from the previous type.
    ''' </summary>
    Private Sub ComboBoxEx1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxEx1.SelectedIndexChanged

        ComboBoxEx2.Items.Clear()
        ComboBoxEx3.Items.Clear()
        ComboBoxEx4.Items.Clear()
        ComboBoxEx5.Items.Clear()
        ComboBoxEx6.Items.Clear()
        ComboBoxEx7.Items.Clear()
        ComboBoxEx8.Items.Clear()
        ComboBoxEx9.Items.Clear()
        ComboBoxEx10.Items.Clear()

        ComboBoxEx2.Visible = False
        ComboBoxEx3.Visible = False
        ComboBoxEx4.Visible = False
        ComboBoxEx5.Visible = False
        ComboBoxEx6.Visible = False
        ComboBoxEx7.Visible = False
        ComboBoxEx8.Visible = False
        ComboBoxEx9.Visible = False
        ComboBoxEx10.Visible = False

        ComboBoxEx13.Visible = False
        ComboBoxEx14.Visible = False
        ComboBoxEx15.Visible = False
        ComboBoxEx16.Visible = False
        ComboBoxEx17.Visible = False
        ComboBoxEx18.Visible = False
        ComboBoxEx19.Visible = False
        ComboBoxEx20.Visible = False
        ComboBoxEx2.Text = ""
        ComboBoxEx3.Text = ""
        ComboBoxEx4.Text = ""
        ComboBoxEx5.Text = ""
        ComboBoxEx6.Text = ""
        ComboBoxEx7.Text = ""
        ComboBoxEx8.Text = ""
        ComboBoxEx9.Text = ""
        ComboBoxEx10.Text = ""

        idZargensystem = -1
        idSystemhöhe = -1
        idNennlaenge = -1
        idFarbe = -1
        idAnwendung = -1
        idBelastbarkeit = -1
        idOeffnung = -1
        ' Partner mode passes the leading number of the type text, read by Val, to
        ' fillComboBoxBGR: "12/Name" gives 12, and a text with no leading digits gives 0.
        If useBGR = 1 Then
            fillComboBoxBGR(0, CInt(Val(ComboBoxEx1.Text)))

            ' Bauart abgleich
            Dim words As String() = Split(ComboBoxEx1.Text, "/")
            If words.Length > 0 Then

                ' Entry 0 takes the part before the first slash, e.g. "12/Name" gives "12".
                checkStrDrawerIDs(0) = words(0)
                ' Writing the prefix into the ComboBoxEx11 search field can raise that combo's
                ' SelectedIndexChanged handler, which looks the prefix up in ComboBoxEx1 again.
                ComboBoxEx11.Text = words(0)
                If customerView Then
                    ComboBoxEx12.Visible = True
                End If
            Else
                checkStrDrawerIDs(0) = ""
                checkStrDrawerIDs(1) = ""
                checkStrDrawerIDs(2) = ""
                checkStrDrawerIDs(3) = ""
                checkStrDrawerIDs(4) = ""
                checkStrDrawerIDs(5) = ""
                checkStrDrawerIDs(6) = ""
                checkStrDrawerIDs(7) = ""
                checkStrDrawerIDs(8) = ""
                checkStrDrawerIDs(9) = ""
                ComboBoxEx2.Text = ""
                ComboBoxEx3.Text = ""
                ComboBoxEx4.Text = ""
                ComboBoxEx5.Text = ""
                ComboBoxEx6.Text = ""
                ComboBoxEx7.Text = ""
                ComboBoxEx8.Text = ""
                ComboBoxEx9.Text = ""
                ComboBoxEx10.Text = ""

                ComboBoxEx3.Visible = False
                ComboBoxEx4.Visible = False
                ComboBoxEx5.Visible = False
                ComboBoxEx6.Visible = False
                ComboBoxEx7.Visible = False
                ComboBoxEx8.Visible = False
                ComboBoxEx9.Visible = False
                ComboBoxEx10.Visible = False

                ComboBoxEx13.Visible = False
                ComboBoxEx14.Visible = False
                ComboBoxEx15.Visible = False
                ComboBoxEx16.Visible = False
                ComboBoxEx17.Visible = False
                ComboBoxEx18.Visible = False
                ComboBoxEx19.Visible = False
                ComboBoxEx20.Visible = False

                Dim awords As String() = Split(ComboBoxEx1.Text, "/")
                If awords.Length > 1 Then
                    ComboBoxEx11.Text = awords(1)
                Else
                    ComboBoxEx11.Text = ComboBoxEx1.Text
                End If
                ComboBoxEx12.Text = ""
                ComboBoxEx13.Text = ""
                ComboBoxEx14.Text = ""
                ComboBoxEx15.Text = ""
                ComboBoxEx16.Text = ""
                ComboBoxEx17.Text = ""
                ComboBoxEx18.Text = ""
                ComboBoxEx19.Text = ""
                ComboBoxEx20.Text = ""


            End If

        Else
            ' The filtered list is built before fillGrid runs, since fillGrid only displays
            ' whatever dataAuszug holds at that moment.
            selectList()
            fillGrid()
        End If


        ' Clears stale second-row texts: each hidden combo among ComboBoxEx13–20 empties itself
        ' and the combo before it. For example, with ComboBoxEx12 shown for customerView but
        ' ComboBoxEx13 still hidden, ComboBoxEx12 is emptied as well. This runs only when a type
        ' is chosen.
        If ComboBoxEx1.Text <> "" Then
            ' A hidden ComboBoxEx12, as when customerView is false, loses its text.
            If ComboBoxEx12.Visible = False Then
                ComboBoxEx12.Text = ""
            End If


            If ComboBoxEx13.Visible = False Then
                ComboBoxEx12.Text = ""
                ComboBoxEx13.Text = ""
            End If
            If ComboBoxEx14.Visible = False Then
                ComboBoxEx13.Text = ""
                ComboBoxEx14.Text = ""
            End If
            If ComboBoxEx15.Visible = False Then
                ComboBoxEx14.Text = ""
                ComboBoxEx15.Text = ""
            End If
            If ComboBoxEx16.Visible = False Then
                ComboBoxEx15.Text = ""
                ComboBoxEx16.Text = ""
            End If


            If ComboBoxEx17.Visible = False Then
                ComboBoxEx16.Text = ""
                ComboBoxEx17.Text = ""
            End If
            If ComboBoxEx18.Visible = False Then
                ComboBoxEx17.Text = ""
                ComboBoxEx18.Text = ""
            End If
            If ComboBoxEx19.Visible = False Then
                ComboBoxEx18.Text = ""
                ComboBoxEx19.Text = ""
            End If

            If ComboBoxEx20.Visible = False Then
                ComboBoxEx19.Text = ""
                ComboBoxEx20.Text = ""
            End If

        End If

    End Sub

    ''' <summary>
    ''' Selects a ComboBoxEx2 item from the ComboBoxEx12 text. Empty text picks the first item;
    ''' otherwise the text must appear between two slashes, so "40" matches "A/40/B" but not
    ''' "A/140/B", and the last such item wins.
    ''' </summary>
    Private Sub ComboBoxEx12_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxEx12.SelectedIndexChanged

        ' With empty text and no items the Else branch runs, but its loop has nothing to check, so
        ' nothing changes.
        If ComboBoxEx12.Text = "" And ComboBoxEx2.Items.Count > 0 Then
            ComboBoxEx2.Text = ComboBoxEx2.Items(0)
        Else
            For a = 0 To ComboBoxEx2.Items.Count - 1
                If ComboBoxEx2.Items(a).Contains("/" & ComboBoxEx12.Text & "/") = True Then
                    ' Without this check an empty text would match any item that holds "//".
                    If ComboBoxEx12.Text <> "" Then
                        ComboBoxEx2.Text = ComboBoxEx2.Items(a)
                    End If
                End If
            Next
        End If
    End Sub

End Class
