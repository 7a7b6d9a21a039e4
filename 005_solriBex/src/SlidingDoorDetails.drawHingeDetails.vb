' Builds a 3D scene in ViewportLayout1 from fixed constants and the entries of currentSlidingDoor.
' The scene holds translucent carcass panels, one of two front layouts chosen by
' hingeTypeSelected, a black three-axis crosshair at a reference point picked from
' ComboBoxEx2.Text, and one cylinder per hole entry. Entries with a reference ID of 20 or more
' also get a mirrored copy. The markerPosX/Y/Z fields are shared: the crosshair reads them before
' the hole loop overwrites them per hole, so that order matters. Hole coordinates are plain
' numbers, fractions strictly between 0 and 1 scaled to a span, or "=" formulas evaluated by
' cabMath.solveEquation after placeholder substitution.
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry

Partial Public Class SlidingDoorDetails
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Appends to ViewportLayout1.Entities and never clears it. All sizes are fixed: the carcass is
    ''' 500 wide, 500 deep and 1000 high, whatever the door data holds.
    ''' </summary>
    Public Sub drawHingeDetails()

        drawID = 12

        ' Two 19-thick sides, at x=0 and x=19+462=481, give an outer width of 500 and a clear
        ' width of 462. The same 462 is substituted for $CLX$ in the hole formulas.
        Dim myMesh = Mesh.CreateBox(19, 500, 1000, Mesh.natureType.RichSmooth, Mesh.edgeStyleType.Sharp)
        myMesh.Translate(0, 0, 0)
        myMesh.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
        ' Alpha 50 makes the panels translucent so the holes drawn inside stay visible. Setting
        ' Selectable on the entity at Count - 1 relies on Add appending at the end.
        ViewportLayout1.Entities.Add(myMesh, 0, Color.FromArgb(50, 255, 0, 0))
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False
        myMesh = Mesh.CreateBox(19, 500, 1000, Mesh.natureType.RichSmooth, Mesh.edgeStyleType.Sharp)
        myMesh.Translate(19 + 462, 0, 0)
        myMesh.EntityData = New partDetails(0, 0, "sr", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(myMesh, 0, Color.FromArgb(50, 255, 0, 0))
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False
        myMesh = Mesh.CreateBox(462, 500, 19, Mesh.natureType.RichSmooth, Mesh.edgeStyleType.Sharp)
        ' The top fills the 462 gap between the sides, and its upper face is at z=1000.
        myMesh.Translate(19, 0, 1000 - 19)
        myMesh.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(myMesh, 0, Color.FromArgb(50, 255, 0, 0))
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

        If hingeTypeSelected = 0 Then
            ' Layout 0 has two boards 269 wide and 990 high, starting 5 above the floor. The
            ' second is shifted 220 in x and another 30 in -y, so the boards overlap by 49 in x
            ' but lie in separate depth planes.
            myMesh = Mesh.CreateBox(19 + 250, 19, 1000 - 10, Mesh.natureType.RichSmooth, Mesh.edgeStyleType.Sharp)
            myMesh.Translate(5, -30, 5)
            myMesh.EntityData = New partDetails(0, 0, "front", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(myMesh, 0, Color.FromArgb(50, 255, 0, 0))
            ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

            myMesh = Mesh.CreateBox(19 + 250, 19, 1000 - 10, Mesh.natureType.RichSmooth, Mesh.edgeStyleType.Sharp)
            myMesh.Translate(5 + 220, -60, 5)
            myMesh.EntityData = New partDetails(0, 0, "front", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(myMesh, 0, Color.FromArgb(50, 255, 0, 0))
            ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False
        ElseIf hingeTypeSelected = 1 Then
            ' Layout 1 builds two frames of 30x30 profiles. The first, at y=-30, has uprights at
            ' x=5 and x=240 and rails 210 long.
            myMesh = Mesh.CreateBox(30, 30, 1000 - 10, Mesh.natureType.RichSmooth, Mesh.edgeStyleType.Sharp)
            myMesh.Translate(5, -30, 5)
            myMesh.EntityData = New partDetails(0, 0, "ms", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(myMesh, 0, Color.FromArgb(50, 55, 55, 55))
            ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False
            myMesh = Mesh.CreateBox(30, 30, 1000 - 10, Mesh.natureType.RichSmooth, Mesh.edgeStyleType.Sharp)
            myMesh.Translate(5 + 235, -30, 5)
            myMesh.EntityData = New partDetails(0, 0, "front", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(myMesh, 0, Color.FromArgb(50, 55, 55, 55))
            ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

            ' The rails sit at z=5 and z=965, so with their 30 height they line up with the
            ' upright span of 5 to 995.
            myMesh = Mesh.CreateBox(210, 30, 30, Mesh.natureType.RichSmooth, Mesh.edgeStyleType.Sharp)
            myMesh.Translate(5 + 30, -30, 5)
            myMesh.EntityData = New partDetails(0, 0, "front", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(myMesh, 0, Color.FromArgb(50, 55, 55, 55))
            ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False
            myMesh = Mesh.CreateBox(210, 30, 30, Mesh.natureType.RichSmooth, Mesh.edgeStyleType.Sharp)
            myMesh.Translate(5 + 30, -30, 1000 - 35)
            myMesh.EntityData = New partDetails(0, 0, "front", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(myMesh, 0, Color.FromArgb(50, 55, 55, 55))
            ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False
            ' A thin red 230x10x30 piece sits inside the first frame at y=-20, z=25, spanning x=25
            ' to 255.
            myMesh = Mesh.CreateBox(230, 10, 30, Mesh.natureType.RichSmooth, Mesh.edgeStyleType.Sharp)
            myMesh.Translate(5 + 20, -30 + 10, 20 + 5)
            myMesh.EntityData = New partDetails(0, 0, "front", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(myMesh, 0, Color.FromArgb(50, 255, 0, 0))
            ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False


            ' The second frame repeats the first one shifted 235 in x and 35 further in -y. Its
            ' uprights are at x=240 and 475, its rails start at 270, and its red piece starts at
            ' 260.
            myMesh = Mesh.CreateBox(30, 30, 1000 - 10, Mesh.natureType.RichSmooth, Mesh.edgeStyleType.Sharp)
            myMesh.Translate(5 + 235, -65, 5)
            myMesh.EntityData = New partDetails(0, 0, "ms", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(myMesh, 0, Color.FromArgb(50, 55, 55, 55))
            ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False
            myMesh = Mesh.CreateBox(30, 30, 1000 - 10, Mesh.natureType.RichSmooth, Mesh.edgeStyleType.Sharp)
            myMesh.Translate(5 + 470, -65, 5)
            myMesh.EntityData = New partDetails(0, 0, "front", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(myMesh, 0, Color.FromArgb(50, 55, 55, 55))
            ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

            myMesh = Mesh.CreateBox(210, 30, 30, Mesh.natureType.RichSmooth, Mesh.edgeStyleType.Sharp)
            myMesh.Translate(5 + 265, -65, 5)
            myMesh.EntityData = New partDetails(0, 0, "front", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(myMesh, 0, Color.FromArgb(50, 55, 55, 55))
            ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False
            myMesh = Mesh.CreateBox(210, 30, 30, Mesh.natureType.RichSmooth, Mesh.edgeStyleType.Sharp)
            myMesh.Translate(5 + 265, -65, 1000 - 35)
            myMesh.EntityData = New partDetails(0, 0, "front", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(myMesh, 0, Color.FromArgb(50, 55, 55, 55))
            ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False
            myMesh = Mesh.CreateBox(230, 10, 30, Mesh.natureType.RichSmooth, Mesh.edgeStyleType.Sharp)
            myMesh.Translate(5 + 255, -65 + 10, 20 + 5)
            myMesh.EntityData = New partDetails(0, 0, "front", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(myMesh, 0, Color.FromArgb(50, 255, 0, 0))
            ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False
        End If


        ' Text that matches no branch leaves markerPos at whatever it held before. nameSeite and
        ' nameBodenOben both give (19, 0, 981), the inner top corner of the left side.
        If ComboBoxEx2.Text = cabConstants.nameSeite Then
            markerPosX = 19
            markerPosY = 0
            markerPosZ = 1000 - 19
        ElseIf ComboBoxEx2.Text = "frontol" Then
            markerPosX = 5 + 220
            markerPosY = -40
            markerPosZ = 1000 - 5
        ElseIf ComboBoxEx2.Text = "frontor" Then
            markerPosX = 5 + 230 + 40
            markerPosY = -40 + 30
            markerPosZ = 1000 - 5
        ElseIf ComboBoxEx2.Text = "frontul" Then
            markerPosX = 5 + 220
            markerPosY = -40
            markerPosZ = 5
        ElseIf ComboBoxEx2.Text = "frontur" Then
            markerPosX = 5 + 230 + 40
            markerPosY = -40 + 30
            markerPosZ = 5
        ElseIf ComboBoxEx2.Text = cabConstants.nameBodenOben Then
            markerPosX = 19
            markerPosY = 0
            markerPosZ = 1000 - 19
        ElseIf ComboBoxEx2.Text = cabConstants.nameBodenUnten Then
            markerPosX = 19
            markerPosY = 0
            markerPosZ = 19
        End If

        ' Cylinders are built along +Z from their base. Starting at z-5 centres this 10-long one
        ' on the marker.
        myMesh = Mesh.CreateCylinder(0.5, 10, 6, Mesh.natureType.RichSmooth)
        myMesh.Translate(markerPosX, markerPosY, markerPosZ - 5)
        myMesh.EntityData = New partDetails(0, 0, "markerz", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(myMesh, 0, Color.Black)
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False
        myMesh = Mesh.CreateCylinder(0.5, 10, 6, Mesh.natureType.RichSmooth)
        ' Turning 90° about +X sends +Z to -Y, so the base moves to y+5 and the cylinder spans y-5
        ' to y+5.
        myMesh.Rotate(Math.PI / 2, New Vector3D(1, 0, 0))
        myMesh.Translate(markerPosX, markerPosY + 5, markerPosZ)
        myMesh.EntityData = New partDetails(0, 0, "markery", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(myMesh, 0, Color.Black)
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False
        myMesh = Mesh.CreateCylinder(0.5, 10, 6, Mesh.natureType.RichSmooth)
        ' Turning 90° about +Y sends +Z to +X, so the base at x-5 centres it in x.
        myMesh.Rotate(Math.PI / 2, New Vector3D(0, 1, 0))
        myMesh.Translate(markerPosX - 5, markerPosY, markerPosZ)
        myMesh.EntityData = New partDetails(0, 0, "markerx", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(myMesh, 0, Color.Black)
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False


        ' i1 is the hole's position in currentSlidingDoor. It goes into every hole's EntityData
        ' and is compared with holeSelected.
        Dim i1 As Integer = 0

        For Each bohr In currentSlidingDoor

            Dim holeEvalX As Double
            Dim holeEvalY As Double
            Dim holeEvalZ As Double

            holeEvalX = bohr.holePosX
            holeEvalY = bohr.holePosY
            holeEvalZ = bohr.holePosZ
            ' IDs n and n+20 share an origin, and the +20 form also gets a mirror copy. An ID
            ' outside these branches keeps the previous markerPos, from the combo box or from the
            ' prior hole.
            If bohr.holeReferenceID = 0 Or bohr.holeReferenceID = 20 Then
                markerPosX = 19
                markerPosY = 0
                markerPosZ = 1000 - 19
                ' For example, X=0.5 on reference 0 becomes 0.5*981=490.5. References 0 and 6
                ' scale only positive fractions, while references 3, 4 and 5 test Math.Abs, so
                ' -0.5 on reference 3 becomes -115.
                If holeEvalX > 0 And holeEvalX < 1 Then
                    holeEvalX = holeEvalX * (1000 - 19)
                End If
            ElseIf bohr.holeReferenceID = 1 Or bohr.holeReferenceID = 21 Then
                markerPosX = 5
                markerPosY = -10.5 - 0.5
                markerPosZ = 1000 - 5
            ElseIf bohr.holeReferenceID = 2 Or bohr.holeReferenceID = 22 Then
                markerPosX = 5 + 250 + 20
                markerPosY = -10.5 - 0.5
                markerPosZ = 1000 - 5
            ElseIf bohr.holeReferenceID = 3 Or bohr.holeReferenceID = 23 Then
                markerPosX = 5 + 220
                markerPosY = -40 - 1
                markerPosZ = 5
                If Math.Abs(holeEvalX) > 0 And Math.Abs(holeEvalX) < 1 Then
                    holeEvalX = holeEvalX * 230
                End If
                If Math.Abs(holeEvalY) > 0 And Math.Abs(holeEvalY) < 1 Then
                    holeEvalY = holeEvalY * 20
                End If
            ElseIf bohr.holeReferenceID = 4 Or bohr.holeReferenceID = 24 Then
                markerPosX = 5 + 230 + 40
                markerPosY = -10.5 - 0.5
                markerPosZ = 5
                If Math.Abs(holeEvalX) > 0 And Math.Abs(holeEvalX) < 1 Then
                    holeEvalX = holeEvalX * 230
                End If
                ' The test reads bohr.holePosZ, which still equals holeEvalZ here. A fraction
                ' spans the 990 height, so 0.25 becomes 247.5.
                If Math.Abs(bohr.holePosZ) > 0 And Math.Abs(bohr.holePosZ) < 1 Then
                    holeEvalZ = holeEvalZ * (1000 - 10)
                End If
            ElseIf bohr.holeReferenceID = 5 Or bohr.holeReferenceID = 25 Then
                markerPosX = 19
                markerPosY = 0
                markerPosZ = 1000 - 19
                If Math.Abs(holeEvalX) > 0 And Math.Abs(holeEvalX) < 1 Then
                    holeEvalX = holeEvalX * (470 + 40 + 40)
                End If
            ElseIf bohr.holeReferenceID = 6 Or bohr.holeReferenceID = 26 Then
                markerPosX = 19
                markerPosY = 0
                markerPosZ = 19
                If holeEvalX > 0 And holeEvalX < 1 Then
                    holeEvalX = holeEvalX * (1000 - 19)
                End If
            End If

            'Bohrung erzeugen
            myMesh = Mesh.CreateCylinder(bohr.holeDiameter / 2, bohr.holeDepth, 8, Mesh.natureType.RichSmooth)
            ' A direction x of ±1 turns the +Z cylinder ±90° about Y to point along ±X, and y of
            ' ±1 turns it ∓90° about X to point along ±Y. Only exact ±1 counts; any other
            ' direction leaves it along +Z.
            If Math.Abs(bohr.holeDirection.x) = 1 Then
                myMesh.Rotate(Math.PI / 2 * bohr.holeDirection.x, New Vector3D(0, 1, 0))
            ElseIf Math.Abs(bohr.holeDirection.y) = 1 Then
                myMesh.Rotate(-Math.PI / 2 * bohr.holeDirection.y, New Vector3D(1, 0, 0))
            End If

            ' Reference 3/23 with a numeric X uses the scaled holeEval values. A formula X or any
            ' other reference takes the formula branch.
            If (bohr.holeReferenceID = 3 Or bohr.holeReferenceID = 23) And Not bohr.holePosXEval.StartsWith("=") Then
                If holeEvalX < 2000 Then
                    myMesh.Translate(markerPosX + holeEvalX, markerPosY + holeEvalY, markerPosZ + holeEvalZ)
                    ' A negative z direction moves the cylinder down by its depth, so it ends at
                    ' the hole point. This happens only when holeEvalX is below 2000.
                    If bohr.holeDirection.z < 0 Then
                        myMesh.Translate(0, 0, -bohr.holeDepth)
                    End If
                Else
                    myMesh.Translate(markerPosX + holeEvalX, markerPosY + holeEvalY, markerPosZ + holeEvalZ)
                End If
            Else
                Dim calcResult As Double
                Dim calcRepl As String
                Dim pPOsX As Double = bohr.holePosX
                Dim pPOsXEval As String = bohr.holePosXEval

                ' The string is upper-cased, $PLX$ becomes 255, Mid drops the "=", and $CLX$
                ' becomes 462. For example "=$clx$/2" gives "462/2", then 231, so pPOsX is 250.
                If pPOsXEval.StartsWith("=") Then
                    pPOsXEval = Mid(Replace(UCase(pPOsXEval), "$PLX$", 255), 2)
                    pPOsXEval = Replace(UCase(pPOsXEval), "$CLX$", 462)
                    calcResult = cabMath.solveEquation(pPOsXEval)
                    ' The result's text may carry a culture decimal comma, but Val reads only a
                    ' period, so the comma is swapped first.
                    calcRepl = Replace(calcResult.ToString, ",", ".")
                    pPOsX = 19 + Val(calcRepl)
                ElseIf bohr.holePosX <= 1 And bohr.holePosX > 0 Then
                    pPOsX = 19 + 468 * bohr.holePosX
                End If
                Dim pPosY As Double = bohr.holePosY
                Dim pPosYEval As String = bohr.holePosYEval

                If pPosYEval.StartsWith("=") Then
                    ' A formula result is offset by -19, but a fraction is not: 0.5 gives 250.
                    pPosYEval = Mid(Replace(UCase(pPosYEval), "$PLY$", 500), 2)
                    calcResult = cabMath.solveEquation(pPosYEval)
                    calcRepl = Replace(calcResult.ToString, ",", ".")
                    pPosY = -19 + Val(calcRepl)
                ElseIf bohr.holePosY <= 1 And bohr.holePosY > 0 Then
                    pPosY = 0 + bohr.holePosY * (500)
                End If
                Dim pPosZ As Double = bohr.holePosZ
                Dim pPosZEval As String = bohr.holePosZEval
                If pPosZEval.StartsWith("=") Then
                    ' The first Mid strips the "="; the second, starting at 1, keeps the whole
                    ' string. A fraction of 0.5 gives 481.
                    pPosZEval = Mid(Replace(UCase(pPosZEval), "$PLZ$", 965), 2)
                    pPosZEval = Mid(Replace(UCase(pPosZEval), "$PDZ$", 19), 1)
                    calcResult = cabMath.solveEquation(pPosZEval)
                    calcRepl = Replace(calcResult.ToString, ",", ".")
                    pPosZ = 0 + Val(calcRepl)
                ElseIf bohr.holePosZ <= 1 And bohr.holePosZ > 0 Then
                    pPosZ = 0 + 962 * bohr.holePosZ
                End If

                ' Past 200 the cylinder is rebuilt with length 965-2*pPosZ. For pPosZ=20 that is
                ' 925, spanning 20 to 945 above markerPosZ. It is created after the rotation, so
                ' it runs along Z.
                If bohr.holeDepth > 200 Then
                    myMesh = Mesh.CreateCylinder(bohr.holeDiameter / 2, 965 - pPosZ * 2, 8, Mesh.natureType.RichSmooth)
                End If
                ' This branch places the hole with the pPos values, not the holeEval values scaled
                ' above.
                myMesh.Translate(markerPosX + pPOsX, markerPosY + pPosY, markerPosZ + pPosZ)
            End If

            ' Unlike every other entity, holes keep their Selectable setting, so the pick action
            ' mode can reach them. The hole matching holeSelected is drawn yellow.
            myMesh.EntityData = New partDetails(0, i1, "hole", 0, 0, 0, 0, 0, 0, 0, 0)
            If holeSelected = i1 Then
                ViewportLayout1.Entities.Add(myMesh, 0, Color.Yellow)
            Else
                ViewportLayout1.Entities.Add(myMesh, 0, Color.Aqua)
            End If

            'Other Side
            If bohr.holeReferenceID >= 20 Then
                Dim calcResult As Double
                Dim calcRepl As String
                ' Z is recomputed the same way as in the first pass, because the formula branch's
                ' pPosZ is out of scope here.
                Dim pPosZ As Double = bohr.holePosZ
                Dim pPosZEval As String = bohr.holePosZEval
                If pPosZEval.StartsWith("=") Then
                    pPosZEval = Mid(Replace(UCase(pPosZEval), "$PLZ$", 965), 2)
                    pPosZEval = Mid(Replace(UCase(pPosZEval), "$PDZ$", 19), 1)
                    calcResult = cabMath.solveEquation(pPosZEval)
                    calcRepl = Replace(calcResult.ToString, ",", ".")
                    pPosZ = 0 + Val(calcRepl)
                ElseIf bohr.holePosZ <= 1 And bohr.holePosZ > 0 Then
                    pPosZ = 0 + 962 * bohr.holePosZ
                End If
                ' The length is set in both cases because myMesh still holds the first-side
                ' cylinder.
                If bohr.holeDepth > 200 Then
                    myMesh = Mesh.CreateCylinder(bohr.holeDiameter / 2, 965 - pPosZ * 2, 8, Mesh.natureType.RichSmooth)
                Else
                    myMesh = Mesh.CreateCylinder(bohr.holeDiameter / 2, bohr.holeDepth, 8, Mesh.natureType.RichSmooth)
                End If
                If Math.Abs(bohr.holeDirection.x) = 1 Then
                    ' The axis (0,-1,0) reverses the x turn, so a mirrored hole points the other
                    ' way in X; Y holes turn as in the first pass.
                    myMesh.Rotate(Math.PI / 2 * bohr.holeDirection.x, New Vector3D(0, -1, 0))
                ElseIf Math.Abs(bohr.holeDirection.y) = 1 Then
                    myMesh.Rotate(-Math.PI / 2 * bohr.holeDirection.y, New Vector3D(1, 0, 0))
                End If
                If bohr.holeReferenceID = 20 Or bohr.holeReferenceID = 25 Or bohr.holeReferenceID = 26 Then
                    ' X is mirrored using holeEvalX, never the formula pPOsX, so a formula X moves
                    ' only the first copy. For example, reference 20 with X=100 puts the first
                    ' copy at 119 and the mirror at 381, symmetric about x=250.
                    myMesh.Translate(500 - (markerPosX + holeEvalX), markerPosY + holeEvalY, markerPosZ + holeEvalZ)
                ElseIf bohr.holeReferenceID = 23 Then
                    ' Reference 23 also flips the Y offset and takes Z from the formula-aware
                    ' pPosZ.
                    myMesh.Translate(500 - (markerPosX + holeEvalX), markerPosY - holeEvalY, markerPosZ + pPosZ)
                ElseIf bohr.holeReferenceID = 22 Then
                    ' References 22 and 24 mirror about x=137.5. The final Else covers 21 and any
                    ' ID from 27 up, mirroring about x=125.
                    myMesh.Translate((275) - (markerPosX + holeEvalX), markerPosY + holeEvalY, markerPosZ + holeEvalZ)
                ElseIf bohr.holeReferenceID = 24 Then
                    myMesh.Translate((275) - (markerPosX + holeEvalX), markerPosY + holeEvalY, markerPosZ + holeEvalZ)
                Else
                    myMesh.Translate(250 - (markerPosX + holeEvalX), markerPosY + holeEvalY, markerPosZ + holeEvalZ)
                End If

                myMesh.EntityData = New partDetails(0, i1, "hole", 0, 0, 0, 0, 0, 0, 0, 0)
                If holeSelected = i1 Then
                    ViewportLayout1.Entities.Add(myMesh, 0, Color.Yellow)
                Else
                    ViewportLayout1.Entities.Add(myMesh, 0, Color.Aqua)
                End If
            End If

            ' The index rises once per entry, mirrored or not, so it stays in step with the list.
            i1 = i1 + 1

        Next

        ViewportLayout1.Refresh()
        ViewportLayout1.Invalidate()
        ViewportLayout1.ActionMode = actionType.SelectVisibleByPick
        Try
            ' ZoomFit runs once. firstDraw is cleared only after ZoomFit returns, so if it throws,
            ' the empty Catch swallows the error and the next draw tries again.
            If firstDraw = True Then
                ViewportLayout1.ZoomFit()
                firstDraw = False
            End If

        Catch ex As Exception

        End Try

    End Sub
End Class
