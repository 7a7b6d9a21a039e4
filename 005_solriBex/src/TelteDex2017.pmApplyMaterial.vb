Imports DevComponents.Editors
Imports DevComponents.Editors.DateTimeAdv
Imports DevComponents.AdvTree
Imports devDept.CreativeCOP
Imports devDept.Eyeshot.Entities
Imports devDept.Data
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Control
Imports devDept.Eyeshot.Labels
Imports devDept.Graphics
Imports devDept.Serialization
Imports devDept.Geometry
Imports System.IO
Imports DevComponents.WinForms

Partial Class TelteDex2017
    Inherits DevComponents.DotNetBar.Metro.MetroForm

    ''' <summary>
    ''' The `pm` parameter is late-bound as `Object`, so `Rotate` and the call to
    ''' `pmAndpbApplyMaterial` are resolved at run time. `scaleX` and `scaleY` are passed by value,
    ''' so the normalisation below does not reach the caller.
    ''' </summary>
    Public Sub pmApplyMaterial(pm As Object, partOrientation As String, panelNameUsed As String, panelLX As [Double], panelLY As [Double], panelLZ As [Double],
                               panelTexture As [String], panelAreaID As Integer, panelName As String, grainRotated As Boolean, Optional scaleX As [Double] = 1, Optional scaleY As [Double] = 1)
        Dim rotatterWall As Boolean = True

        Dim panelTexture1 As [String] = panelTexture
        ' The method gives up only when both the given texture file and the warning texture are
        ' missing. Because the checked path is the raw argument, a material name that is not a
        ' file, or an empty one, still needs the warning texture to get past this point.
        If System.IO.File.Exists(panelTexture1) = False And System.IO.File.Exists(texturPathWarning) = False Then
            Exit Sub
        End If

        ' An empty name falls back to the default wood material `MatHolz`, which is built from
        ' `texturPathAhorn1`.
        If panelTexture1 = "" Then
            panelTexture1 = "MatHolz"
        End If

        panelTexture1 = replaceMaterialName(panelTexture1)

        ' In real OBJ export any texture scaling is dropped.
        If globalVars.exportOBJreal = True And (scaleX <> 1.0 Or scaleY <> 1.0) Then
            scaleX = 1.0
            scaleY = 1.0
        End If
        ' A vertical-only stretch is turned into a horizontal shrink. For example scaleX 1 and
        ' scaleY 4 become scaleX 0.25 and scaleY 1. A scaleY of 1 or less is left unchanged.
        If scaleX = 1.0 And scaleY > 1.0 Then
            scaleX = 1.0 / scaleY
            scaleY = 1.0
        End If

        ' Lookup is an exact, case-sensitive name match. Only the first match is used later on.
        Dim vModelMaterials = Model1.Materials.Cast(Of devDept.Graphics.Material).Where(Function(p1) p1.Name = panelTexture1).ToList

        If vModelMaterials.Count = 0 Then
            Dim materialNew1 As New Material()

            ' `panelTexture2` keeps the name from `replaceMaterialName`. Files found on disk
            ' register under this name, and the name is restored for applying at the end of this
            ' branch.
            Dim panelTexture2 As [String] = panelTexture1

            panelTexture1 = replaceMaterialNameBack(panelTexture1)

            ' The three built-in names build their materials directly. A load failure only shows a
            ' message, and the method still goes on to apply the name.
            If panelTexture1 = "MatHolz" Then
                Try
                    Dim materialNew As New Material("MatHolz", Color.FromArgb(100, 100, 100), Color.White, 1, DirectCast(Bitmap.FromFile(texturPathAhorn1, True), Bitmap))
                    materialNew.Density = 8 / 10000
                    modelMaterialAdd(Model1, materialNew)
                Catch ex As Exception
                    MessageBox.Show(New Form() With {.TopMost = True}, texturPathAhorn1 & cabConstants.msgNichtGefunden)
                End Try
            ElseIf panelTexture1 = "MatWall" Then
                Try
                    Dim materialNew As New Material("MatWall", Color.FromArgb(100, 100, 100), Color.White, 1, DirectCast(Bitmap.FromFile(texturPath & "\Backstein_weiss.jpg", True), Bitmap))
                    materialNew.Density = 8 / 10000
                    modelMaterialAdd(Model1, materialNew)
                Catch ex As Exception
                    MessageBox.Show(New Form() With {.TopMost = True}, texturPath & "\Backstein_weiss.jpg" & cabConstants.msgNichtGefunden)
                End Try
            ElseIf panelTexture1 = "ZargeGray" Then
                Try
                    Dim materialNew As New Material("ZargeGray", Color.FromArgb(100, 100, 100))
                    materialNew.Density = 8 / 10000
                    modelMaterialAdd(Model1, materialNew)
                Catch ex As Exception
                    MessageBox.Show(New Form() With {.TopMost = True}, texturPath & "\Backstein_weiss.jpg" & cabConstants.msgNichtGefunden)
                End Try
            Else
                ' Bare file names are made relative. For example "Eiche.jpg" becomes
                ' ".\Eiche.jpg", and `Mid(..., 2)` then appends "\Eiche.jpg" to
                ' `globalVars.texturePathName`.
                If panelTexture1.Contains(".\") = False And panelTexture1.Contains(":\") = False Then
                    panelTexture1 = ".\" & panelTexture1
                End If

                If panelTexture1.StartsWith(".\") = True Then
                    Dim filenameMat As [String] = globalVars.texturePathName & Mid(panelTexture1, 2)
                    If File.Exists(filenameMat) Then
                        materialNew1 = New Material(panelTexture2, Color.FromArgb(100, 100, 100), Color.White, 1, DirectCast(Bitmap.FromFile(filenameMat, True), Bitmap))
                    Else
                        ' When the texture file is missing, the warning texture is registered
                        ' under the material name and the panel is left without a material on this
                        ' call. A later call with the same name finds the material in the cache
                        ' and applies it.
                        If File.Exists(texturPathWarning) Then
                            materialNew1 = New Material(panelTexture2, Color.FromArgb(100, 100, 100), Color.White, 1, DirectCast(Bitmap.FromFile(texturPathWarning, True), Bitmap))
                            materialNew1.Density = 8 / 10000
                            modelMaterialAdd(Model1, materialNew1)
                        End If
                        Exit Sub
                    End If
                Else
                    If File.Exists(panelTexture1) Then
                        materialNew1 = New Material(panelTexture2, Color.FromArgb(100, 100, 100), Color.White, 1, DirectCast(Bitmap.FromFile(panelTexture1, True), Bitmap))
                    Else
                        If File.Exists(texturPathWarning) Then
                            materialNew1 = New Material(panelTexture2, Color.FromArgb(100, 100, 100), Color.White, 1, DirectCast(Bitmap.FromFile(texturPathWarning, True), Bitmap))
                            materialNew1.Density = 8 / 10000
                            modelMaterialAdd(Model1, materialNew1)
                        End If
                        Exit Sub
                    End If
                End If

                ' Every material created here gets density 8/10000 = 0.0008.
                materialNew1.Density = 8 / 10000
                modelMaterialAdd(Model1, materialNew1)
                panelTexture1 = panelTexture2
            End If
        Else
            ' For names starting with "ARGB", the second underscore-separated field is compared
            ' with 101. Below 101 the texture is removed and the diffuse becomes grey with alpha
            ' 60. This happens only while a texture image is still attached, so repeated calls
            ' don't change it again.
            Dim nameMat2 As String() = Split(panelTexture1.ToUpper, "_")
            If panelTexture1.StartsWith("ARGB") And nameMat2.Count > 1 Then
                If nameMat2(1) < 101 And vModelMaterials(0).TextureImage IsNot Nothing Then
                    vModelMaterials(0).Diffuse = Color.FromArgb(60, 123, 123, 123)
                    vModelMaterials(0).TextureImage = Nothing
                    vModelMaterials(0).Texture.Dispose()
                End If
            Else
                ' Names containing "_GLAS_", "_GLAS1_" or "_GLAS2_" (any case) become see-through
                ' grey instead of textured.
                If panelTexture1.ToUpper.Contains("_GLAS_") Or panelTexture1.ToUpper.Contains("_GLAS1_") Or panelTexture1.ToUpper.Contains("_GLAS2_") Then
                    vModelMaterials(0).Diffuse = Color.FromArgb(60, 123, 123, 123)
                    vModelMaterials(0).TextureImage = Nothing
                    vModelMaterials(0).Texture.Dispose()
                End If
            End If
        End If

        ' Fillings in box start mode only get their material registered; nothing is applied to
        ' `pm`.
        If globalVars.startBox And panelName = cabConstants.nameFilling Then
            Exit Sub
        End If

        ' Horizontal panels rotate about Z. Cooktop and sink panels, ceiling, floor and wall are
        ' excluded, and so are areas whose `idSubAreaprop` is not 0 or 10; those fall through to
        ' the checks below.
        If partOrientation = "XY" Or partOrientation = "YX" Then
            If panelNameUsed <> cabConstants.nameHerd And panelNameUsed <> cabConstants.nameSpuele And
            ((globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(panelAreaID).idSubAreaprop = 0 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(panelAreaID).idSubAreaprop = 10)) _
                And ' Arbeitsplatte berücksichtigen
            panelName <> cabConstants.nameCeiling _
                And panelName <> cabConstants.nameFloor _
                And panelName <> cabConstants.nameWall Then
                ' The grain stays unrotated when the wall value is 0 and the grain flag is set, or
                ' when the wall value is positive and the flag is not set.
                If (globalVars.cabParameterList(globalVars.cabParameterActive).cabWall = 0 And grainRotated = True) Or (globalVars.cabParameterList(globalVars.cabParameterActive).cabWall > 0 And
                    grainRotated = False) Then
                    If globalVars.startPelraTo = True Or rotatterWall = True Then
                        pmAndpbApplyMaterial(pm, panelTexture1, 1, scaleX, scaleY)
                    Else
                        If panelLX < panelLY Then
                            pm.Rotate(-Math.PI / 2, New Vector3D(0, 0, 1))
                            pmAndpbApplyMaterial(pm, panelTexture1, 1, scaleX, scaleY)
                            pm.Rotate(Math.PI / 2, New Vector3D(0, 0, 1))
                        Else
                            pmAndpbApplyMaterial(pm, panelTexture1, 1, scaleX, scaleY)
                        End If
                    End If
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabWall = 1 And grainRotated = True Then
                    pm.Rotate(-Math.PI / 2, New Vector3D(0, 0, 1))
                    pmAndpbApplyMaterial(pm, panelTexture1, 1, scaleX, scaleY)
                    pm.Rotate(Math.PI / 2, New Vector3D(0, 0, 1))
                Else
                    If globalVars.startPelraTo = True Or rotatterWall = True Then
                        pm.Rotate(Math.PI / 2, New Vector3D(0, 0, 1))
                        pmAndpbApplyMaterial(pm, panelTexture1, 1, scaleX, scaleY)
                        pm.Rotate(-Math.PI / 2, New Vector3D(0, 0, 1))
                    Else
                        If panelLX > panelLY Then
                            pm.Rotate(Math.PI / 2, New Vector3D(0, 0, 1))
                            pmAndpbApplyMaterial(pm, panelTexture1, 1, scaleX, scaleY)
                            pm.Rotate(-Math.PI / 2, New Vector3D(0, 0, 1))
                        Else
                            pmAndpbApplyMaterial(pm, panelTexture1, 1, scaleX, scaleY)
                        End If
                    End If
                End If
                ' Each XY case returns here, so a horizontal panel never reaches the later
                ' orientation checks.
                Exit Sub
            End If
        End If

        ' Falttür Rotation
        If (partOrientation = "XZ" Or partOrientation = "ZX" Or partOrientation = "XYZ" And panelName = cabConstants.nameSockel) And
         (globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(panelAreaID).idSubAreaprop = 0 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(panelAreaID).idSubAreaprop = 10) Then
            ' In the condition above, `And` binds tighter than `Or`, so it matches XZ, ZX, or XYZ
            ' only for the plinth. Frame, plinth, rail, rail "__VV"/"__HH" and the upper and lower
            ' fascia panels turn 90° about Y when LZ < LX or when LX and LY are both 0. With the
            ' grain flag set the angle is 0 instead.
            If ((panelNameUsed = cabConstants.nameFrame) Or (panelNameUsed = cabConstants.nameSockel) Or
            (panelNameUsed = cabConstants.nameRail) Or (panelNameUsed = cabConstants.nameRail & "__VV") Or (panelNameUsed = cabConstants.nameRail & "__HH") Or (panelNameUsed = cabConstants.nameBlendeOben) Or (panelNameUsed = cabConstants.nameBlendeUnten)) _
                                   And (panelLZ < panelLX Or (panelLX = 0 And panelLY = 0)) Then
                Dim rot As Double = Math.PI / 2
                ' Bei grainNotRotated muss das Teil gedreht werden, da Texturstruktur in Eyeshot anders erwartet wird.
                ' D.H. Struktur in X Richtung, d.h. Bei Breite größer Höhe erwartet Eyeshot die Struktur in Y während sie im Programm in X ist.
                ' Bei Material Holz kommt Aufrufer aber bereits mit grainRotated something weniger anders, so grainNotRoteted jetzt immer 90 Grad braucht.
                If grainRotated = True Then
                    rot = 0
                End If

                pm.Rotate(rot, New Vector3D(0, 1, 0))
                pmAndpbApplyMaterial(pm, panelTexture1, 1, scaleX, scaleY)
                pm.Rotate(-rot, New Vector3D(0, 1, 0))
            Else

                ' Drawer box fronts and backs follow the same Y-axis rule. Panels whose name
                ' starts with "frontRR" always turn about X, and all others turn about Y only when
                ' the grain flag is set.
                If (panelName = cabConstants.nameDrawerboxFront Or panelName = cabConstants.nameDrawerboxBack) Then
                    Dim rot As Double = Math.PI / 2
                    If grainRotated = True Then
                        rot = 0
                    End If
                    pm.Rotate(rot, New Vector3D(0, 1, 0))
                    pmAndpbApplyMaterial(pm, panelTexture1, 1, scaleX, scaleY)
                    pm.Rotate(-rot, New Vector3D(0, 1, 0))
                ElseIf panelName.StartsWith("frontRR") Then
                    pm.Rotate(Math.PI / 2, New Vector3D(1, 0, 0))
                    pmAndpbApplyMaterial(pm, panelTexture1, 1, scaleX, scaleY)
                    pm.Rotate(-Math.PI / 2, New Vector3D(1, 0, 0))
                Else
                    If grainRotated = True Then
                        pm.Rotate(Math.PI / 2, New Vector3D(0, 1, 0))
                        pmAndpbApplyMaterial(pm, panelTexture1, 1, scaleX, scaleY)
                        pm.Rotate(-Math.PI / 2, New Vector3D(0, 1, 0))
                    Else
                        pmAndpbApplyMaterial(pm, panelTexture1, 1, scaleX, scaleY)
                    End If
                End If


            End If
            Exit Sub
        End If


        ' Falttür Rotation
        If (partOrientation = "YZ" Or partOrientation = "ZY") And (globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(panelAreaID).idSubAreaprop = 0 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(panelAreaID).idSubAreaprop = 10) Then
            ' For side-facing YZ panels, a set grain flag or the upper fascia gives 90° about Y.
            ' Frame or plinth with LZ < LY get 0 instead, and drawer box sides are applied
            ' unrotated and return at once.
            If grainRotated = True Or (grainRotated = False And panelNameUsed = cabConstants.nameBlendeOben) Then
                Dim rot As Double = Math.PI / 2
                If (panelNameUsed = cabConstants.nameFrame Or panelNameUsed = cabConstants.nameSockel) And panelLZ < panelLY Then
                    rot = 0
                ElseIf panelName = cabConstants.nameDrawerboxSideLeft Or panelName = cabConstants.nameDrawerboxSideRight Then
                    rot = 0
                    pmAndpbApplyMaterial(pm, panelTexture1, 1, scaleX, scaleY)
                    Exit Sub
                End If
                pm.Rotate(rot, New Vector3D(0, 1, 0))
                pmAndpbApplyMaterial(pm, panelTexture1, 1, scaleX, scaleY)
                pm.Rotate(-rot, New Vector3D(0, 1, 0))
            Else
                ' Without the grain flag the default is no rotation. Frame or plinth with LZ < LY
                ' turn 90° about Y. Drawer box parts turn 90° about X when the wall value is 0 and
                ' about Y otherwise.
                Dim rot As Double = 0
                If (panelNameUsed = cabConstants.nameFrame Or panelNameUsed = cabConstants.nameSockel) And panelLZ < panelLY Then
                    rot = Math.PI / 2
                ElseIf panelName = cabConstants.nameDrawerboxSideLeft Or panelName = cabConstants.nameDrawerboxSideRight Or
                    panelName = cabConstants.nameDrawerboxFront Or panelName = cabConstants.nameDrawerboxBack Then
                    rot = Math.PI / 2
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabWall = 0 Then
                        pm.Rotate(rot, New Vector3D(1, 0, 0))
                        pmAndpbApplyMaterial(pm, panelTexture1, 1, scaleX, scaleY)
                        pm.Rotate(-rot, New Vector3D(1, 0, 0))
                    Else
                        pm.Rotate(rot, New Vector3D(0, 1, 0))
                        pmAndpbApplyMaterial(pm, panelTexture1, 1, scaleX, scaleY)
                        pm.Rotate(-rot, New Vector3D(0, 1, 0))
                    End If
                    Exit Sub
                ElseIf panelName = cabConstants.nameWall Then
                    ' A wall panel narrower than it is tall is applied unrotated. Otherwise it
                    ' falls through with rot 0, which has the same effect.
                    If panelLX < panelLY Then
                        pmAndpbApplyMaterial(pm, panelTexture1, 1, scaleX, scaleY)
                        Exit Sub
                    End If
                End If
                pm.Rotate(rot, New Vector3D(0, 1, 0))
                pmAndpbApplyMaterial(pm, panelTexture1, 1, scaleX, scaleY)
                pm.Rotate(-rot, New Vector3D(0, 1, 0))
            End If
            Exit Sub
        End If

        ' Any orientation or area not matched above, such as excluded XY panels or an
        ' `idSubAreaprop` other than 0 and 10, gets the material with no rotation.
        pmAndpbApplyMaterial(pm, panelTexture1, 1, scaleX, scaleY)
    End Sub


End Class
