' Fills ListView1 with the names of material sets from globalVars.cabMaterialsetList that match
' the search text in TextBoxX11 and the thickness text in TextBoxX1, then sets ButtonX1's tooltip
' to shown/total. Both handlers clear the list and rebuild it from scratch on every call, running
' a name or texture search, then a thickness filter, then the display loop. The NEU handler adds
' texture and star-pattern searches, a "K" thickness tolerance and hiding of "$"-wrapped names,
' and takes each icon from the set's stored image index. The ALT handler searches names only and
' draws its own icons into ImageList2.
Imports System.IO
Imports solriBex.globalFunctions

Partial Public Class TelteDex2017
    Inherits DevComponents.DotNetBar.Metro.MetroForm

    Private Sub TextBoxX11NEU_TextChanged(sender As Object, e As EventArgs)
        Dim cabMaterialsetListWork As List(Of Materialsets)
        ' Splitting on "*" gives the search parts, e.g. "eiche*natur" gives two parts, while text
        ' without a star gives one part.
        Dim pattern As String() = Split(TextBoxX11.Text, "*")
        ListView1.Clear()

        ' A "T:" prefix searches textures instead of names: bare "T:" lists every set with
        ' positive thickness, and "T:holz" keeps sets whose texture contains "HOLZ", ignoring
        ' case.
        If TextBoxX11.Text.StartsWith("T:") = True Then
            If TextBoxX11.Text = "T:" Then

                cabMaterialsetListWork = globalVars.cabMaterialsetList.Where(Function(a) a.materialPanelThickness > 0).ToList

            Else

                cabMaterialsetListWork = globalVars.cabMaterialsetList.Where(Function(a) UCase(a.materialPanelTexture).Contains(UCase(Mid(TextBoxX11.Text, 3)))).ToList

            End If

        Else
            ' Only with more than 1111 parts are the matches of each non-empty part concatenated,
            ' so a set matching two parts is listed twice.
            If pattern.Length > 1111 Then

                Dim list3 As New List(Of Materialsets)

                For Each item As String In pattern

                    cabMaterialsetListWork = globalVars.cabMaterialsetList.Where(Function(a) _
                      UCase(a.materialName).Contains(UCase(item)) _
                    ).ToList

                    If cabMaterialsetListWork.Count > 0 And item <> "" Then
                        For Each item1 As Materialsets In cabMaterialsetListWork
                            list3.Add(item1)
                        Next
                    End If
                Next
                cabMaterialsetListWork = list3
            ElseIf pattern.Length > 1 Then

                ' Each pass narrows the previous result, so every part must occur in the name in
                ' any order. An empty part, as from a trailing star, keeps everything because
                ' Contains("") is true.
                Dim list As List(Of Materialsets) = globalVars.cabMaterialsetList
                For Each item As String In pattern

                    list = list.Where(Function(a) _
                      UCase(a.materialName).Contains(UCase(item)) _
                    ).ToList
                Next
                cabMaterialsetListWork = list
            ElseIf TextBoxX11.Text = "" Then
                ' Empty search text lists all sets with a positive panel thickness.
                cabMaterialsetListWork = globalVars.cabMaterialsetList.Where(Function(a) a.materialPanelThickness > 0).ToList
            Else

                ' With startPelraTo the plain search also covers panel name, panel description and
                ' front-edge name.
                If globalVars.startPelraTo = True Then


                    cabMaterialsetListWork = globalVars.cabMaterialsetList.Where(Function(a) _
                            UCase(a.materialName).Contains(UCase(TextBoxX11.Text)) _
                           Or UCase(a.materialPanel.panelName).Contains(UCase(TextBoxX11.Text)) _
                           Or UCase(a.materialPanel.panelDescription).Contains(UCase(TextBoxX11.Text)) _
                           Or UCase(a.materialEdgeFront.edgeName).Contains(UCase(TextBoxX11.Text)) _
                           ).ToList
                Else
                    cabMaterialsetListWork = globalVars.cabMaterialsetList.Where(Function(a) _
                            UCase(a.materialName).Contains(UCase(TextBoxX11.Text)) _
                            Or UCase(a.materialPanel.panelDescription).Contains(UCase(TextBoxX11.Text)) _
                           ).ToList
                End If
            End If
        End If


        Dim cabMaterialsetListThick As List(Of Materialsets)
        If TextBoxX1.Text.Contains("K") Then

            ' Takes the number after the first "K" with comma read as a decimal point, so "K19,2"
            ' gives 19.2.
            Dim thikmat1 = Val(Replace(Mid(TextBoxX1.Text, InStr(TextBoxX1.Text, "K") + 1), ",", "."))

            ' Keeps sets whose thickness minus the K value is below 0.5: for K19, 19.4 passes,
            ' 19.5 does not, and any thinner panel passes.
            cabMaterialsetListThick = cabMaterialsetListWork.Where(Function(a) Val(a.materialPanelThickness - thikmat1) < .5).ToList


        Else


            ' Without a K value and with startPelraTo set, a non-empty ComboBoxEx6 text must also
            ' occur in the name.
            If ComboBoxEx6.Text <> "" And globalVars.startPelraTo = True Then

                cabMaterialsetListThick = cabMaterialsetListWork.Where(Function(a) _
                     UCase(a.materialName).Contains(UCase(ComboBoxEx6.Text)) _
                    ).ToList
            Else
                cabMaterialsetListThick = cabMaterialsetListWork

            End If
        End If


        Dim cabMaterialsetThik As List(Of Materialsets)
        ' A whole number compares with the truncated thickness, so "19" matches 19.0 and 19.8.
        ' Text starting with "K" has Val 0 and falls through to the last branch.
        If Not TextBoxX1.Text.Contains(",") And Not TextBoxX1.Text.Contains(".") And Not TextBoxX1.Text.Contains("K") And TextBoxX1.Text <> "" Then
            cabMaterialsetThik = cabMaterialsetListThick.Where(Function(a) Int(a.materialPanelThickness) = Val(TextBoxX1.Text)).ToList

        ElseIf Val(Replace(TextBoxX1.Text, ",", ".")) > 0 Then
            ' A decimal value such as "18,5" must equal the thickness exactly.
            cabMaterialsetThik = cabMaterialsetListThick.Where(Function(a) a.materialPanelThickness = Val(Replace(TextBoxX1.Text, ",", "."))).ToList
        Else
            ' Every branch builds a new list with ToList, so the Add calls below never change the
            ' global list.
            cabMaterialsetThik = cabMaterialsetListThick.Where(Function(a) a.materialName <> "").ToList
        End If

        If globalVars.startPelraTo = True Then

            ' When startPelraTo is set and no "Kanten löschen" set survived the filters, those sets
            ' are appended from the full list. They therefore show whatever the search.
            Dim cabMaterialsetList4 As List(Of Materialsets) = globalVars.cabMaterialsetList.Where(Function(a) a.materialName.Contains("Kanten löschen")).ToList
            Dim cabMaterialsetList5 As List(Of Materialsets) = cabMaterialsetThik.Where(Function(a) a.materialName.Contains("Kanten löschen")).ToList
            If cabMaterialsetList4.Count > 0 And cabMaterialsetList5.Count = 0 Then

                For Each item1 As Materialsets In cabMaterialsetList4
                    cabMaterialsetThik.Add(item1)
                Next

            End If
        End If

        ' Items are listed in name order, with appended "Kanten löschen" sets sorted in.
        For Each item1 As Materialsets In cabMaterialsetThik.OrderBy(Function(a) a.materialName).ToList
            ' Names both starting and ending with "$" are shown only while CheckBoxX6 is checked.
            If (item1.materialName.StartsWith("$") And item1.materialName.EndsWith("$") And CheckBoxX6.Checked = False) = False Then

                If ((item1.materialName.StartsWith("$") = False Or item1.materialName.EndsWith("$") = False) And CheckBoxX6.Checked = True And ComboBox2.Text = globalVars.useLanguage.Materialschema And False) = False Then

                    ' The icon is the set's own materialImageListID, so the image list must
                    ' already hold those images.
                    ListView1.Items.Add(item1.materialName, item1.materialImageListID)


                End If
            End If
        Next

        ' The tooltip reads shown/total, e.g. "12/340".
        ButtonX1.Tooltip = ListView1.Items.Count & "/" & globalVars.cabMaterialsetList.Count

    End Sub
    ''' <summary>
    ''' Unlike the NEU handler, it matches the search text against names only and has no "K"
    ''' thickness handling.
    ''' </summary>
    Private Sub TextBoxX11ALT_TextChanged(sender As Object, e As EventArgs)
        Dim cabMaterialsetListWork As List(Of Materialsets)

        ListView1.Clear()
        ' The icons are rebuilt with the list, so the image at index n belongs to the n-th item
        ' added.
        ImageList2.Images.Clear()


        If TextBoxX11.Text = "" Then
            cabMaterialsetListWork = globalVars.cabMaterialsetList.Where(Function(a) a.materialPanelThickness > 0).ToList
        Else
            cabMaterialsetListWork = globalVars.cabMaterialsetList.Where(Function(a) _
                    UCase(a.materialName).Contains(UCase(TextBoxX11.Text)) _
                   ).ToList
        End If


        Dim cabMaterialsetThik As List(Of Materialsets)
        If Not TextBoxX1.Text.Contains(",") And Not TextBoxX1.Text.Contains(".") And TextBoxX1.Text <> "" Then
            cabMaterialsetThik = cabMaterialsetListWork.Where(Function(a) Int(a.materialPanelThickness) = Val(TextBoxX1.Text)).ToList

        ElseIf Val(Replace(TextBoxX1.Text, ",", ".")) > 0 Then
            cabMaterialsetThik = cabMaterialsetListWork.Where(Function(a) a.materialPanelThickness = Val(Replace(TextBoxX1.Text, ",", "."))).ToList
        Else
            cabMaterialsetThik = cabMaterialsetListWork.Where(Function(a) a.materialName <> "").ToList
        End If

        Dim backcol1 As Color

        For Each item1 As Materialsets In cabMaterialsetThik
            Dim materialNameWork As String = texturPath & "\" & item1.materialPanelTexture
            ' A texture stored as ".\wood.jpg" becomes texturPath & "\wood.jpg" instead of
            ' containing "\.\".
            materialNameWork = Replace(materialNameWork, "\.\", "\")

            If item1.materialPanelTexture = "" Then

                ' Without a texture, the icon colour is the outside surface colour when it is not
                ' white and not fully transparent. Otherwise the outside veneer colour is used if
                ' the next test passes, and the panel colour if not.
                If (
                        item1.materialSurfaceOutside.surfaceRGB.A <> Color.White.A Or
                        item1.materialSurfaceOutside.surfaceRGB.R <> Color.White.R Or
                        item1.materialSurfaceOutside.surfaceRGB.G <> Color.White.G Or
                        item1.materialSurfaceOutside.surfaceRGB.B <> Color.White.B) And item1.materialSurfaceOutside.surfaceRGB.A <> 0 Then

                    backcol1 = item1.materialSurfaceOutside.surfaceRGB

                Else
                    If (
                          item1.materialVeneerOutside.veneerRGB.A <> Color.White.A Or
                          item1.materialVeneerOutside.veneerRGB.R <> Color.White.R Or
                          item1.materialVeneerOutside.veneerRGB.G <> Color.White.G Or
                          item1.materialVeneerOutside.veneerRGB.B <> Color.White.B) And item1.materialSurfaceOutside.surfaceRGB.A <> 0 Then

                        backcol1 = item1.materialVeneerOutside.veneerRGB

                    Else
                        backcol1 = item1.materialPanel.panelRGB
                    End If
                End If


                ' Only the top-left 50 by 50 pixels of the 64 by 64 bitmap are filled, and the
                ' rest stays transparent.
                Dim bmp1 As New Bitmap(64, 64)
                Dim g As Graphics
                Dim colBack As New SolidBrush(backcol1)
                g = Graphics.FromImage(bmp1)
                g.FillRectangle(colBack, 0, 0, 50, 50)
                g.Dispose()
                colBack.Dispose()
                ImageList2.Images.Add(bmp1)
                disposeBMP(bmp1)


            Else
                If File.Exists(materialNameWork) Then
                    ' Copying into a new Bitmap lets the Using block dispose the loaded image,
                    ' which releases the lock that Bitmap.FromFile holds on the file.
                    Using texImg As Image = Bitmap.FromFile(materialNameWork)
                        ImageList2.Images.Add(New Bitmap(texImg))
                    End Using
                End If

            End If


            ' The item takes the last image added, so when a texture file is missing it shows the
            ' previous item's icon, or index -1 when no image exists yet.
            ListView1.Items.Add(item1.materialName, ImageList2.Images.Count - 1)

        Next

        ButtonX1.Tooltip = ListView1.Items.Count & "/" & globalVars.cabMaterialsetList.Count

    End Sub
End Class
