Imports DevComponents.DotNetBar
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports devDept.Graphics
Imports devDept.Eyeshot
Imports devDept.Serialization

''' <summary>
''' Edits the drill-hole patterns of plinth-leg entries in the shared list cabCNCPlinthLegList and
''' shows a panel, a bottom, a leg and the holes in an Eyeshot viewport. Choosing a family in
''' ComboBoxEx3 fills ComboBoxEx4 with that family's leg names. Choosing a leg copies its holes into
''' the working list currentPlinthLeg and its dimensions into the text boxes. Every change ends in
''' redrawAll, which rebuilds the whole scene from currentPlinthLeg and the marker fields. The + and
''' - buttons edit only the working list, and Sichern writes it back and calls saveHardware then
''' loadHardware. Almost every handler acts only once drawID is 12, a value that drawHingeDetails
''' sets.
''' </summary>
Public Class PlinthLegDetails
    ''' <summary>
    ''' Client position of the last mouse-down; SelectionChanged hit-tests at this point instead of
    ''' at the live cursor.
    ''' </summary>
    Dim mousePos As Drawing.Point
    ''' <summary>
    ''' Entity index from the last pick, or a negative value when nothing was hit; drawArrows reads
    ''' it as well.
    ''' </summary>
    Dim entSelected As Integer
    Dim lastPartSelected As Integer
    ''' <summary>
    ''' Entity indices of the arrows drawArrows added; they are removed as one range starting at the
    ''' first index, which relies on the arrows being appended one after another at the end of
    ''' Entities.
    ''' </summary>
    Dim listArrows As New List(Of Integer)
    ''' <summary>
    ''' Stays 0 until drawHingeDetails sets it to 12; the handlers below check it before touching
    ''' the lists.
    ''' </summary>
    Dim drawID As Integer
    Dim arrowName As String
    Dim firstDraw As Boolean = True
    ''' <summary>
    ''' Reference point for the marker cross and the origin that hole positions are added to;
    ''' drawHingeDetails overwrites all three for each hole and restores them after the hole loop.
    ''' </summary>
    Dim markerPosX As Double
    Dim markerPosY As Double
    Dim markerPosZ As Double
    ''' <summary>
    ''' Working hole list for the leg being edited; its indices are the partID values stored on the
    ''' hole meshes and the values holeSelected takes.
    ''' </summary>
    Dim currentPlinthLeg As New List(Of cncHoles)
    ''' <summary>
    ''' Index into currentPlinthLeg of the picked hole, drawn yellow; -1 means no hole is selected
    ''' and makes the remove button do nothing.
    ''' </summary>
    Dim holeSelected As Integer = -1
    Dim hingeTypeSelected As Integer = 0
    ''' <summary>
    ''' Set to True only while ButtonX1_Click reloads the hardware and rebuilds the lists after a
    ''' delete.
    ''' </summary>
    Dim ignoreTextChanged As Boolean = False

    Public Sub New()
        InitializeComponent()

        ' A stored "0" turns antialiasing and hardware acceleration off; any other value,
        ' including a missing one, leaves them on. Only "1" for DirectX selects Direct3D, and
        ' everything else falls back to OpenGL.
        If INI.Lesen("Display", "Antialiasing", iniTelteDex) = "0" Then
            ViewportLayout1.AskForAntiAliasing = False
        Else
            ViewportLayout1.AskForAntiAliasing = True
        End If
        If INI.Lesen("Display", "HWAcceleration", iniTelteDex) = "0" Then
            ViewportLayout1.AskForHardwareAcceleration = False
        Else
            ViewportLayout1.AskForHardwareAcceleration = True
        End If
        If INI.Lesen("Display", "DirectX", iniTelteDex) = "1" Then
            ViewportLayout1.Renderer = rendererType.Direct3D
        Else
            ViewportLayout1.Renderer = rendererType.OpenGL
        End If
        ViewportLayout1.Unlock("YOUR-EYESHOT-LICENSE-KEY")
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        Dim textureString As String = texturePathName

        ' The control and its graphics are created before materials and display settings are
        ' applied to the viewport.
        ViewportLayout1.CreateControl()
        ViewportLayout1.CreateGraphics()

        ' Materials
        Dim mat1 As Material = New Material("MatHolz", Color.FromArgb(100, 100, 100), Color.White, 1, CType(Image.FromFile(TelteDex2017.texturPathAhorn1, True), Bitmap))
        mat1.Density = 0.0008
        ViewportLayout1.Materials.Add(mat1)

        ViewportLayout1.Shaded.ShowEdges = False
        ViewportLayout1.Shaded.ShadowMode = devDept.Graphics.shadowType.Heavy
        ViewportLayout1.Rendered.PlanarReflections = False
        ViewportLayout1.Rendered.SilhouettesDrawingMode = devDept.Eyeshot.silhouettesDrawingType.SingleColor
        ViewportLayout1.UseShaders = True
        ViewportLayout1.ActiveViewport.OriginSymbol.Visible = False
        ViewportLayout1.ActiveViewport.Grid.Visible = False

        ' Starts from an empty scene so the first redraw does not add to leftover entities.
        ViewportLayout1.Entities.Clear()

        LabelX8.Text = useLanguage.detailsHoeheSockelfussLanguage
        LabelX7.Text = useLanguage.detailsDurchmesser
        LabelX4.Text = useLanguage.detailsTiefe
        LabelX5.Text = useLanguage.detailsDurchmesser


        ' Shows the hardware-name caption with nameSockelfuss appended in parentheses.
        LabelX11.Text = useLanguage.SettingsFrontText_NameHW & " (" & nameSockelfuss & ")"
        ButtonX5.Text = useLanguage.detailsSichern
        ButtonX1.Text = useLanguage.ArtikelFormLoeschenLanguage
        ButtonX2.Text = useLanguage.SlidingDoorSchliessenLanguage
        ButtonX9.Text = useLanguage.detailsImport
        CheckBoxX1.Text = useLanguage.text3DEckig
        Me.Text = useLanguage.ButtonItem84_Settings & " - " & nameSockelfuss

        ' Sets the combo's text, not its index, to the active cabinet's plinth-leg family name.
        ComboBoxEx3.Text = cabParameterList.Item(cabParameterActive).cabPlinthLegName

        ' The body of this call runs only when drawID is already 12, which needs an earlier
        ' drawHingeDetails call.
        Call ComboBoxEx3_SelectedIndexChangedCall()

        ' MyBase.OnLoad raises Load, so VerticalDetails_Load runs after everything above and
        ' resets the marker to (100, 100, 100).
        MyBase.OnLoad(e)
    End Sub

    ''' <summary>
    ''' Marker default (100, 100, 100) is the point where the leg's axis at X 100, Y 100 meets the
    ''' underside of the bottom board at Z 100.
    ''' </summary>
    Private Sub VerticalDetails_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        firstDraw = True
        markerPosX = 100
        markerPosY = 100
        markerPosZ = 100

    End Sub

    ''' <summary>
    ''' Redraws the cabinet in the main view with drawCabinetLocal(0), so edits saved to the shared
    ''' list appear there once this window closes.
    ''' </summary>
    Private Sub VerticalDetails_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        TelteDex2017.drawCabinetLocal(0)
    End Sub

    ''' <summary>
    ''' Clearing first means each redraw rebuilds every entity, arrows included, from
    ''' currentPlinthLeg and the marker fields. Entity indices kept from earlier picks no longer
    ''' refer to the same meshes afterwards.
    ''' </summary>
    Sub redrawAll()

        ViewportLayout1.Entities.Clear()

        Call drawHingeDetails()

        Dim entCount As Integer
        entCount = ViewportLayout1.Entities.Count
    End Sub

    ''' <summary>
    ''' Rebuilds the scene and forces a repaint; the passed value is not read here.
    ''' </summary>
    Sub takeTextFromTextBox(ByVal valFromText As Double)
        redrawAll()

        ViewportLayout1.Refresh()
        ViewportLayout1.Invalidate()
    End Sub

    ''' <summary>
    ''' Builds the fixed scene and then one cylinder per hole. The panel box is 19 by 500 by 200 at
    ''' the origin, so it covers X 0 to 19. The bottom is 250 by 500 by 19, moved to X 19 and Z 100,
    ''' so it covers X 19 to 269 and Z 100 to 119. The leg cylinder, radius 25 and height 100,
    ''' stands at (100, 100) from Z 0, so its top meets the bottom's underside. The 19 offsets used
    ''' for holes below come from these box sizes.
    ''' </summary>
    Public Sub drawHingeDetails()
        Dim myMesh As Mesh
        drawID = 12
        myMesh = Mesh.CreateBox(19, 500, 200, Mesh.natureType.Plastic, Mesh.edgeStyleType.Sharp)
        myMesh.Translate(0, 0, 0)
        myMesh.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(myMesh, 0, System.Drawing.Color.FromArgb(50, 255, 0, 0))
        ' Fixed parts cannot be picked, so a selection can hit only holes.
        ViewportLayout1.Entities.Item(ViewportLayout1.Entities.Count - 1).Selectable = False

        myMesh = Mesh.CreateBox(250, 500, 19, Mesh.natureType.Plastic, Mesh.edgeStyleType.Sharp)
        myMesh.Translate(19, 0, 100)
        myMesh.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(myMesh, 0, System.Drawing.Color.FromArgb(50, 255, 0, 0))
        ViewportLayout1.Entities.Item(ViewportLayout1.Entities.Count - 1).Selectable = False

        myMesh = Mesh.CreateCylinder(25, 100, 6, Mesh.natureType.Plastic)
        myMesh.Translate(100, 100, 0)
        myMesh.EntityData = New partDetails(0, 0, "leg", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(myMesh, 0, System.Drawing.Color.Gray)
        ViewportLayout1.Entities.Item(ViewportLayout1.Entities.Count - 1).Selectable = False


        ' The marker cross is three 10-long rods centred on the marker point. The Z rod is shifted
        ' by -5 to span Z-5 to Z+5. The Y rod, turned +90° about X, points along -Y, so a +5 shift
        ' makes it span Y-5 to Y+5. The X rod, turned +90° about Y, points along +X, so a -5 shift
        ' makes it span X-5 to X+5.
        myMesh = Mesh.CreateCylinder(0.5, 10, 6, Mesh.natureType.Plastic)
        myMesh.Translate(markerPosX, markerPosY, markerPosZ - 5)
        myMesh.EntityData = New partDetails(0, 0, "markerz", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(myMesh, 0, System.Drawing.Color.Black)
        ViewportLayout1.Entities.Item(ViewportLayout1.Entities.Count - 1).Selectable = False
        myMesh = Mesh.CreateCylinder(0.5, 10, 6, Mesh.natureType.Plastic)
        myMesh.Rotate(Math.PI / 2, New devDept.Geometry.Vector3D(1, 0, 0))
        myMesh.Translate(markerPosX, markerPosY + 5, markerPosZ)
        myMesh.EntityData = New partDetails(0, 0, "markery", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(myMesh, 0, System.Drawing.Color.Black)
        ViewportLayout1.Entities.Item(ViewportLayout1.Entities.Count - 1).Selectable = False

        myMesh = Mesh.CreateCylinder(0.5, 10, 6, Mesh.natureType.Plastic)
        myMesh.Rotate(Math.PI / 2, New devDept.Geometry.Vector3D(0, 1, 0))
        myMesh.Translate(markerPosX - 5, markerPosY, markerPosZ)
        myMesh.EntityData = New partDetails(0, 0, "markerx", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(myMesh, 0, System.Drawing.Color.Black)
        ViewportLayout1.Entities.Item(ViewportLayout1.Entities.Count - 1).Selectable = False

        Dim i As Integer
        i = 0
        Dim keepMarkerX As Double = markerPosX
        Dim keepMarkerY As Double = markerPosY
        Dim keepMarkerZ As Double = markerPosZ
        ' The marker cross above is already drawn with the values from before this loop; from here
        ' on each hole resets the marker to the default and then adjusts it for its reference.
        For Each hole As cncHoles In currentPlinthLeg
            markerPosX = 100
            markerPosY = 100
            markerPosZ = 100

            ' Reference 5 is the one the form labels nameFloor; it moves the origin to the panel's
            ' inner face (X 19) at floor level (Z 0).
            If hole.holeReferenceID = 5 Then
                markerPosZ = 0
                markerPosX = 19
            ElseIf hole.holeReferenceID = 0 And Math.Abs(hole.holeDirection.z) = 1 Then
                markerPosX = 100
            End If

            Dim depth As Double
            depth = hole.holeDepth
            ' Depths in (0, 1] count as a fraction of the 19 board thickness, so 0.5 is drawn 9.5
            ' deep; 0 and negative depths are drawn as stored.
            If depth > 0 And depth <= 1 Then
                depth = depth * 19
            End If

            ' The cylinder starts at the origin and runs along +Z. A ±1 in X turns it ±90° about Y
            ' toward ±X. A ±1 in Y turns it by -90°·y about X, so y = 1 points +Y and y = -1
            ' points -Y. z = -1 turns it 180° about X toward -Z. Only components exactly ±1 count;
            ' any other direction keeps +Z.
            myMesh = Mesh.CreateCylinder(hole.holeDiameter / 2, depth, 8, Mesh.natureType.Plastic)
            If Math.Abs(hole.holeDirection.x) = 1 Then
                myMesh.Rotate(Math.PI / 2 * hole.holeDirection.x, New devDept.Geometry.Vector3D(0, 1, 0))
            ElseIf Math.Abs(hole.holeDirection.y) = 1 Then
                myMesh.Rotate(-Math.PI / 2 * hole.holeDirection.y, New devDept.Geometry.Vector3D(1, 0, 0))
            ElseIf hole.holeDirection.z = -1 Then
                myMesh.Rotate(-Math.PI * hole.holeDirection.z, New devDept.Geometry.Vector3D(1, 0, 0))
            End If

            ' Reference 1 is what the + button stores for a bottom hole drilled z-. It starts at Z
            ' 100 + 19 = 119, the bottom's top face, and runs down into the board; holePosZ is not
            ' used.
            If hole.holeReferenceID = 1 Then
                If hole.holeDirection.z = -1 Then
                    myMesh.Translate(markerPosX + hole.holePosX, markerPosY + hole.holePosY, markerPosZ + 19)
                Else
                    myMesh.Translate(markerPosX + hole.holePosX, markerPosY + hole.holePosY, markerPosZ)
                End If
            ElseIf hole.holeReferenceID = 6 Then
                ' Side reference: X is the raw holeDepth and holePosX is not used, so an x- hole
                ' of depth 10 runs from X 10 back to 0, the panel's outer face.
                markerPosX = 0

                myMesh.Translate(markerPosX + hole.holeDepth, markerPosY + hole.holePosY, markerPosZ + hole.holePosZ)
            ElseIf hole.holeReferenceID = 5 And hole.holeDirection.x = -1 Then
                ' Floor reference drilled x-: the hole starts at the inner face X 19 and runs
                ' toward X 0, so depth d covers 19-d to 19.
                markerPosX = 19

                myMesh.Translate(markerPosX, markerPosY + hole.holePosY, markerPosZ + hole.holePosZ)

            ElseIf hole.holeReferenceID = 5 Then
                markerPosX = 0

                myMesh.Translate(markerPosX + hole.holeDepth, markerPosY + hole.holePosY, markerPosZ + hole.holePosZ)
            Else
                myMesh.Translate(markerPosX + hole.holePosX, markerPosY + hole.holePosY, markerPosZ + hole.holePosZ)
            End If
            ' partID is the hole's index in currentPlinthLeg, which lets SelectionChanged map a
            ' picked mesh back to its list item.
            myMesh.EntityData = New partDetails(0, i, "hole", 0, 0, 0, 0, 0, 0, 0, 0)
            If holeSelected = i Then
                ViewportLayout1.Entities.Add(myMesh, 0, System.Drawing.Color.Yellow)
            Else
                ViewportLayout1.Entities.Add(myMesh, 0, System.Drawing.Color.Aqua)
            End If
            i += 1
        Next
        markerPosX = keepMarkerX
        markerPosY = keepMarkerY
        markerPosZ = keepMarkerZ

        ViewportLayout1.Refresh()
        ViewportLayout1.Invalidate()

        ' Pick selection fires SelectionChanged, which is where a hole gets selected.
        ViewportLayout1.ActionMode = actionType.SelectVisibleByPick

        ' Any exception from ZoomFit is ignored so the redraw still completes.
        Try
            ViewportLayout1.ZoomFit()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Draws the marker as six 5-long arms, two per axis, one on each side of the marker point; the
    ''' rotations follow the same ±90° rules as the cross in drawHingeDetails.
    ''' </summary>
    Private Sub drawMarker()
        Dim myMesh As Mesh
        myMesh = Mesh.CreateCylinder(0.5, 5, 6, Mesh.natureType.Plastic)
        myMesh.Translate(markerPosX, markerPosY, markerPosZ - 5)
        myMesh.EntityData = New partDetails(0, 0, "markerzm", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(myMesh, 0, System.Drawing.Color.Black)
        ViewportLayout1.Entities.Item(ViewportLayout1.Entities.Count - 1).Selectable = False

        myMesh = Mesh.CreateCylinder(0.5, 5, 6, Mesh.natureType.Plastic)
        myMesh.Translate(markerPosX, markerPosY, markerPosZ)
        myMesh.EntityData = New partDetails(0, 0, "markerzp", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(myMesh, 0, System.Drawing.Color.Black)
        ViewportLayout1.Entities.Item(ViewportLayout1.Entities.Count - 1).Selectable = False

        myMesh = Mesh.CreateCylinder(0.5, 5, 6, Mesh.natureType.Plastic)
        myMesh.Rotate(Math.PI / 2, New devDept.Geometry.Vector3D(1, 0, 0))
        myMesh.Translate(markerPosX, markerPosY, markerPosZ)
        myMesh.EntityData = New partDetails(0, 0, "markeryp", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(myMesh, 0, System.Drawing.Color.Black)
        ViewportLayout1.Entities.Item(ViewportLayout1.Entities.Count - 1).Selectable = False
        myMesh = Mesh.CreateCylinder(0.5, 5, 6, Mesh.natureType.Plastic)
        myMesh.Rotate(Math.PI / 2, New devDept.Geometry.Vector3D(1, 0, 0))
        myMesh.Translate(markerPosX, markerPosY + 5, markerPosZ)
        myMesh.EntityData = New partDetails(0, 0, "markerym", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(myMesh, 0, System.Drawing.Color.Black)
        ViewportLayout1.Entities.Item(ViewportLayout1.Entities.Count - 1).Selectable = False

        myMesh = Mesh.CreateCylinder(0.5, 5, 6, Mesh.natureType.Plastic)
        myMesh.Rotate(Math.PI / 2, New devDept.Geometry.Vector3D(0, 1, 0))
        myMesh.Translate(markerPosX, markerPosY, markerPosZ)
        myMesh.EntityData = New partDetails(0, 0, "markerxp", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(myMesh, 0, System.Drawing.Color.Black)
        ViewportLayout1.Entities.Item(ViewportLayout1.Entities.Count - 1).Selectable = False
        myMesh = Mesh.CreateCylinder(0.5, 5, 6, Mesh.natureType.Plastic)
        myMesh.Rotate(Math.PI / 2, New devDept.Geometry.Vector3D(0, 1, 0))
        myMesh.Translate(markerPosX - 5, markerPosY, markerPosZ)
        myMesh.EntityData = New partDetails(0, 0, "markerxm", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(myMesh, 0, System.Drawing.Color.Black)
        ViewportLayout1.Entities.Item(ViewportLayout1.Entities.Count - 1).Selectable = False

    End Sub

    ''' <summary>
    ''' Replaces any earlier arrows with green arrows around the entity at entSelected. Front (min
    ''' Y) and back (max Y) arrows are always added, and side-specific ones depend on the part name
    ''' and its vertex coordinates. Each arrow is tagged "arrow" + part name + a suffix (F, B, BO,
    ''' TO, LE, RI).
    ''' </summary>
    Private Sub drawArrows()
        Dim myMesh As Mesh
        Dim myEntity As Entity
        Dim pDetails As partDetails
        ' Guards against an index left over from a scene that has since been rebuilt with fewer
        ' entities.
        If entSelected < ViewportLayout1.Entities.Count Then
            myEntity = ViewportLayout1.Entities.Item(entSelected)
            pDetails = findPartDetailsUnderMouse(entSelected)
            ' Picks on an arrow or a "detail" part only remove the current arrows, so arrows are
            ' never placed around arrows.
            If pDetails Is Nothing OrElse pDetails.partNameprop.StartsWith("arrow") OrElse pDetails.partNameprop.StartsWith("detail") Then
                If listArrows.Count > 0 Then
                    ViewportLayout1.Entities.RemoveRange(listArrows.Item(0), listArrows.Count)
                    listArrows.Clear()
                End If
                Exit Sub
            Else
                If listArrows.Count > 0 Then
                    ViewportLayout1.Entities.RemoveRange(listArrows.Item(0), listArrows.Count)
                    listArrows.Clear()
                End If
                ' The F and B arrows sit at the centres of the min-Y and max-Y faces, turned a
                ' quarter turn about Z in opposite senses.
                myMesh = Mesh.CreateArrow(10, 50, 15, 20, 8, Mesh.natureType.Plastic)
                myMesh.Rotate(-Math.PI / 2, New devDept.Geometry.Vector3D(0, 0, 1))
                myMesh.Translate(myEntity.BoxMin.X + myEntity.BoxSize.X / 2, myEntity.BoxMin.Y, myEntity.BoxMin.Z + myEntity.BoxSize.Z / 2)
                myMesh.EntityData = New partDetails(0, 0, "arrow" & pDetails.partNameprop & "F", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(myMesh, 0, System.Drawing.Color.FromArgb(255, 0, 255, 0))
                listArrows.Add(ViewportLayout1.Entities.Count - 1)

                myMesh = Mesh.CreateArrow(10, 50, 15, 20, 8, Mesh.natureType.Plastic)
                myMesh.Rotate(Math.PI / 2, New devDept.Geometry.Vector3D(0, 0, 1))
                myMesh.Translate(myEntity.BoxMin.X + myEntity.BoxSize.X / 2, myEntity.BoxMin.Y + myEntity.BoxSize.Y, myEntity.BoxMin.Z + myEntity.BoxSize.Z / 2)
                myMesh.EntityData = New partDetails(0, 0, "arrow" & pDetails.partNameprop & "B", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(myMesh, 0, System.Drawing.Color.FromArgb(255, 0, 255, 0))
                listArrows.Add(ViewportLayout1.Entities.Count - 1)
                If pDetails.partNameprop = "sl" Or pDetails.partNameprop = "sr" Then
                    ' Bottom and top arrows for side parts are added only when the checked
                    ' vertices lie at Z 0 or Z 1000.
                    If myEntity.Vertices(0).Z = 0 And myEntity.Vertices(1).Z = 0 Then

                        myMesh = Mesh.CreateArrow(10, 50, 15, 20, 8, Mesh.natureType.Plastic)
                        myMesh.Rotate(Math.PI / 2, New devDept.Geometry.Vector3D(0, 1, 0))
                        myMesh.Translate(myEntity.BoxMin.X + myEntity.BoxSize.X / 2, myEntity.BoxMin.Y + myEntity.BoxSize.Y / 2, myEntity.BoxMin.Z)
                        myMesh.EntityData = New partDetails(0, 0, "arrow" & pDetails.partNameprop & "BO", 0, 0, 0, 0, 0, 0, 0, 0)
                        ViewportLayout1.Entities.Add(myMesh, 0, System.Drawing.Color.FromArgb(255, 0, 255, 0))
                        listArrows.Add(ViewportLayout1.Entities.Count - 1)
                    End If
                    If myEntity.Vertices(4).Z = 1000 And myEntity.Vertices(5).Z = 1000 Then
                        myMesh = Mesh.CreateArrow(10, 50, 15, 20, 8, Mesh.natureType.Plastic)
                        myMesh.Rotate(-Math.PI / 2, New devDept.Geometry.Vector3D(0, 1, 0))
                        myMesh.Translate(myEntity.BoxMin.X + myEntity.BoxSize.X / 2, myEntity.BoxMin.Y + myEntity.BoxSize.Y / 2, myEntity.BoxMin.Z + myEntity.BoxSize.Z)
                        myMesh.EntityData = New partDetails(0, 0, "arrow" & pDetails.partNameprop & "TO", 0, 0, 0, 0, 0, 0, 0, 0)
                        ViewportLayout1.Entities.Add(myMesh, 0, System.Drawing.Color.FromArgb(255, 0, 255, 0))
                        listArrows.Add(ViewportLayout1.Entities.Count - 1)
                    End If
                ElseIf pDetails.partNameprop = "bottom" Or pDetails.partNameprop = "top" Then
                    ' Left and right arrows for boards are added only when the checked vertices
                    ' lie at X 0 or X 500.
                    If myEntity.Vertices(3).X = 0 And myEntity.Vertices(4).X = 0 Then

                        myMesh = Mesh.CreateArrow(10, 50, 15, 20, 8, Mesh.natureType.Plastic)
                        myMesh.Rotate(Math.PI, New devDept.Geometry.Vector3D(0, 0, 1))
                        myMesh.Translate(myEntity.BoxMin.X, myEntity.BoxMin.Y + myEntity.BoxSize.Y / 2, myEntity.BoxMin.Z + myEntity.BoxSize.Z / 2)
                        myMesh.EntityData = New partDetails(0, 0, "arrow" & pDetails.partNameprop & "LE", 0, 0, 0, 0, 0, 0, 0, 0)
                        ViewportLayout1.Entities.Add(myMesh, 0, System.Drawing.Color.FromArgb(255, 0, 255, 0))
                        listArrows.Add(ViewportLayout1.Entities.Count - 1)
                    End If
                    If myEntity.Vertices(2).X = 500 And myEntity.Vertices(5).X = 500 Then
                        myMesh = Mesh.CreateArrow(10, 50, 15, 20, 8, Mesh.natureType.Plastic)
                        myMesh.Rotate(0, New devDept.Geometry.Vector3D(0, 0, 1))
                        myMesh.Translate(myEntity.BoxMax.X, myEntity.BoxMin.Y + myEntity.BoxSize.Y / 2, myEntity.BoxMin.Z + myEntity.BoxSize.Z / 2)
                        myMesh.EntityData = New partDetails(0, 0, "arrow" & pDetails.partNameprop & "RI", 0, 0, 0, 0, 0, 0, 0, 0)
                        ViewportLayout1.Entities.Add(myMesh, 0, System.Drawing.Color.FromArgb(255, 0, 255, 0))
                        listArrows.Add(ViewportLayout1.Entities.Count - 1)

                    End If
                End If
                ViewportLayout1.Refresh()
                ViewportLayout1.Invalidate()
            End If
        End If


    End Sub

    ''' <summary>
    ''' Returns the entity's EntityData as partDetails, or Nothing when it holds another type or
    ''' nothing; entityIndex must be a valid index into Entities.
    ''' </summary>
    Private Function findPartDetailsUnderMouse(ByVal entityIndex As Integer) As partDetails
        Dim pDetails As partDetails
        Dim myEntity As Entity
        myEntity = ViewportLayout1.Entities.Item(entityIndex)

        If TypeOf myEntity.EntityData Is partDetails Then
            pDetails = CType(myEntity.EntityData, partDetails)
        End If

        Return pDetails
    End Function

    Private Sub ViewportLayout1_MouseDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ViewportLayout1.MouseDown
        mousePos = e.Location
    End Sub

    ''' <summary>
    ''' Hit-tests again at the last mouse-down point. A picked hole loads its values into the edit
    ''' fields and moves the marker to its reference, and any pick on a tagged entity triggers a
    ''' redraw.
    ''' </summary>
    Private Sub ViewportLayout1_SelectionChanged(ByVal sender As Object, ByVal e As devDept.Eyeshot.Environment.SelectionChangedEventArgs) Handles ViewportLayout1.SelectionChanged
        Dim selText As String
        Dim myEntity As Entity
        Dim pDetails As partDetails

        entSelected = ViewportLayout1.GetEntityUnderMouseCursor(mousePos, True)


        If entSelected >= 0 Then
            myEntity = ViewportLayout1.Entities.Item(entSelected)
            pDetails = findPartDetailsUnderMouse(entSelected)
            If pDetails IsNot Nothing Then

                ' partID was set to the list index in drawHingeDetails, so it indexes
                ' currentPlinthLeg directly.
                If pDetails.partNameprop = "hole" And drawID = 12 Then
                    holeSelected = pDetails.partIDprop

                    TextBoxX2.Text = currentPlinthLeg.Item(holeSelected).holePosX
                    TextBoxX3.Text = currentPlinthLeg.Item(holeSelected).holePosY
                    TextBoxX4.Text = currentPlinthLeg.Item(holeSelected).holePosZ
                    TextBoxX5.Text = currentPlinthLeg.Item(holeSelected).holeDepth
                    TextBoxX6.Text = currentPlinthLeg.Item(holeSelected).holeDiameter
                    ' The first component that is exactly ±1 picks the text, checking X, then Y,
                    ' then Z; if none matches, selText stays Nothing.
                    If currentPlinthLeg.Item(holeSelected).holeDirection.x = 1 Then
                        selText = "x+"
                    ElseIf currentPlinthLeg.Item(holeSelected).holeDirection.x = -1 Then
                        selText = "x-"
                    ElseIf currentPlinthLeg.Item(holeSelected).holeDirection.y = 1 Then
                        selText = "y+"
                    ElseIf currentPlinthLeg.Item(holeSelected).holeDirection.y = -1 Then
                        selText = "y-"
                    ElseIf currentPlinthLeg.Item(holeSelected).holeDirection.z = 1 Then
                        selText = "z+"
                    ElseIf currentPlinthLeg.Item(holeSelected).holeDirection.z = -1 Then
                        selText = "z-"
                    End If
                    ComboBoxEx1.Text = selText
                    ' Reference IDs 0 and 1 show as nameBodenUnten, 5 as nameFloor and 6 as
                    ' nameSeite; any other ID leaves the combo text unchanged.
                    If currentPlinthLeg.Item(holeSelected).holeReferenceID = 0 Or currentPlinthLeg.Item(holeSelected).holeReferenceID = 1 Then
                        ComboBoxEx2.Text = nameBodenUnten
                    ElseIf currentPlinthLeg.Item(holeSelected).holeReferenceID = 5 Then
                        ComboBoxEx2.Text = nameFloor
                    ElseIf currentPlinthLeg.Item(holeSelected).holeReferenceID = 6 Then
                        ComboBoxEx2.Text = nameSeite
                    End If
                    ' Same reference rules as the hole loop in drawHingeDetails; these values
                    ' decide where the marker cross is drawn in the redraw that follows.
                    markerPosX = 100
                    markerPosY = 100
                    markerPosZ = 100

                    If currentPlinthLeg.Item(holeSelected).holeReferenceID = 5 Then
                        markerPosZ = 0
                        markerPosX = 19
                    ElseIf currentPlinthLeg.Item(holeSelected).holeReferenceID = 0 And Math.Abs(currentPlinthLeg.Item(holeSelected).holeDirection.z) = 1 Then
                        markerPosX = 100
                    End If
                End If
                ' The redraw paints the newly selected hole yellow and all others aqua.
                Call redrawAll()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reveals the hidden editing controls, resets the three combos to plain string items and
    ''' redraws with the marker at its default.
    ''' </summary>
    Sub fillPlinthLeg()
        Dim legList As String = ";"

        TextBoxX1.Visible = True
        TextBoxX2.Visible = True
        TextBoxX3.Visible = True
        TextBoxX4.Visible = True
        TextBoxX5.Visible = True
        TextBoxX6.Visible = True
        TextBoxX8.Visible = True
        TextBoxX9.Visible = True
        TextBoxX10.Visible = True
        ComboBoxEx1.Visible = True
        ComboBoxEx2.Visible = True
        ComboBoxEx3.Visible = True
        ComboBoxEx4.Visible = True

        ButtonX3.Visible = True
        ButtonX4.Visible = True
        ButtonX5.Visible = True

        LabelX1.Visible = True
        LabelX2.Visible = True
        LabelX3.Visible = True
        LabelX4.Visible = True
        LabelX5.Visible = True
        LabelX7.Visible = True
        LabelX8.Visible = True
        LabelX9.Visible = False

        ' Replaces the designer's ComboItem entries with plain strings that match the texts
        ' ButtonX3_Click compares against.
        ComboBoxEx1.Items.Clear()
        ComboBoxEx1.Items.Add("x+")
        ComboBoxEx1.Items.Add("x-")
        ComboBoxEx1.Items.Add("y+")
        ComboBoxEx1.Items.Add("y-")
        ComboBoxEx1.Items.Add("z+")
        ComboBoxEx1.Items.Add("z-")
        ComboBoxEx1.Text = "x-"

        ComboBoxEx2.Items.Clear()
        ComboBoxEx2.Items.Add(nameSeite)
        ComboBoxEx2.Items.Add(nameBodenUnten)
        ComboBoxEx2.Items.Add(nameFloor)
        ComboBoxEx2.Text = nameBodenUnten

        ComboBoxEx3.Items.Clear()
        ' Adds each family name once, using a ";"-delimited string as the seen-set: families A, B,
        ' A give legList ";A;B;" and A is listed once.
        For Each cncPlinthLeg As cncPlinthLeg In cabCNCPlinthLegList
            If InStr(legList, ";" & cncPlinthLeg.legFamilyName & ";") = 0 Then
                ComboBoxEx3.Items.Add(cncPlinthLeg.legFamilyName)
                legList = legList & cncPlinthLeg.legFamilyName & ";"
            End If
        Next

        ComboBoxEx4.Items.Clear()
        ' Leg names come back only when a family is selected and
        ' ComboBoxEx3_SelectedIndexChangedCall refills this combo.
        ComboBoxEx4.Items.Add("")
        ComboBoxEx4.Text = ""

        markerPosX = 100
        markerPosY = 100
        markerPosZ = 100

        ViewportLayout1.Entities.Clear()
        Call drawHingeDetails()

        ViewportLayout1.Refresh()
        ViewportLayout1.Invalidate()
    End Sub

    Private Sub TextBoxX1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBoxX1.KeyDown
        ' Enter (key code 13) applies the value. Commas become dots because Val reads only a dot
        ' as the decimal sign, so "12,5" gives 12.5.
        If e.KeyCode = 13 Then
            takeTextFromTextBox(Val(Replace(TextBoxX1.Text, ",", ".")))
            arrowName = ""
        End If
    End Sub

    Private Sub ButtonX2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Adds a hole from the edit fields. The direction text sets the axis plus pDegree and pSquare:
    ''' x+ gives (1, 0), x- gives (2, 1) and the other four give (2, 0). Text outside the six values
    ''' leaves pAxis as Nothing.
    ''' </summary>
    Private Sub ButtonX3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX3.Click
        Dim pAxis As vec3DTC
        Dim pDegree As Integer
        Dim pSquare As Integer
        If drawID = 12 Then
            If ComboBoxEx1.Text = "x+" Then
                pAxis = New vec3DTC(1, 0, 0)
                pDegree = 1
                pSquare = 0
            ElseIf ComboBoxEx1.Text = "x-" Then
                pAxis = New vec3DTC(-1, 0, 0)
                pDegree = 2
                pSquare = 1
            ElseIf ComboBoxEx1.Text = "y+" Then
                pAxis = New vec3DTC(0, 1, 0)
                pDegree = 2
                pSquare = 0
            ElseIf ComboBoxEx1.Text = "y-" Then
                pAxis = New vec3DTC(0, -1, 0)
                pDegree = 2
                pSquare = 0
            ElseIf ComboBoxEx1.Text = "z+" Then
                pAxis = New vec3DTC(0, 0, 1)
                pDegree = 2
                pSquare = 0
            ElseIf ComboBoxEx1.Text = "z-" Then
                pAxis = New vec3DTC(0, 0, -1)
                pDegree = 2
                pSquare = 0
            End If

            If drawID = 12 Then
                Dim rID As Integer = 0
                ' Side maps to 6 and floor to 5. The bottom reference maps to 1 when drilled z-
                ' and to 0 otherwise, and drawHingeDetails places these two cases differently.
                If ComboBoxEx2.Text = nameSeite Then
                    rID = 6
                ElseIf ComboBoxEx2.Text = nameFloor Then
                    rID = 5
                ElseIf ComboBoxEx1.Text = "z-" Then
                    rID = 1
                Else
                    rID = 0
                End If

                ' A hole is added only with positive depth and diameter. Commas become dots, so
                ' "8,5" reads as 8.5.
                If Val(Replace(TextBoxX5.Text, ",", ".")) > 0 And Val(Replace(TextBoxX6.Text, ",", ".")) > 0 Then
                    currentPlinthLeg.Add(New cncHoles(Val(Replace(TextBoxX2.Text, ",", ".")), Val(Replace(TextBoxX3.Text, ",", ".")), Val(Replace(TextBoxX4.Text, ",", ".")), Val(Replace(TextBoxX5.Text, ",", ".")), Val(Replace(TextBoxX6.Text, ",", ".")), pAxis, pDegree, pSquare, rID))
                End If
            End If

            redrawAll()
        End If
    End Sub

    Private Sub ButtonX4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX4.Click
        ' The password prompt appears only when the stored value is longer than 5 characters;
        ' otherwise removal goes ahead without asking. The check runs before testing whether a
        ' hole is selected.
        If INI.Lesen("PWD", "HW", iniTelteDex).Length > 5 AndAlso InputBox("Zum Löschen bitte PWD eingeben!", "PWD", "") <> INI.Lesen("PWD", "HW", iniTelteDex) Then
            MessageBox.Show("Falsches Passwort.")
            Exit Sub
        End If

        If drawID = 12 And holeSelected > -1 Then
            currentPlinthLeg.RemoveAt(holeSelected)
            ' Clearing the selection means the next removal needs a new pick, because indices
            ' after the removed item have shifted down by one.
            holeSelected = -1
            Call redrawAll()
        End If
    End Sub

    ''' <summary>
    ''' Saves the working list into the shared list. The entry is found by family and leg name, as
    ''' the leg is loaded and deleted, and the last match wins. TextBoxX10 is stored in legHeight
    ''' and TextBoxX9 in legHeightMin, which matches how ComboBoxEx4_SelectedIndexChanged loads
    ''' them.
    ''' </summary>
    Private Sub ButtonX5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX5.Click
        Dim index As Integer
        Dim i As Integer
        Dim counter As Integer
        Dim legFH As Integer
        Dim legFHmin As Integer
        If drawID = 12 Then

            index = -1
            counter = 0
            ' Val gives a Double that is rounded into an Integer here, so 99.6 becomes 100.
            legFH = Val(TextBoxX9.Text)
            legFHmin = Val(TextBoxX10.Text)
            For Each plinthLeg As cncPlinthLeg In cabCNCPlinthLegList
                If plinthLeg.legFamilyName = ComboBoxEx3.Text And plinthLeg.legName = ComboBoxEx4.Text Then
                    index = counter
                End If
                counter += 1
            Next

            ' With no match, a new family entry is appended and gets the items of
            ' currentPlinthLeg; legName is set only when a leg name is typed or selected.
            If index = -1 Then
                cabCNCPlinthLegList.Add(New cncPlinthLeg(ComboBoxEx3.Text))
                cabCNCPlinthLegList.Last.patternHoles.Clear()
                For i = 0 To currentPlinthLeg.Count - 1
                    cabCNCPlinthLegList.Last.patternHoles.Add(currentPlinthLeg.Item(i))
                Next
                If Not ComboBoxEx3.Text = "" Then
                    cabCNCPlinthLegList.Last.legFamilyName = ComboBoxEx3.Text
                End If
                If Not ComboBoxEx4.Text = "" Then
                    cabCNCPlinthLegList.Last.legName = ComboBoxEx4.Text
                End If
                cabCNCPlinthLegList.Item(cabCNCPlinthLegList.Count - 1).legHeight = legFHmin
                cabCNCPlinthLegList.Item(cabCNCPlinthLegList.Count - 1).legHeightMin = legFH

                cabCNCPlinthLegList.Item(cabCNCPlinthLegList.Count - 1).legDiameter = Val(TextBoxX8.Text)
                cabCNCPlinthLegList.Item(cabCNCPlinthLegList.Count - 1).legSquare = CheckBoxX1.Checked
            Else
                If Not ComboBoxEx4.Text = "" Then
                    cabCNCPlinthLegList.Item(index).legName = ComboBoxEx4.Text
                End If
                cabCNCPlinthLegList.Item(index).patternHoles.Clear()
                For i = 0 To currentPlinthLeg.Count - 1
                    cabCNCPlinthLegList.Item(index).patternHoles.Add(currentPlinthLeg.Item(i))
                Next
                cabCNCPlinthLegList.Item(index).legHeight = legFHmin
                cabCNCPlinthLegList.Item(index).legHeightMin = legFH
                cabCNCPlinthLegList.Item(index).legDiameter = Val(TextBoxX8.Text)
                cabCNCPlinthLegList.Item(index).legSquare = CheckBoxX1.Checked
            End If
            ' Writes the list out first and then reloads it, so the shared list reflects what was
            ' stored.
            Call saveHardware()
            Call loadHardware()
        End If
    End Sub

    Private Sub ButtonX6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub ButtonX7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Moves the marker to the chosen reference: side to (19, 100, 100), floor to (19, 100, 0) and
    ''' anything else to (100, 100, 100), then redraws so the cross shows there.
    ''' </summary>
    Private Sub ComboBoxEx2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxEx2.SelectedIndexChanged
        If drawID = 12 Then
            If ComboBoxEx2.Text = nameSeite Then
                markerPosX = 19
                markerPosY = 100
                markerPosZ = 100
            ElseIf ComboBoxEx2.Text = nameFloor Then
                markerPosX = 19
                markerPosY = 100
                markerPosZ = 0
            Else
                markerPosX = 100
                markerPosY = 100
                markerPosZ = 100
            End If

            redrawAll()
        End If
    End Sub

    ''' <summary>
    ''' Lists the leg names of the selected family. A repeated name is renamed in the shared entry
    ''' itself, so a second "L" becomes "L&amp;&amp;1" and a third "L&amp;&amp;2"; a later save
    ''' keeps these names.
    ''' </summary>
    Private Sub ComboBoxEx3_SelectedIndexChangedCall()
        If drawID = 12 Then
            ComboBoxEx4.Items.Clear()
            For Each plinthLeg As cncPlinthLeg In cabCNCPlinthLegList
                If plinthLeg.legFamilyName = ComboBoxEx3.Text Then

                    Dim aText As String = plinthLeg.legName
                    Dim i As Integer
                    If ComboBoxEx4.Items.Contains(aText) Then
                        i = 1
                        aText = plinthLeg.legName & "&&" & i
                        While ComboBoxEx4.Items.Contains(aText)
                            i += 1
                            aText = plinthLeg.legName & "&&" & i
                        End While
                        plinthLeg.legName = aText
                    End If
                    ComboBoxEx4.Items.Add(plinthLeg.legName)
                End If
            Next
        End If

    End Sub

    Private Sub ComboBoxEx3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxEx3.SelectedIndexChanged
        Call ComboBoxEx3_SelectedIndexChangedCall()
        redrawAll()
    End Sub

    Private Sub ComboBoxEx4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxEx4.SelectedIndexChanged
        ' Compares legName within the selected family; every match reloads the fields and
        ' replaces the working list, so the last match wins.
        If drawID = 12 Then
            For Each plinthLeg As cncPlinthLeg In cabCNCPlinthLegList

                If plinthLeg.legName = ComboBoxEx4.Text And plinthLeg.legFamilyName = ComboBoxEx3.Text Then
                    TextBoxX8.Text = plinthLeg.legDiameter
                    TextBoxX9.Text = plinthLeg.legHeightMin
                    TextBoxX10.Text = plinthLeg.legHeight
                    CheckBoxX1.Checked = plinthLeg.legSquare

                    currentPlinthLeg.Clear()
                    holeSelected = -1
                    For Each hole As cncHoles In plinthLeg.patternHoles
                        currentPlinthLeg.Add(hole)
                    Next
                End If
            Next
        End If

        ' The redraw runs even when drawID is not yet 12, and it is the call that sets drawID.
        Call redrawAll()

    End Sub


    Private Sub ComboBoxEx1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxEx1.SelectedIndexChanged
    End Sub

    Private Sub ComboBoxEx1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxEx1.TextChanged

    End Sub

    Private Sub ComboBoxEx2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxEx2.TextChanged
    End Sub

    Private Sub CheckBoxX2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call redrawAll()
    End Sub

    Private Sub TextBoxX8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxX8.TextChanged
        ' Values of 50 or less do not trigger a redraw.
        If Val(TextBoxX8.Text) > 50 Then
            Call redrawAll()
        End If
    End Sub

    Private Sub TextBoxX7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxX7.TextChanged
    End Sub

    Private Sub ButtonX1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX1.Click
        ' Same password rule as removing a hole, and it is checked before any entry is looked up.
        If INI.Lesen("PWD", "HW", iniTelteDex).Length > 5 AndAlso InputBox("Zum Löschen bitte PWD eingeben!", "PWD", "") <> INI.Lesen("PWD", "HW", iniTelteDex) Then
            MessageBox.Show("Falsches Passwort.")
            Exit Sub
        End If


        Dim index As Integer
        Dim counter As Integer
        If drawID = 12 Then
            index = -1
            counter = 0
            For Each plinthLeg As cncPlinthLeg In cabCNCPlinthLegList
                ' The entry to delete is found by family and leg name, and the last match wins.
                If plinthLeg.legName = ComboBoxEx4.Text And plinthLeg.legFamilyName = ComboBoxEx3.Text Then
                    index = counter
                End If
                counter += 1
            Next
            If index <> -1 Then
                ' The confirmation uses a new owner form with TopMost set and shows the family
                ' name followed by msgLoeschenJN; answering No leaves the list untouched.
                Using owner As New Form With {.TopMost = True}
                    If MessageBox.Show(owner, ComboBoxEx3.Text & msgLoeschenJN, "", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                        Exit Sub
                    End If
                End Using
                cabCNCPlinthLegList.RemoveAt(index)
                ignoreTextChanged = True
                Call saveHardware()
                Call loadHardware()

                ' After the list is reloaded, the family combo is emptied and fillPlinthLeg
                ' rebuilds all lists and the scene from the stored hardware.
                ComboBoxEx3.Items.Clear()
                ComboBoxEx3.Text = ""
                Call fillPlinthLeg()
                ignoreTextChanged = False
            End If
        End If

    End Sub

    Private Sub ButtonX10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX10.Click

        Dim openFileDialog1 As New OpenFileDialog
        openFileDialog1.Filter = "tcHW Files (*.tcHW)|*.tcHW"
        ' Cancelling the dialog leaves the current path in TextBoxX1 unchanged.
        If openFileDialog1.ShowDialog() = DialogResult.OK Then
            TextBoxX1.Text = openFileDialog1.FileName
        End If
    End Sub

    Private Sub ButtonX9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX9.Click
        ' Passes the path from TextBoxX1 as typed to the import form, sets that form's button
        ' caption and shows it without blocking this form.
        Call ImportHardware.ImportPlinthLegs_TCHW(TextBoxX1.Text)
        ImportHardware.ButtonX1.Text = useLanguage.detailsImport

        ImportHardware.Show()
    End Sub
End Class
