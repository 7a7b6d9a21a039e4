Option Explicit On
Imports System
Imports System.Drawing
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.SuperGrid
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports devDept.Eyeshot.Labels
Imports devDept.Graphics
Imports DevComponents.AdvTree
Imports devDept.Serialization
Imports devDept.Geometry
Imports DevComponents.DotNetBar.Controls
Imports Eyeshot = devDept.Eyeshot
Imports EyeshotGeo = devDept.Geometry
Imports RestSharp
Imports Newtonsoft.Json
Imports System.Drawing.Printing
Imports System.Drawing.Text
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO
Imports System.IO.Compression
Imports System.Windows.Forms
Imports devDept.Eyeshot.Control
Imports devDept.Eyeshot.Entities.PushButton
Imports System.Linq

Partial Public Class TelteDex2017
    Inherits DevComponents.DotNetBar.Metro.MetroForm


    ''' <summary>
    ''' Adds one part entity to Model1 and picks its colour, transparency and visibility from the
    ''' part name, the active render state and the show/open flags. Fronts, lids and drawer parts
    ''' copy the motion of the last front, read from the globals lastFrontIDEntity,
    ''' lastDrawerVector, lastDoorAngle/Axis and lastLidVector, so that front must already be in the
    ''' model. For handles, an OBJ model is loaded, fitted into the box of a grey placeholder and
    ''' turned to match its front. Entity indices are appended to cabIDsFront, cabIDsInterior,
    ''' cabIDsCA or cabIDsCI so that later code can show or hide each group, and partlistADD tells
    ''' the caller whether an area was added.
    ''' </summary>
    Private Sub addPartToModel(ByRef pm As Object, ByRef panelName As String, ByRef panelNameUsed As String, ByRef panelAreaID As Integer, ByRef partListHeight As Double, ByRef partListWidth As Double, ByRef partListPX As Double, ByRef partListPY As Double, ByRef partListPZ As Double, ByRef idEdgeV As Integer, ByRef idEdgeH As Integer, ByRef idEdgeL As Integer, ByRef idEdgeR As Integer, ByRef partThickness As Double, ByRef panelLX As Double, ByRef partlistADD As Integer, ByRef useOriWall As Boolean, ByRef panelTexture As String)

        ' In start-box mode with open fronts, every part except the plinth is hidden before it is
        ' added.
        If startBox = True And panelName <> nameSockel Then
            If openFront = True Then
                pm.visible = False
            End If
        End If
        ' Val reads the leading number of the combo text, so text with no number gives 0 and hides
        ' nothing; 7 hides parts whose name starts with "ET_", and 6 hides all other parts.
        If panelName.StartsWith("ET_") = True And Val(ComboBoxEx4.Text) = 7 Then
            pm.visible = False
        ElseIf panelName.StartsWith("ET_") = False And Val(ComboBoxEx4.Text) = 6 Then
            pm.visible = False
        End If

        ' Grey carcass and front colours below use this alpha: 60 gives a see-through look, and an
        ' export without textures makes them opaque.
        Dim cabinetOpacity = 60
        If export3DwithoutTextures = True Then
            cabinetOpacity = 255
        End If

        If panelNameUsed = nameSockel Then
            panelName = panelName
        End If

        ' The filling check comes before the render-state check, so in start-box mode fillings are
        ' always drawn opaque blue, even in render state 6.
        If (startBox = True And panelName = nameFilling) Then
            'add filling: currently inner Boxes
            Model1EntitiesAddMesh(pm, 0, Color.FromArgb(255, 0, 100, 255), panelNameUsed)
        ElseIf renderStateID = 6 And iniSelectRenderstate6 <> 1 Then
            If openFront = False Or startPelraTo = False Then
                'manual door
                Model1EntitiesAddMesh(pm, 0, Color.FromArgb(55, 255, 255, 255), panelNameUsed)
                Model1.Entities.Last.Selectable = False
                If panelName = "CA" Or panelName = "CI" Then
                    Model1.Entities.Last.Visible = False
                End If
            End If
        Else

            ' A part counts as a front when its name starts with "front", or when it is a frame or
            ' filling whose name contains "_f".
            If Mid(panelName, 1, 5) = "front" Or (panelName.StartsWith(nameFrame) And panelName.Contains("_f")) Or (panelName.StartsWith(nameFilling) And panelName.Contains("_f")) Then

                ' Breps are skipped when setting EdgeStyle because only the mesh path sets it;
                ' both branches still draw through Model1EntitiesAddMesh.
                If panelNameUsed = nameSlidingDoorFrame Then
                    If Not TypeOf pm Is Entities.Brep Then

                        pm.EdgeStyle = Entities.Mesh.edgeStyleType.NoEdge
                    End If

                    Model1EntitiesAddMesh(pm, 0, Color.FromArgb(255, 99, 99, 99), panelNameUsed)
                ElseIf panelNameUsed.ToUpper.StartsWith(nameMirror.ToUpper) Or panelName.toUpper.StartsWith("FRONTDOS") Then
                    If Not TypeOf pm Is Entities.Brep Then
                        pm.EdgeStyle = Entities.Mesh.edgeStyleType.NoEdge
                    End If
                    If openFront = True Then
                        Dim partDet2 As partDetails = Model1.Entities(lastFrontIDEntity).EntityData
                        If partDet2.partNameprop = nameDrawerFront Or (partDet2.partNameprop = nameFilling And (lastDrawerVector.X <> 0 Or lastDrawerVector.Y <> 0)) Then
                            pm.Translate(lastDrawerVector)
                        ElseIf partDet2.partNameprop = nameKlappe Then
                            pm.Rotate(lastDoorAngle, New EyeshotGeo.Vector3D(1, 0, 0), lastDoorAxis)
                        Else
                            pm.Rotate(lastDoorAngle, New EyeshotGeo.Vector3D(0, 0, 1), lastDoorAxis)
                        End If


                    End If

                    Model1EntitiesAddMesh(pm, 0, Color.FromArgb(255, 199, 199, 199), panelNameUsed)
                ElseIf panelNameUsed = nameSlidingDoorFilling Then
                    If Not TypeOf pm Is Entities.Brep Then

                        pm.EdgeStyle = Entities.Mesh.edgeStyleType.NoEdge
                    End If

                    Model1EntitiesAddMesh(pm, 0, Color.FromArgb(cabinetOpacity, 123, 123, 123), panelNameUsed)
                ElseIf TypeOf pm Is Entities.Brep Then
                    Model1EntitiesAddBRep(pm, 0, Color.FromArgb(cabinetOpacity, 123, 123, 123), panelNameUsed)
                Else
                    Model1EntitiesAddMesh(pm, 0, Color.FromArgb(cabinetOpacity, 123, 123, 123), panelNameUsed)

                End If

                ' Count - 1 is the entity just appended, and its index lets the front group be
                ' shown or hidden as a whole.
                cabIDsFront.Add(Model1.Entities.Count - 1)

                ' When every front is shown, drawOpenFront is called, and names with DOR or DOL
                ' markers are then hidden as pm; with fronts hidden, pm is simply hidden, and with
                ' fronts open but not all shown, only drawOpenFront runs.
                If visibleFrontDoorsOnly = False And visibleFront = True Then
                    Call drawOpenFront(pm, activePartName, panelAreaID, partListHeight, partListWidth, partListPX, partListPY, partListPZ, idEdgeV, idEdgeH, idEdgeL, idEdgeR, partThickness, panelLX)

                    If panelName.StartsWith("frontDOR") Or (panelName.StartsWith(nameFrame) And panelName.Contains("DOR\")) Or (panelName.StartsWith(nameFilling) And panelName.Contains("DOR\")) Then
                        pm.Visible = False
                    ElseIf panelName.StartsWith("frontDOL") Or (panelName.StartsWith(nameFrame) And panelName.Contains("DOL\")) Or (panelName.StartsWith(nameFilling) And panelName.Contains("DOL\")) Then
                        pm.Visible = False
                    End If

                ElseIf visibleFront = False Then
                    pm.Visible = False
                ElseIf openFront = True Then
                    Call drawOpenFront(pm, activePartName, panelAreaID, partListHeight, partListWidth, partListPX, partListPY, partListPZ, idEdgeV, idEdgeH, idEdgeL, idEdgeR, partThickness, panelLX)
                End If

            ElseIf Mid(panelName, 1, 6) = "blind\" Then
                If visibleFront = False Then
                    pm.Visible = False
                End If

                Model1EntitiesAddMesh(pm, 0, Color.Beige, panelName)
            ElseIf (panelName.StartsWith("ZargenSystemTC") Or panelName = pelratoSchubkastenTeil Or panelName = pelratoSchubkastenTeil & "I") And panelName <> pelratoSchubDist Then

                ' Runner parts slide out with the drawer, but only 70% as far along Y; for
                ' example, a drawer vector of (0, 400, 0) moves them by (0, 280, 0).
                If openFront = True And (panelName.StartsWith("ZargenSystemTC") Or
                        panelName = pelratoSchubkastenTeil Or panelName = pelratoSchubkastenTeil & "I" And panelName = pelratoSchubkastenTeil & "I222222") Then
                    pm.Translate(New Vector3D(lastDrawerVector.X, lastDrawerVector.Y * 0.7, lastDrawerVector.Z))

                End If


                Model1EntitiesAddMesh(pm, 0, Color.Gray, panelName)
            ElseIf panelName.StartsWith("profileE") Then
                If openFront = True Then
                    Dim partDet2 As partDetails = Model1.Entities(lastFrontIDEntity).EntityData
                    If partDet2.partNameprop = nameDrawerFront Or (partDet2.partNameprop = nameFilling And (lastDrawerVector.X <> 0 Or lastDrawerVector.Y <> 0)) Then
                        pm.Translate(lastDrawerVector)
                    ElseIf partDet2.partNameprop = nameKlappe Then
                        pm.Rotate(lastDoorAngle, New EyeshotGeo.Vector3D(1, 0, 0), lastDoorAxis)
                    Else
                        pm.Rotate(lastDoorAngle, New EyeshotGeo.Vector3D(0, 0, 1), lastDoorAxis)
                    End If

                End If
                Model1EntitiesAddMesh(pm, 0, Color.Gray, panelName)
            ElseIf Mid(panelName, 1, 10) = "interiorCR" Or Mid(panelName, 1, 10) = "interiorCL" Then
                Model1EntitiesAddMesh(pm, 0, Color.Gray, panelName)
                cabIDsInterior.Add(Model1.Entities.Count - 1)
                If visibleInterior = False Then
                    pm.Visible = False
                End If
            ElseIf Mid(panelName, 1, 8) = "interior" Then
                Model1EntitiesAddMesh(pm, 0, Color.Beige, panelName)
                cabIDsInterior.Add(Model1.Entities.Count - 1)
                If visibleInterior = False Then
                    pm.Visible = False
                End If
            ElseIf panelName = "Wasserhahn" Then
                Model1EntitiesAddMesh(pm, 0, Color.Gray, panelName)
            ElseIf panelName = "Dunstabzug" Then
                Model1EntitiesAddMesh(pm, 0, Color.Gray, panelName)
            ElseIf panelName = "DunstabzugGlas" Then
                Model1EntitiesAddMesh(pm, 0, Color.FromArgb(55, Color.Gray), panelName)
            ElseIf Mid(panelName, 1, 6) = "handle" Then
                Model1EntitiesAddMesh(pm, 0, Color.Gray, panelName)
                Dim pathOBJ = texturePathName & "\3D\Obj\Handles\" & panelTexture & ".obj"

                ' eStart2 is the index of the placeholder; eStart is where imported entities will
                ' begin; eEnd equals eStart2 until an import adds entities.
                Dim eEnd = 0, eStart = (Model1.Entities.Count)
                Dim eStart2 = eStart - 1
                eEnd = Model1.Entities.Count - 1

                ' If the OBJ file is missing, only the grey placeholder remains, and eEnd still
                ' equals eStart2, so the loops below cover just the placeholder.
                If IO.File.Exists(pathOBJ) = True And pathOBJ <> "" Then

                    ' The "max" values hold the placeholder's box size, not its maximum corner,
                    ' and the fitting step below scales to these sizes.
                    Dim minX1 = Model1.Entities(eStart2).BoxMin.X
                    Dim minY1 = Model1.Entities(eStart2).BoxMin.Y
                    Dim minZ1 = Model1.Entities(eStart2).BoxMin.Z
                    Dim maxX1 = Model1.Entities(eStart2).BoxSize.X
                    Dim maxY1 = Model1.Entities(eStart2).BoxSize.Y
                    Dim maxZ1 = Model1.Entities(eStart2).BoxSize.Z


                    ' A cabinet turned to 270 or 90 about Z turns the handle by +90 or -90 (times
                    ' piDegree), so the handle stays aligned with the cabinet; any other angle
                    ' leaves it unturned.
                    Dim degreeZ3 As Double = 0
                    If cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                        degreeZ3 = 90 * piDegree
                    ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                        degreeZ3 = -90 * piDegree
                    End If

                    ' A placeholder taller in Z than in X marks an upright handle, which gets an
                    ' extra 90 turn on the second axis and a darker grey colour than the lying
                    ' handle.
                    If maxZ1 > maxX1 Then
                        Call importOBJ(pathOBJ, nameHandle, 90 * piDegree, 90 * piDegree, degreeZ3, minX1, minY1, minZ1, maxX1, maxY1, maxZ1, Color.FromArgb(255, 100, 100, 100))
                    Else
                        Call importOBJ(pathOBJ, nameHandle, 90 * piDegree, 0, degreeZ3, minX1, minY1, minZ1, maxX1, maxY1, maxZ1, Color.FromArgb(255, 222, 100, 100))
                    End If

                    eEnd = Model1.Entities.Count - 1

                    ' This holds only when importOBJ appended at least one entity.
                    If eStart <= eEnd Then

                        ' These start values are replaced by the first entity inside ±9999, and
                        ' the loop then widens them to one box that holds every imported entity.
                        Dim boxX11 As Double = 9999
                        Dim boxY11 As Double = 9999
                        Dim boxZ11 As Double = 9999
                        Dim boxX22 As Double = -9999
                        Dim boxY22 As Double = -9999
                        Dim boxZ22 As Double = -9999
                        For i = eStart To eEnd
                            Dim minX = Model1.Entities(i).BoxMin.X
                            Dim minY = Model1.Entities(i).BoxMin.Y
                            Dim minZ = Model1.Entities(i).BoxMin.Z
                            Dim maxX = Model1.Entities(i).BoxMax.X
                            Dim maxY = Model1.Entities(i).BoxMax.Y
                            Dim maxZ = Model1.Entities(i).BoxMax.Z

                            If minX < boxX11 Then
                                boxX11 = minX
                            End If
                            If minY < boxY11 Then
                                boxY11 = minY
                            End If
                            If minZ < boxZ11 Then
                                boxZ11 = minZ
                            End If
                            If maxX > boxX22 Then
                                boxX22 = maxX
                            End If
                            If maxY > boxY22 Then
                                boxY22 = maxY
                            End If
                            If maxZ > boxZ22 Then
                                boxZ22 = maxZ
                            End If


                        Next

                        ' Each piece moves by the same offset so the joint box's minimum corner
                        ' meets the placeholder's minimum corner, then scales about that corner by
                        ' size ratios. For example, a placeholder at (100,20,700) sized
                        ' (160,30,20) and a joint box from (0,0,0) to (128,20,10) give a move of
                        ' (100,20,700) and scales of 1.25, 1.5 and 2; sharing one offset and
                        ' centre keeps the pieces together.
                        For i = eStart To eEnd
                            Dim boxX3 As Double = boxX22 - boxX11
                            Dim boxY3 As Double = boxY22 - boxY11
                            Dim boxZ3 As Double = boxZ22 - boxZ11
                            Model1.Entities(i).Translate(New Vector3D(minX1 - boxX11, minY1 - boxY11, minZ1 - boxZ11))
                            Model1.Entities(i).Scale(New Point3D(minX1, minY1, minZ1), maxX1 / boxX3, maxY1 / boxY3, maxZ1 / boxZ3)


                            ' The code walks back from the entity before the placeholder to the
                            ' nearest entity with a partIDStr. It then keeps walking back to one
                            ' whose id contains "front", stopping at index 0. This finds the front
                            ' the handle belongs to, and the search repeats for each imported
                            ' piece with the same result.
                            Dim partDetails2 As partDetails = Model1.Entities(eStart2 - 1).EntityData

                            Dim countA = 1

                            While partDetails2.partIDStr = Nothing
                                partDetails2 = Model1.Entities(eStart2 - countA).EntityData
                                If eStart2 - countA <= 0 Then Exit While

                                countA = countA + 1
                            End While

                            If eStart2 - countA > 0 Then
                                While (partDetails2 Is Nothing OrElse partDetails2.partIDStr Is Nothing OrElse partDetails2.partIDStr.Contains("front") = False) AndAlso eStart2 - countA > 0

                                    partDetails2 = Model1.Entities(eStart2 - countA).EntityData
                                    countA = countA + 1
                                End While
                            End If
                            ' On a frontDOR front, an upright handle turns 180 about a vertical
                            ' line through its own centre, and a lying handle turns about a line
                            ' parallel to X. On other fronts, only lying handles (Z size below X
                            ' size) turn about that X-parallel line.
                            If partDetails2 IsNot Nothing AndAlso partDetails2.partIDStr IsNot Nothing Then
                                If partDetails2.partIDStr.Contains("frontDOR") Then
                                    If maxZ1 > maxX1 Then
                                        Model1.Entities(i).Rotate(180 * piDegree, New Point3D(Model1.Entities(i).BoxMin.X + Model1.Entities(i).BoxSize.X / 2, Model1.Entities(i).BoxMin.Y + Model1.Entities(i).BoxSize.Y / 2, Model1.Entities(i).BoxMin.Z + Model1.Entities(i).BoxSize.Z / 2), New Point3D(Model1.Entities(i).BoxMin.X + Model1.Entities(i).BoxSize.X / 2, Model1.Entities(i).BoxMin.Y + Model1.Entities(i).BoxSize.Y / 2, Model1.Entities(i).BoxMin.Z + Model1.Entities(i).BoxSize.Z / 2 + 1))
                                    Else
                                        Model1.Entities(i).Rotate(180 * piDegree, New Point3D(Model1.Entities(i).BoxMin.X + Model1.Entities(i).BoxSize.X / 2 + 1, Model1.Entities(i).BoxMin.Y + Model1.Entities(i).BoxSize.Y / 2, Model1.Entities(i).BoxMin.Z + Model1.Entities(i).BoxSize.Z / 2), New Point3D(Model1.Entities(i).BoxMin.X + Model1.Entities(i).BoxSize.X / 2, Model1.Entities(i).BoxMin.Y + Model1.Entities(i).BoxSize.Y / 2, Model1.Entities(i).BoxMin.Z + Model1.Entities(i).BoxSize.Z / 2))
                                    End If
                                ElseIf maxZ1 < maxX1 Then
                                    Model1.Entities(i).Rotate(180 * piDegree, New Point3D(Model1.Entities(i).BoxMin.X + Model1.Entities(i).BoxSize.X / 2 + 1, Model1.Entities(i).BoxMin.Y + Model1.Entities(i).BoxSize.Y / 2, Model1.Entities(i).BoxMin.Z + Model1.Entities(i).BoxSize.Z / 2), New Point3D(Model1.Entities(i).BoxMin.X + Model1.Entities(i).BoxSize.X / 2, Model1.Entities(i).BoxMin.Y + Model1.Entities(i).BoxSize.Y / 2, Model1.Entities(i).BoxMin.Z + Model1.Entities(i).BoxSize.Z / 2))

                                End If
                            End If

                            ' Each fitted piece is passed to Model1pmEntities with the
                            ' placeholder's name and size, the part thickness, the area id and the
                            ' piece's own part-list id, which is empty when it has no EntityData.
                            Dim partDetails3 As partDetails = Model1.Entities(i).EntityData
                            Dim panelNameNew As String = ""
                            If Not partDetails3 Is Nothing Then
                                panelNameNew = partDetails3.partIDPartlistStr
                            End If

                            Model1pmEntities(Model1.Entities(i), 0, Model1.Entities.Count, panelNameUsed, maxZ1, maxX1, partThickness, 0, 0, 0, 0, panelAreaID, panelNameNew)


                        Next
                    End If
                End If

                ' With open fronts, the placeholder and all imported pieces copy the last front's
                ' motion. Drawers translate; flaps and upper or lower lids turn twice about axes
                ' whose direction depends on cabWall (0: X, 1: Y, above 1: -Y) and then move by
                ' lastLidVector; doors turn about Z.
                If openFront = True Then
                    For i = eStart2 To eEnd
                        Dim partDet2 As partDetails = Model1.Entities(lastFrontIDEntity).EntityData
                        If partDet2.partNameprop = nameDrawerFront Or (partDet2.partNameprop = nameFilling And (lastDrawerVector.X <> 0 Or lastDrawerVector.Y <> 0)) Then
                            Model1.Entities(i).Translate(lastDrawerVector)
                        ElseIf partDet2.partNameprop = nameKlappe Or partDet2.partIDStr.Contains(nameFilling & "LIDo\") Or partDet2.partIDStr.Contains(nameFilling & "LIDu\") Then
                            If cabParameterList(cabParameterActive).cabWall = 0 Then
                                Model1.Entities(i).Rotate(lastDoorAngle, New EyeshotGeo.Vector3D(1, 0, 0), lastDoorAxis)
                                Model1.Entities(i).Rotate(lastDoorAngle2, New EyeshotGeo.Vector3D(1, 0, 0), lastDoorAxis2)
                            ElseIf cabParameterList(cabParameterActive).cabWall = 1 Then
                                Model1.Entities(i).Rotate(lastDoorAngle, New EyeshotGeo.Vector3D(0, 1, 0), lastDoorAxis)
                                Model1.Entities(i).Rotate(lastDoorAngle2, New EyeshotGeo.Vector3D(0, 1, 0), lastDoorAxis2)
                            ElseIf cabParameterList(cabParameterActive).cabWall > 1 Then
                                Model1.Entities(i).Rotate(lastDoorAngle, New EyeshotGeo.Vector3D(0, -1, 0), lastDoorAxis)
                                Model1.Entities(i).Rotate(lastDoorAngle2, New EyeshotGeo.Vector3D(0, -1, 0), lastDoorAxis2)

                            End If
                            Model1.Entities(i).Translate(lastLidVector)
                        Else
                            Model1.Entities(i).Rotate(lastDoorAngle, New EyeshotGeo.Vector3D(0, 0, 1), lastDoorAxis)
                            ' These door handles are hidden when every front is shown, just as the
                            ' closed door fronts are hidden after drawOpenFront.
                            If visibleFrontDoorsOnly = False And visibleFront = True Then
                                Model1.Entities(i).Visible = False
                            End If
                        End If
                    Next
                End If

                ' The placeholder and every imported piece join the front group, so they follow
                ' its show and hide state.
                For i = eStart2 To eEnd
                    If visibleFront = False Then
                        Model1.Entities(i).Visible = False
                    End If
                    cabIDsFront.Add(i)
                Next
            ElseIf panelName = "Sockelfuss" Then
                Model1EntitiesAddMesh(pm, 0, Color.DarkGray, panelName)
            ElseIf panelName = nameDrawerBox Or panelName = nameDrawerboxSideLeft Or panelName = nameDrawerboxBack Or panelName = nameDrawerboxBottom Or panelName = nameDrawerboxSideRight Or
                panelName = nameDrawerboxFront Or panelName = nameSystemDrawerboxBack Or panelName = nameSystemDrawerboxBottom Or panelName = nameSystemDrawerboxFront Or panelName = "ZargeAuszugTC" Then

                Model1EntitiesAddMesh(pm, 0, Color.Gray, panelName)

                ' pm and any edge-band entities move out with the open drawer; an edge index of -1
                ' means that band does not exist.
                If openFront = True Then
                    pm.Translate(lastDrawerVector)
                    If idEdgeH > -1 Then
                        Model1.Entities(idEdgeH).Translate(lastDrawerVector)
                    End If
                    If idEdgeV > -1 Then
                        Model1.Entities(idEdgeV).Translate(lastDrawerVector)
                    End If
                    If idEdgeL > -1 Then
                        Model1.Entities(idEdgeL).Translate(lastDrawerVector)
                    End If
                    If idEdgeR > -1 Then
                        Model1.Entities(idEdgeR).Translate(lastDrawerVector)
                    End If
                End If

            ElseIf panelName = "CA" Then
                If drawAreas = False Then pm.Visible = False
                pm.EdgeStyle = Entities.Mesh.edgeStyleType.NoEdge
                If exportOBJ = False Then
                    Model1EntitiesAddMesh(pm, 0, Color.FromArgb(0, 255, 255, 255), panelName)

                    cabIDsCA.Add(Model1.Entities.Count - 1)
                    partlistADD = 1
                Else
                    partlistADD = 0
                End If
            ElseIf panelName = "CI" Then
                If drawAreas = False Then pm.Visible = False
                pm.EdgeStyle = Entities.Mesh.edgeStyleType.NoEdge
                If exportOBJ = False Then
                    Model1EntitiesAddMesh(pm, 0, Color.FromArgb(0, 0, 255, 255), panelName)

                    cabIDsCI.Add(Model1.Entities.Count - 1)
                    partlistADD = 1
                Else
                    partlistADD = 0
                End If
            Else
                ' Any other part name is added, in beige, only when useOriWall is set; otherwise
                ' it is left out of the model.
                If useOriWall = True Then
                    Model1EntitiesAddMesh(pm, 0, Color.Beige, panelName)
                End If
            End If
        End If
        ' This marks whichever entity is now last in the list, since the render-state branch above
        ' added nothing for this part.
        If renderStateID = 6 And iniSelectRenderstate6 <> 1 Then
            If openFront = True And startPelraTo = True Then
                Model1.Entities.Last.Selectable = False
            End If
        End If


    End Sub


End Class
