Imports devDept.Eyeshot
Imports devDept.Geometry
Imports devDept.Eyeshot.Entities
Imports devDept.Graphics
Imports System.Math
Imports devDept.Eyeshot.Translators


''' <summary>
''' Dialog form that edits one lid pattern at a time: currentLid holds the working list of cncHoles,
''' drawHingeDetails rebuilds the whole 3D scene from it, and every editing handler changes
''' currentLid or the marker fields and then calls redrawAll. Picking a hole copies its values into
''' the text boxes; the add button builds a new hole from those boxes; saving copies the list into
''' cabCNCLidList. Most handlers do nothing until drawID is 12, which only drawHingeDetails sets, so
''' the scene must have been drawn once (for example through fillLids) before editing works.
''' </summary>
Public Class LidDetails
    ''' <summary>
    ''' Mouse-down location, kept so SelectionChanged can ask which entity lies under the point
    ''' where the click started.
    ''' </summary>
    Dim mousePos As Drawing.Point
    ''' <summary>
    ''' Index into ViewportLayout1.Entities of the last picked entity, or a negative value when the
    ''' pick hit nothing.
    ''' </summary>
    Dim entSelected As Integer
    Dim lastPartSelected As Integer
    ''' <summary>
    ''' Entity indices of the arrows drawArrows added, in the order they were added; removal assumes
    ''' they form one contiguous run starting at the first stored index.
    ''' </summary>
    Dim listArrows As New List(Of Integer)
    ''' <summary>
    ''' Stays 0 until drawHingeDetails sets it to 12; the selection, add, save, delete and combo
    ''' handlers check for 12 before they act.
    ''' </summary>
    Dim drawID As Integer
    Dim arrowName As String
    Dim firstDraw As Boolean = True
    ''' <summary>
    ''' Reference point of the drawn cross marker and, while holes are drawn, of the current hole;
    ''' drawHingeDetails overwrites these per hole, so after a draw they hold the last hole's
    ''' reference point.
    ''' </summary>
    Dim markerPosX As Double
    Dim markerPosY As Double
    Dim markerPosZ As Double
    ''' <summary>
    ''' Working copy of the pattern being edited; a hole's index here is the partIDprop stored on
    ''' its drawn cylinders, which is how a pick is mapped back to a hole.
    ''' </summary>
    Dim currentLid As New List(Of cncHoles)
    ''' <summary>
    ''' Index into currentLid of the highlighted hole; -1 means none, which also keeps the remove
    ''' button from deleting anything.
    ''' </summary>
    Dim holeSelected As Integer = -1
    Dim hingeTypeSelected As Integer = (0)
    Dim ignoreTextChanged As Boolean = False
    ''' <summary>
    ''' Reads display options from the INI file before the viewport is used: Antialiasing and
    ''' HWAcceleration are only turned off by the exact value "0" (a missing or other value turns
    ''' them on), and only "1" for DirectX selects Direct3D, anything else OpenGL.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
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
        ' The viewport is unlocked here in the constructor, so it is ready before OnLoad creates
        ' graphics and adds materials.
        ViewportLayout1.Unlock("EYESHOT-LICENSE-KEY")

    End Sub
    ''' <summary>
    ''' Runs before the Load event: MyBase.OnLoad at the end raises Load, so VerticalDetails_Load
    ''' runs after this body and its marker values win over anything set here.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)


        Dim texturePathName As String = globalVars.texturePathName

        ' The control and its graphics are created explicitly first so that materials and render
        ' settings can be applied to a live viewport.
        ViewportLayout1.CreateControl()
        ViewportLayout1.CreateGraphics()
        ' Wood material textured from an image file; Image.FromFile throws if the file at
        ' texturPathAhorn1 is missing, which would stop the load.
        Dim matH As New Material("MatHolz", Color.FromArgb(100, 100, 100), Color.White, 1.0, Image.FromFile(TelteDex2017.texturPathAhorn1, True))
        matH.Density = 0.0008
        ViewportLayout1.Materials.Add(matH)
        ViewportLayout1.Shaded.ShowEdges = False
        ViewportLayout1.Shaded.ShadowMode = shadowType.GroundShadow
        ViewportLayout1.Rendered.PlanarReflections = False
        ViewportLayout1.Rendered.SilhouettesDrawingMode = silhouettesDrawingType.BlackContour


        ViewportLayout1.UseShaders = True

        ViewportLayout1.ActiveViewport.OriginSymbol.Visible = False
        ViewportLayout1.ActiveViewport.Grid.Visible = False
        ViewportLayout1.Entities.Clear()
        ' Replaces the German designer captions with the active language; ButtonX2 is assigned
        ' twice and the second string is the one shown.
        LabelX4.Text = useLanguage.detailsTiefe
        LabelX5.Text = useLanguage.detailsDurchmesser
        CheckBoxX1.Text = useLanguage.detailsBohrungSpiegeln
        LabelX7.Text = useLanguage.detailsPreis
        ButtonX5.Text = useLanguage.detailsSichern
        ButtonX2.Text = useLanguage.detailsSchliessen
        ButtonX1.Text = useLanguage.detailsLoeschen
        ButtonX2.Text = useLanguage.SlidingDoorSchliessenLanguage
        ButtonX9.Text = useLanguage.detailsImport
        Me.Text = useLanguage.ButtonItem84_Settings & " - " & cabConstants.nameKlappe
        ' Preselects the lid pattern stored on the active cabinet parameter set and loads its
        ' holes; the call only takes effect when drawID is already 12.
        ComboBoxEx3.Text = cabParameterList(cabParameterActive).cabHingeOnlayNameLid
        ComboBoxEx3_SelectedIndexChangedCall()
        ' The six angle/offset fields are hidden in the designer and only shown when
        ' checkVersionOK(202438) passes; ButtonX5 reads them under the same check.
        If checkVersionOK(202438) Then
            TextBoxX7.Visible = True
            TextBoxX10.Visible = True
            TextBoxX9.Visible = True
            TextBoxX11.Visible = True
            TextBoxX13.Visible = True
            TextBoxX12.Visible = True
            LabelX6.Visible = True
            LabelX9.Visible = True
            LabelX8.Visible = True
            LabelX10.Visible = True
            LabelX12.Visible = True
            LabelX11.Visible = True
        End If
        MyBase.OnLoad(e)
    End Sub
    ''' <summary>
    ''' Handles Load, which fires from MyBase.OnLoad after the rest of OnLoad has run, so these
    ''' values override any marker state set earlier.
    ''' </summary>
    Private Sub VerticalDetails_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        firstDraw = True
        markerPosX = 19
        markerPosY = 0
        markerPosZ = 425
    End Sub
    ''' <summary>
    ''' Fires on every close, whether through ButtonX2 or the window frame, so drawCabinetLocal(0)
    ''' always runs when the dialog goes away.
    ''' </summary>
    Private Sub VerticalDetails_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        TelteDex2017.drawCabinetLocal(0)
    End Sub
    ''' <summary>
    ''' Full rebuild: every entity is discarded and the scene is drawn again from currentLid and the
    ''' combo boxes, so no entity index survives a redraw.
    ''' </summary>
    Sub redrawAll()

        ViewportLayout1.Entities.Clear()
        drawHingeDetails()
        Dim z As Integer = ViewportLayout1.Entities.Count
    End Sub
    ''' <summary>
    ''' Rebuilds and repaints the scene; the value passed in is not used for the drawing.
    ''' </summary>
    Sub takeTextFromTextBox(ByVal valFromText As Double)

        redrawAll()

        ViewportLayout1.Refresh()
        ViewportLayout1.Invalidate()
    End Sub
    ''' <summary>
    ''' Builds the test cabinet (500 cube: sides 19 wide at x 0 and 481, top and bottom 19 thick at
    ''' z 481 and 0), the lid in front of it at y -19..0, the marker cross and one cylinder per
    ''' hole. All parts except holes are made non-selectable, so a pick can only land on a hole.
    ''' </summary>
    Sub drawHingeDetails()
        ' Setting drawID here is what enables the dialog's handlers; before the first draw they
        ' all return early.
        drawID = 12
        Dim mesh As devDept.Eyeshot.Entities.Mesh
        mesh = devDept.Eyeshot.Entities.Mesh.CreateBox(19, 500, 500, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
        mesh.Translate(0, 0, 0)
        mesh.EntityData = New partDetails(0, (0), "sl", (0), (0), (0), (0), (0), (0), (0), (0))
        ViewportLayout1.Entities.Add(mesh, 0, Color.FromArgb(50, 255, 0, 0))
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False
        mesh = devDept.Eyeshot.Entities.Mesh.CreateBox(19, 500, 500, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
        mesh.Translate(481, 0, 0)
        mesh.EntityData = New partDetails(0, (0), "sr", (0), (0), (0), (0), (0), (0), (0), (0))
        ViewportLayout1.Entities.Add(mesh, 0, Color.FromArgb(50, 255, 0, 0))
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False


        mesh = devDept.Eyeshot.Entities.Mesh.CreateBox(462, 500, 19, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
        mesh.Translate(19, 0, 481)
        mesh.EntityData = New partDetails(0, (0), "top", (0), (0), (0), (0), (0), (0), (0), (0))
        ViewportLayout1.Entities.Add(mesh, 0, Color.FromArgb(50, 255, 0, 0))
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False
        mesh = devDept.Eyeshot.Entities.Mesh.CreateBox(462, 500, 19, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
        mesh.Translate(19, 0, 0)
        mesh.EntityData = New partDetails(0, (0), "bottom", (0), (0), (0), (0), (0), (0), (0), (0))
        ViewportLayout1.Entities.Add(mesh, 0, Color.FromArgb(50, 255, 0, 0))
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False


        ' This 480 x 480 lid spans x 10..490 and z 10..490 and is added on every draw; the branch
        ' below either replaces it with two half lids or adds another full lid on top of it.
        mesh = devDept.Eyeshot.Entities.Mesh.CreateBox(480, 19, 480, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
        mesh.Translate(10, -19, 10)
        mesh.EntityData = New partDetails(0, (0), "lid", (0), (0), (0), (0), (0), (0), (0), (0))
        ViewportLayout1.Entities.Add(mesh, 0, Color.FromArgb(50, 255, 0, 0))
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

        ' A split lid is drawn for reference entries 2 and 3, and for entry 5; with 7 entries (the
        ' optional bottom-left item present) entry 6 leaves it single. Entry indices follow the
        ' order fillLids adds them.
        Dim zweiTuerig As Boolean = False
        If ComboBoxEx2.Text = ComboBoxEx2.Items.Item(3) Or ComboBoxEx2.Text = ComboBoxEx2.Items.Item(2) Then
            zweiTuerig = True
        Else
            If ComboBoxEx2.Items.Count > 6 Then 'Wenn UntenLinks dabei ist
                If ComboBoxEx2.Text = ComboBoxEx2.Items.Item(6) Then
                    zweiTuerig = False
                End If
                If ComboBoxEx2.Text = ComboBoxEx2.Items.Item(5) Then
                    zweiTuerig = True
                End If
            ElseIf ComboBoxEx2.Items.Count > 5 Then
                If ComboBoxEx2.Text = ComboBoxEx2.Items.Item(5) Then
                    zweiTuerig = True
                End If
            End If
        End If
        If zweiTuerig Then
            ' The full lid added above is the last entity; it is taken out so the halves and gap show.
            ViewportLayout1.Entities.RemoveAt(ViewportLayout1.Entities.Count - 1)
            ' Two half lids, each 235 high: the lower spans z 10..245, the upper z 255..490,
            ' leaving a 10 gap between them.
            mesh = devDept.Eyeshot.Entities.Mesh.CreateBox(480, 19, 235, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
            mesh.Translate(10, -19, 10)
            mesh.EntityData = New partDetails(0, (0), "lid", (0), (0), (0), (0), (0), (0), (0), (0))
            ViewportLayout1.Entities.Add(mesh, 0, Color.FromArgb(50, 255, 0, 0))
            ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False
            mesh = devDept.Eyeshot.Entities.Mesh.CreateBox(480, 19, 235, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
            mesh.Translate(10, -19, 255)
            mesh.EntityData = New partDetails(0, (0), "lid", (0), (0), (0), (0), (0), (0), (0), (0))
            ViewportLayout1.Entities.Add(mesh, 0, Color.FromArgb(50, 255, 0, 0))
            ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False
        Else


            mesh = devDept.Eyeshot.Entities.Mesh.CreateBox(480, 19, 480, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
            mesh.Translate(10, -19, 10)
            mesh.EntityData = New partDetails(0, (0), "lid", (0), (0), (0), (0), (0), (0), (0), (0))
            ViewportLayout1.Entities.Add(mesh, 0, Color.FromArgb(50, 255, 0, 0))
            ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False
        End If

        ' Positions the cross marker for the chosen reference entry: 0 and 1 use the inside
        ' top-left cabinet corner (19, 481), 2 the lower-left lid corner (10, 10), 3 the bottom of
        ' the upper half lid (10, 255); entries without a match keep the previous marker values.
        If ComboBoxEx2.Text = ComboBoxEx2.Items.Item(0) Then
            markerPosX = 19
            markerPosY = 0
            markerPosZ = 481
        ElseIf ComboBoxEx2.Text = ComboBoxEx2.Items.Item(1) Then
            markerPosX = 19
            markerPosY = 0
            markerPosZ = 481
        ElseIf ComboBoxEx2.Text = ComboBoxEx2.Items.Item(2) Then
            markerPosX = 10
            markerPosY = 0
            markerPosZ = 10
        ElseIf ComboBoxEx2.Text = ComboBoxEx2.Items.Item(3) Then
            markerPosX = 10
            markerPosY = 0
            markerPosZ = 255
        ElseIf ComboBoxEx2.Items.Count > 6 Then 'Wenn UntenLinks dabei ist
            If ComboBoxEx2.Text = ComboBoxEx2.Items.Item(6) Then
                markerPosX = 10
                markerPosY = 0
                markerPosZ = 490
            End If
        ElseIf ComboBoxEx2.Items.Count > 5 Then
            If ComboBoxEx2.Text = ComboBoxEx2.Items.Item(5) Then
                markerPosX = 20
                markerPosY = 0
                markerPosZ = 245
            End If
        End If
        ' Three 10-long cylinders centred on the marker point form a cross: the z one is shifted
        ' down by 5, the rotated y and x ones are shifted by 5 so each spans marker ±5.
        mesh = devDept.Eyeshot.Entities.Mesh.CreateCylinder(0.5, 10, 6, devDept.Eyeshot.Entities.Mesh.natureType.Plain)
        mesh.Translate(markerPosX, markerPosY, markerPosZ - 5)
        mesh.EntityData = New partDetails(0, (0), "markerz", (0), (0), (0), (0), (0), (0), (0), (0))
        ViewportLayout1.Entities.Add(mesh, 0, Color.Black)
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

        mesh = devDept.Eyeshot.Entities.Mesh.CreateCylinder(0.5, 10, 6, devDept.Eyeshot.Entities.Mesh.natureType.Plain)
        mesh.Rotate(Math.PI / 2, Geometry.Vector3D.AxisX)
        mesh.Translate(markerPosX, markerPosY + 5, markerPosZ)
        mesh.EntityData = New partDetails(0, (0), "markery", (0), (0), (0), (0), (0), (0), (0), (0))
        ViewportLayout1.Entities.Add(mesh, 0, Color.Black)
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False
        mesh = devDept.Eyeshot.Entities.Mesh.CreateCylinder(0.5, 10, 6, devDept.Eyeshot.Entities.Mesh.natureType.Plain)
        mesh.Rotate(Math.PI / 2, Geometry.Vector3D.AxisY)
        mesh.Translate(markerPosX - 5, markerPosY, markerPosZ)
        mesh.EntityData = New partDetails(0, (0), "markerx", (0), (0), (0), (0), (0), (0), (0), (0))
        ViewportLayout1.Entities.Add(mesh, 0, Color.Black)
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False


        Dim nr As Integer = 0
        ' Holes without a direction are dropped from the working list before drawing, so indices
        ' shown as partIDprop and used by selection refer to the cleaned list.
        currentLid.RemoveAll(Function(r) r.holeDirection Is Nothing)
        For Each c In currentLid
            ' Each hole measures from the corner given by its own reference ID; IDs 20–26 are the
            ' mirrored forms of 0–6 and use the same corner. An ID outside these leaves the marker
            ' from the previous hole or the combo selection.
            If c.holeReferenceID = 0 Or c.holeReferenceID = 20 Then
                markerPosX = 19
                markerPosY = 0
                markerPosZ = 481
            ElseIf c.holeReferenceID = 1 Or c.holeReferenceID = 21 Then
                markerPosX = 19
                markerPosY = 0
                markerPosZ = 481
            ElseIf c.holeReferenceID = 2 Or c.holeReferenceID = 22 Then
                markerPosX = 10
                markerPosY = 0
                markerPosZ = 10
            ElseIf c.holeReferenceID = 3 Or c.holeReferenceID = 23 Then
                markerPosX = 10
                markerPosY = 0
                markerPosZ = 255
            ElseIf c.holeReferenceID = 4 Or c.holeReferenceID = 24 Then
                markerPosX = 19
                markerPosY = 0
                markerPosZ = 19
            ElseIf c.holeReferenceID = 5 Or c.holeReferenceID = 25 Then
                markerPosX = 19
                markerPosY = 0
                markerPosZ = 245
            ElseIf c.holeReferenceID = 6 Or c.holeReferenceID = 26 Then
                markerPosX = 10
                markerPosY = 0
                markerPosZ = 490
            End If
            Dim holeX As Double = c.holePosX
            Dim holeY As Double = c.holePosY
            Dim holeZ As Double = c.holePosZ
            ' A position starting with "=" is a formula solved by cabMath.solveEquation against
            ' this test cabinet: text "0.5" is replaced by 250 (half of 500), or $LX$ by 462, the
            ' inner width 500 - 2 × 19.
            If c.holePosXEval.StartsWith("=") Then
                If Not (c.holePosXEval.Contains("$")) Then
                    holeX = cabMath.solveEquation(cabMath.standaloneHalf.Replace(c.holePosXEval, "250"))
                Else
                    holeX = cabMath.solveEquation(Replace(c.holePosXEval, "$LX$", "462"))
                End If
            ElseIf c.holeDirection.x = 1 Then
                holeX = 462 - c.holePosX
            End If
            If c.holePosYEval.StartsWith("=") Then
                If Not (c.holePosYEval.Contains("$")) Then
                    holeY = cabMath.solveEquation(cabMath.standaloneHalf.Replace(c.holePosYEval, "250"))
                Else
                    holeY = cabMath.solveEquation(c.holePosYEval)
                End If
            End If
            ' Cabinet size placeholders in the z formula all become 500 before the
            ' reference-specific replacements below.
            If c.holePosZEval.StartsWith("=") Then
                Dim tmpEquation As String = c.holePosZEval
                tmpEquation = Replace(tmpEquation, "$CLX$", "500")
                tmpEquation = Replace(tmpEquation, "$CLY$", "500")
                tmpEquation = Replace(tmpEquation, "$CLZ$", "500")
                ' For holes on a half lid the literal "0.5" becomes 117.5, half of the 235
                ' half-lid height; $PLZ$ or $LZ$ on the upper half lid becomes 250.
                If c.holeReferenceID = 2 Or c.holeReferenceID = 22 Then
                    If Not (tmpEquation.Contains("$")) Then
                        holeZ = cabMath.solveEquation(cabMath.standaloneHalf.Replace(tmpEquation, "117.5"))
                    Else
                        holeZ = cabMath.solveEquation(tmpEquation)
                    End If
                ElseIf c.holeReferenceID = 3 Or c.holeReferenceID = 23 Then
                    If Not (tmpEquation.Contains("$")) Then
                        holeZ = cabMath.solveEquation(cabMath.standaloneHalf.Replace(tmpEquation, "117.5"))
                    Else
                        If tmpEquation.Contains("$PLZ$") Then
                            holeZ = cabMath.solveEquation(Replace(tmpEquation, "$PLZ$", "250"))
                        Else
                            holeZ = cabMath.solveEquation(Replace(tmpEquation, "$LZ$", "250"))
                        End If

                    End If
                ElseIf c.holeReferenceID = 4 Or c.holeReferenceID = 24 Then
                    If Not (tmpEquation.Contains("$")) Then
                        holeZ = cabMath.solveEquation(cabMath.standaloneHalf.Replace(tmpEquation, "250"))
                    Else
                        holeZ = cabMath.solveEquation(tmpEquation)
                    End If
                ElseIf c.holeReferenceID = 5 Or c.holeReferenceID = 25 Then
                    If Not (tmpEquation.Contains("$")) Then
                        holeZ = cabMath.solveEquation(cabMath.standaloneHalf.Replace(tmpEquation, "250"))
                    Else
                        holeZ = cabMath.solveEquation(tmpEquation)
                    End If
                Else
                    If Not (tmpEquation.Contains("$")) Then
                        holeZ = cabMath.solveEquation(cabMath.standaloneHalf.Replace(tmpEquation, "250"))
                    Else
                        holeZ = cabMath.solveEquation(tmpEquation)
                    End If
                End If

            End If
            ' Hole cylinder with radius half the stored diameter and length the stored depth; only
            ' x and y directions get a rotation, so z+ and z- holes keep the cylinder's own axis.
            mesh = devDept.Eyeshot.Entities.Mesh.CreateCylinder(c.holeDiameter / 2, c.holeDepth, 8, devDept.Eyeshot.Entities.Mesh.natureType.Plain)
            If Abs(c.holeDirection.x) = 1 Then
                ' Rotating by +90° or -90° about Y, following the sign of direction.x, turns the
                ' cylinder to point along +X or -X; -90° × direction.y about X points it along ±Y.
                mesh.Rotate(Math.PI / 2 * c.holeDirection.x, Geometry.Vector3D.AxisY)
            ElseIf Abs(c.holeDirection.y) = 1 Then
                mesh.Rotate(-Math.PI / 2 * c.holeDirection.y, Geometry.Vector3D.AxisX)
            End If


            ' Final position is reference corner plus hole offset, e.g. corner (19, 0, 481) and
            ' offset (37, 0, -20) put the hole at (56, 0, 461).
            mesh.Translate(markerPosX + holeX, markerPosY + holeY, markerPosZ + holeZ)
            mesh.EntityData = New partDetails(0, nr, "hole", (0), (0), (0), (0), (0), (0), (0), (0))
            ' The selected hole is drawn yellow and others aqua; both copies of a mirrored hole
            ' carry the same nr, so both light up together.
            If holeSelected = nr Then
                ViewportLayout1.Entities.Add(mesh, 0, Color.Yellow)
            Else
                ViewportLayout1.Entities.Add(mesh, 0, Color.Aqua)
            End If
            ' Mirrored holes get a second cylinder reflected across the 500-wide cabinet: x
            ' becomes 500 - (marker + offset), e.g. 56 becomes 444, and the x rotation uses -Y so
            ' the drilling direction is mirrored too.
            If c.holeReferenceID >= 20 Then
                mesh = devDept.Eyeshot.Entities.Mesh.CreateCylinder(c.holeDiameter / 2, c.holeDepth, 8, devDept.Eyeshot.Entities.Mesh.natureType.Plain)
                If Abs(c.holeDirection.x) = 1 Then
                    mesh.Rotate(Math.PI / 2 * c.holeDirection.x, New Geometry.Vector3D(0, -1, 0))
                ElseIf Abs(c.holeDirection.y) = 1 Then
                    mesh.Rotate(-Math.PI / 2 * c.holeDirection.y, Geometry.Vector3D.AxisX)
                End If

                mesh.Translate(500 - (markerPosX + holeX), markerPosY + holeY, markerPosZ + holeZ)
                mesh.EntityData = New partDetails(0, nr, "hole", (0), (0), (0), (0), (0), (0), (0), (0))
                If holeSelected = nr Then
                    ViewportLayout1.Entities.Add(mesh, 0, Color.Yellow)
                Else
                    ViewportLayout1.Entities.Add(mesh, 0, Color.Aqua)
                End If
            End If
            ' nr advances once per list item, not per cylinder, which keeps it equal to the hole's
            ' index in currentLid.
            nr += 1
        Next

        ViewportLayout1.Refresh()
        ViewportLayout1.Invalidate()
        ' Picking mode is set on every draw so a click selects the visible entity under the cursor
        ' and raises SelectionChanged.
        ViewportLayout1.ActionMode = devDept.Eyeshot.actionType.SelectVisibleByPick
        ' A failing ZoomFit is swallowed so the draw still completes and the view just keeps its
        ' previous camera.
        Try
            ViewportLayout1.ZoomFit()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Draws the marker as six 5-long half arms, one pair per axis meeting at the marker point,
    ''' each arm tagged with its own name.
    ''' </summary>
    Private Sub drawMarker()
        Dim mesh As devDept.Eyeshot.Entities.Mesh
        mesh = devDept.Eyeshot.Entities.Mesh.CreateCylinder(0.5, 5, 6, devDept.Eyeshot.Entities.Mesh.natureType.Plain)
        mesh.Translate(markerPosX, markerPosY, markerPosZ - 5)
        mesh.EntityData = New partDetails(0, (0), "markerzm", (0), (0), (0), (0), (0), (0), (0), (0))
        ViewportLayout1.Entities.Add(mesh, 0, Color.Black)
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False
        mesh = devDept.Eyeshot.Entities.Mesh.CreateCylinder(0.5, 5, 6, devDept.Eyeshot.Entities.Mesh.natureType.Plain)
        mesh.Translate(markerPosX, markerPosY, markerPosZ)
        mesh.EntityData = New partDetails(0, (0), "markerzp", (0), (0), (0), (0), (0), (0), (0), (0))
        ViewportLayout1.Entities.Add(mesh, 0, Color.Black)
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

        mesh = devDept.Eyeshot.Entities.Mesh.CreateCylinder(0.5, 5, 6, devDept.Eyeshot.Entities.Mesh.natureType.Plain)
        mesh.Rotate(Math.PI / 2, Geometry.Vector3D.AxisX)
        mesh.Translate(markerPosX, markerPosY, markerPosZ)
        mesh.EntityData = New partDetails(0, (0), "markeryp", (0), (0), (0), (0), (0), (0), (0), (0))
        ViewportLayout1.Entities.Add(mesh, 0, Color.Black)
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False
        mesh = devDept.Eyeshot.Entities.Mesh.CreateCylinder(0.5, 5, 6, devDept.Eyeshot.Entities.Mesh.natureType.Plain)
        mesh.Rotate(Math.PI / 2, Geometry.Vector3D.AxisX)
        mesh.Translate(markerPosX, markerPosY + 5, markerPosZ)
        mesh.EntityData = New partDetails(0, (0), "markerym", (0), (0), (0), (0), (0), (0), (0), (0))
        ViewportLayout1.Entities.Add(mesh, 0, Color.Black)
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

        mesh = devDept.Eyeshot.Entities.Mesh.CreateCylinder(0.5, 5, 6, devDept.Eyeshot.Entities.Mesh.natureType.Plain)
        mesh.Rotate(Math.PI / 2, Geometry.Vector3D.AxisY)
        mesh.Translate(markerPosX, markerPosY, markerPosZ)
        mesh.EntityData = New partDetails(0, (0), "markerxp", (0), (0), (0), (0), (0), (0), (0), (0))
        ViewportLayout1.Entities.Add(mesh, 0, Color.Black)
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False
        mesh = devDept.Eyeshot.Entities.Mesh.CreateCylinder(0.5, 5, 6, devDept.Eyeshot.Entities.Mesh.natureType.Plain)
        mesh.Rotate(Math.PI / 2, Geometry.Vector3D.AxisY)
        mesh.Translate(markerPosX - 5, markerPosY, markerPosZ)
        mesh.EntityData = New partDetails(0, (0), "markerxm", (0), (0), (0), (0), (0), (0), (0), (0))
        ViewportLayout1.Entities.Add(mesh, 0, Color.Black)
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

    End Sub
    ''' <summary>
    ''' Adds green arrows around the picked part's bounding box: always front and back, plus
    ''' bottom/top arrows for side panels and left/right arrows for top and bottom panels when their
    ''' vertices lie on the cabinet's outer faces. Earlier arrows are removed first, so only one set
    ''' exists at a time.
    ''' </summary>
    Private Sub drawArrows()
        If entSelected < ViewportLayout1.Entities.Count Then
            Dim arrowPart As Entities.Entity
            arrowPart = ViewportLayout1.Entities.Item(entSelected)
            Dim pds As partDetails
            pds = findPartDetailsUnderMouse(entSelected)

            If pds Is Nothing OrElse pds.partNameprop.StartsWith("arrow") OrElse pds.partNameprop.StartsWith("detail") Then
                If listArrows.Count > 0 Then
                    ' Removal by range relies on the arrows having been appended consecutively, so
                    ' their stored indices start at listArrows(0).
                    ViewportLayout1.Entities.RemoveRange(listArrows(0), listArrows.Count)
                    listArrows.Clear()
                End If
            Else
                If listArrows.Count > 0 Then
                    ViewportLayout1.Entities.RemoveRange(listArrows(0), listArrows.Count)
                    listArrows.Clear()
                End If
                Dim mesh As devDept.Eyeshot.Entities.Mesh
                mesh = devDept.Eyeshot.Entities.Mesh.CreateArrow(10, 50, 15, 20, 8, devDept.Eyeshot.Entities.Mesh.natureType.Plain)
                mesh.Rotate(-Math.PI / 2, Geometry.Vector3D.AxisZ)
                mesh.Translate(arrowPart.BoxMin.X + (arrowPart.BoxSize.X / 2), arrowPart.BoxMin.Y, arrowPart.BoxMin.Z + (arrowPart.BoxSize.Z / 2))
                mesh.EntityData = New partDetails(0, (0), "arrow" + pds.partNameprop + "F", (0), (0), (0), (0), (0), (0), (0), (0))
                ViewportLayout1.Entities.Add(mesh, 0, Color.FromArgb(255, 0, 255, 0))
                listArrows.Add(ViewportLayout1.Entities.Count - 1)
                mesh = devDept.Eyeshot.Entities.Mesh.CreateArrow(10, 50, 15, 20, 8, devDept.Eyeshot.Entities.Mesh.natureType.Plain)
                mesh.Rotate(Math.PI / 2, Geometry.Vector3D.AxisZ)
                mesh.Translate(arrowPart.BoxMin.X + (arrowPart.BoxSize.X / 2), arrowPart.BoxMin.Y + (arrowPart.BoxSize.Y), arrowPart.BoxMin.Z + (arrowPart.BoxSize.Z / 2))
                mesh.EntityData = New partDetails(0, (0), "arrow" + pds.partNameprop + "B", (0), (0), (0), (0), (0), (0), (0), (0))
                ViewportLayout1.Entities.Add(mesh, 0, Color.FromArgb(255, 0, 255, 0))
                listArrows.Add(ViewportLayout1.Entities.Count - 1)
                If pds.partNameprop = "sl" Or pds.partNameprop = "sr" Then
                    ' Vertex checks compare against fixed outer coordinates (z 0 and 1000, x 0 and
                    ' 500); a part not touching those faces gets no arrow on that side.
                    If arrowPart.Vertices(0).Z = 0 And arrowPart.Vertices(1).Z = 0 Then
                        mesh = devDept.Eyeshot.Entities.Mesh.CreateArrow(10, 50, 15, 20, 8, devDept.Eyeshot.Entities.Mesh.natureType.Plain)
                        mesh.Rotate(Math.PI / 2, Geometry.Vector3D.AxisY)
                        mesh.Translate(arrowPart.BoxMin.X + (arrowPart.BoxSize.X / 2), arrowPart.BoxMin.Y + (arrowPart.BoxSize.Y) / 2, arrowPart.BoxMin.Z)
                        mesh.EntityData = New partDetails(0, (0), "arrow" + pds.partNameprop + "BO", (0), (0), (0), (0), (0), (0), (0), (0))
                        ViewportLayout1.Entities.Add(mesh, 0, Color.FromArgb(255, 0, 255, 0))
                        listArrows.Add(ViewportLayout1.Entities.Count - 1)
                    End If
                    If arrowPart.Vertices(4).Z = 1000 And arrowPart.Vertices(5).Z = 1000 Then
                        mesh = devDept.Eyeshot.Entities.Mesh.CreateArrow(10, 50, 15, 20, 8, devDept.Eyeshot.Entities.Mesh.natureType.Plain)
                        mesh.Rotate(-Math.PI / 2, Geometry.Vector3D.AxisY)
                        mesh.Translate(arrowPart.BoxMin.X + (arrowPart.BoxSize.X / 2), arrowPart.BoxMin.Y + (arrowPart.BoxSize.Y) / 2, arrowPart.BoxMin.Z + (arrowPart.BoxSize.Z))
                        mesh.EntityData = New partDetails(0, (0), "arrow" + pds.partNameprop + "TO", (0), (0), (0), (0), (0), (0), (0), (0))
                        ViewportLayout1.Entities.Add(mesh, 0, Color.FromArgb(255, 0, 255, 0))
                        listArrows.Add(ViewportLayout1.Entities.Count - 1)
                    End If
                ElseIf pds.partNameprop = "bottom" Or pds.partNameprop = "top" Then
                    If arrowPart.Vertices(3).X = 0 And arrowPart.Vertices(4).X = 0 Then
                        mesh = devDept.Eyeshot.Entities.Mesh.CreateArrow(10, 50, 15, 20, 8, devDept.Eyeshot.Entities.Mesh.natureType.Plain)
                        mesh.Rotate(Math.PI, Geometry.Vector3D.AxisZ)
                        mesh.Translate(arrowPart.BoxMin.X, arrowPart.BoxMin.Y + (arrowPart.BoxSize.Y) / 2, arrowPart.BoxMin.Z + (arrowPart.BoxSize.Z) / 2)
                        mesh.EntityData = New partDetails(0, (0), "arrow" + pds.partNameprop + "LE", (0), (0), (0), (0), (0), (0), (0), (0))
                        ViewportLayout1.Entities.Add(mesh, 0, Color.FromArgb(255, 0, 255, 0))
                        listArrows.Add(ViewportLayout1.Entities.Count - 1)
                    End If
                    If arrowPart.Vertices(2).X = 500 And arrowPart.Vertices(5).X = 500 Then
                        mesh = devDept.Eyeshot.Entities.Mesh.CreateArrow(10, 50, 15, 20, 8, devDept.Eyeshot.Entities.Mesh.natureType.Plain)
                        mesh.Rotate(0, Geometry.Vector3D.AxisZ)
                        mesh.Translate(arrowPart.BoxMax.X, arrowPart.BoxMin.Y + (arrowPart.BoxSize.Y) / 2, arrowPart.BoxMin.Z + (arrowPart.BoxSize.Z) / 2)
                        mesh.EntityData = New partDetails(0, (0), "arrow" + pds.partNameprop + "RI", (0), (0), (0), (0), (0), (0), (0), (0))
                        ViewportLayout1.Entities.Add(mesh, 0, Color.FromArgb(255, 0, 255, 0))
                        listArrows.Add(ViewportLayout1.Entities.Count - 1)
                    End If
                End If
                ViewportLayout1.Refresh()
                ViewportLayout1.Invalidate()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns the partDetails stored on the entity, or Nothing when its EntityData is of any other
    ''' type.
    ''' </summary>
    Private Function findPartDetailsUnderMouse(ByVal entityIndex As Integer) As partDetails
        Dim pds As partDetails
        Dim entDet As Entities.Entity = ViewportLayout1.Entities(entityIndex)
        If TypeOf entDet.EntityData Is partDetails Then
            pds = CType(entDet.EntityData, partDetails)
        End If
        findPartDetailsUnderMouse = pds
    End Function
    ''' <summary>
    ''' Stored so the selection handler can pick at the press location rather than where the mouse
    ''' is when the event arrives.
    ''' </summary>
    Private Sub ViewportLayout1_MouseDown1(sender As Object, e As MouseEventArgs) Handles ViewportLayout1.MouseDown
        mousePos = e.Location
    End Sub
    ''' <summary>
    ''' Maps a pick back to a hole: partIDprop is the hole's index in currentLid, and its values
    ''' fill the edit boxes so they can be changed and re-added.
    ''' </summary>
    Private Sub ViewportLayout1_SelectionChanged(ByVal sender As Object, ByVal e As devDept.Eyeshot.Environment.SelectionChangedEventArgs) Handles ViewportLayout1.SelectionChanged
        entSelected = ViewportLayout1.GetEntityUnderMouseCursor(mousePos, True)
        Dim pds As partDetails
        If entSelected >= 0 Then
            Dim entDet As Entities.Entity = ViewportLayout1.Entities(entSelected)
            pds = findPartDetailsUnderMouse(entSelected)
            If pds IsNot Nothing Then

                If pds.partNameprop = "hole" And drawID = 12 Then
                    holeSelected = pds.partIDprop
                    TextBoxX2.Text = currentLid.Item(holeSelected).holePosX
                    TextBoxX3.Text = currentLid.Item(holeSelected).holePosY
                    TextBoxX4.Text = currentLid.Item(holeSelected).holePosZ
                    ' When a coordinate has a formula, the formula text replaces the number in the
                    ' box so the user edits the expression, not its last result.
                    If currentLid.Item(holeSelected).holePosXEval.StartsWith("=") Then
                        TextBoxX2.Text = currentLid.Item(holeSelected).holePosXEval
                    End If
                    If currentLid.Item(holeSelected).holePosYEval.StartsWith("=") Then
                        TextBoxX3.Text = currentLid.Item(holeSelected).holePosYEval
                    End If
                    If currentLid.Item(holeSelected).holePosZEval.StartsWith("=") Then
                        TextBoxX4.Text = currentLid.Item(holeSelected).holePosZEval
                    End If
                    TextBoxX5.Text = currentLid.Item(holeSelected).holeDepth
                    TextBoxX6.Text = currentLid.Item(holeSelected).holeDiameter
                    Dim dirString As String
                    If currentLid.Item(holeSelected).holeDirection.x = 1 Then
                        dirString = "x+"
                    ElseIf currentLid.Item(holeSelected).holeDirection.x = -1 Then
                        dirString = "x-"
                    ElseIf currentLid.Item(holeSelected).holeDirection.y = 1 Then
                        dirString = "y+"
                    ElseIf currentLid.Item(holeSelected).holeDirection.y = -1 Then
                        dirString = "y-"
                    ElseIf currentLid.Item(holeSelected).holeDirection.z = 1 Then
                        dirString = "z+"
                    ElseIf currentLid.Item(holeSelected).holeDirection.z = -1 Then
                        dirString = "z-"
                    End If
                    ' Mirrored IDs (20 and up) are reduced by 20 to find the reference combo
                    ' entry, e.g. 23 selects entry 3.
                    Dim iTmp As Integer = currentLid.Item(holeSelected).holeReferenceID
                    If iTmp >= 20 Then
                        iTmp = iTmp - 20
                    End If
                    ComboBoxEx2.Text = ComboBoxEx2.Items.Item(iTmp)
                    ComboBoxEx1.Text = dirString
                End If
                ' Redraws after any pick so the newly selected hole turns yellow and the previous
                ' one returns to aqua.
                redrawAll()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Shows the editing controls, fills the direction, reference, pattern-name and hinge-family
    ''' lists, then resets the marker and draws the scene, which sets drawID to 12.
    ''' </summary>
    Sub fillLids()
        Dim allreadyFilledLids As String = ";"
        Dim allreadyFilledHinges As String = ";"
        Dim columnID As Integer
        TextBoxX1.Visible = True
        TextBoxX2.Visible = True
        TextBoxX3.Visible = True
        TextBoxX4.Visible = True
        TextBoxX5.Visible = True
        TextBoxX6.Visible = True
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
        CheckBoxX1.Visible = True
        ComboBoxEx1.Items.Clear()
        ComboBoxEx1.Items.Add("x+")
        ComboBoxEx1.Items.Add("x-")
        ComboBoxEx1.Items.Add("y+")
        ComboBoxEx1.Items.Add("y-")
        ComboBoxEx1.Items.Add("z+")
        ComboBoxEx1.Items.Add("z-")
        ComboBoxEx1.Text = "x-"
        ComboBoxEx2.Items.Clear()
        ComboBoxEx2.Items.Add(useLanguage.nameSeiteLanguage)
        ComboBoxEx2.Items.Add(useLanguage.MetroTabItem2_Front)
        ComboBoxEx2.Items.Add(useLanguage.MetroTabItem2_Front & " 1")
        ComboBoxEx2.Items.Add(useLanguage.MetroTabItem2_Front & " 2")
        ' The bottom-left entry is only inserted when checkVersionOK(202147) passes; it sits at
        ' index 4 and shifts the two following entries to 5 and 6, which is why other methods
        ' check Items.Count > 6 or > 5.
        If checkVersionOK(202147) Then
            ComboBoxEx2.Items.Add(useLanguage.SettingsFreePattern_UntenLinks)
        End If
        ComboBoxEx2.Items.Add(useLanguage.MetroTabItem2_Front & " 1 - " & useLanguage.MetroTabItem3_Innen)
        ComboBoxEx2.Items.Add(useLanguage.MetroTabItem2_Front & " - " & useLanguage.ArtikelFormKanteLanguage)
        ComboBoxEx2.Text = useLanguage.nameSeiteLanguage
        ComboBoxEx3.Items.Clear()
        ' Duplicate names are skipped with a ";"-delimited string: after "A" and "B" it is
        ' ";A;B;", so a second "A" is found as ";A;" and not added again.
        For Each _lid As cncLid In cabCNCLidList
            If _lid.lidName IsNot Nothing Then
                If InStr(allreadyFilledLids, ";" & _lid.lidName & ";") = 0 Then
                    ComboBoxEx3.Items.Add(_lid.lidName)
                    allreadyFilledLids = allreadyFilledLids & _lid.lidName & ";"
                End If
            End If
        Next
        ComboBoxEx4.Items.Clear()
        ' Hinge families with an empty name are never listed.
        For Each _hinge As cncHinges In cabCNCHingesList
            If InStr(allreadyFilledHinges, ";" & _hinge.hingeFamilyName & ";") = 0 And _hinge.hingeFamilyName <> "" Then
                ComboBoxEx4.Items.Add(_hinge.hingeFamilyName)
                allreadyFilledHinges = allreadyFilledHinges & _hinge.hingeFamilyName & ";"
            End If
        Next


        markerPosX = 19
        markerPosY = 0
        markerPosZ = 481

        ViewportLayout1.Entities.Clear()

        drawHingeDetails()

        ViewportLayout1.Refresh()
        ViewportLayout1.Invalidate()

    End Sub

    Private Sub TextBoxX1_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBoxX1.KeyDown
        If e.KeyCode = Keys.Enter Then
            takeTextFromTextBox(Val(Replace(TextBoxX1.Text, ",", ".")))
            arrowName = ""
        End If
    End Sub
    Private Sub ButtonX2_Click(sender As Object, e As EventArgs) Handles ButtonX2.Click

        Me.Close()
    End Sub
    ''' <summary>
    ''' Adds one hole built from the edit boxes to the working list; the direction text picks the
    ''' direction vector and the dirHoriz/dirVert pair passed to cncHoles.
    ''' </summary>
    Private Sub ButtonX3_Click(sender As Object, e As EventArgs) Handles ButtonX3.Click
        Dim dirVec As vec3DTC
        Dim dirHoriz As Integer
        Dim dirVert As Integer
        If drawID = 12 Then
            If ComboBoxEx1.Text = "x+" Then

                dirVec = New vec3DTC(1, 0, 0)
                dirHoriz = 1
                dirVert = 0
            ElseIf ComboBoxEx1.Text = "x-" Then
                dirVec = New vec3DTC(-1, 0, 0)
                dirHoriz = 2
                dirVert = 1
            ElseIf ComboBoxEx1.Text = "y+" Then
                dirVec = New vec3DTC(0, 1, 0)
                dirHoriz = 2
                dirVert = 0
            ElseIf ComboBoxEx1.Text = "y-" Then
                dirVec = New vec3DTC(0, -1, 0)
                dirHoriz = 2
                dirVert = 0
            ElseIf ComboBoxEx1.Text = "z+" Then
                dirVec = New vec3DTC(0, 0, 1)
                dirHoriz = 2
                dirVert = 0
            ElseIf ComboBoxEx1.Text = "z-" Then
                dirVec = New vec3DTC(0, 0, -1)
                dirHoriz = 2
                dirVert = 0
            End If
            If drawID = 12 Then
                Dim holeID As Integer = 0
                ' The reference ID is the index of the selected reference entry, with the same
                ' handling of 6 or 7 entries as drawHingeDetails; with no match it stays 0.
                If ComboBoxEx2.Text = ComboBoxEx2.Items.Item(0) Then
                    holeID = 0
                ElseIf ComboBoxEx2.Text = ComboBoxEx2.Items.Item(1) Then
                    holeID = 1
                ElseIf ComboBoxEx2.Text = ComboBoxEx2.Items.Item(2) Then
                    holeID = 2
                ElseIf ComboBoxEx2.Text = ComboBoxEx2.Items.Item(3) Then
                    holeID = 3
                ElseIf ComboBoxEx2.Text = ComboBoxEx2.Items.Item(4) Then
                    holeID = 4
                ElseIf ComboBoxEx2.Items.Count > 6 Then 'Wenn UntenLinks dabei ist
                    If ComboBoxEx2.Text = ComboBoxEx2.Items.Item(6) Then
                        holeID = 6
                    End If
                    If ComboBoxEx2.Text = ComboBoxEx2.Items.Item(5) Then
                        holeID = 5
                    End If
                ElseIf ComboBoxEx2.Items.Count > 6 Then 'Wenn UntenLinks dabei ist
                    If ComboBoxEx2.Text = ComboBoxEx2.Items.Item(6) Then
                        holeID = 6
                    End If
                    If ComboBoxEx2.Text = ComboBoxEx2.Items.Item(5) Then
                        holeID = 5
                    End If
                ElseIf ComboBoxEx2.Items.Count > 5 Then
                    If ComboBoxEx2.Text = ComboBoxEx2.Items.Item(5) Then
                        holeID = 5
                    End If
                End If
                ' A checked mirror box stores the ID plus 20, which makes drawHingeDetails draw a
                ' second, mirrored cylinder.
                If CheckBoxX1.Checked Then
                    holeID = holeID + 20
                End If
                ' A hole is only added when depth and diameter are each a formula or a number
                ' above 0; otherwise the click just redraws.
                If (TextBoxX5.Text.StartsWith("=") Or Val(TextBoxX5.Text) > 0) And (TextBoxX6.Text.StartsWith("=") Or Val(TextBoxX6.Text) > 0) Then
                    currentLid.Add(New cncHoles(cabMath.valFromString(TextBoxX2.Text), cabMath.valFromString(TextBoxX3.Text), cabMath.valFromString(TextBoxX4.Text), cabMath.valFromString(TextBoxX5.Text), cabMath.valFromString(TextBoxX6.Text), dirVec, dirHoriz, dirVert, holeID))
                    ' Each formula field keeps its "=" text in the matching Eval property and is
                    ' reset to an empty string for plain numbers, so drawHingeDetails knows which
                    ' values to solve.
                    If TextBoxX2.Text.StartsWith("=") Then
                        currentLid.Last.holePosXEval = TextBoxX2.Text
                    Else
                        currentLid.Last.holePosXEval = ""
                    End If
                    If TextBoxX3.Text.StartsWith("=") Then
                        currentLid.Last.holePosYEval = TextBoxX3.Text
                    Else
                        currentLid.Last.holePosYEval = ""
                    End If
                    If TextBoxX4.Text.StartsWith("=") Then
                        currentLid.Last.holePosZEval = TextBoxX4.Text
                    Else
                        currentLid.Last.holePosZEval = ""
                    End If
                    If TextBoxX5.Text.StartsWith("=") Then
                        currentLid.Last.holePosDepthEval = TextBoxX5.Text
                    Else
                        currentLid.Last.holePosDepthEval = ""

                    End If
                    If TextBoxX6.Text.StartsWith("=") Then
                        currentLid.Last.holePosDiameterEval = TextBoxX6.Text
                    Else
                        currentLid.Last.holePosDiameterEval = ""
                    End If
                End If
            End If
            redrawAll()
        End If

    End Sub
    ''' <summary>
    ''' When the INI PWD/HW entry is longer than 5 characters, removing a hole first asks for that
    ''' value and stops on a mismatch.
    ''' </summary>
    Private Sub ButtonX4_Click(sender As Object, e As EventArgs) Handles ButtonX4.Click
        If INI.Lesen("PWD", "HW", iniTelteDex).Length > 5 Then
            If InputBox("Zum Löschen bitte PWD eingeben!", "PWD") <> INI.Lesen("PWD", "HW", iniTelteDex) Then
                MessageBox.Show("Falsches Passwort.")
                Exit Sub
            End If
        End If
        ' Clearing holeSelected after removal keeps later picks and removes from using an index
        ' that may now point at another hole or past the end.
        If drawID = 12 And holeSelected > -1 Then
            currentLid.RemoveAt(holeSelected)
            holeSelected = -1
            redrawAll()
        End If
    End Sub
    ''' <summary>
    ''' Saves the working pattern under the name typed or selected in ComboBoxEx3, then writes and
    ''' reloads the hardware library.
    ''' </summary>
    Private Sub ButtonX5_Click(sender As Object, e As EventArgs) Handles ButtonX5.Click
        If drawID = 12 Then
            Dim editHinge As Integer = -1
            Dim i As Integer = 0

            Dim openInfo As String = ""
            ' The open-info string is six fields joined by ";" in the order 7, 10, 9, 11, 13, 12,
            ' e.g. "90;10;5;0;0;0"; ComboBoxEx3_SelectedIndexChangedCall splits it in the same
            ' order. Without the version and pro checks it is saved empty.
            If checkVersionOK(202438) And isProVersion Then
                openInfo = TextBoxX7.Text & ";" & TextBoxX10.Text & ";" & TextBoxX9.Text & ";" & TextBoxX11.Text & ";" & TextBoxX13.Text & ";" & TextBoxX12.Text
            End If

            ' The loop does not stop at a match, so with duplicate names the last matching pattern
            ' is the one edited.
            For Each _lid As cncLid In cabCNCLidList
                If _lid.lidName = ComboBoxEx3.Text Then
                    editHinge = i
                End If
                i += 1
            Next
            ' A new pattern receives each hole object from currentLid added one by one into its
            ' own list.
            If editHinge = -1 Then
                cabCNCLidList.Add(New cncLid(ComboBoxEx3.Text))
                cabCNCLidList.Last.patternHoles.Clear()
                For ii As Integer = 0 To currentLid.Count - 1
                    cabCNCLidList.Last.patternHoles.Add(currentLid(ii))
                Next
                If ComboBoxEx3.Text <> "" Then
                    cabCNCLidList.Last.lidName = ComboBoxEx3.Text
                End If
                cabCNCLidList.Last.lidHingeName = ComboBoxEx4.Text
                cabCNCLidList.Last.lidOpenInfo = openInfo

            Else

                ' An existing pattern is given the currentLid list object itself, so until the
                ' library is reloaded the stored pattern and this dialog share one list.
                cabCNCLidList(editHinge).patternHoles = currentLid
                If ComboBoxEx3.Text <> "" Then
                    cabCNCLidList(editHinge).lidName = ComboBoxEx3.Text
                End If
                cabCNCLidList(editHinge).lidHingeName = ComboBoxEx4.Text
                cabCNCLidList(editHinge).lidOpenInfo = openInfo
            End If
            saveHardware()
            loadHardware()
        End If
    End Sub
    Private Sub ButtonX6_Click(sender As Object, e As EventArgs)


    End Sub
    Private Sub ButtonX7_Click(sender As Object, e As EventArgs)
    End Sub
    ''' <summary>
    ''' Moves the marker to the corner of the chosen reference entry and redraws; these positions
    ''' are for display only, as each hole is placed from its own reference ID.
    ''' </summary>
    Private Sub ComboBoxEx2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxEx2.SelectedIndexChanged
        If drawID = 12 Then

            If ComboBoxEx2.Text = ComboBoxEx2.Items.Item(2) Then
                markerPosX = 3
                markerPosY = 0
                markerPosZ = 3
            ElseIf ComboBoxEx2.Text = ComboBoxEx2.Items.Item(3) Then
                markerPosX = 3
                markerPosY = 0
                markerPosZ = 251.5
            ElseIf ComboBoxEx2.Text = ComboBoxEx2.Items.Item(4) Then
                markerPosX = 19
                markerPosY = 0
                markerPosZ = 19
            ElseIf ComboBoxEx2.Text = ComboBoxEx2.Items.Item(5) Then
                markerPosX = 19
                markerPosY = 0
                markerPosZ = 245
            ElseIf ComboBoxEx2.Items.Count > 6 AndAlso ComboBoxEx2.Text = ComboBoxEx2.Items.Item(6) Then
                markerPosX = 10
                markerPosY = 0
                markerPosZ = 490
            Else
                markerPosX = 19
                markerPosY = 0
                markerPosZ = 481
            End If
            redrawAll()
        End If
    End Sub

    ''' <summary>
    ''' Loads the pattern whose name equals ComboBoxEx3.Text: its hinge family, its open-info fields
    ''' when the stored string has at least six parts, and its holes into currentLid. Does nothing
    ''' before the first draw sets drawID to 12.
    ''' </summary>
    Private Sub ComboBoxEx3_SelectedIndexChangedCall()
        If drawID = 12 Then
            For Each _lid As cncLid In cabCNCLidList
                If _lid.lidName = ComboBoxEx3.Text Then
                    ComboBoxEx4.Text = _lid.lidHingeName
                    Dim fullInfos As String = _lid.lidOpenInfo
                    Dim tmpString As String() = Split(fullInfos, ";")
                    If tmpString.Length > 5 Then
                        TextBoxX7.Text = tmpString(0)
                        TextBoxX10.Text = tmpString(1)
                        TextBoxX9.Text = tmpString(2)
                        TextBoxX11.Text = tmpString(3)
                        TextBoxX13.Text = tmpString(4)
                        TextBoxX12.Text = tmpString(5)
                    End If
                    ' The working list is cleared and refilled with the stored hole objects, so
                    ' both lists point at the same cncHoles instances.
                    currentLid.Clear()
                    holeSelected = -1
                    For Each _hole As cncHoles In _lid.patternHoles
                        currentLid.Add(_hole)
                    Next
                End If
            Next
        End If
    End Sub
    Private Sub ComboBoxEx3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxEx3.SelectedIndexChanged
        ComboBoxEx3_SelectedIndexChangedCall()

        redrawAll()
    End Sub
    ''' <summary>
    ''' Remembers the chosen hinge family's index and redraws.
    ''' </summary>
    Private Sub ComboBoxEx4_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxEx4.SelectedIndexChanged
        If drawID = 12 Then
            hingeTypeSelected = ComboBoxEx4.SelectedIndex
            redrawAll()
        End If
    End Sub
    Private Sub ComboBoxEx1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxEx1.SelectedIndexChanged
    End Sub
    Private Sub ComboBoxEx1_TextChanged(sender As Object, e As EventArgs) Handles ComboBoxEx1.TextChanged
    End Sub

    Private Sub ComboBoxEx2_TextChanged(sender As Object, e As EventArgs) Handles ComboBoxEx2.TextChanged
    End Sub
    Private Sub CheckBoxX2_CheckedChanged(sender As Object, e As EventArgs)
        redrawAll()
    End Sub
    Private Sub TextBoxX8_TextChanged(sender As Object, e As EventArgs) Handles TextBoxX8.TextChanged

    End Sub
    Private Sub TextBoxX7_TextChanged(sender As Object, e As EventArgs) Handles TextBoxX7.TextChanged

    End Sub

    ''' <summary>
    ''' Deletes the named pattern from the library after the same optional password prompt as hole
    ''' removal and a yes/no confirmation.
    ''' </summary>
    Private Sub ButtonX1_Click(sender As Object, e As EventArgs) Handles ButtonX1.Click
        If INI.Lesen("PWD", "HW", iniTelteDex).Length > 5 Then
            If InputBox("Zum Löschen bitte PWD eingeben!", "PWD") <> INI.Lesen("PWD", "HW", iniTelteDex) Then
                MessageBox.Show("Falsches Passwort.")
                Exit Sub
            End If
        End If
        If drawID = 12 Then
            Dim editHinge As Integer = -1
            Dim i As Integer = 0
            For Each _lid As cncLid In cabCNCLidList
                If _lid.lidName = ComboBoxEx3.Text Then
                    editHinge = i
                End If
                i += 1
            Next
            If editHinge <> -1 Then
                ' An invisible TopMost owner form keeps the confirmation box above other windows;
                ' every answer other than No deletes.
                Using frm As New Form() With {.TopMost = True}
                If MessageBox.Show(frm, ComboBoxEx3.Text & msgLoeschenJN, "", MessageBoxButtons.YesNo) <> DialogResult.No Then
                    cabCNCLidList.RemoveAt(editHinge)
                    ignoreTextChanged = True
                    saveHardware()
                    ' After writing and reloading the library, the lists are rebuilt through
                    ' fillLids, which also redraws the scene.
                    loadHardware()
                    ComboBoxEx3.Items.Clear()
                    ComboBoxEx3.Text = ""
                    fillLids()
                    ignoreTextChanged = False
                End If
                End Using
            End If
        End If
    End Sub

    ''' <summary>
    ''' Lets the user pick a .tcHW pattern file; only the path is put into TextBoxX1, nothing is
    ''' read yet.
    ''' </summary>
    Private Sub ButtonX10_Click(sender As Object, e As EventArgs) Handles ButtonX10.Click
        Dim fbd As New OpenFileDialog
        fbd.Filter = "tcHW Files (*.tcHW)|*.tcHW"

        If fbd.ShowDialog = DialogResult.OK Then
            TextBoxX1.Text = fbd.FileName
        End If
    End Sub

    ''' <summary>
    ''' Passes the path from TextBoxX1 to ImportHardware.ImportLid_TCHW and then shows the
    ''' ImportHardware form with the translated import caption.
    ''' </summary>
    Private Sub ButtonX9_Click(sender As Object, e As EventArgs) Handles ButtonX9.Click
        ImportHardware.ImportLid_TCHW(TextBoxX1.Text)
        ImportHardware.ButtonX1.Text = useLanguage.detailsImport
        ImportHardware.Show()
    End Sub

    Private Sub LabelX6_Click(sender As Object, e As EventArgs) Handles LabelX6.Click

    End Sub

End Class
