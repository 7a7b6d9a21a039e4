Imports System.Math
Imports devDept.Eyeshot
Imports devDept.Geometry
Imports devDept.Graphics
Imports HaspeCommon
Imports System.Runtime.InteropServices
Imports DevComponents.DotNetBar
Imports devDept.Data.CsvReader
Imports DevComponents.DotNetBar.Metro


Partial Public Class TelteDex2017
    Inherits MetroForm


    ''' <summary>
    ''' Chooses and applies a material for the part pm, using the active cabinet entry
    ''' globalVars.cabParameterList(globalVars.cabParameterActive) and the form's texture fields.
    ''' panelTexture is both input and output. On entry, a non-empty value is a texture the caller
    ''' already picked. On exit, it holds the material name or image path that was chosen, which the
    ''' caller reads back. There are two separate paths: the normal path (startBox False and
    ''' renderStateID not 6) dispatches on the part name, and the box path (startBox True) uses
    ''' simplified materials and can overwrite material names in the active cabinet's partType list.
    ''' </summary>
    Private Sub findPanelTexture(ByRef pm As Object, ByRef panelName As String, ByRef panelNameUsed As String, ByRef panelTexture As String, ByRef partOrientation As String, ByRef panelLX As Double, ByRef panelLY As Double, ByRef panelLZ As Double, ByRef panelAreaID As Integer, ByRef grainIsRotated As Boolean, ByRef panelSubTypeUsed As Integer, ByRef partTyp As Integer, ByRef partSubType As Integer, ByRef partThickness As Double)

        ' Set only for base parts (names starting with nameSockel) whose part type at
        ' panelSubTypeUsed already has a material name. It is tested late in the ElseIf chain
        ' below, so handles, profiles, drawer parts and distance parts take precedence over it.
        Dim isToreplace = False

        ' The Count test guards the index into partType before it is read; if the list holds
        ' panelSubTypeUsed entries or fewer, isToreplace stays False. VB's And does not short-circuit,
        ' so both conditions on the next line are evaluated whenever this guard passes.
        If globalVars.cabParameterList(globalVars.cabParameterActive).partType.Count > panelSubTypeUsed Then
            If panelNameUsed.StartsWith(cabConstants.nameSockel) And globalVars.cabParameterList(globalVars.cabParameterActive).partType(panelSubTypeUsed).partTypeMaterialName IsNot Nothing Then isToreplace = True
        End If

        ' When renderStateID is 6, or box mode is on, this whole name-based dispatch is skipped.
        If Not globalVars.startBox And renderStateID <> 6 Then

            ' The nested name checks act as an exclusion list: parts named exactly CA, CI,
            ' Sockelfuss, Wasserhahn, Dunstabzug or DunstabzugGlas get no material from this
            ' method, and their panelTexture comes back unchanged.
            If panelName <> "CA" And panelName <> "CI" Then

                If panelName <> "Sockelfuss" Then
                    If panelName <> "Wasserhahn" Then
                        If panelName <> "Dunstabzug" Then
                            If panelName <> "DunstabzugGlas" Then


                                ' Mid(..., 1, n) compares the first n characters, so any name
                                ' beginning with "handle" lands here. All three conditions are
                                ' evaluated because And does not short-circuit. VB string
                                ' comparison treats Nothing like "", so the empty test on a
                                ' Nothing name yields False instead of throwing. If any test
                                ' fails, nothing is applied to the handle.
                                If Mid(panelName, 1, 6) = "handle" Then
                                    If checkVersionOK(202330) = True And
                                        globalVars.cabParameterList(globalVars.cabParameterActive).partType(32).partTypeMaterialName IsNot Nothing And
                                        globalVars.cabParameterList(globalVars.cabParameterActive).partType(32).partTypeMaterialName <> "" Then
                                        ' The handle's incoming panelTexture is replaced by the
                                        ' name in entry 32, so a caller-supplied texture is
                                        ' ignored whenever this entry is set.
                                        panelTexture = globalVars.cabParameterList(globalVars.cabParameterActive).partType(32).partTypeMaterialName
                                        pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, panelTexture, panelAreaID, panelName, grainIsRotated)
                                    End If

                                ElseIf Mid(panelName, 1, 8) = "profileE" And globalVars.cabParameterList(globalVars.cabParameterActive).partType(31).partTypeMaterialName Is Nothing Then

                                ElseIf Mid(panelName, 1, 8) = "profileE" And globalVars.cabParameterList(globalVars.cabParameterActive).partType(31).partTypeMaterialName IsNot Nothing Then
                                    ' Names starting with "profileE" also start with "profile", so
                                    ' branch order decides which branch catches them. Both
                                    ' currently read entry 31 and behave the same. When entry 31
                                    ' is Nothing, the empty branches leave the part without a
                                    ' material from this method.
                                    panelTexture = globalVars.cabParameterList(globalVars.cabParameterActive).partType(31).partTypeMaterialName
                                    pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, panelTexture, panelAreaID, panelName, grainIsRotated)
                                ElseIf Mid(panelName, 1, 7) = "profile" And globalVars.cabParameterList(globalVars.cabParameterActive).partType(31).partTypeMaterialName Is Nothing Then

                                ElseIf Mid(panelName, 1, 7) = "profile" And globalVars.cabParameterList(globalVars.cabParameterActive).partType(31).partTypeMaterialName IsNot Nothing Then
                                    ' Every other name beginning with "profile" also takes entry
                                    ' 31, overwriting any non-empty incoming panelTexture.
                                    panelTexture = globalVars.cabParameterList(globalVars.cabParameterActive).partType(31).partTypeMaterialName
                                    pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, panelTexture, panelAreaID, panelName, grainIsRotated)

                                ElseIf Mid(panelName, 1, 10) = "interiorCR" Then

                                ElseIf Mid(panelName, 1, 10) = "interiorCL" Then

                                ElseIf Mid(panelName, 1, 14) = "ZargenSystemTC" Then
                                    ' Like the empty interiorCR and interiorCL branches just
                                    ' above, which stop the chain and apply nothing, this branch
                                    ' applies nothing unless both the version check and a
                                    ' non-empty zargeTexture hold.
                                    If checkVersionOK(202511) Then
                                        If zargeTexture <> "" Then
                                            panelTexture = zargeTexture
                                            pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, panelTexture, panelAreaID, panelName, grainIsRotated)
                                        End If
                                    End If

                                ElseIf panelName = cabConstants.pelratoSchubkastenTeil Or panelName = cabConstants.pelratoSchubkastenTeil & "I" Then
                                    ' Drawer parts (the exact name pelratoSchubkastenTeil, or the
                                    ' same name with a trailing "I") need entry 24 to have a name
                                    ' before anything is applied. A texture passed in by the
                                    ' caller then wins, and only an empty one is filled from entry
                                    ' 24. With entry 24 Nothing, the part is left untouched even
                                    ' when panelTexture is set.
                                    If globalVars.cabParameterList(globalVars.cabParameterActive).partType(24).partTypeMaterialName IsNot Nothing Then
                                        If panelTexture <> "" Then
                                            pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, panelTexture, panelAreaID, panelName, grainIsRotated)
                                        Else
                                            panelTexture = globalVars.cabParameterList(globalVars.cabParameterActive).partType(24).partTypeMaterialName
                                            pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, panelTexture, panelAreaID, panelName, grainIsRotated)
                                        End If
                                    End If

                                ElseIf panelName = cabConstants.pelratoSchubDist Then
                                    ' Same rule as the drawer parts, but driven by entry 61.
                                    If globalVars.cabParameterList(globalVars.cabParameterActive).partType(61).partTypeMaterialName IsNot Nothing Then
                                        If panelTexture <> "" Then
                                            ' A caller-supplied texture is switched to its "_90"
                                            ' variant by inserting "_90" before ".jpg". ToLower
                                            ' runs first, so the match ignores case, but the whole
                                            ' returned path ends up lowercase. For example,
                                            ' ".\Holz\Eiche.JPG" becomes ".\holz\eiche_90.jpg". A
                                            ' name without ".jpg" passes through changed only in
                                            ' case.
                                            panelTexture = Replace(panelTexture.ToLower, ".jpg", "_90.jpg")
                                            pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, panelTexture, panelAreaID, panelName, grainIsRotated)
                                        Else
                                            panelTexture = globalVars.cabParameterList(globalVars.cabParameterActive).partType(61).partTypeMaterialName
                                            pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, panelTexture, panelAreaID, panelName, grainIsRotated)
                                        End If
                                    End If
                                ElseIf isToreplace Then
                                    ' Compares the incoming texture with partTypeTexture of the
                                    ' same entry. A non-empty texture that differs is replaced by
                                    ' the entry's material name, and when both are empty the
                                    ' material name is used too. When panelTexture equals
                                    ' partTypeTexture, or is empty while partTypeTexture is not,
                                    ' the incoming value is kept and applied as it is.
                                    If panelTexture <> globalVars.cabParameterList(globalVars.cabParameterActive).partType(panelSubTypeUsed).partTypeTexture And panelTexture <> "" Then
                                        panelTexture = globalVars.cabParameterList(globalVars.cabParameterActive).partType(panelSubTypeUsed).partTypeMaterialName
                                    ElseIf panelTexture = "" And globalVars.cabParameterList(globalVars.cabParameterActive).partType(panelSubTypeUsed).partTypeTexture = "" Then
                                        panelTexture = globalVars.cabParameterList(globalVars.cabParameterActive).partType(panelSubTypeUsed).partTypeMaterialName
                                    End If
                                    pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, panelTexture, panelAreaID, panelName, grainIsRotated)

                                ElseIf panelNameUsed.StartsWith(cabConstants.nameFrame) Then
                                    ' Frame parts (names starting with nameFrame) keep a
                                    ' caller-supplied texture and otherwise fall back to the entry
                                    ' at panelSubTypeUsed. The gate tests the entry at partTyp, so
                                    ' both indices must be valid for the active cabinet.
                                    If globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTyp).partTypeMaterialName IsNot Nothing Then
                                        If panelTexture <> "" Then
                                            pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, panelTexture, panelAreaID, panelName, grainIsRotated)
                                        Else
                                            panelTexture = globalVars.cabParameterList(globalVars.cabParameterActive).partType(panelSubTypeUsed).partTypeMaterialName
                                            pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, panelTexture, panelAreaID, panelName, grainIsRotated)
                                        End If
                                    End If

                                ElseIf panelNameUsed.StartsWith(cabConstants.nameFilling) Then
                                    ' Fillings follow the frame rule above exactly, with the same
                                    ' two indices.
                                    If globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTyp).partTypeMaterialName IsNot Nothing Then
                                        If panelTexture <> "" Then
                                            pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, panelTexture, panelAreaID, panelName, grainIsRotated)
                                        Else
                                            panelTexture = globalVars.cabParameterList(globalVars.cabParameterActive).partType(panelSubTypeUsed).partTypeMaterialName
                                            pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, panelTexture, panelAreaID, panelName, grainIsRotated)
                                        End If
                                    End If

                                ElseIf panelNameUsed = cabConstants.nameOfen Then
                                    ' Oven with no material name: the built-in "MatOfen" material
                                    ' is applied, and panelTexture reports an image path rather
                                    ' than the applied material name.
                                    If globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTyp).partTypeMaterialName Is Nothing Then
                                        pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, "MatOfen", panelAreaID, panelName, grainIsRotated)
                                        panelTexture = ".\Kuechen\ofen.jpg"
                                    Else
                                        ' u is panelLX over panelLZ and v works out to 1. For
                                        ' example, 595 and 595 give u = 1, while 600 and 450 give
                                        ' u ≈ 1.333. panelLZ must be non-zero, otherwise the
                                        ' Double division yields Infinity or NaN instead of a
                                        ' usable value.
                                        Dim u As Double = panelLX / panelLZ
                                        Dim v As Double = panelLZ / panelLZ
                                        panelTexture = globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTyp).partTypeMaterialName
                                        pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, panelTexture, panelAreaID, panelName, grainIsRotated, u, v)
                                    End If

                                ElseIf panelNameUsed = cabConstants.nameHerd Then
                                    ' Hob with no material name: "MatHerd" is applied with u = 1
                                    ' and v = panelLY / panelLX (for example 520 / 590 ≈ 0.881),
                                    ' in one of three orientations chosen by cabWall. A cabWall
                                    ' other than 0, 1 or 2 applies nothing but still sets
                                    ' panelTexture below.
                                    If globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTyp).partTypeMaterialName Is Nothing Then
                                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabWall = 0 Then 'Geyeshot view axis is a right side coordinate model ,so wall = 2 = bottom
                                            pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, "MatHerd", panelAreaID, panelName, grainIsRotated, 1, panelLY / panelLX)
                                        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabWall = 1 Then 'Geyeshot view axis is a right side coordinate model ,so wall = 22 = left wall
                                            ' The part is turned a quarter turn about Z before
                                            ' pmApplyMaterial and turned back right after. The
                                            ' material is therefore applied while the part is
                                            ' rotated, and the geometry ends in its original
                                            ' orientation. The two Rotate calls must stay paired
                                            ' with opposite angles; dropping either one leaves the
                                            ' part turned by 90 degrees.
                                            pm.Rotate(-Math.PI / 2, New Vector3D(0, 0, 1))
                                            pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, "MatHerd", panelAreaID, panelName, grainIsRotated, 1, panelLY / panelLX)
                                            pm.Rotate(Math.PI / 2, New Vector3D(0, 0, 1))
                                        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabWall = 2 Then 'Geyeshot view axis is a right side coordinate model ,so wall = 0 =  back wall
                                            ' cabWall 2 uses the opposite quarter turn to cabWall
                                            ' 1, again undone straight after the material is
                                            ' applied.
                                            pm.Rotate(+Math.PI / 2, New Vector3D(0, 0, 1))
                                            pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, "MatHerd", panelAreaID, panelName, grainIsRotated, 1, panelLY / panelLX)
                                            pm.Rotate(-Math.PI / 2, New Vector3D(0, 0, 1))
                                        End If
                                        ' As with the oven, the returned panelTexture is an image
                                        ' path, not the material name that was applied.
                                        panelTexture = ".\Kuechen\ceran08.jpg"
                                    Else

                                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabWall = 0 Then 'Geyeshot view axis is a right side coordinate model ,so wall = 2 = bottom
                                            ' With a configured material, the same three cabWall
                                            ' cases and rotation pairs apply, with the entry's
                                            ' material name in place of "MatHerd". panelTexture
                                            ' then returns that name.
                                            pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTyp).partTypeMaterialName, panelAreaID, panelName, grainIsRotated, 1, panelLY / panelLX)
                                        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabWall = 1 Then 'Geyeshot view axis is a right side coordinate model ,so wall = 22 = left wall
                                            pm.Rotate(-Math.PI / 2, New Vector3D(0, 0, 1))
                                            pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTyp).partTypeMaterialName, panelAreaID, panelName, grainIsRotated, 1, panelLY / panelLX)
                                            pm.Rotate(+Math.PI / 2, New Vector3D(0, 0, 1))
                                        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabWall = 2 Then 'Geyeshot view axis is a right side coordinate model ,so wall = 0 =  back wall
                                            pm.Rotate(+Math.PI / 2, New Vector3D(0, 0, 1))
                                            pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTyp).partTypeMaterialName, panelAreaID, panelName, grainIsRotated, 1, panelLY / panelLX)
                                            pm.Rotate(-Math.PI / 2, New Vector3D(0, 0, 1))
                                        End If
                                        panelTexture = globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTyp).partTypeMaterialName
                                    End If

                                ElseIf panelNameUsed = cabConstants.nameSpuele Then
                                    ' Sink follows the hob pattern: the same cabWall switch,
                                    ' rotation pairs and u = 1, v = panelLY / panelLX, with
                                    ' "MatSpuele" as the built-in material.
                                    If globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTyp).partTypeMaterialName Is Nothing Then
                                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabWall = 0 Then 'Geyeshot view axis is a right side coordinate model ,so wall = 2 = bottom
                                            pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, "MatSpuele", panelAreaID, panelName, grainIsRotated, 1, panelLY / panelLX)
                                        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabWall = 1 Then 'Geyeshot view axis is a right side coordinate model ,so wall = 22 = left wall
                                            pm.Rotate(-Math.PI / 2, New Vector3D(0, 0, 1))
                                            pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, "MatSpuele", panelAreaID, panelName, grainIsRotated, 1, panelLY / panelLX)
                                            pm.Rotate(+Math.PI / 2, New Vector3D(0, 0, 1))
                                        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabWall = 2 Then 'Geyeshot view axis is a right side coordinate model ,so wall = 0 =  back wall
                                            pm.Rotate(+Math.PI / 2, New Vector3D(0, 0, 1))
                                            pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, "MatSpuele", panelAreaID, panelName, grainIsRotated, 1, panelLY / panelLX)
                                            pm.Rotate(-Math.PI / 2, New Vector3D(0, 0, 1))
                                        End If
                                        panelTexture = ".\Kuechen\spuele01.jpg"
                                    Else
                                        ' Here the name is known not to be Nothing, but an empty
                                        ' string still falls back to "MatSpuele". panelTexture
                                        ' returns whichever name was actually used.
                                        Dim matName As String = globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTyp).partTypeMaterialName
                                        If matName = "" Then matName = "MatSpuele"
                                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabWall = 0 Then 'Geyeshot view axis is a right side coordinate model ,so wall = 2 = bottom
                                            pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, matName, panelAreaID, panelName, grainIsRotated, 1, panelLY / panelLX)
                                        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabWall = 1 Then 'Geyeshot view axis is a right side coordinate model ,so wall = 22 = left wall
                                            pm.Rotate(-Math.PI / 2, New Vector3D(0, 0, 1))
                                            pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, matName, panelAreaID, panelName, grainIsRotated, 1, panelLY / panelLX)
                                            pm.Rotate(+Math.PI / 2, New Vector3D(0, 0, 1))
                                        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabWall = 2 Then 'Geyeshot view axis is a right side coordinate model ,so wall = 0 =  back wall
                                            pm.Rotate(+Math.PI / 2, New Vector3D(0, 0, 1))
                                            pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, matName, panelAreaID, panelName, grainIsRotated, 1, panelLY / panelLX)
                                            pm.Rotate(-Math.PI / 2, New Vector3D(0, 0, 1))
                                        End If
                                        panelTexture = matName
                                    End If
                                ElseIf panelNameUsed = cabConstants.nameMikrowelle Then 'Mikrowelle

                                    ' Microwave: both a Nothing and an empty material name fall
                                    ' back to "MatMikrowelle" and report the same image path.
                                    If globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTyp).partTypeMaterialName Is Nothing Then
                                        pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, "MatMikrowelle", panelAreaID, panelName, grainIsRotated)
                                        panelTexture = ".\Kuechen\mikro.jpg"
                                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTyp).partTypeMaterialName = "" Then
                                        pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, "MatMikrowelle", panelAreaID, panelName, grainIsRotated)
                                        panelTexture = ".\Kuechen\mikro.jpg"
                                    Else
                                        ' The ratio is normalised so the larger side maps to 1.
                                        ' For example, panelLX 600 and panelLZ 380 give u = 1 and
                                        ' v ≈ 0.633, while panelLX 380 and panelLZ 450 give u ≈
                                        ' 0.844 and v = 1.
                                        Dim u As Double = panelLX / panelLZ
                                        Dim v As Double = panelLZ / panelLZ
                                        If panelLX > panelLZ Then
                                            v = panelLZ / panelLX
                                            u = 1
                                        End If

                                        panelTexture = globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTyp).partTypeMaterialName
                                        pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, panelTexture, panelAreaID, panelName, grainIsRotated, u, v)
                                    End If


                                ElseIf panelNameUsed = cabConstants.nameSpuehlmaschine Then 'Spülmaschine

                                    ' Dishwasher with no material name uses "MatSpuehlmaschine".
                                    ' Unlike the microwave, an empty name goes to the Else branch
                                    ' and is passed on as it is.
                                    If globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTyp).partTypeMaterialName Is Nothing Then
                                        pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, "MatSpuehlmaschine", panelAreaID, panelName, grainIsRotated)
                                        panelTexture = ".\Kuechen\spuelmaschine.jpg"
                                    Else
                                        ' u = panelLX / panelLZ (for example 600 / 820 ≈ 0.732)
                                        ' and v = 1. When cabAngleZprop is exactly 90, both are
                                        ' forced to 1.
                                        Dim u As Double = panelLX / panelLZ
                                        Dim v As Double = panelLZ / panelLZ
                                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                                            u = 1
                                            v = 1
                                        End If
                                        pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTyp).partTypeMaterialName, panelAreaID, panelName, grainIsRotated, u, v)
                                        panelTexture = globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTyp).partTypeMaterialName
                                    End If

                                ElseIf panelNameUsed = cabConstants.nameKuehlschrank Then 'Kühlschrank

                                    ' Fridge: "MatKuehlschrank" when no name is set. Otherwise u =
                                    ' panelLX / panelLZ (for example 600 / 1780 ≈ 0.337) and v =
                                    ' 1.
                                    If globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTyp).partTypeMaterialName Is Nothing Then
                                        pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, "MatKuehlschrank", panelAreaID, panelName, grainIsRotated)
                                        panelTexture = ".\Kuechen\Kuehlschrank.jpg"
                                    Else
                                        Dim u As Double = panelLX / panelLZ
                                        Dim v As Double = panelLZ / panelLZ
                                        pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTyp).partTypeMaterialName, panelAreaID, panelName, grainIsRotated, u, v)
                                        panelTexture = globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTyp).partTypeMaterialName
                                    End If

                                ElseIf panelNameUsed <> cabConstants.nameSlidingDoorFrame And panelNameUsed <> cabConstants.nameSlidingDoorFilling Then

                                    ' Sliding door frames and fillings are excluded by the
                                    ' condition above and get no material here. Room parts are
                                    ' recognised by nameWall, nameCeiling or nameFloor appearing
                                    ' anywhere in panelName (InStr returns 0 when absent) together
                                    ' with partTyp 0. partSubType then selects the surface. Each
                                    ' room texture field is used directly when non-empty;
                                    ' otherwise a default material is applied with the fixed 0.1
                                    ' values and a default image path is reported.
                                    If (InStr(panelName, cabConstants.nameWall) > 0 Or InStr(panelName, cabConstants.nameCeiling) > 0 Or InStr(panelName, cabConstants.nameFloor) > 0) And partTyp = 0 Then
                                        'partTyp not declared - its a module part, not cab part= wall adn ceitling texture
                                        'wall-1
                                        If InStr(panelName, cabConstants.nameWall) > 0 And partSubType = 1 Then
                                            ' partSubType 1, 2 and 3 pick wall1Texture,
                                            ' wall2Texture and wall3Texture. None of these checks
                                            ' that a matching material exists in Model1, unlike
                                            ' the floor branch.
                                            If wall1Texture <> "" Then
                                                pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, wall1Texture, panelAreaID, panelName, grainIsRotated, 0.1, 0.1)
                                                panelTexture = wall1Texture
                                            Else
                                                pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, "MatWall", panelAreaID, panelName, grainIsRotated, 0.1, 0.1)
                                                panelTexture = ".\Backstein_weiss.jpg"
                                            End If
                                            'wall-2
                                        ElseIf InStr(panelName, cabConstants.nameWall) > 0 And partSubType = 2 Then
                                            If wall2Texture <> "" Then
                                                pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, wall2Texture, panelAreaID, panelName, grainIsRotated, 0.1, 0.1)
                                                panelTexture = wall2Texture
                                            Else
                                                pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, "MatWall", panelAreaID, panelName, grainIsRotated, 0.1, 0.1)
                                                panelTexture = ".\Backstein_weiss.jpg"
                                            End If
                                        'wall-3
                                        ElseIf InStr(panelName, cabConstants.nameWall) > 0 And partSubType = 3 Then
                                            If wall3Texture <> "" Then
                                                pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, wall3Texture, panelAreaID, panelName, grainIsRotated, 0.1, 0.1)
                                                panelTexture = wall3Texture
                                            Else
                                                pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, "MatWall", panelAreaID, panelName, grainIsRotated, 0.1, 0.1)
                                                panelTexture = ".\Backstein_weiss.jpg"
                                            End If
                                        ElseIf InStr(panelName, cabConstants.nameWall) > 0 And (partSubType >= 100 And partSubType < 1000) Then
                                            ' Every partSubType from 100 to 999 shares
                                            ' wall4Texture, so 100 and 257 both land here.
                                            If wall4Texture <> "" Then
                                                pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, wall4Texture, panelAreaID, panelName, grainIsRotated, 0.1, 0.1)
                                                panelTexture = wall4Texture
                                            Else
                                                pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, "MatWall", panelAreaID, panelName, grainIsRotated, 0.1, 0.1)
                                                panelTexture = ".\Backstein_weiss.jpg"
                                            End If
                                            ' ceilig
                                        ElseIf InStr(panelName, cabConstants.nameWall) > 0 And partSubType = 9001 Or InStr(panelName, cabConstants.nameCeiling) > 0 Then
                                            ' The condition above reads as (wall name And
                                            ' partSubType 9001) Or ceiling name, because And binds
                                            ' tighter than Or in VB. A name containing nameCeiling
                                            ' lands here whatever its partSubType, unless an
                                            ' earlier wall branch already matched.
                                            If ceilingTexture <> "" Then
                                                pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, ceilingTexture, panelAreaID, panelName, grainIsRotated, 0.1, 0.1)
                                                panelTexture = ceilingTexture
                                            Else
                                                pm.ApplyMaterial("MatWall", textureMappingType.Box, 0.1, 0.1)
                                                pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, "MatWall", panelAreaID, panelName, grainIsRotated, 0.1, 0.1)
                                                panelTexture = ".\Backstein_weiss.jpg"
                                            End If
                                            'floor
                                        ElseIf (InStr(panelName, cabConstants.nameWall) > 0 And partSubType = 9000) Or InStr(panelName, cabConstants.nameFloor) > 0 Then
                                            ' The floor is the only room surface that looks up its
                                            ' material in Model1. A set floorTexture with no
                                            ' matching material falls back to defaultMat, exactly
                                            ' like an unset one, and reports ".\ahorn1.bmp".
                                            Dim matL As List(Of Material) = getMatByName(Model1, floorTexture, True)
                                            If floorTexture <> "" Then
                                                If matL.Count = 0 Then
                                                    pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, defaultMat, panelAreaID, panelName, grainIsRotated, 0.1, 0.1)
                                                    panelTexture = ".\ahorn1.bmp"
                                                Else
                                                    pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, floorTexture, panelAreaID, panelName, grainIsRotated, 0.1, 0.1)
                                                    panelTexture = floorTexture
                                                End If

                                            Else
                                                pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, defaultMat, panelAreaID, panelName, grainIsRotated, 0.1, 0.1)
                                                panelTexture = ".\ahorn1.bmp"
                                            End If
                                        ElseIf InStr(panelName, cabConstants.nameWall) > 0 And ((partSubType >= 1000) And (partSubType < 2000)) Then
                                            ' partSubType 1000 to 1999 indexes chimneys from 0, so
                                            ' 1003 reads chimneys(3). A chimneyID of 1 or less
                                            ' uses chimneyTexture; higher IDs use socketTexture.
                                            ' Both fall back to "MatWall".
                                            If chimneys((partSubType - 1000)).chimneyID <= 1 Then
                                                If chimneyTexture <> "" Then
                                                    pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, chimneyTexture, panelAreaID, panelName, grainIsRotated, 0.1, 0.1)
                                                    panelTexture = chimneyTexture
                                                Else
                                                    pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, "MatWall", panelAreaID, panelName, grainIsRotated, 0.1, 0.1)
                                                    panelTexture = ".\Backstein_weiss.jpg"
                                                End If

                                            Else
                                                If socketTexture <> "" Then
                                                    pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, socketTexture, panelAreaID, panelName, grainIsRotated, 0.1, 0.1)
                                                    panelTexture = socketTexture
                                                Else
                                                    pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, "MatWall", panelAreaID, panelName, grainIsRotated, 0.1, 0.1)
                                                    panelTexture = ".\Backstein_weiss.jpg"
                                                End If
                                            End If
                                        ElseIf InStr(panelName, cabConstants.nameWall) > 0 And (partSubType >= 2000 And partSubType < 3000) Then
                                            ' Windows (partSubType 2000 to 2999) fall back to
                                            ' defaultMat rather than "MatWall".
                                            If windowTexture <> "" Then
                                                pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, windowTexture, panelAreaID, panelName, grainIsRotated, 0.1, 0.1)
                                                panelTexture = windowTexture
                                            Else
                                                pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, defaultMat, panelAreaID, panelName, grainIsRotated, 0.1, 0.1)
                                                panelTexture = ".\ahorn1.bmp"
                                            End If
                                        ElseIf InStr(panelName, cabConstants.nameWall) > 0 And (partSubType >= 3000 And partSubType < 4000) Then
                                            Dim lx As Double = panelLX
                                            If partSubType = 3000 Or partSubType = 3002 Then
                                                lx = panelLY
                                            End If
                                            ' lx is finally taken from maxWert(panelLX, panelLY),
                                            ' and the door gets u = lx / panelLZ and v = 1. For
                                            ' example, lx 900 with panelLZ 2100 gives u ≈ 0.429.
                                            ' Doors and posters pass False for the grain argument
                                            ' whatever grainIsRotated holds.
                                            lx = maxWert(panelLX, panelLY)
                                            If doorTexture <> "" Then
                                                pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, doorTexture, panelAreaID, panelName, False, lx / panelLZ, 1)
                                                panelTexture = doorTexture
                                            Else
                                                pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, defaultMat, panelAreaID, panelName, False, 1, 1)
                                                panelTexture = ".\ahorn1.bmp"
                                            End If
                                        ElseIf InStr(panelName, cabConstants.nameWall) > 0 And (partSubType >= 4000 And partSubType < 5000) Then
                                            ' The poster slot is partSubType minus 4000, so 4002
                                            ' reads posterTexture(2), and the index must fall
                                            ' inside posterTexture. With a texture, the poster is
                                            ' scaled like the door. Without one, it gets
                                            ' defaultMat at 1, 1 with the caller's grain setting.
                                            If posterTexture(partSubType - 4000) <> "" Then
                                                Dim lx As Double = panelLX
                                                If partSubType = 4000 Or partSubType = 4002 Then
                                                    lx = panelLY
                                                End If
                                                lx = maxWert(panelLX, panelLY)
                                                pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, posterTexture(partSubType - 4000), panelAreaID, panelName, False, lx / panelLZ, 1)
                                                panelTexture = posterTexture(partSubType - 4000)
                                            Else
                                                pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, defaultMat, panelAreaID, panelName, grainIsRotated, 1, 1)
                                                panelTexture = ".\ahorn1.bmp"
                                            End If
                                        Else
                                            ' Any other room part, such as a wall whose
                                            ' partSubType lies outside every range above (for
                                            ' example 5000), gets "MatWall" and the brick image
                                            ' path.
                                            pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, "MatWall", panelAreaID, panelName, grainIsRotated, 0.1, 0.1)
                                            panelTexture = ".\Backstein_weiss.jpg"
                                        End If

                                    ElseIf panelTexture = "" And globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTyp).partTypeMaterialName IsNot Nothing Then

                                        ' materialnameUse keeps the raw setting for the file and
                                        ' ARGB tests. materialname is the result of
                                        ' replaceMaterialName; it names any new material and,
                                        ' upper-cased, is used for the lookup in Model1.
                                        Dim materialnameUse = globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTyp).partTypeMaterialName
                                        Dim materialname = globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTyp).partTypeMaterialName
                                        materialname = replaceMaterialName(materialname)
                                        ' A material is only created when none of that name
                                        ' exists. It is registered in Model1, so later calls find
                                        ' it through getMatByName and take the Else branch below,
                                        ' which applies it.
                                        If getMatByName(Model1, UCase(materialname), True).Count = 0 Then
                                            Dim partMaterial As New Material
                                            If materialnameUse.StartsWith(".\") Then
                                                ' Names starting with ".\" are relative to
                                                ' globalVars.texturePathName. Mid(..., 2) drops only
                                                ' the leading dot, so ".\Holz\Eiche.jpg" becomes
                                                ' texturePathName & "\Holz\Eiche.jpg". A missing
                                                ' file falls back to the texturPathWarning image
                                                ' under the same material name, and nothing is
                                                ' created if that file is missing too.
                                                Dim filePath = globalVars.texturePathName & Mid(materialnameUse, 2)
                                                If System.IO.File.Exists(filePath) Then
                                                    ' Every material built in this block uses the same
                                                    ' colour arguments (100, 100, 100 and White), 1.0F
                                                    ' and density 0.0008. They differ only in name and
                                                    ' image.
                                                    partMaterial = New Material(materialname, Color.FromArgb(100, 100, 100), Color.White, 1.0F, CType(Bitmap.FromFile(filePath, True), Bitmap))
                                                    partMaterial.Density = 0.0008
                                                    Call modelMaterialAdd(Model1, partMaterial)
                                                Else
                                                    If System.IO.File.Exists(texturPathWarning) Then
                                                        partMaterial = New Material(materialname, Color.FromArgb(100, 100, 100), Color.White, 1.0F, CType(Bitmap.FromFile(texturPathWarning, True), Bitmap))
                                                        partMaterial.Density = 0.0008
                                                        Call modelMaterialAdd(Model1, partMaterial)
                                                    End If
                                                End If
                                            ElseIf System.IO.File.Exists(materialnameUse) Then
                                                partMaterial = New Material(materialname, Color.FromArgb(100, 100, 100), Color.White, 1.0F, CType(Bitmap.FromFile(materialnameUse, True), Bitmap))
                                                partMaterial.Density = 0.0008
                                                Call modelMaterialAdd(Model1, partMaterial)
                                            ElseIf materialnameUse.StartsWith("ARGB") Then
                                                ' A setting such as "ARGB_255_200_180_120" is split
                                                ' on "_" and needs at least five parts. Parts 1 to 4
                                                ' go to Color.FromArgb as alpha, red, green and
                                                ' blue, and fill a 64 by 64 single-colour bitmap.
                                                ' Val reads leading digits and returns 0 for text. A
                                                ' value outside 0 to 255 makes Color.FromArgb throw.
                                                ' With four parts or fewer, nothing is created.
                                                Dim argb = Split(materialnameUse, "_")
                                                If argb.Length > 4 Then
                                                    Dim img As New Bitmap(64, 64)
                                                    Dim g = Graphics.FromImage(img)
                                                    Dim sb As New SolidBrush(Color.FromArgb(Val(argb(1)), Val(argb(2)), Val(argb(3)), Val(argb(4))))
                                                    g.FillRectangle(sb, 0, 0, 64, 64)
                                                    sb.Dispose()
                                                    g.Dispose()
                                                    partMaterial = New Material(materialname, Color.FromArgb(100, 100, 100), Color.White, 1.0F, img)
                                                    partMaterial.Density = 0.0008
                                                    Call modelMaterialAdd(Model1, partMaterial)
                                                End If
                                            Else
                                                ' Anything else (no ".\" prefix, no existing file,
                                                ' no ARGB prefix) is registered under the raw
                                                ' setting name with the warning image. This creation
                                                ' path applies the material in the same call, and
                                                ' it reports the warning image path in
                                                ' panelTexture.
                                                If System.IO.File.Exists(texturPathWarning) Then
                                                    partMaterial = New Material(globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTyp).partTypeMaterialName, Color.FromArgb(100, 100, 100), Color.White, 1.0F, CType(Bitmap.FromFile(texturPathWarning, True), Bitmap))
                                                    partMaterial.Density = 0.0008
                                                    Call modelMaterialAdd(Model1, partMaterial)
                                                    panelTexture = texturPathWarning
                                                    pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, panelTexture, panelAreaID, panelName, grainIsRotated)
                                                End If

                                            End If
                                            If panelTexture = "" And getMatByName(Model1, UCase(materialname), True).Count > 0 Then
                                                panelTexture = materialnameUse
                                                pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, panelTexture, panelAreaID, panelName, grainIsRotated, 1, 1)
                                            End If
                                        Else
                                            'UI - settings -material specific sizing
                                            Dim sx As Double = 1
                                            Dim sy As Double = 1

                                            If panelName.StartsWith("front") Then
                                                sx = 1
                                                sy = 1
                                            End If

                                            ' The material already exists, so the entry's name is
                                            ' applied with 1, 1 and returned in panelTexture.
                                            panelTexture = globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTyp).partTypeMaterialName
                                            pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, panelTexture, panelAreaID, panelName, grainIsRotated, sx, sy)
                                        End If

                                    ElseIf panelTexture <> "" Then
                                        ' A caller-supplied texture that no earlier rule claimed
                                        ' is applied as it is with 1, 1 and returned unchanged.
                                        pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, panelTexture, panelAreaID, panelName, grainIsRotated, 1, 1)
                                    Else
                                        ' Reached when panelTexture is empty and the part type has
                                        ' no material name: defaultMat is applied without trailing
                                        ' values and reported back.
                                        panelTexture = defaultMat

                                        pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, panelTexture, panelAreaID, panelName, grainIsRotated)
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If


        ' Box mode: panelTexture is always resolved afresh from the active cabinet, so any caller
        ' value is discarded. f1 and f2 are only used when an existing material is applied further
        ' down.
        If globalVars.startBox = True Then

            Dim f1 As Double = 1.0
            Dim f2 As Double = 1.0

            If panelNameUsed.StartsWith(cabConstants.nameSeiteInnenLinks) Then ' Check if the panel name starts with a specific prefix
                ' The order matters: the prefix checks for nameSeiteInnenLinks (entry 29) and
                ' nameFrontBlende (entry 44) run before the exact frame test. Everything else
                ' reads the entry at partTyp, which may be Nothing.
                panelTexture = globalVars.cabParameterList(globalVars.cabParameterActive).partType(29).partTypeMaterialName ' Set the panel texture based on the cabinet parameters
            ElseIf panelNameUsed.StartsWith(cabConstants.nameFrontBlende) Then ' Check if the panel name starts with a specific prefix
                panelTexture = globalVars.cabParameterList(globalVars.cabParameterActive).partType(44).partTypeMaterialName ' Set the panel texture based on the cabinet parameters
            ElseIf panelNameUsed = cabConstants.nameFrame And (partThickness = 24 Or partThickness = 17) Then ' Check specific conditions for the panel name
                ' Frames with a thickness of exactly 24 or 17 use the fixed name "PaletteBraun",
                ' which the base branch below creates when it is missing.
                panelTexture = "PaletteBraun"
            Else ' Default case
                panelTexture = globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTyp).partTypeMaterialName ' Set the panel texture based on the cabinet parameters
            End If

            ' A file in the Box folder under StartupPath named exactly like panelName overrides
            ' the choice above: panelTexture becomes panelName itself. f2 is then set from the two
            ' text boxes; if they read 600 and 300, f2 = 2, while f1 stays 1.
            If (System.IO.File.Exists(Application.StartupPath & "\Box\" & panelName)) Then ' Check if a file with the given name exists in the StartupPath/Box directory
                panelTexture = panelName ' If the file exists, set the panel texture to the given name
                Dim Bit As Bitmap = Image.FromFile(Application.StartupPath & "\Box\" & panelName) ' Create a Bitmap object and load the image file

                Dim w As Double = Bit.Height ' Get the height of the image
                Dim h As Double = Bit.Width ' Get the width of the image
                Bit.Dispose()

                If valFromString(TextBoxX4.Text) <> 0 Then f2 = (valFromString(TextBoxX5.Text) / valFromString(TextBoxX4.Text)) ' Calculate the ratio of two textbox values
            End If

            Dim handle As Boolean = False ' Flag to indicate whether a handle is used

            If panelNameUsed = cabConstants.nameHerd Or panelNameUsed = cabConstants.nameAbstandhalter Or panelNameUsed = cabConstants.nameHandle Then
                handle = True ' If the panel is a specific type, set the handle flag to true
            End If

            ' The resolved name passes through replaceMaterialName before the lookup. This
            ' replaced name is what the following branches apply and report.
            panelTexture = replaceMaterialName(panelTexture)
            Dim l = getMatByName(Model1, panelTexture)
            ' The branches are checked in order. A filling whose material exists is not textured
            ' at all but coloured blue, and the method returns at once with panelTexture holding
            ' the replaced name.
            If l.Count > 0 And panelNameUsed = cabConstants.nameFilling Then

                pm.color = Color.Blue
                Return
            ElseIf l.Count > 0 And panelNameUsed <> cabConstants.nameSockel Then

                ' Any other found material is applied with f1 and f2. The base part is the
                ' exception and always goes to its own branch below.
                pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, panelTexture, panelAreaID, panelName, grainIsRotated, f1, f2)

            ElseIf handle = False And panelNameUsed <> cabConstants.nameBlendeLinks And panelNameUsed <> cabConstants.nameSockel Then  ' if material = nothing = dont use special box materiel than MetallGrau
                ' An ordinary part with no material found gets defaultMat without trailing values.
                ' BlendeLinks and base parts are excluded from this fallback.
                Call pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, defaultMat, panelAreaID, panelName, grainIsRotated)
                panelTexture = defaultMat

            ElseIf panelNameUsed = cabConstants.nameSockel Then

                ' The base writes "PaletteBraun" back into the active cabinet's partType entry, so
                ' this shared setting stays changed after the call and later reads in either mode
                ' see it. A missing material is built from Palette.jpg in the Box folder, or from
                ' the flat colour (175, 122, 75) when that file is absent.
                globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTyp).partTypeMaterialName = "PaletteBraun" ' Set the panel texture based on the cabinet parameters
                Dim m = getMatByName(Model1, globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTyp).partTypeMaterialName)
                If m.Count = 0 Then
                    Dim s As Material
                    Dim strFilePath As String = Application.StartupPath & "\Box\Palette.jpg" ' Set the file path
                    If System.IO.File.Exists(strFilePath) Then
                        s = New Material("PaletteBraun", Color.FromArgb(100, 100, 100), Color.White, 1.0F, CType(Bitmap.FromFile(strFilePath, True), Bitmap))
                    Else
                        s = New Material(globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTyp).partTypeMaterialName, Color.FromArgb(175, 122, 75))
                    End If
                    s.Density = 0.0008
                    Call modelMaterialAdd(Model1, s)

                    pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTyp).partTypeMaterialName, panelAreaID, panelName, grainIsRotated)
                    panelTexture = texturPathWarning
                Else
                    ' If the material already exists, it is only applied, and panelTexture reports
                    ' its name.
                    pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTyp).partTypeMaterialName, panelAreaID, panelName, grainIsRotated)
                    panelTexture = globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTyp).partTypeMaterialName
                End If
            ElseIf handle = False Then 'if material = nothing = dont use special box materiel than MetallGrau
                ' Only a BlendeLinks part without a found material reaches here, since other
                ' non-handle parts were caught above. Its entry is rewritten to "MetallGrau", and
                ' a flat (100, 100, 100) material is created and applied when none of that name
                ' exists.
                globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTyp).partTypeMaterialName = "MetallGrau" ' Set the panel texture based on the cabinet parameters
                Dim m = getMatByName(Model1, globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTyp).partTypeMaterialName)
                If m.Count = 0 Then
                    Dim s As New Material
                    s = New Material(globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTyp).partTypeMaterialName, Color.FromArgb(100, 100, 100))
                    s.Density = 0.0008
                    Call modelMaterialAdd(Model1, s)
                    pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTyp).partTypeMaterialName, panelAreaID, panelName, grainIsRotated)
                    panelTexture = texturPathWarning
                End If
            ElseIf handle = True Then ' Check if the handle is used
                ' Parts matching the three names in the handle test get their entry rewritten to
                ' "MetallHellGrau" when no material was found. The material is created from the
                ' flat colour (222, 222, 222) and applied only when none of that name exists yet.
                globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTyp).partTypeMaterialName = "MetallHellGrau" ' Set the panel texture based on the cabinet parameters
                Dim m = getMatByName(Model1, globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTyp).partTypeMaterialName)
                If m.Count = 0 Then
                    Dim s As New Material
                    s = New Material(globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTyp).partTypeMaterialName, Color.FromArgb(222, 222, 222)) 'hellgrau, weiß
                    s.Density = 0.0008
                    Call modelMaterialAdd(Model1, s)
                    pmApplyMaterial(pm, partOrientation, panelNameUsed, panelLX, panelLY, panelLZ, globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTyp).partTypeMaterialName, panelAreaID, panelName, grainIsRotated) 'hellgrau, weiß
                    panelTexture = texturPathWarning
                End If
            End If
        Else
            If (partOrientation = "XY" Or partOrientation = "YX") And panelNameUsed <> cabConstants.nameHerd And panelNameUsed <> cabConstants.nameSpuele And (cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idSubAreaprop = 0 Or cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idSubAreaprop = 10) Then
                If panelName <> cabConstants.nameCeiling And panelName <> cabConstants.nameFloor And panelName <> cabConstants.nameWall Then
                End If
            End If
        End If
    End Sub


End Class
