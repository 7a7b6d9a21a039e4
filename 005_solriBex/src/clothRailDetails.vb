Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports devDept.Geometry
Imports devDept.Graphics
''' <summary>
''' Holds one clothes-rail hole pattern in currentClothRail and rebuilds the whole 3D scene from it
''' after each change. Edits go through the text boxes and buttons, and picking a hole in the
''' viewport loads its values back into those boxes. Saving writes the list into cabCNCClothRailList
''' under the name shown in ComboBoxEx3.
''' </summary>
Public Class ClothRailDetails
    ''' <summary>
    ''' Set on MouseDown and read in SelectionChanged, because the selection event carries no cursor
    ''' position.
    ''' </summary>
    Dim mousePos As Drawing.Point
    ''' <summary>
    ''' Index into ViewportLayout1.Entities, negative when nothing is under the cursor. redrawAll
    ''' clears and re-adds every entity, so a stored index can point at a different entity after any
    ''' redraw.
    ''' </summary>
    Dim entSelected As Integer
    Dim lastPartSelected As Integer
    ''' <summary>
    ''' Entity indices of the arrows added by drawArrows. They are appended one after another at the
    ''' end of the list, so they can be removed as one range starting at the first index.
    ''' </summary>
    Dim listArrows As New List(Of Integer)
    ''' <summary>
    ''' Set to 12 by drawHingeDetails. The hole, save and delete handlers act only while it is 12.
    ''' </summary>
    Dim drawID As Integer
    Dim arrowName As String
    Dim firstDraw As Boolean = True
    ''' <summary>
    ''' The marker position is the origin that hole offsets are added to. It is always reset to (19,
    ''' 250, 900), which is the rail's start point: inner face of the left side, middle of the 500
    ''' depth, height 900.
    ''' </summary>
    Dim markerPosX As Double
    Dim markerPosY As Double
    Dim markerPosZ As Double
    ''' <summary>
    ''' Holes being edited. A hole's position in this list is stored as partIDprop on its drawn
    ''' entity, which is how a pick maps back to the list.
    ''' </summary>
    Dim currentClothRail As New List(Of cncHoles)
    ''' <summary>
    ''' Index into currentClothRail of the highlighted hole, or -1 when none is selected.
    ''' </summary>
    Dim holeSelected As Integer = -1
    Dim hingeTypeSelected As Integer = 0
    ''' <summary>
    ''' Set to True while the name list is rebuilt after a definition is deleted, and back to False
    ''' afterwards.
    ''' </summary>
    Dim ignoreTextChanged As Boolean = False
    ''' <summary>
    ''' Reads the display options from the INI file before the control creates its graphics. For
    ''' antialiasing and hardware acceleration only "0" disables the option, so a missing key
    ''' enables it. Direct3D is chosen only for "1"; any other value gives OpenGL.
    ''' </summary>
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        'add any initialization after the InitializeComponent() call.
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

    ''' <summary>
    ''' Creates the control and its graphics before materials and render settings are touched.
    ''' MyBase.OnLoad is called last, so the Load handler runs after this setup.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ViewportLayout1.CreateControl()
        ViewportLayout1.CreateGraphics()

        ' Image.FromFile throws if the texture file is missing, and the form then fails to load.
        Dim matGlas As New Material("MatHolz", System.Drawing.Color.FromArgb(100, 100, 100), Color.White, 1, CType(Image.FromFile(TelteDex2017.texturPathAhorn1, True), Bitmap))
        matGlas.Density = 0.0008
        ViewportLayout1.Materials.Add(matGlas)
        ViewportLayout1.Shaded.ShowEdges = False
        ViewportLayout1.Shaded.ShadowMode = shadowType.planarShadows
        ViewportLayout1.Rendered.PlanarReflections = False

        ViewportLayout1.Rendered.SilhouettesDrawingMode = silhouettesDrawingType.Never
        ViewportLayout1.UseShaders = True
        ViewportLayout1.ActiveViewport.OriginSymbol.Visible = False
        ViewportLayout1.ActiveViewport.Grid.Visible = False
        ' Starts from an empty scene. Entities appear only once fillClothRail or another redraw
        ' runs.
        ViewportLayout1.Entities.Clear()

        LabelX8.Text = useLanguage.detailsAbstZuSeite
        LabelX7.Text = useLanguage.detailsAbstFB
        LabelX4.Text = useLanguage.detailsTiefe
        LabelX5.Text = useLanguage.detailsDurchmesser
        CheckBoxX1.Text = useLanguage.detailsBohrungSpiegeln
        ButtonX5.Text = useLanguage.detailsSichern
        ButtonX1.Text = useLanguage.ArtikelFormLoeschenLanguage
        ButtonX2.Text = useLanguage.SlidingDoorSchliessenLanguage

        ' The window title comes from nameClothRail and replaces the designer text.
        Me.Text = nameClothRail
        MyBase.OnLoad(e)
    End Sub
    ''' <summary>
    ''' Runs inside MyBase.OnLoad and puts the marker back at the rail start, so holes drawn before
    ''' any list change use the default origin.
    ''' </summary>
    Private Sub VerticalDetails_Load(sender As Object, e As EventArgs) Handles Me.Load
        firstDraw = True
        markerPosX = 19
        markerPosY = 250 - 0
        markerPosZ = 900 - 0
    End Sub
    ''' <summary>
    ''' Redraws the cabinet in the main view on close, whether or not anything was saved.
    ''' </summary>
    Private Sub VerticalDetails_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        TelteDex2017.drawCabinetLocal(0)
    End Sub
    ''' <summary>
    ''' Full rebuild. drawHingeDetails only adds entities, so the Clear here is what stops
    ''' duplicates from piling up. Any entity index kept elsewhere is stale afterwards.
    ''' </summary>
    Public Sub redrawAll()
        ViewportLayout1.Entities.Clear()
        drawHingeDetails()
        Dim cntTemp As Integer = ViewportLayout1.Entities.Count

    End Sub



    ''' <summary>
    ''' Rebuilds the scene, then repaints it.
    ''' </summary>
    Public Sub takeTextFromTextBox(valFromText As Double)
        redrawAll()

        ViewportLayout1.Refresh()
        ViewportLayout1.Invalidate()
    End Sub

    ''' <summary>
    ''' Adds a fixed cabinet section (500 wide, 500 deep, 1000 high, 19 mm panels), the rail, a
    ''' marker cross, and one cylinder per hole, or two for mirrored holes. The eight fixed entities
    ''' come first and none of them is selectable, so only hole cylinders can be picked. The method
    ''' never clears the list itself.
    ''' </summary>
    Public Sub drawHingeDetails()
        drawID = 12

        Dim meshTemp As devDept.Eyeshot.Entities.Mesh


        ' Left side: 19 x 500 x 1000 box at the origin. Alpha 50 keeps the panels see-through so
        ' the holes stay visible.
        meshTemp = Mesh.CreateBox(19, 500, 1000, Mesh.natureType.Plain, Mesh.edgeStyleType.ProfileEdges)
        meshTemp.Translate(0, 0, 0)
        meshTemp.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(meshTemp, 0, Color.FromArgb(50, 255, 0, 0))
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

        meshTemp = Mesh.CreateBox(19, 500, 1000, Mesh.natureType.Plain, Mesh.edgeStyleType.ProfileEdges)
        ' Right side shifted by 481, so its outer face lies at x = 500.
        meshTemp.Translate(500 - 19, 0, 0)
        meshTemp.EntityData = New partDetails(0, 0, "sr", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(meshTemp, 0, Color.FromArgb(50, 255, 0, 0))
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

        ' Top panel fits between the sides: 500 - 38 = 462 wide, placed at z = 1000 - 19 = 981.
        meshTemp = Mesh.CreateBox(500 - 38, 500, 19, Mesh.natureType.Plain, Mesh.edgeStyleType.ProfileEdges)
        meshTemp.Translate(19, 0, 1000 - 19)
        meshTemp.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(meshTemp, 0, Color.FromArgb(50, 255, 0, 0))
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

        ' Bottom panel, same size as the top, resting at z = 0.
        meshTemp = Mesh.CreateBox(500 - 38, 500, 19, Mesh.natureType.Plain, Mesh.edgeStyleType.ProfileEdges)
        meshTemp.Translate(19, 0, 0)
        meshTemp.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)

        ViewportLayout1.Entities.Add(meshTemp, 0, Color.FromArgb(50, 255, 0, 0))
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

        ' Rail of radius 10 and length 462. The 90° turn about Y points its axis along +X, so
        ' after the move it spans x 19 to 481 at y 250, z 900.
        meshTemp = Mesh.CreateCylinder(10, 500 - 38, 6)
        meshTemp.Rotate(Math.PI / 2, New Vector3D(0, 1, 0))
        meshTemp.Translate(19, 250 - 0, 900 - 0)
        meshTemp.EntityData = New partDetails(0, 0, "clr", 0, 0, 0, 0, 0, 0, 0, 0)

        ViewportLayout1.Entities.Add(meshTemp, 0, Color.Gray)
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

        ' Three 10-long thin cylinders, each shifted back by 5, cross at the marker. They are
        ' centred on it along z, y and x.
        meshTemp = Mesh.CreateCylinder(0.5, 10)
        meshTemp.Translate(markerPosX, markerPosY, markerPosZ - 5)
        meshTemp.EntityData = New partDetails(0, 0, "markerz", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(meshTemp, 0, Color.Black)
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

        meshTemp = Mesh.CreateCylinder(0.5, 10)
        meshTemp.Rotate(Math.PI / 2, New Vector3D(1, 0, 0))
        meshTemp.Translate(markerPosX, markerPosY + 5, markerPosZ)
        meshTemp.EntityData = New partDetails(0, 0, "markery", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(meshTemp, 0, Color.Black)
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

        meshTemp = Mesh.CreateCylinder(0.5, 10)
        meshTemp.Rotate(Math.PI / 2, New Vector3D(0, 1, 0))
        meshTemp.Translate(markerPosX - 5, markerPosY, markerPosZ)
        meshTemp.EntityData = New partDetails(0, 0, "markerx", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(meshTemp, 0, Color.Black)
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

        ' Counts holes in list order. The count becomes partIDprop, so both the highlight test and
        ' the pick handler can find the hole in currentClothRail.
        Dim cntTemp = 0
        For Each clothRailHoles As cncHoles In currentClothRail
            ' A reference of 0 or 20 places the hole relative to the default rail start before its
            ' offset is added.
            If clothRailHoles.holeReferenceID = 0 Or clothRailHoles.holeReferenceID = 20 Then
                markerPosX = 19
                markerPosY = 250 - 0
                markerPosZ = 900 - 0
            End If

            ' Radius is half the diameter, height is the depth, and 8 facets are used. The
            ' cylinder starts with its axis along +Z.
            meshTemp = Mesh.CreateCylinder(clothRailHoles.holeDiameter / 2, clothRailHoles.holeDepth, 8)

            ' Turns +Z into the hole direction. For x = ±1 it turns ±90° about Y, giving ±X. For y
            ' = ±1 it turns ∓90° about X, giving ±Y. For z = -1 it turns 180° about X. Only exact
            ' ±1 components match, so any other vector keeps +Z.
            If Math.Abs(clothRailHoles.holeDirection.x) = 1 Then
                meshTemp.Rotate(clothRailHoles.holeDirection.x * Math.PI / 2, New Vector3D(0, 1, 0))
            ElseIf Math.Abs(clothRailHoles.holeDirection.y) = 1 Then
                meshTemp.Rotate(-1 * clothRailHoles.holeDirection.y * Math.PI / 2, New Vector3D(1, 0, 0))
            ElseIf clothRailHoles.holeDirection.z = -1 Then
                meshTemp.Rotate(-1 * clothRailHoles.holeDirection.z * Math.PI, New Vector3D(1, 0, 0))
            End If

            ' Hole position is the origin plus the offset. Example: offset (0, 0, -15) with origin
            ' (19, 250, 900) puts the hole at (19, 250, 885).
            meshTemp.Translate(markerPosX + clothRailHoles.holePosX, markerPosY + clothRailHoles.holePosY, markerPosZ + clothRailHoles.holePosZ)
            meshTemp.EntityData = New partDetails(0, cntTemp, "hole", 0, 0, 0, 0, 0, 0, 0, 0)
            ' The selected hole is drawn yellow and all others aqua.
            If holeSelected = cntTemp Then
                ViewportLayout1.Entities.Add(meshTemp, 0, Color.Yellow)
            Else
                ViewportLayout1.Entities.Add(meshTemp, 0, Color.Aqua)
            End If

            ' Mirrored holes get a second cylinder reflected across the cabinet width. Turning
            ' about -Y reverses the X direction.
            If clothRailHoles.holeReferenceID >= 20 Then
                meshTemp = Mesh.CreateCylinder(clothRailHoles.holeDiameter / 2, clothRailHoles.holeDepth, 8)

                If Math.Abs(clothRailHoles.holeDirection.x) = 1 Then
                    meshTemp.Rotate(clothRailHoles.holeDirection.x * Math.PI / 2, New Vector3D(0, -1, 0))
                ElseIf Math.Abs(clothRailHoles.holeDirection.y) = 1 Then
                    meshTemp.Rotate(-1 * clothRailHoles.holeDirection.y * Math.PI / 2, New Vector3D(1, 0, 0))
                ElseIf clothRailHoles.holeDirection.z = -1 Then
                    meshTemp.Rotate(-1 * clothRailHoles.holeDirection.z * Math.PI, New Vector3D(1, 0, 0))
                End If

                ' X is reflected as 500 minus the position. Example: origin 19 plus offset 0 gives
                ' 481, the inner face of the right side. Y and Z stay the same.
                meshTemp.Translate(500 - (markerPosX + clothRailHoles.holePosX), markerPosY + clothRailHoles.holePosY, markerPosZ + clothRailHoles.holePosZ)
                ' The copy carries the same partIDprop, so picking either cylinder selects the
                ' same list entry and both are highlighted together.
                meshTemp.EntityData = New partDetails(0, cntTemp, "hole", 0, 0, 0, 0, 0, 0, 0, 0)
                If holeSelected = cntTemp Then
                    ViewportLayout1.Entities.Add(meshTemp, 0, Color.Yellow)
                Else
                    ViewportLayout1.Entities.Add(meshTemp, 0, Color.Aqua)
                End If
            End If

            cntTemp = cntTemp + 1
        Next

        ViewportLayout1.Refresh()
        ViewportLayout1.Invalidate()
        ' Box selection is what raises SelectionChanged, which drives hole picking.
        ViewportLayout1.ActionMode = actionType.SelectByBox
        ' If ZoomFit throws, the method simply returns. The entities are already added, so only
        ' the view fit is lost.
        Try
            ViewportLayout1.ZoomFit()

        Catch ex As Exception
            Return
        End Try
    End Sub
    ''' <summary>
    ''' Adds six 5-long stubs, a pair along each axis meeting at the marker position, to form a
    ''' cross. Each stub is unselectable.
    ''' </summary>
    Private Sub drawMarker()

        Dim meshTemp As devDept.Eyeshot.Entities.Mesh

        meshTemp = Mesh.CreateCylinder(0.5, 5)
        meshTemp.Translate(markerPosX, markerPosY, markerPosZ - 5)
        meshTemp.EntityData = New partDetails(0, 0, "markerzm", 0, 0, 0, 0, 0, 0, 0, 0)

        ViewportLayout1.Entities.Add(meshTemp, 0, Color.Black)
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

        meshTemp = Mesh.CreateCylinder(0.5, 5)
        meshTemp.Translate(markerPosX, markerPosY, markerPosZ)
        meshTemp.EntityData = New partDetails(0, 0, "markerzp", 0, 0, 0, 0, 0, 0, 0, 0)

        ViewportLayout1.Entities.Add(meshTemp, 0, Color.Black)
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

        meshTemp = Mesh.CreateCylinder(0.5, 5)
        meshTemp.Rotate(Math.PI / 2, New Vector3D(1, 0, 0))
        meshTemp.Translate(markerPosX, markerPosY, markerPosZ)
        meshTemp.EntityData = New partDetails(0, 0, "markeryp", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(meshTemp, 0, Color.Black)
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

        meshTemp = Mesh.CreateCylinder(0.5, 5)
        meshTemp.Rotate(Math.PI / 2, New Vector3D(1, 0, 0))
        meshTemp.Translate(markerPosX, markerPosY + 5, markerPosZ)
        meshTemp.EntityData = New partDetails(0, 0, "markerym", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(meshTemp, 0, Color.Black)
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

        meshTemp = Mesh.CreateCylinder(0.5, 5)
        meshTemp.Rotate(Math.PI / 2, New Vector3D(0, 1, 0))
        meshTemp.Translate(markerPosX, markerPosY, markerPosZ)
        meshTemp.EntityData = New partDetails(0, 0, "markerxp", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(meshTemp, 0, Color.Black)
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

        meshTemp = Mesh.CreateCylinder(0.5, 5)
        meshTemp.Rotate(Math.PI / 2, New Vector3D(0, 1, 0))
        meshTemp.Translate(markerPosX - 5, markerPosY, markerPosZ)
        meshTemp.EntityData = New partDetails(0, 0, "markerxm", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(meshTemp, 0, Color.Black)
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False


    End Sub
    ''' <summary>
    ''' Places green arrows on the faces of the entity at entSelected. Arrows, detail entities and
    ''' untagged entities get none, and existing arrows are removed for them.
    ''' </summary>
    Private Sub drawArrows()
        '19250918 Comment: drawArrows
        If entSelected >= ViewportLayout1.Entities.Count Then
            Exit Sub
        End If

        Dim meshTemp As devDept.Eyeshot.Entities.Mesh
        Dim entTemp As devDept.Eyeshot.Entities.Entity = ViewportLayout1.Entities.Item(entSelected)


        Dim partDetailTemp As partDetails = findPartDetailsUnderMouse(entSelected)


        If partDetailTemp Is Nothing OrElse partDetailTemp.partNameprop.StartsWith("arrow") OrElse partDetailTemp.partNameprop.StartsWith("detail") Then

            ' Removes the arrows by range from the first stored index. This works because
            ' drawArrows appends them consecutively.
            If listArrows.Count > 0 Then
                ViewportLayout1.Entities.RemoveRange(listArrows(0), listArrows.Count)
                listArrows.Clear()
                Exit Sub
            End If

        Else

            If listArrows.Count > 0 Then

                ViewportLayout1.Entities.RemoveRange(listArrows(0), listArrows.Count)
                listArrows.Clear()
            End If

            ' Front arrow sits at the centre of the min-Y face, turned -90° about Z. The back
            ' arrow at the max-Y face is turned +90°.
            meshTemp = Mesh.CreateArrow(10, 50, 15, 20, 8)
            meshTemp.Rotate(-1 * Math.PI / 2, New Vector3D(0, 0, 1))
            meshTemp.Translate(entTemp.BoxMin.X + entTemp.BoxSize.X / 2, entTemp.BoxMin.Y, entTemp.BoxMin.Z + entTemp.BoxSize.Z / 2)
            meshTemp.EntityData = New partDetails(0, 0, "arrow" & partDetailTemp.partNameprop & "F", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(meshTemp, 0, Color.FromArgb(255, 0, 255, 0))
            listArrows.Add(ViewportLayout1.Entities.Count - 1)

            meshTemp = Mesh.CreateArrow(10, 50, 15, 20, 8)
            meshTemp.Rotate(Math.PI / 2, New Vector3D(0, 0, 1))
            meshTemp.Translate(entTemp.BoxMin.X + entTemp.BoxSize.X / 2, entTemp.BoxMin.Y + entTemp.BoxSize.Y, entTemp.BoxMin.Z + entTemp.BoxSize.Z / 2)
            meshTemp.EntityData = New partDetails(0, 0, "arrow" & partDetailTemp.partNameprop & "B", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(meshTemp, 0, Color.FromArgb(255, 0, 255, 0))
            listArrows.Add(ViewportLayout1.Entities.Count - 1)

            ' Side panels get a bottom or top arrow only when the checked vertices lie at z = 0 or
            ' z = 1000, the cabinet's lower and upper limits.
            If partDetailTemp.partNameprop = "sl" Or partDetailTemp.partNameprop = "sr" Then

                If entTemp.Vertices(0).Z = 0 And entTemp.Vertices(1).Z = 0 Then
                    meshTemp = Mesh.CreateArrow(10, 50, 15, 20, 8)
                    meshTemp.Rotate(Math.PI / 2, New Vector3D(0, 1, 0))
                    meshTemp.Translate(entTemp.BoxMin.X + entTemp.BoxSize.X / 2, entTemp.BoxMin.Y + entTemp.BoxSize.Y / 2, entTemp.BoxMin.Z)
                    meshTemp.EntityData = New partDetails(0, 0, "arrow" & partDetailTemp.partNameprop & "BO", 0, 0, 0, 0, 0, 0, 0, 0)
                    ViewportLayout1.Entities.Add(meshTemp, 0, Color.FromArgb(255, 0, 255, 0))
                    listArrows.Add(ViewportLayout1.Entities.Count - 1)
                End If

                If entTemp.Vertices(4).Z = 1000 And entTemp.Vertices(5).Z = 1000 Then
                    meshTemp = Mesh.CreateArrow(10, 50, 15, 20, 8)
                    meshTemp.Rotate(-1 * Math.PI / 2, New Vector3D(0, 1, 0))
                    meshTemp.Translate(entTemp.BoxMin.X + entTemp.BoxSize.X / 2, entTemp.BoxMin.Y + entTemp.BoxSize.Y / 2, entTemp.BoxMin.Z + entTemp.BoxSize.Z)
                    meshTemp.EntityData = New partDetails(0, 0, "arrow" & partDetailTemp.partNameprop & "TO", 0, 0, 0, 0, 0, 0, 0, 0)
                    ViewportLayout1.Entities.Add(meshTemp, 0, Color.FromArgb(255, 0, 255, 0))
                    listArrows.Add(ViewportLayout1.Entities.Count - 1)
                End If

            ElseIf partDetailTemp.partNameprop = "bottom" Or partDetailTemp.partNameprop = "top" Then

                ' Top and bottom panels get a left or right arrow only when the checked vertices
                ' lie at x = 0 or x = 500, the cabinet's outer faces.
                If entTemp.Vertices(3).X = 0 And entTemp.Vertices(4).X = 0 Then
                    meshTemp = Mesh.CreateArrow(10, 50, 15, 20, 8)
                    meshTemp.Rotate(Math.PI, New Vector3D(0, 0, 1))
                    meshTemp.Translate(entTemp.BoxMin.X, entTemp.BoxMin.Y + entTemp.BoxSize.Y / 2, entTemp.BoxMin.Z + entTemp.BoxSize.Z / 2)
                    meshTemp.EntityData = New partDetails(0, 0, "arrow" & partDetailTemp.partNameprop & "LE", 0, 0, 0, 0, 0, 0, 0, 0)
                    ViewportLayout1.Entities.Add(meshTemp, 0, Color.FromArgb(255, 0, 255, 0))
                    listArrows.Add(ViewportLayout1.Entities.Count - 1)
                End If

                If entTemp.Vertices(2).X = 500 And entTemp.Vertices(5).X = 500 Then
                    meshTemp = Mesh.CreateArrow(10, 50, 15, 20, 8)
                    meshTemp.Rotate(0, New Vector3D(0, 0, 1))
                    meshTemp.Translate(entTemp.BoxMax.X, entTemp.BoxMin.Y + entTemp.BoxSize.Y / 2, entTemp.BoxMin.Z + entTemp.BoxSize.Z / 2)
                    meshTemp.EntityData = New partDetails(0, 0, "arrow" & partDetailTemp.partNameprop & "RI", 0, 0, 0, 0, 0, 0, 0, 0)
                    ViewportLayout1.Entities.Add(meshTemp, 0, Color.FromArgb(255, 0, 255, 0))
                    listArrows.Add(ViewportLayout1.Entities.Count - 1)
                End If

            End If

            ViewportLayout1.Refresh()
            ViewportLayout1.Invalidate()
        End If
        '19250918 
    End Sub
    ''' <summary>
    ''' Returns the entity's partDetails tag, or Nothing when the tag is of another type or absent.
    ''' </summary>
    Private Function findPartDetailsUnderMouse(entityIndex As Integer) As partDetails
        Dim partDetailsTemp As partDetails

        Dim entTemp As devDept.Eyeshot.Entities.Entity = ViewportLayout1.Entities(entityIndex)

        If TypeOf entTemp.EntityData Is partDetails Then
            partDetailsTemp = entTemp.EntityData
        End If

        Return partDetailsTemp
    End Function

    Private Sub ViewportLayout1_MouseDown1(ByVal sender As Object, ByVal e As MouseEventArgs) Handles ViewportLayout1.MouseDown
        mousePos = e.Location
    End Sub
    ''' <summary>
    ''' Uses the position saved on MouseDown to find the entity actually under the cursor, not
    ''' whatever the box selection caught. A negative result leaves the form unchanged.
    ''' </summary>
    Private Sub ViewportLayout1_SelectionChanged(sender As Object, e As devDept.Eyeshot.Environment.SelectionChangedEventArgs) Handles ViewportLayout1.SelectionChanged
        entSelected = ViewportLayout1.GetEntityUnderMouseCursor(mousePos, True)

        If entSelected < 0 Then

        Else

            Dim entSel As Entities.Entity = ViewportLayout1.Entities(entSelected)
            Dim partDetailTemp As partDetails = findPartDetailsUnderMouse(entSelected)

            If partDetailTemp Is Nothing Then

            Else
                ' Only hole entities fill the edit fields. partIDprop is the hole's index in
                ' currentClothRail.
                If partDetailTemp.partNameprop = "hole" And drawID = 12 Then
                    Dim dirTemp As String
                    holeSelected = partDetailTemp.partIDprop
                    TextBoxX2.Text = currentClothRail(holeSelected).holePosX
                    TextBoxX3.Text = currentClothRail(holeSelected).holePosY
                    TextBoxX4.Text = currentClothRail(holeSelected).holePosZ
                    TextBoxX5.Text = currentClothRail(holeSelected).holeDepth
                    TextBoxX6.Text = currentClothRail(holeSelected).holeDiameter

                    ' The first component that is exactly ±1 decides the direction text, checked
                    ' in the order x, y, z. This mirrors the orientation logic in
                    ' drawHingeDetails.
                    If currentClothRail(holeSelected).holeDirection.x = 1 Then
                        dirTemp = "x+"
                    ElseIf currentClothRail(holeSelected).holeDirection.x = -1 Then
                        dirTemp = "x-"
                    ElseIf currentClothRail(holeSelected).holeDirection.y = 1 Then
                        dirTemp = "y+"
                    ElseIf currentClothRail(holeSelected).holeDirection.y = -1 Then
                        dirTemp = "y-"
                    ElseIf currentClothRail(holeSelected).holeDirection.z = 1 Then
                        dirTemp = "z+"
                    ElseIf currentClothRail(holeSelected).holeDirection.z = -1 Then
                        dirTemp = "z-"
                    End If


                    ComboBoxEx1.Text = dirTemp

                End If

                ' Redraws so the picked hole turns yellow. Because the redraw re-adds every
                ' entity, entSelected no longer refers to a fixed entity afterwards.
                redrawAll()

            End If
        End If

    End Sub

    ''' <summary>
    ''' Shows the edit controls, which are hidden in the designer, and refills both combos. It then
    ''' resets the origin and draws the scene. It must run before any hole editing, because drawID
    ''' is set only by drawing.
    ''' </summary>
    Public Sub fillClothRail()

        ' Semicolon-delimited set of names already added. Example: after "A" and "B" it holds
        ' ";A;B;", so a second "A" matches ";A;" and is skipped.
        Dim listTemp As String = ";"
        TextBoxX1.Visible = True
        TextBoxX2.Visible = True
        TextBoxX3.Visible = True
        TextBoxX4.Visible = True
        TextBoxX5.Visible = True
        TextBoxX6.Visible = True
        TextBoxX8.Visible = True
        TextBoxX9.Visible = True
        ComboBoxEx1.Visible = True
        ComboBoxEx3.Visible = True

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
        CheckBoxX1.Visible = True

        ' Replaces the designer ComboItems with plain strings. The add handler compares against
        ' these exact texts.
        ComboBoxEx1.Items.Clear()
        ComboBoxEx1.Items.Add("x+")
        ComboBoxEx1.Items.Add("x-")
        ComboBoxEx1.Items.Add("y+")
        ComboBoxEx1.Items.Add("y-")
        ComboBoxEx1.Items.Add("z+")
        ComboBoxEx1.Items.Add("z-")

        ' New holes default to the x- direction.
        ComboBoxEx1.Text = "x-"

        ComboBoxEx3.Items.Clear()
        For Each cabTemp As cncClothRail In cabCNCClothRailList
            If InStr(listTemp, ";" + cabTemp.clothRailName + ";") = 0 Then
                ComboBoxEx3.Items.Add(cabTemp.clothRailName)
                listTemp = listTemp + cabTemp.clothRailName + ";"
            End If
        Next

        markerPosX = 19
        markerPosY = 250 - 0
        markerPosZ = 900 - 0

        ' Cleared here because drawHingeDetails only appends.
        ViewportLayout1.Entities.Clear()

        drawHingeDetails()

        ViewportLayout1.Refresh()
        ViewportLayout1.Invalidate()
    End Sub


    ''' <summary>
    ''' On Enter, commas are turned into dots before Val, so "12,5" reads as 12.5. Val stops at the
    ''' first character it cannot parse.
    ''' </summary>
    Private Sub TextBoxX1_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBoxX1.KeyDown
        If e.KeyCode = Keys.Enter Then
            takeTextFromTextBox(Val(Replace(TextBoxX1.Text, ",", ".")))
            arrowName = ""
        End If
    End Sub

    Private Sub ButtonX2_Click(sender As Object, e As EventArgs) Handles ButtonX2.Click
        '19260115 schließen
        Me.Close()
        '19260115 
    End Sub

    ''' <summary>
    ''' Adds a hole from the edit fields using the chosen direction. The direction text also sets
    ''' the extra IDs: x+ gives 1/0, x- gives 2/1, and every other direction gives 2/0. Text that
    ''' matches none leaves dirTemp as Nothing and both IDs at 0.
    ''' </summary>
    Private Sub ButtonX3_Click(sender As Object, e As EventArgs) Handles ButtonX3.Click
        Dim dirTemp As vec3DTC
        Dim refID As Integer
        Dim dirID As Integer
        If drawID = 12 Then
            If ComboBoxEx1.Text = "x+" Then
                dirTemp = New vec3DTC(1, 0, 0)
                refID = 1
                dirID = 0
            ElseIf ComboBoxEx1.Text = "x-" Then
                dirTemp = New vec3DTC(-1, 0, 0)
                refID = 2
                dirID = 1
            ElseIf ComboBoxEx1.Text = "y+" Then
                dirTemp = New vec3DTC(0, 1, 0)
                refID = 2
                dirID = 0
            ElseIf ComboBoxEx1.Text = "y-" Then
                dirTemp = New vec3DTC(0, -1, 0)
                refID = 2
                dirID = 0
            ElseIf ComboBoxEx1.Text = "z+" Then
                dirTemp = New vec3DTC(0, 0, 1)
                refID = 2
                dirID = 0
            ElseIf ComboBoxEx1.Text = "z-" Then
                dirTemp = New vec3DTC(0, 0, -1)
                refID = 2
                dirID = 0
            End If

            If drawID = 12 Then
                Dim mirrorID As Integer

                mirrorID = 0

                ' The mirror flag adds 20. drawHingeDetails treats 20 and above as "draw a second
                ' copy on the right side".
                If CheckBoxX1.Checked Then
                    mirrorID = mirrorID + 20
                End If

                ' A hole is added only when depth and diameter are both positive. Positions may be
                ' zero or negative.
                If valFromString(TextBoxX5.Text) > 0 And valFromString(TextBoxX6.Text) > 0 Then
                    currentClothRail.Add(New cncHoles(valFromString(TextBoxX2.Text), valFromString(TextBoxX3.Text), valFromString(TextBoxX4.Text), valFromString(TextBoxX5.Text), valFromString(TextBoxX6.Text), dirTemp, refID, dirID, mirrorID))

                End If
            End If
            redrawAll()
        End If
    End Sub

    ''' <summary>
    ''' When the stored password is longer than five characters, it must be entered first; a wrong
    ''' entry aborts. Nothing happens without a selected hole.
    ''' </summary>
    Private Sub ButtonX4_Click(sender As Object, e As EventArgs) Handles ButtonX4.Click
        If INI.Lesen("PWD", "HW", iniTelteDex).Length > 5 Then
            If InputBox("Zum Löschen bitte PWD eingeben!", "PWD") <> INI.Lesen("PWD", "HW", iniTelteDex) Then
                MessageBox.Show("Falsches Passwort.")
                Exit Sub
            End If

        End If
        If drawID = 12 And holeSelected > -1 Then
            currentClothRail.RemoveAt(holeSelected)

            ' Cleared because removal shifts every later index down by one, so the old index would
            ' name a different hole.
            holeSelected = -1

            redrawAll()
        End If
    End Sub
    ''' <summary>
    ''' Writes the working holes and both distances into the definition named in ComboBoxEx3. If no
    ''' definition has that name, a new one is created. The loop does not stop at the first match,
    ''' so with duplicate names the last one is updated. Afterwards the whole hardware list is saved
    ''' and reloaded.
    ''' </summary>
    Private Sub ButtonX5_Click(sender As Object, e As EventArgs) Handles ButtonX5.Click
        If drawID = 12 Then
            Dim indexDoor As Integer = -1
            Dim cntTemp = 0
            For Each cabTemp As cncClothRail In cabCNCClothRailList
                If cabTemp.clothRailName = ComboBoxEx3.Text Then
                    indexDoor = cntTemp
                End If
                cntTemp = cntTemp + 1
            Next
            If indexDoor = -1 Then
                cabCNCClothRailList.Add(New cncClothRail(ComboBoxEx3.Text))
                cabCNCClothRailList.Last.patternHoles.Clear()
                For i = 0 To currentClothRail.Count - 1
                    cabCNCClothRailList.Last.patternHoles.Add(currentClothRail(i))
                Next
                ' The name is overwritten only when the combo text is not empty.
                If Not ComboBoxEx3.Text = "" Then
                    cabCNCClothRailList.Last.clothRailName = ComboBoxEx3.Text
                End If
                cabCNCClothRailList.Last.clothRailDistSide = valFromString(TextBoxX9.Text)
                cabCNCClothRailList.Last.clothRailDistTop = valFromString(TextBoxX8.Text)
            Else
                cabCNCClothRailList.Item(indexDoor).patternHoles.Clear()
                For i = 0 To currentClothRail.Count - 1
                    cabCNCClothRailList.Item(indexDoor).patternHoles.Add(currentClothRail(i))

                Next
                cabCNCClothRailList.Item(indexDoor).clothRailDistSide = valFromString(TextBoxX9.Text)
                cabCNCClothRailList.Item(indexDoor).clothRailDistTop = valFromString(TextBoxX8.Text)
                If Not ComboBoxEx3.Text = "" Then
                    cabCNCClothRailList.Item(indexDoor).clothRailName = ComboBoxEx3.Text
                End If
            End If
            saveHardware()
            loadHardware()
        End If
    End Sub
    Private Sub ButtonX6_Click(sender As Object, e As EventArgs)

    End Sub
    Private Sub ButtonX7_Click(sender As Object, e As EventArgs)

    End Sub
    Private Sub ComboBoxEx2_SelectedIndexChanged(sender As Object, e As EventArgs)

        If drawID = 12 Then
            markerPosX = 19
            markerPosY = 250 - 0
            markerPosZ = 900 - 0
        End If
        redrawAll()
    End Sub

    ''' <summary>
    ''' Loads the chosen definition's side and top distances and its holes into the working list,
    ''' then redraws. Each match clears the list first, so with duplicate names the last entry wins.
    ''' </summary>
    Private Sub ComboBoxEx3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxEx3.SelectedIndexChanged
        If drawID = 12 Then
            For Each cabTemp As cncClothRail In cabCNCClothRailList
                If cabTemp.clothRailName = ComboBoxEx3.Text Then
                    TextBoxX9.Text = cabTemp.clothRailDistSide
                    TextBoxX8.Text = cabTemp.clothRailDistTop
                    currentClothRail.Clear()
                    holeSelected = -1

                    For Each chTemp As cncHoles In cabTemp.patternHoles
                        currentClothRail.Add(chTemp)
                    Next

                End If
            Next
        End If
        redrawAll()
    End Sub

    Private Sub ComboBoxEx4_SelectedIndexChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub ComboBoxEx1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxEx1.SelectedIndexChanged

    End Sub

    Private Sub ComboBoxEx1_TextChanged(sender As Object, e As EventArgs) Handles ComboBoxEx1.TextChanged

    End Sub

    Private Sub ComboBoxEx2_TextChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub CheckBoxX2_CheckedChanged(sender As Object, e As EventArgs)

        redrawAll()
    End Sub

    ''' <summary>
    ''' Redraws only when the value exceeds 50. Val returns 0 for text that does not start with a
    ''' number, so such input never triggers a redraw. Example: "60" redraws, "20" does not.
    ''' </summary>
    Private Sub TextBoxX8_TextChanged(sender As Object, e As EventArgs) Handles TextBoxX8.TextChanged
        If Val(TextBoxX8.Text) > 50 Then
            redrawAll()

        End If

    End Sub

    Private Sub TextBoxX7_TextChanged(sender As Object, e As EventArgs) Handles TextBoxX7.TextChanged

    End Sub

    ''' <summary>
    ''' Deletes the definition named in ComboBoxEx3. This needs the optional password check and a
    ''' Yes in the confirmation.
    ''' </summary>
    Private Sub ButtonX1_Click(sender As Object, e As EventArgs) Handles ButtonX1.Click
        '19230115 löschen
        If INI.Lesen("PWD", "HW", iniTelteDex).Length > 5 Then
            If InputBox("Zum Löschen bitte PWD eingeben!", "PWD") <> INI.Lesen("PWD", "HW", iniTelteDex) Then
                MessageBox.Show("Falsches Passwort.")
                Exit Sub
            End If

        End If
        If drawID = 12 Then
            Dim indexDoor As Integer = -1
            Dim cntTemp = 0
            For Each cabTemp As cncClothRail In cabCNCClothRailList
                If cabTemp.clothRailName = ComboBoxEx3.Text Then
                    indexDoor = cntTemp
                End If
                cntTemp = cntTemp + 1
            Next

            If indexDoor <> -1 Then

                ' The confirmation is owned by a new TopMost form so it appears above the
                ' viewport. Answering No leaves the list untouched.
                Using ownerForm As New Form() With {.TopMost = True}
                    If MessageBox.Show(ownerForm, ComboBoxEx3.Text & msgLoeschenJN, "", MessageBoxButtons.YesNo) = DialogResult.No Then
                        Exit Sub
                    End If
                End Using
                ' After removal the list is saved and reloaded. The name combo is then emptied and
                ' rebuilt by fillClothRail, which also redraws the scene.
                cabCNCClothRailList.RemoveAt(indexDoor)
                ignoreTextChanged = True
                saveHardware()
                loadHardware()
                ComboBoxEx3.Items.Clear()
                ComboBoxEx3.Text = ""

                fillClothRail()
                ignoreTextChanged = False
            End If
        End If
        '19230115 
    End Sub

    ''' <summary>
    ''' Only fills in the file path. Nothing is read until Import is pressed.
    ''' </summary>
    Private Sub ButtonX10_Click(sender As Object, e As EventArgs) Handles ButtonX10.Click
        '19250123 import.tchw file
        Dim FileOpenDialog As New OpenFileDialog
        FileOpenDialog.Filter = "tcHW Files (*.tcHW)|*.tcHW"
        Dim result As DialogResult = FileOpenDialog.ShowDialog()
        If result = DialogResult.OK Then
            TextBoxX1.Text = FileOpenDialog.FileName
        End If
        '19250123
    End Sub

    ''' <summary>
    ''' Passes the path in TextBoxX1, empty or not, to the ImportHardware form's cloth-rail import.
    ''' It then shows that form with its button caption translated.
    ''' </summary>
    Private Sub ButtonX9_Click(sender As Object, e As EventArgs) Handles ButtonX9.Click
        ImportHardware.ImportClothRail_TCHW(TextBoxX1.Text)

        ImportHardware.ButtonX1.Text = useLanguage.detailsImport
        ImportHardware.Show()


    End Sub
End Class
