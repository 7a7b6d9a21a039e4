' Rebuilds the viewport's material collection from cabMaterialsetList and, if asked, the material
' picker (ListView1, with icons in ImageList2), unless the newer routine takes over. Each material
' set resolves to either a texture file or a flat colour. That choice becomes an Eyeshot material
' named after the texture file or an ARGB_ key, added only when getMatByName finds none of that
' name. The set's materialImageListID records the icon index that its list item then uses. After
' the loop, fixed materials (MatHolz, MatRot, MatCA, MatWall, kitchen appliances) and, with
' startBox, one material per Box file are added; load failures are caught step by step and
' reported by message box.
Imports System.IO
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports devDept.Graphics

Partial Public Class TelteDex2017
    Inherits DevComponents.DotNetBar.Metro.MetroForm
    ''' <summary>
    ''' vp receives the materials. fillList decides whether ListView1 gets items, and because of the
    ''' reassignment below it also decides whether icons go into ImageList2.
    ''' </summary>
    Public Sub fillViewportMaterial(vp As devDept.Eyeshot.Model, fillImageList As Boolean, fillList As Boolean) 'ReplaceOK
        ' When the version check passes and the INI key Undo/OldMaterial is not "1",
        ' fillViewportMaterialNeu does all the work and nothing in the Else branch runs.
        If checkVersionOK(202110) = True And INI.Lesen("Undo", "OldMaterial", iniTelteDex) <> "1" Then
            fillViewportMaterialNeu(vp, fillImageList, fillList)
        Else

            Dim mat As New devDept.Graphics.Material()
            Dim newMaterialName2 As String = ""
            Dim texturName As String = ""

            Dim surfaceFarbe2 As Color
            Dim matError As Boolean

            matError = False
            ' A failure while clearing is ignored, so the rebuild continues on whatever collection
            ' remains; the duplicate-name checks below then keep existing names from being added
            ' twice.
            Try
                vp.Materials.Clear()
            Catch ex As Exception
            End Try
            ' MatHolz is only registered further down, after the material set loop, from either
            ' the OSB-Board texture or texturPathAhorn1.
            defaultMat = "MatHolz"
            ' From here on icons are added to ImageList2 exactly when fillList is set, whatever
            ' value was passed as fillImageList.
            fillImageList = fillList

            ' Sorting by materialName gives the list alphabetical order, and icon indices are
            ' handed out in that same order.
            For Each m As Materialsets In cabMaterialsetList.OrderBy(Function(a) a.materialName).ToList

                texturName = ""

                '20200111 abwärtskompatibility: auch prüfen ob Ist noch alt? – also Surface und Verneer Eigenschaften leer sind
                If m.materialSurfaceOutside.surfaceTexture Is Nothing Then m.materialSurfaceOutside.surfaceTexture = ""
                If m.materialVeneerOutside.veneerTexture Is Nothing Then m.materialVeneerOutside.veneerTexture = ""

                ' Priority: outside surface texture, surface colour, veneer texture, veneer
                ' colour, panel texture, panel colour. A colour counts only if its name is set and
                ' it differs from opaque white in some channel. For example, a surface named but
                ' coloured 255/255/255/255 falls through to the veneer checks.
                If m.materialSurfaceOutside.surfaceTexture <> "" Then
                    texturName = m.materialSurfaceOutside.surfaceTexture
                ElseIf m.materialSurfaceOutside.surfaceName IsNot Nothing And (m.materialSurfaceOutside.surfaceRGB.A <> Color.White.A Or m.materialSurfaceOutside.surfaceRGB.R <> Color.White.R Or m.materialSurfaceOutside.surfaceRGB.G <> Color.White.G Or m.materialSurfaceOutside.surfaceRGB.B <> Color.White.B) Then
                    surfaceFarbe2 = m.materialSurfaceOutside.surfaceRGB
                ElseIf m.materialVeneerOutside.veneerTexture <> "" Then
                    texturName = m.materialVeneerOutside.veneerTexture
                ElseIf m.materialVeneerOutside.veneerName IsNot Nothing And (m.materialVeneerOutside.veneerRGB.A <> Color.White.A Or m.materialVeneerOutside.veneerRGB.R <> Color.White.R Or m.materialVeneerOutside.veneerRGB.G <> Color.White.G Or m.materialVeneerOutside.veneerRGB.B <> Color.White.B) Then
                    surfaceFarbe2 = m.materialVeneerOutside.veneerRGB
                ElseIf m.materialPanel.panelTexture <> "" Then
                    texturName = m.materialPanel.panelTexture
                Else
                    surfaceFarbe2 = m.materialPanel.panelRGB
                End If

                ' A fully transparent colour, such as an unset Color with alpha 0, is replaced by
                ' opaque dark grey 255/55/55/55 so the swatch and material stay visible.
                If surfaceFarbe2.A = 0 Then surfaceFarbe2 = Color.FromArgb(255, 55, 55, 55)

                If m.materialName IsNot Nothing AndAlso m.materialName.Contains("Platte") Then
                    newMaterialName2 = newMaterialName2
                End If

                matError = False
                ' An empty texture name means a colour was chosen above; the colour path builds a
                ' plain material plus a painted icon.
                If texturName = "" Then
                    newMaterialName2 = m.materialName
                    ' The name is derived from the channels. For example, colour 255/200/10/0
                    ' gives "ARGB_255_200_10_0", so all sets with the same colour share one
                    ' viewport material.
                    newMaterialName2 = "ARGB_" & surfaceFarbe2.A & "_" & surfaceFarbe2.R & "_" & surfaceFarbe2.G & "_" & surfaceFarbe2.B

                    mat = New devDept.Graphics.Material(newMaterialName2, surfaceFarbe2)
                    mat.Density = 0.0008

                    ' The 64x64 bitmap filled with the colour serves only as the picker icon.
                    Dim bmp As New Bitmap(64, 64)
                    Dim g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(bmp)
                    Dim sb As New SolidBrush(surfaceFarbe2)
                    g.FillRectangle(sb, 0, 0, 64, 64)
                    sb.Dispose()
                    g.Dispose()

                    If getMatByName(vp, newMaterialName2).Count = 0 Then modelMaterialAdd(vp, mat)

                    If fillImageList = True Then
                        ' The bitmap goes through this file only when the file already exists;
                        ' otherwise the in-memory bitmap is added directly. Errors set matError,
                        ' which later keeps the set out of the list.
                        Dim speicherBMP As String = "c:\temp\icon.bmp"
                        If System.IO.File.Exists(speicherBMP) Then
                            Try
                                bmp.Save(speicherBMP)
                                Using img As Image = Image.FromFile(speicherBMP)
                                    ImageList2.Images.Add(New Bitmap(img))
                                End Using
                                ' The icon just added is last in ImageList2, so Count - 1 is its
                                ' index.
                                m.materialImageListID = ImageList2.Images.Count - 1
                            Catch ex As Exception
                                matError = True
                                If iniErrorMessage = "1" Then MsgBox("1 - " & speicherBMP & vbCrLf & ex.Message)
                            End Try
                        Else
                            ImageList2.Images.Add(bmp)
                            m.materialImageListID = ImageList2.Images.Count - 1
                        End If
                    End If
                    disposeBMP(bmp)

                Else
                    ' Example: texturPath "D:\tex" with texture ".\a.jpg" gives "D:\tex\.\a.jpg",
                    ' which collapses to "D:\tex\a.jpg". Backslashes are then converted to the
                    ' platform separator.
                    Dim path As String = texturPath & "\" & texturName
                    path = Replace(path, "\.\", "\").Replace("\"c, IO.Path.DirectorySeparatorChar)
                    ' A missing texture file falls back to the warning image. The material is
                    ' still named after the original texture name.
                    If Not File.Exists(path) Then
                        path = texturPathWarning
                    End If

                    ' If even the warning image is absent, the set gets the shared red "warning"
                    ' material in the Else branch.
                    If File.Exists(path) Then
                        Try
                            ' The material is keyed by texture name, so sets that share a texture
                            ' share one viewport material. It is created with grey ambient, white
                            ' specular, shininess 1.0 and the loaded bitmap.
                            mat = New devDept.Graphics.Material(texturName, Color.FromArgb(100, 100, 100), Color.White, 1.0, CType(Image.FromFile(path, True), Bitmap)) '20201227 damit auch Eigenschaften passen
                            mat.Density = 0.0008
                            ' The second Density assignment is the one that stays on this
                            ' material.
                            mat.Density = 0.0000006

                            ' The units tell Eyeshot how to interpret the density and the texture
                            ' length set below.
                            mat.LinearUnits = linearUnitsType.Millimeters
                            mat.MassUnits = CType(4, massUnitsType)


                            mat.Environment = 0.01F
                            mat.TextureLength = 300 'bedeutet 3,00 m

                            ' A failed image load or material creation sets matError, and the
                            ' optional message names the path and the error.
                            If getMatByName(vp, texturName).Count = 0 Then modelMaterialAdd(vp, mat)
                        Catch ex As Exception
                            matError = True
                            If iniErrorMessage = "1" Then MsgBox("2 - " & path & vbCrLf & ex.Message)
                        End Try

                        ' The icon is read from the file a second time and copied into a new
                        ' Bitmap inside Using, so the file-backed image is released at once.
                        If fillImageList = True Then
                            Try
                                Using img As Image = Image.FromFile(path)
                                    ImageList2.Images.Add(New Bitmap(img))
                                End Using
                                m.materialImageListID = ImageList2.Images.Count - 1
                            Catch ex As Exception
                                matError = True
                                If iniErrorMessage = "1" Then MsgBox("3 - " & path & vbCrLf & ex.Message)
                            End Try
                        End If
                    Else
                        'MaterialPath False
                        mat = New devDept.Graphics.Material("warning", Drawing.Color.Red)
                        mat.Density = 0.0008
                        Dim bmp As New Bitmap(64, 64)
                        Dim g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(bmp)
                        Dim sb As New SolidBrush(Color.Red)
                        ' Only the top-left 50x50 area of the 64x64 icon is painted red.
                        g.FillRectangle(sb, 0, 0, 50, 50)
                        sb.Dispose()
                        g.Dispose()

                        If getMatByName(vp, "warning").Count = 0 Then modelMaterialAdd(vp, mat)
                        If fillImageList = True Then
                            ImageList2.Images.Add(bmp)
                            m.materialImageListID = ImageList2.Images.Count - 1
                        End If
                        disposeBMP(bmp)
                    End If

                End If

                ' When the image list was not filled in this pass, the ID kept from an earlier
                ' fill is still checked against the current ImageList2 count. An out-of-range or
                ' -1 ID keeps the set out of the list.
                If m.materialImageListID = -1 Or m.materialImageListID > ImageList2.Images.Count - 1 Then matError = True

                If fillList = True And matError = False Then
                    ' Names wrapped in "$" are hidden unless CheckBoxX6 is checked.
                    If m.materialName.StartsWith("$") And m.materialName.EndsWith("$") And CheckBoxX6.Checked = False Then

                    ElseIf (CInt((m.materialName.StartsWith("$") = False Or m.materialName.EndsWith("$") = False) And CheckBoxX6.Checked = True And ComboBox2.Text = useLanguage.Materialschema) And 0) <> 0 Then
                    Else
                        ' The image index is passed to Add and also assigned explicitly
                        ' afterwards, so the item shows the set's icon.
                        ListView1.Items.Add(m.materialName, m.materialImageListID)
                        ListView1.Items(ListView1.Items.Count - 1).ImageIndex = m.materialImageListID
                    End If
                End If

            Next
            ' The tooltip shows listed versus total sets. For example, "12/15" means three sets
            ' were hidden or had errors.
            ButtonX1.Tooltip = ListView1.Items.Count & "/" & cabMaterialsetList.Count

            'Viewport
            '20190209 OSB-Board-Bug
            'Virtuelles parametrisches Blöcke 500 x 1000 also 1:2 bedeutet das Bild wird um 45° gedreht!
            'soll aber generell OSB-Board heißen also für alle Material: "OSB-Board" zuweisen und alle überschreiben. Am besten das erste im Material-Ordner und entfernen denn dann passt es so wie man sich das vorstellen wird.
            Dim texturmat As String = "OSB-Board.jpg"
            Try
                ' With startBox and the OSB-Board texture present, MatHolz uses that texture and
                ' each file in the Box folder becomes a material; otherwise MatHolz comes from
                ' texturPathAhorn1.
                If startBox And IO.File.Exists(texturPath & "\" & texturmat) = True Then
                    Dim mat2 As devDept.Graphics.Material

                    If IO.File.Exists(texturPath & "\" & texturmat) = True Then
                        mat2 = New devDept.Graphics.Material("MatHolz", Color.FromArgb(100, 100, 100), Color.White, 1.0, CType(Image.FromFile((texturPath & "\" & texturmat).Replace("\"c, Path.DirectorySeparatorChar), True), Bitmap))
                        mat2.Density = 0.0008
                        If getMatByName(vp, "MatHolz").Count = 0 Then modelMaterialAdd(vp, mat2)
                    End If

                    Dim pathImage As New IO.DirectoryInfo(Application.StartupPath & "\Box")
                    ' Each Box file's name is also its material name. An unreadable file jumps to
                    ' the Catch below and skips the remaining files.
                    For Each fInfo As FileInfo In pathImage.GetFiles

                        Dim pic As String = (Application.StartupPath & "\Box\" & fInfo.Name).Replace("\"c, Path.DirectorySeparatorChar)
                        mat = New devDept.Graphics.Material(fInfo.Name, Color.FromArgb(100, 100, 100), Color.White, 1.0, CType(Image.FromFile(pic, True), Bitmap))
                        mat.Density = 0.0008

                        If getMatByName(vp, fInfo.Name).Count = 0 Then modelMaterialAdd(vp, mat)
                        If fillList Then
                            Using img As Image = Image.FromFile(pic)
                                ImageList2.Images.Add(New Bitmap(img))
                            End Using
                            ' The icon is added even for hidden "$" names, so hidden files still
                            ' use up image list indices.
                            If Not (fInfo.Name.StartsWith("$") And fInfo.Name.EndsWith("$") And CheckBoxX6.Checked = False) Then
                                ListView1.Items.Add(fInfo.Name)
                                ListView1.Items(ListView1.Items.Count - 1).ImageIndex = ImageList2.Images.Count - 1
                            End If
                        End If
                    Next
                Else
                    Dim mat2 As New devDept.Graphics.Material("MatHolz", Color.FromArgb(100, 100, 100), Color.White, 1.0, CType(Image.FromFile(texturPathAhorn1, True), Bitmap))
                    mat2.Density = 0.0008
                    If getMatByName(vp, "MatHolz").Count = 0 Then modelMaterialAdd(vp, mat2)
                End If
            Catch ex As Exception
                ' Any failure in this block shows the texturPathAhorn1 message, including failures
                ' caused by the OSB or Box files.
                MessageBox.Show(New Form With {.TopMost = True}, texturPathAhorn1 & msgNichtGefunden)
            End Try

            ' Each fixed material has its own Try, so one missing image only reports a message and
            ' the remaining materials are still added. The TopMost owner form keeps the message
            ' above the main window.
            Try
                Dim mat3 As New devDept.Graphics.Material("MatRot", Color.FromArgb(100, 100, 100), Color.White, 1.0, CType(Image.FromFile((texturPath & "\" & "rot.jpg").Replace("\"c, Path.DirectorySeparatorChar), True), Bitmap))
                mat3.Density = 0.0008
                If getMatByName(vp, "MatRot").Count = 0 Then modelMaterialAdd(vp, mat3)
            Catch ex As Exception
                MessageBox.Show(New Form With {.TopMost = True}, texturPath & "\" & "rot.jpg" & msgNichtGefunden)
            End Try

            Try
                Dim mat4 As New devDept.Graphics.Material("MatCA", Color.FromArgb(100, 100, 100), Color.White, 1.0, CType(Image.FromFile((texturPath & "\" & "creme.jpg").Replace("\"c, Path.DirectorySeparatorChar), True), Bitmap))
                mat4.Density = 0.0008
                If getMatByName(vp, "MatCA").Count = 0 Then modelMaterialAdd(vp, mat4)
            Catch ex As Exception
                MessageBox.Show(New Form With {.TopMost = True}, texturPath & "\" & "creme.jpg" & msgNichtGefunden)
            End Try
            Try
                Dim mat2 As New devDept.Graphics.Material("MatWall", Color.FromArgb(100, 100, 100), Color.White, 1.0, CType(Image.FromFile((texturPath & "\" & "Backstein_weiss.jpg").Replace("\"c, Path.DirectorySeparatorChar), True), Bitmap))
                mat2.Density = 0.0008
                If getMatByName(vp, "MatWall").Count = 0 Then modelMaterialAdd(vp, mat2)
            Catch ex As Exception
                MessageBox.Show(New Form With {.TopMost = True}, texturPath & "\Kuechen\" & "Backstein_weiss.jpg" & msgNichtGefunden)
            End Try
            Try
                Dim mat5 As New devDept.Graphics.Material("MatOfen", Color.FromArgb(100, 100, 100), Color.White, 1.0, CType(Image.FromFile((texturPath & "\Kuechen\" & "ofen.jpg").Replace("\"c, Path.DirectorySeparatorChar), True), Bitmap))
                mat5.Density = 0.0008
                If getMatByName(vp, "MatOfen").Count = 0 Then modelMaterialAdd(vp, mat5)
            Catch ex As Exception
                MessageBox.Show(New Form With {.TopMost = True}, texturPath & "\Kuechen\" & "ofen.jpg" & msgNichtGefunden)
            End Try

            Try
                Dim mat6 As New devDept.Graphics.Material("MatMikrowelle", Color.FromArgb(100, 100, 100), Color.White, 1.0, CType(Image.FromFile((texturPath & "\Kuechen\" & "mikro.jpg").Replace("\"c, Path.DirectorySeparatorChar), True), Bitmap))
                mat6.Density = 0.0008
                If getMatByName(vp, "MatMikrowelle").Count = 0 Then modelMaterialAdd(vp, mat6)
            Catch ex As Exception
                MessageBox.Show(New Form With {.TopMost = True}, texturPath & "\Kuechen\" & "mikro.jpg" & msgNichtGefunden)
            End Try

            ' The file name with umlaut is tried first, then the ASCII spelling in the inner Try;
            ' a message appears only when both fail.
            Try
                Dim mat7 As New devDept.Graphics.Material("MatSpuehlmaschine", Color.FromArgb(100, 100, 100), Color.White, 1.0, CType(Image.FromFile((texturPath & "\Kuechen\" & "Spülmaschine.jpg").Replace("\"c, Path.DirectorySeparatorChar), True), Bitmap))
                mat7.Density = 0.0008
                If getMatByName(vp, "MatSpuehlmaschine").Count = 0 Then modelMaterialAdd(vp, mat7)
            Catch ex As Exception
                Try
                    Dim mat7 As New devDept.Graphics.Material("MatSpuehlmaschine", Color.FromArgb(100, 100, 100), Color.White, 1.0, CType(Image.FromFile((texturPath & "\Kuechen\" & "Spuelmaschine.jpg").Replace("\"c, Path.DirectorySeparatorChar), True), Bitmap))
                    mat7.Density = 0.0008
                    If getMatByName(vp, "MatSpuehlmaschine").Count = 0 Then modelMaterialAdd(vp, mat7)
                Catch ex2 As Exception
                    MessageBox.Show(New Form With {.TopMost = True}, texturPath & "\Kuechen\" & "Spuelmaschine.jpg" & msgNichtGefunden)
                End Try
            End Try
            ' Same two-step lookup as for the dishwasher: umlaut spelling first, then the ASCII
            ' spelling.
            Try
                Dim mat8 As New devDept.Graphics.Material("MatKuehlschrank", Color.FromArgb(100, 100, 100), Color.White, 1.0, CType(Image.FromFile((texturPath & "\Kuechen\" & "Kühlschrank.jpg").Replace("\"c, Path.DirectorySeparatorChar), True), Bitmap))
                mat8.Density = 0.0008
                If getMatByName(vp, "MatKuehlschrank").Count = 0 Then modelMaterialAdd(vp, mat8)
            Catch ex As Exception
                Try
                    Dim mat8 As New devDept.Graphics.Material("MatKuehlschrank", Color.FromArgb(100, 100, 100), Color.White, 1.0, CType(Image.FromFile((texturPath & "\Kuechen\" & "Kuehlschrank.jpg").Replace("\"c, Path.DirectorySeparatorChar), True), Bitmap))
                    mat8.Density = 0.0008
                    If getMatByName(vp, "MatKuehlschrank").Count = 0 Then modelMaterialAdd(vp, mat8)
                Catch ex2 As Exception
                    MessageBox.Show(New Form With {.TopMost = True}, texturPath & "\Kuechen\" & "Kuehlschrank.jpg" & msgNichtGefunden)
                End Try
            End Try
            Try
                Dim mat9 As New devDept.Graphics.Material("MatHerd", Color.FromArgb(100, 100, 100), Color.White, 1.0, CType(Image.FromFile((texturPath & "\Kuechen\" & "ceran08.jpg").Replace("\"c, Path.DirectorySeparatorChar), True), Bitmap))
                mat9.Density = 0.0008
                If getMatByName(vp, "MatHerd").Count = 0 Then modelMaterialAdd(vp, mat9)
            Catch ex As Exception
                MessageBox.Show(New Form With {.TopMost = True}, texturPath & "\Kuechen\" & "ceran08.jpg" & msgNichtGefunden)
            End Try

            ' MatSpuele is the last fixed material. Like the others, it is skipped with a message
            ' when spuele01.jpg cannot be loaded.
            Try
                Dim mat2 As New devDept.Graphics.Material("MatSpuele", Color.FromArgb(100, 100, 100), Color.White, 1.0, CType(Image.FromFile((texturPath & "\Kuechen\" & "spuele01.jpg").Replace("\"c, Path.DirectorySeparatorChar), True), Bitmap))
                mat2.Density = 0.0008
                If getMatByName(vp, "MatSpuele").Count = 0 Then modelMaterialAdd(vp, mat2)
            Catch ex As Exception
                MessageBox.Show(New Form With {.TopMost = True}, texturPath & "\Kuechen\" & "spuele01.jpg" & msgNichtGefunden)
            End Try

        End If
    End Sub
End Class
