' Builds the Eyeshot model's material table and, optionally, the material thumbnails and list
' entries, then fills the component library list from a folder of files. fillViewportMaterialNeu
' empties vp.Materials and walks cabMaterialsetList sorted by name. For each set it picks either a
' texture file or a solid colour, adds one shared model material under a derived name, appends a
' thumbnail to ImageList2 and stores that image's index in the set. It then adds the box,
' highlight and kitchen materials, each loaded separately so that one missing file does not stop
' the rest. fillLibrary lists library files filtered by TextBoxX21, with PNG thumbnails drawn from
' ImageList1.
Option Explicit On
Option Strict On
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry 'needed for arc '
Imports devDept.Graphics
Imports devDept.Serialization
Imports System.IO
Partial Class TelteDex2017
    Inherits DevComponents.DotNetBar.Metro.MetroForm

    ''materialvariablen

    ''' <summary>
    ''' Fügt die Tableeinträge zum Model hinzu.
    ''' </summary>
    ''' <param name="vp">Das Model.</param>
    Public Sub fillViewportMaterialNeu(ByVal vp As devDept.Eyeshot.Model, ByVal fillImageList As Boolean, ByVal fillList As Boolean)
        Dim surfaceRGB As Color
        Dim mat As New Material
        Dim matName As String = ""
        Dim text As String = ""
        Dim bmpError As Boolean = False

        ''Clear Table Einträge
        Try
            ' The table is emptied before rebuilding, so the getMatByName checks below only guard
            ' against duplicates created within this run.
            vp.Materials.Clear()
        Catch ex As Exception
        End Try
        ' This name matches the "MatHolz" material that the box section near the end always tries
        ' to create, from either the OSB texture or texturPathAhorn1.
        Me.defaultMat = "MatHolz"
        ' With no thumbnails loaded, materialImageListID values would point at nothing, so the
        ' image list is forced to refill whatever the caller passed.
        If ImageList2.Images.Count = 0 Then
            fillImageList = True
        End If

        ' The INI value replaces m3DummyStr only when it is non-empty; otherwise the existing
        ' value stays. Panels whose panelName equals it get the front-edge texture below.
        If INI.Lesen("PelraTo", "DummyName", iniTelteDex) <> "" Then
            m3DummyStr = INI.Lesen("PelraTo", "DummyName", iniTelteDex)
        End If

        'MATERIAL.list - Import
        For Each m As Materialsets In cabMaterialsetList.OrderBy(Function(a) a.materialName).ToList
            ' An empty text selects the solid-colour branch below. surfaceRGB is reset per
            ' set, so it falls back to the default colour unless a branch assigns it.
            text = ""
            surfaceRGB = Nothing

            If m.materialSurfaceOutside.surfaceTexture Is Nothing Then
                m.materialSurfaceOutside.surfaceTexture = ""
            End If

            If m.materialVeneerOutside.veneerTexture Is Nothing Then
                m.materialVeneerOutside.veneerTexture = ""
            End If

            ' Source priority is outside surface texture, outside surface colour, veneer texture,
            ' veneer colour, then panel texture or colour. A colour counts only when it differs
            ' from opaque white, so a surface set to ARGB 255,255,255,255 falls through to the
            ' veneer checks.
            If m.materialSurfaceOutside.surfaceTexture <> "" Then
                text = m.materialSurfaceOutside.surfaceTexture

            ElseIf m.materialSurfaceOutside.surfaceName IsNot Nothing And
                   (m.materialSurfaceOutside.surfaceRGB.A <> Color.White.A Or
                    m.materialSurfaceOutside.surfaceRGB.R <> Color.White.R Or
                    m.materialSurfaceOutside.surfaceRGB.G <> Color.White.G Or
                    m.materialSurfaceOutside.surfaceRGB.B <> Color.White.B) Then
                surfaceRGB = m.materialSurfaceOutside.surfaceRGB

            ElseIf m.materialVeneerOutside.veneerTexture <> "" Then
                text = m.materialVeneerOutside.veneerTexture

            ElseIf m.materialVeneerOutside.veneerName IsNot Nothing And
                   (m.materialVeneerOutside.veneerRGB.A <> Color.White.A Or
                    m.materialVeneerOutside.veneerRGB.R <> Color.White.R Or
                    m.materialVeneerOutside.veneerRGB.G <> Color.White.G Or
                    m.materialVeneerOutside.veneerRGB.B <> Color.White.B) Then
                surfaceRGB = m.materialVeneerOutside.veneerRGB

            ElseIf m.materialPanel IsNot Nothing Then
                If m.materialPanel.panelTexture <> "" Then
                    text = m.materialPanel.panelTexture
                Else
                    surfaceRGB = m.materialPanel.panelRGB
                End If
            End If

            'schützenschwarz
            If surfaceRGB.A = 0 Then
                surfaceRGB = Color.FromArgb(255, 55, 55, 55)
            End If
            If m.materialName IsNot Nothing AndAlso m.materialName.Contains("Platte") Then
                matName = matName
            End If
            bmpError = False
            '.dcmp 3Drei-Kante:
            If startPelraTo AndAlso m.materialPanel IsNot Nothing AndAlso m.materialPanel.panelName = m3DummyStr Then
                If m.materialEdgeFront.edgeTexture Is Nothing Then m.materialEdgeFront.edgeTexture = ""
                text = m.materialEdgeFront.edgeTexture
                If text = "" And File.Exists(texturPath & "\Dummy.jpg") Then
                    ' The leading ".\" is collapsed by the "\.\" replacement when the source path
                    ' is built.
                    text = ".\Dummy.jpg"
                End If
            End If


            If text = "" Then
                '''' Surface RGB
                matName = m.materialName

                ' The name comes from the colour alone, so every set with the same colour shares
                ' one model material. For example, the fallback colour gives "ARGB_255_55_55_55".
                ' The materialName assignment just above is overwritten here.
                matName = "ARGB_" & surfaceRGB.A & "_" & surfaceRGB.R & "_" & surfaceRGB.G & "_" & surfaceRGB.B
                mat = New Material(matName, surfaceRGB)
                mat.Density = 0.0008 '0,8kg/dm^3

                'ImageList2
                Dim bmp As New Bitmap(64, 64)
                Dim g As Drawing.Graphics = Drawing.Graphics.FromImage(bmp)
                Dim myBrush As New SolidBrush(surfaceRGB)
                ' Only the top-left 50x50 area is painted; the rest of the 64x64 thumbnail keeps
                ' the new bitmap's transparent pixels.
                g.FillRectangle(myBrush, 0, 0, 50, 50)
                myBrush.Dispose()
                g.Dispose()

                If getMatByName(vp, matName).Count = 0 Then modelMaterialAdd(vp, mat)
                If fillImageList Then
                    ' The swatch goes through this file only when the file already exists. It is
                    ' saved there and reloaded, and a copy is made inside Using so the file is
                    ' released before the next set overwrites it.
                    Dim bmpPath As String = "c:\temp\icon.bmp"
                    If File.Exists(bmpPath) Then
                        Try
                            bmp.Save(bmpPath)
                            Using img As Image = Image.FromFile(bmpPath)
                                ImageList2.Images.Add(New Bitmap(img))
                            End Using
                            ' The ID is the index of the image just appended, which is the last
                            ' one.
                            m.materialImageListID = ImageList2.Images.Count - 1
                        Catch ex As Exception
                            bmpError = True
                            If iniErrorMessage = "1" Then MsgBox("1 - " & bmpPath & vbNewLine & ex.Message)
                        End Try
                    Else
                        ImageList2.Images.Add(bmp)
                        m.materialImageListID = ImageList2.Images.Count - 1
                    End If
                End If
                disposeBMP(bmp)
            Else
                ''''' Surface mit Textur
                Dim sourceFile As String = texturPath & "\" & text
                ' texturPath & "\" & ".\Dummy.jpg" first has its "\.\" reduced to "\", then every
                ' backslash is turned into the platform's directory separator.
                sourceFile = Replace(sourceFile, "\.\", "\", 1, -1, CompareMethod.Binary).Replace("\"c, Path.DirectorySeparatorChar)
                ' A missing texture falls back to the warning image, but the material is still
                ' named after the requested texture text.
                If Not File.Exists(sourceFile) Then
                    sourceFile = texturPathWarning
                End If

                If File.Exists(sourceFile) Then
                    Dim bmp As Bitmap = CType(Bitmap.FromFile(sourceFile, True), System.Drawing.Bitmap)
                    Try
                        ' The material is keyed by texture text, so sets that use the same texture
                        ' file share one model material.
                        mat = New Material(text, System.Drawing.Color.FromArgb(100, 100, 100), System.Drawing.Color.White, 1.0F, bmp)
                        mat.Density = 0.0008 '0,8kg/dm^3
                        If getMatByName(vp, text).Count = 0 Then modelMaterialAdd(vp, mat)
                    Catch ex As Exception
                        bmpError = True
                        If iniErrorMessage = "1" Then MsgBox("2 - " & sourceFile & vbNewLine & ex.Message)
                    End Try


                    If fillImageList Then
                        Try
                            ImageList2.Images.Add(bmp)
                            m.materialImageListID = ImageList2.Images.Count - 1
                        Catch ex As Exception
                            bmpError = True
                            If iniErrorMessage = "1" Then MsgBox("3 - " & sourceFile & vbNewLine & ex.Message)
                        End Try
                    End If
                    disposeBMP(bmp)
                Else
                    ''mit warning
                    mat = New Material("warning", System.Drawing.Color.Red)
                    mat.Density = 0.0008 '0,8kg/dm^3
                    Dim bmp As New Bitmap(64, 64)
                    Dim g As Drawing.Graphics = Drawing.Graphics.FromImage(bmp)
                    Dim myBrush As New SolidBrush(System.Drawing.Color.Red)
                    g.FillRectangle(myBrush, 0, 0, 50, 50)
                    myBrush.Dispose()
                    g.Dispose()

                    If getMatByName(vp, "warning").Count = 0 Then modelMaterialAdd(vp, mat)
                    If fillImageList Then
                        ImageList2.Images.Add(bmp)
                        m.materialImageListID = ImageList2.Images.Count - 1
                    End If
                    disposeBMP(bmp)
                End If
            End If
            ' Sets without a usable thumbnail index are kept out of the lists. For example, with 3
            ' images an ID of 3 exceeds the last index 2 and sets bmpError. An ID of -1 does the
            ' same.
            If m.materialImageListID = -1 Or m.materialImageListID > ImageList2.Images.Count - 1 Then bmpError = True
            If fillList And Not bmpError Then
                ' Names wrapped in "$" on both ends are hidden unless CheckBoxX6 is checked.
                If m.materialName.StartsWith("$") And m.materialName.EndsWith("$") And CheckBoxX6.Checked = False Then
                    'ignorieren
                Else
                    ' List entries are added only once useLanguage has been set.
                    If Not useLanguage Is Nothing Then
                        If Not ((Not m.materialName.StartsWith("$") Or Not m.materialName.EndsWith("$")) And CheckBoxX6.Checked And ComboBox2.Text = useLanguage.Materialschema And False) Then
                            ' The image index ties each list row to the thumbnail recorded in the
                            ' set.
                            ListView1.Items.Add(m.materialName, m.materialImageListID)

                            ' MaterialSelection gets the same row only when checkVersionOK passes
                            ' for the given argument.
                            If checkVersionOK(202316) Then MaterialSelection.ListView1.Items.Add(m.materialName, m.materialImageListID)

                        End If
                    End If
                End If
            End If
        Next
        ' The tooltip shows list rows against the number of material sets, for example "40/45"
        ' when five were hidden or lacked a thumbnail.
        ButtonX1.Tooltip = ListView1.Items.Count & "/" & cabMaterialsetList.Count

        'Box
        Dim boxMaterial As String = "OSB-Board.jpg"
        Try
            ' With startBox set and the OSB texture present, MatHolz uses that texture and every
            ' JPG or BMP in the startup Box folder becomes a material named after its file.
            ' Otherwise MatHolz falls back to texturPathAhorn1.
            If startBox And File.Exists(texturPath & "\" & boxMaterial) Then
                If File.Exists(texturPath & "\" & boxMaterial) Then
                    Dim MatHolz As Material = New Material("MatHolz", Color.FromArgb(100, 100, 100), Color.White, 1.0F, CType(Bitmap.FromFile((texturPath & "\" & boxMaterial).Replace("\"c, Path.DirectorySeparatorChar), True), System.Drawing.Bitmap))
                    MatHolz.Density = 0.0008 '0,8kg/dm^3
                    If getMatByName(vp, "MatHolz").Count = 0 Then modelMaterialAdd(vp, MatHolz)
                End If
                Dim di_appDirectory As DirectoryInfo = New DirectoryInfo(Application.StartupPath & "\Box")
                Dim riFiles() As IO.FileInfo = di_appDirectory.GetFiles()
                For Each riFile As IO.FileInfo In riFiles
                    ' The extension test is case-insensitive because the name is upper-cased
                    ' first.
                    If riFile.Name.ToUpper.EndsWith(".JPG") Or riFile.Name.ToUpper.EndsWith(".BMP") Then
                        Dim boxMaterialFile As String = (Application.StartupPath & "\Box\" & riFile.Name).Replace("\"c, Path.DirectorySeparatorChar)
                        mat = New Material(riFile.Name, Color.FromArgb(100, 100, 100), Color.White, 1.0F, CType(Bitmap.FromFile(boxMaterialFile, True), System.Drawing.Bitmap))
                        mat.Density = 0.0008 '0,8kg/dm^3
                        If getMatByName(vp, riFile.Name).Count = 0 Then modelMaterialAdd(vp, mat)

                        ' Box thumbnails follow fillList here, not fillImageList. The image is
                        ' copied inside Using so the file is not held open.
                        If fillList Then
                            Using img As Image = Image.FromFile(boxMaterialFile)
                                ImageList2.Images.Add(New Bitmap(img))
                            End Using
                            ListView1.Items.Add(riFile.Name)
                            ListView1.Items.Item(ListView1.Items.Count - 1).ImageIndex = ImageList2.Images.Count - 1
                        End If
                    End If
                Next riFile
            Else
                Dim MatHolz As Material = New Material("MatHolz", Color.FromArgb(100, 100, 100), Color.White, 1.0F, CType(Bitmap.FromFile(texturPathAhorn1, True), System.Drawing.Bitmap))
                MatHolz.Density = 0.0008 '0,8kg/dm^3
                If getMatByName(vp, "MatHolz").Count = 0 Then modelMaterialAdd(vp, MatHolz)
            End If
        Catch ex As Exception
            ' A failure is reported only outside box mode, and the message names texturPathAhorn1,
            ' which that path loads.
            If startBox = False Then
                MessageBox.Show(New Form With {.TopMost = True}, texturPathAhorn1 & cabConstants.msgNichtGefunden)
            End If
        End Try
        ' Each fixed material has its own Try, so a missing texture shows its message and the
        ' following materials are still added.
        Try
            Dim MatRot As Material = New Material("MatRot", Color.FromArgb(100, 100, 100), Color.White, 1.0F, CType(Bitmap.FromFile((texturPath & "\rot.jpg").Replace("\"c, Path.DirectorySeparatorChar), True), System.Drawing.Bitmap))
            MatRot.Density = 0.0008 '0,8kg/dm^3
            If getMatByName(vp, "MatRot").Count = 0 Then modelMaterialAdd(vp, MatRot)
        Catch ex As Exception
            MessageBox.Show(New Form With {.TopMost = True}, texturPath & "\rot.jpg" & cabConstants.msgNichtGefunden)
        End Try
        Try
            Dim MatCA As Material = New Material("MatCA", Color.FromArgb(100, 100, 100), Color.White, 1.0F, CType(Bitmap.FromFile((texturPath & "\creme.jpg").Replace("\"c, Path.DirectorySeparatorChar), True), System.Drawing.Bitmap))
            MatCA.Density = 0.0008 '0,8kg/dm^3
            If getMatByName(vp, "MatCA").Count = 0 Then modelMaterialAdd(vp, MatCA)
        Catch ex As Exception
            MessageBox.Show(New Form With {.TopMost = True}, texturPath & "\creme.jpg" & cabConstants.msgNichtGefunden)
        End Try


        'Kücheneinrichtung
        Try
            Dim MatWall As Material = New Material("MatWall", Color.FromArgb(100, 100, 100), Color.White, 1.0F, CType(Bitmap.FromFile((texturPath & "\Backstein_weiss.jpg").Replace("\"c, Path.DirectorySeparatorChar), True), System.Drawing.Bitmap))
            MatWall.Density = 0.0008 '0,8kg/dm^3
            If getMatByName(vp, "MatWall").Count = 0 Then modelMaterialAdd(vp, MatWall)
        Catch ex As Exception
            MessageBox.Show(New Form With {.TopMost = True}, texturPath & "\Kuechen\Backstein_weiss.jpg" & cabConstants.msgNichtGefunden)
        End Try
        Try
            Dim MatOfen As Material = New Material("MatOfen", Color.FromArgb(100, 100, 100), Color.White, 1.0F, CType(Bitmap.FromFile((texturPath & "\Kuechen\ofen.jpg").Replace("\"c, Path.DirectorySeparatorChar), True), System.Drawing.Bitmap))
            MatOfen.Density = 0.0008 '0,8kg/dm^3
            If getMatByName(vp, "MatOfen").Count = 0 Then modelMaterialAdd(vp, MatOfen)
        Catch ex As Exception
            MessageBox.Show(New Form With {.TopMost = True}, texturPath & "\Kuechen\ofen.jpg" & cabConstants.msgNichtGefunden)
        End Try
        Try
            Dim MatMikrowelle As Material = New Material("MatMikrowelle", Color.FromArgb(100, 100, 100), Color.White, 1.0F, CType(Bitmap.FromFile((texturPath & "\Kuechen\mikro.jpg").Replace("\"c, Path.DirectorySeparatorChar), True), System.Drawing.Bitmap))
            MatMikrowelle.Density = 0.0008 '0,8kg/dm^3
            If getMatByName(vp, "MatMikrowelle").Count = 0 Then modelMaterialAdd(vp, MatMikrowelle)
        Catch ex As Exception
            MessageBox.Show(New Form With {.TopMost = True}, texturPath & "\Kuechen\mikro.jpg" & cabConstants.msgNichtGefunden)
        End Try
        Try
            ' The umlaut file name is tried first; on any failure the transliterated name is
            ' tried, and the message appears only if both fail.
            Dim MatSpuehlmaschine As Material = New Material("MatSpuehlmaschine", Color.FromArgb(100, 100, 100), Color.White, 1.0F, CType(Bitmap.FromFile((texturPath & "\Kuechen\Spülmaschine.jpg").Replace("\"c, Path.DirectorySeparatorChar), True), System.Drawing.Bitmap))
            MatSpuehlmaschine.Density = 0.0008 '0,8kg/dm^3
            If getMatByName(vp, "MatSpuehlmaschine").Count = 0 Then modelMaterialAdd(vp, MatSpuehlmaschine)
        Catch ex As Exception
            Try
                Dim MatSpuehlmaschine As Material = New Material("MatSpuehlmaschine", Color.FromArgb(100, 100, 100), Color.White, 1.0F, CType(Bitmap.FromFile((texturPath & "\Kuechen\Spuelmaschine.jpg").Replace("\"c, Path.DirectorySeparatorChar), True), System.Drawing.Bitmap))
                MatSpuehlmaschine.Density = 0.0008 '0,8kg/dm^3
                If getMatByName(vp, "MatSpuehlmaschine").Count = 0 Then modelMaterialAdd(vp, MatSpuehlmaschine)
            Catch exx As Exception
                MessageBox.Show(New Form With {.TopMost = True}, texturPath & "\Kuechen\Spuelmaschine.jpg" & cabConstants.msgNichtGefunden)
            End Try
        End Try
        Try
            ' Same two-step lookup as the dishwasher texture: the umlaut name first, then the
            ' transliterated one.
            Dim MatKuehlschrank As Material = New Material("MatKuehlschrank", Color.FromArgb(100, 100, 100), Color.White, 1.0F, CType(Bitmap.FromFile((texturPath & "\Kuechen\Kühlschrank.jpg").Replace("\"c, Path.DirectorySeparatorChar), True), System.Drawing.Bitmap))
            MatKuehlschrank.Density = 0.0008 '0,8kg/dm^3
            If getMatByName(vp, "MatKuehlschrank").Count = 0 Then modelMaterialAdd(vp, MatKuehlschrank)
        Catch ex As Exception
            Try
                Dim MatKuehlschrank As Material = New Material("MatKuehlschrank", Color.FromArgb(100, 100, 100), Color.White, 1.0F, CType(Bitmap.FromFile((texturPath & "\Kuechen\Kuehlschrank.jpg").Replace("\"c, Path.DirectorySeparatorChar), True), System.Drawing.Bitmap))
                MatKuehlschrank.Density = 0.0008 '0,8kg/dm^3
                If getMatByName(vp, "MatKuehlschrank").Count = 0 Then modelMaterialAdd(vp, MatKuehlschrank)
            Catch exx As Exception
                MessageBox.Show(New Form With {.TopMost = True}, texturPath & "\Kuechen\Kuehlschrank.jpg" & cabConstants.msgNichtGefunden)
            End Try
        End Try
        Try
            Dim MatHerd As Material = New Material("MatHerd", Color.FromArgb(100, 100, 100), Color.White, 1.0F, CType(Bitmap.FromFile((texturPath & "\Kuechen\ceran08.jpg").Replace("\"c, Path.DirectorySeparatorChar), True), System.Drawing.Bitmap))
            MatHerd.Density = 0.0008 '0,8kg/dm^3
            If getMatByName(vp, "MatHerd").Count = 0 Then modelMaterialAdd(vp, MatHerd)
        Catch ex As Exception
            MessageBox.Show(New Form With {.TopMost = True}, texturPath & "\Kuechen\ceran08.jpg" & cabConstants.msgNichtGefunden)
        End Try
        Try
            Dim MatSpuele As Material = New Material("MatSpuele", Color.FromArgb(100, 100, 100), Color.White, 1.0F, CType(Bitmap.FromFile((texturPath & "\Kuechen\spuele01.jpg").Replace("\"c, Path.DirectorySeparatorChar), True), System.Drawing.Bitmap))
            MatSpuele.Density = 0.0008 '0,8kg/dm^3
            If getMatByName(vp, "MatSpuele").Count = 0 Then modelMaterialAdd(vp, MatSpuele)
        Catch ex As Exception
            MessageBox.Show(New Form With {.TopMost = True}, texturPath & "\Kuechen\spuele01.jpg" & cabConstants.msgNichtGefunden)
        End Try
    End Sub


    ''' <summary>
    ''' The hinge or drawer library is filled first, and the general library listing below then
    ''' always runs as well.
    ''' </summary>
    Public Sub fillLibrary()
        If ComboBox3.Text = "Hinges" Then
            fillLibraryHinges()
        ElseIf ComboBox3.Text = "Drawers" Then
            fillLibraryDrawers()
        End If

        Me.bibPath = bibBasePath
        Dim c As String = bibBasePath

        ' Without the library folder the button is hidden and the list is left unchanged.
        If Not IO.Directory.Exists(c) Then
            Me.ButtonX6.Visible = False
            Exit Sub
        End If

        'Displaydata
        With Label2
            ' The label sits 3 pixels to the right of the filter box and shows the folder being
            ' listed.
            .Left = TextBoxX21.Left + TextBoxX21.Width + 3
            .Top = TextBoxX21.Top + 2
            .Text = c
        End With

        'Listview2 = Bibliothekskomponenten
        ListView2.Items.Clear()
        ImageList1.Images.Clear()
        ' Image index 0 is the placeholder for files without a thumbnail. It uses the warning
        ' image, or a blank 64x64 bitmap if that cannot be loaded.
        Try
            ImageList1.Images.Add(Image.FromFile(Me.texturPathWarning))
        Catch ex As Exception
            ImageList1.Images.Add(New Bitmap(64, 64))
        End Try

        ' Three red squares form a "..." icon at index 1 for the first list row.
        Dim bmp As New Bitmap(64, 64)
        Dim g As Drawing.Graphics = Drawing.Graphics.FromImage(bmp)
        Dim myBrush As New SolidBrush(Color.Red)
        g.FillRectangle(myBrush, 10, 30, 8, 8)
        g.FillRectangle(myBrush, 28, 30, 8, 8)
        g.FillRectangle(myBrush, 46, 30, 8, 8)
        myBrush.Dispose()
        g.Dispose()
        Try
            ImageList1.Images.Add(bmp)
            ListView2.Items.Add("...")
            ListView2.Items(ListView2.Items.Count - 1).ImageIndex = ImageList1.Images.Count - 1
        Catch ex As Exception
        End Try
        disposeBMP(bmp)

        For Each f As String In Directory.GetFiles(c)
            Dim f_low As String = f.ToLower
            ' The last element of the backslash split is the file name, used for both filtering
            ' and display.
            Dim f_Array() As String = Split(f_low, "\")
            Dim filtertext As String = TextBoxX21.Text.ToUpper
            ' The extension test checks only the ending "tc3d", without a dot. The filter is
            ' case-insensitive, and an empty filter lets every such file through.
            If f_low.EndsWith("tc3d") And (f_Array.Last.ToUpper.Contains(filtertext) Or filtertext = "") Then
                ' A PNG with the same base name serves as the thumbnail. If it fails to load, the
                ' file is left out of the list entirely.
                If File.Exists(IO.Path.ChangeExtension(f_low, ".png")) Then
                    Try
                        Using img As Image = Image.FromFile(IO.Path.ChangeExtension(f_low, ".png"))
                            ImageList1.Images.Add(New Bitmap(img))
                        End Using
                        ListView2.Items.Add(f_Array.Last)
                        ListView2.Items.Item(ListView2.Items.Count - 1).ImageIndex = ImageList1.Images.Count - 1
                    Catch ex As Exception
                    End Try
                Else
                    ListView2.Items.Add(f_Array.Last)
                    ' Files without a PNG show the placeholder at index 0.
                    ListView2.Items(ListView2.Items.Count - 1).ImageIndex = 0
                End If
            End If
        Next
    End Sub

End Class
