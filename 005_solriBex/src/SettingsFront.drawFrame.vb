Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Control
Imports devDept.Eyeshot.Translators
Imports devDept.Eyeshot.Labels
Imports devDept.Graphics

Partial Public Class SettingsFront
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds a fixed preview: a 760-wide frame of four 70-wide members, a filling that ends flush
    ''' with the frame's outer edges, and a separate front below it, with an arrow marking the
    ''' front's height.
    ''' </summary>
    Private Sub drawFrameMinSize()
        Dim tmpEntity As Mesh
        ' Left side: x 10..80, z 320..1000. The right side at x 680 mirrors it, so the inner
        ' opening between the sides is 80..680, which is 600 wide.
        tmpEntity = Mesh.CreateBox(70, 19, 680)
        tmpEntity.Translate(10, -19, 320)
        tmpEntity.EntityData = (New partDetails(0, 0, "frame", 0, 0, 0, 0, 0, 0, 0, 0))
        ViewportLayout1.Entities.Add(tmpEntity, System.Drawing.Color.Aqua)

        tmpEntity = Mesh.CreateBox(70, 19, 680)
        tmpEntity.Translate(680, -19, 320)
        tmpEntity.EntityData = (New partDetails(0, 0, "frame", 0, 0, 0, 0, 0, 0, 0, 0))
        ViewportLayout1.Entities.Add(tmpEntity, System.Drawing.Color.Aqua)

        ' Top and bottom rails are 600 long and sit between the sides at x 80, so the outer frame
        ' stays 740 wide.
        tmpEntity = Mesh.CreateBox(600, 19, 70)
        tmpEntity.Translate(80, -19, 930)
        tmpEntity.EntityData = (New partDetails(0, 0, "frame", 0, 0, 0, 0, 0, 0, 0, 0))
        ViewportLayout1.Entities.Add(tmpEntity, System.Drawing.Color.Aqua)

        tmpEntity = Mesh.CreateBox(600, 19, 70)
        tmpEntity.Translate(80, -19, 320)
        tmpEntity.EntityData = (New partDetails(0, 0, "frame", 0, 0, 0, 0, 0, 0, 0, 0))
        ViewportLayout1.Entities.Add(tmpEntity, System.Drawing.Color.Aqua)

        ' The filling is 5 thick at y -12, inside the 19-deep frame (y -19..0). It spans x 80..680
        ' and z 320..1000: the full height under the rails, but only the opening between the
        ' sides.
        tmpEntity = Mesh.CreateBox(600, 5, 680)
        tmpEntity.Translate(80, -12, 320)
        tmpEntity.EntityData = (New partDetails(0, 0, "filling", 0, 0, 0, 0, 0, 0, 0, 0))
        ViewportLayout1.Entities.Add(tmpEntity, System.Drawing.Color.Aquamarine)

        ' The front spans the frame's full 740 width, at z 10..310, leaving a 10 gap below the
        ' frame, which starts at z 320.
        tmpEntity = Mesh.CreateBox(740, 19, 300)
        tmpEntity.Translate(10, -19, 10)
        tmpEntity.EntityData = (New partDetails(0, 0, "front", 0, 0, 0, 0, 0, 0, 0, 0))
        ViewportLayout1.Entities.Add(tmpEntity, System.Drawing.Color.Aqua)


        ' The arrow starts at the front's bottom edge (z 10) and points along +Z. At y -30 it sits
        ' ahead of every part's face at y -19.
        tmpEntity = Mesh.CreateArrow(New devDept.Geometry.Point3D(300, -30, 10), New devDept.Geometry.Vector3D(0, 0, 1), 10, 250, 20, 50, 12)
        ViewportLayout1.Entities.Add(tmpEntity, System.Drawing.Color.Red)

        ViewportLayout1.SetView(viewType.Top)
    End Sub

    ''' <summary>
    ''' Same frame as drawFrameMinSize, but the filling is enlarged to show how far it overlaps into
    ''' the frame.
    ''' </summary>
    Private Sub drawFrameFillingOverlap()
        Dim tmpEntity As Mesh
        tmpEntity = Mesh.CreateBox(70, 19, 680)
        tmpEntity.Translate(10, -19, 320)
        tmpEntity.EntityData = (New partDetails(0, 0, "frame", 0, 0, 0, 0, 0, 0, 0, 0))
        ViewportLayout1.Entities.Add(tmpEntity, System.Drawing.Color.Aqua)

        tmpEntity = Mesh.CreateBox(70, 19, 680)
        tmpEntity.Translate(680, -19, 320)
        tmpEntity.EntityData = (New partDetails(0, 0, "frame", 0, 0, 0, 0, 0, 0, 0, 0))
        ViewportLayout1.Entities.Add(tmpEntity, System.Drawing.Color.Aqua)

        tmpEntity = Mesh.CreateBox(600, 19, 70)
        tmpEntity.Translate(80, -19, 930)
        tmpEntity.EntityData = (New partDetails(0, 0, "frame", 0, 0, 0, 0, 0, 0, 0, 0))
        ViewportLayout1.Entities.Add(tmpEntity, System.Drawing.Color.Aqua)

        tmpEntity = Mesh.CreateBox(600, 19, 70)
        tmpEntity.Translate(80, -19, 320)
        tmpEntity.EntityData = (New partDetails(0, 0, "frame", 0, 0, 0, 0, 0, 0, 0, 0))
        ViewportLayout1.Entities.Add(tmpEntity, System.Drawing.Color.Aqua)

        ' Filling is 40 larger in each direction and shifted back 20. It covers x 60..700 and z
        ' 300..1020, so it runs 20 under each side member and 20 beyond the frame's top and
        ' bottom.
        tmpEntity = Mesh.CreateBox(640, 5, 720)
        tmpEntity.Translate(60, -12, 300)
        tmpEntity.EntityData = (New partDetails(0, 0, "filling", 0, 0, 0, 0, 0, 0, 0, 0))
        ViewportLayout1.Entities.Add(tmpEntity, System.Drawing.Color.Aquamarine)

        ' Points along -X from the left side's inner edge (x 80), the edge the filling now passes
        ' by 20.
        tmpEntity = Mesh.CreateArrow(New devDept.Geometry.Point3D(80, -30, 470), New devDept.Geometry.Vector3D(-1, 0, 0), 10, 30, 20, 50, 12)
        ViewportLayout1.Entities.Add(tmpEntity, System.Drawing.Color.Red)

        ViewportLayout1.SetView(viewType.Top)
    End Sub

    ''' <summary>
    ''' Redraws the frame according to the type string in the grid cell. The branches only change
    ''' side height, rail length and offsets; the shared drawing code below then uses them. Any
    ''' value other than "2" to "5" keeps the defaults: 680-high sides and 600-long rails between
    ''' them.
    ''' </summary>
    Private Sub drawFrameType()
        Dim tmpEntity As Mesh


        Dim totalHeightOfSide As Double = 680
        Dim yTranslationOfSide As Double = 0

        Dim totalLenghtOfFront As Double = 600
        Dim xTransOfFront As Double = 70
        If DataGridView1(1, 38).Value = "2" Then

            ' Type "2": the rails run the full 740 width from x 10. The sides shrink to 540 and
            ' move up 70, so they stand between the rails (z 390..930).
            totalHeightOfSide = 680 - 70 - 70
            totalLenghtOfFront = totalLenghtOfFront + 70 + 70
            xTransOfFront = 0
            yTranslationOfSide = 70
        ElseIf DataGridView1(1, 38).Value = "3" Then
            ' Type "3": a zero rail length skips both rails, leaving only the two 680 sides.
            totalLenghtOfFront = 0

        ElseIf DataGridView1(1, 38).Value = "4" Then 'تنفيذ من الاسفل
            ' Type "4": the rails are 740 long like type "2", but the sides stay 680. The corners
            ' are then mitered below instead of butted.
            totalLenghtOfFront = totalLenghtOfFront + 70 + 70
            xTransOfFront = 0

        ElseIf DataGridView1(1, 38).Value = "5" Then 'تنفيذ على شكل جلسة
            ' Type "5": zero side height skips the sides. Rails start at x 10 and become the tall
            ' bands drawn in the "5" branch further down.
            totalHeightOfSide = 0
            xTransOfFront = 0
        End If

        ' The guard also keeps CreateBox from being handed a zero height.
        If Not (totalHeightOfSide <= 0) Then


            tmpEntity = Mesh.CreateBox(70, 19, totalHeightOfSide)
            If DataGridView1(1, 38).Value = "4" Then
                ' One pair of vertices rises 70 and the other drops 70, shortening one long edge
                ' of the 70-wide piece by 70 at each end. This gives 45-degree ends that meet the
                ' rails' matching cuts.
                tmpEntity.Vertices(1).Z += 70
                tmpEntity.Vertices(2).Z += 70
                tmpEntity.Vertices(5).Z -= 70
                tmpEntity.Vertices(6).Z -= 70
            End If
            tmpEntity.Translate(10, -19, 320 + yTranslationOfSide)
            tmpEntity.EntityData = (New partDetails(0, 0, "frame", 0, 0, 0, 0, 0, 0, 0, 0))
            ViewportLayout1.Entities.Add(tmpEntity, System.Drawing.Color.Aqua)

            tmpEntity = Mesh.CreateBox(70, 19, totalHeightOfSide)
            If DataGridView1(1, 38).Value = "4" Then
                tmpEntity.Vertices(0).Z += 70
                tmpEntity.Vertices(3).Z += 70
                tmpEntity.Vertices(4).Z -= 70
                tmpEntity.Vertices(7).Z -= 70
            End If
            tmpEntity.Translate(680, -19, 320 + yTranslationOfSide)
            tmpEntity.EntityData = (New partDetails(0, 0, "frame", 0, 0, 0, 0, 0, 0, 0, 0))
            ViewportLayout1.Entities.Add(tmpEntity, System.Drawing.Color.Aqua)

        End If


        If Not (totalLenghtOfFront <= 0) Then

            If DataGridView1(1, 38).Value = "5" Then 'تنفيذ على شكل جلسة

                ' Two 375-high bands at z 625..1000 and z 0..375, leaving a 250 gap between them
                ' for the panel.
                tmpEntity = Mesh.CreateBox(totalLenghtOfFront, 19, 375)
                tmpEntity.Translate(10 + xTransOfFront, -19, 625)
                tmpEntity.EntityData = (New partDetails(0, 0, "frame", 0, 0, 0, 0, 0, 0, 0, 0))
                ViewportLayout1.Entities.Add(tmpEntity, System.Drawing.Color.Aqua)

                tmpEntity = Mesh.CreateBox(totalLenghtOfFront, 19, 375)
                tmpEntity.Translate(10 + xTransOfFront, -19, 0)
                tmpEntity.EntityData = (New partDetails(0, 0, "frame", 0, 0, 0, 0, 0, 0, 0, 0))
                ViewportLayout1.Entities.Add(tmpEntity, System.Drawing.Color.Aqua)


            Else
                tmpEntity = Mesh.CreateBox(totalLenghtOfFront, 19, 70)
                If DataGridView1(1, 38).Value = "4" Then
                    ' Same 70 shortening on the rails' X edges, the counterpart of the cuts on the
                    ' sides.
                    tmpEntity.Vertices(0).X += 70
                    tmpEntity.Vertices(3).X += 70
                    tmpEntity.Vertices(1).X -= 70
                    tmpEntity.Vertices(2).X -= 70
                End If
                tmpEntity.Translate(10 + xTransOfFront, -19, 930)
                tmpEntity.EntityData = (New partDetails(0, 0, "frame", 0, 0, 0, 0, 0, 0, 0, 0))
                ViewportLayout1.Entities.Add(tmpEntity, System.Drawing.Color.Aqua)

                tmpEntity = Mesh.CreateBox(totalLenghtOfFront, 19, 70)
                If DataGridView1(1, 38).Value = "4" Then
                    tmpEntity.Vertices(4).X += 70
                    tmpEntity.Vertices(7).X += 70
                    tmpEntity.Vertices(5).X -= 70
                    tmpEntity.Vertices(6).X -= 70
                End If
                tmpEntity.Translate(10 + xTransOfFront, -19, 320)
                tmpEntity.EntityData = (New partDetails(0, 0, "frame", 0, 0, 0, 0, 0, 0, 0, 0))
                ViewportLayout1.Entities.Add(tmpEntity, System.Drawing.Color.Aqua)

            End If

        End If


        ' The grey panel fills whatever opening the chosen type leaves. For "2", it is 600 by 540
        ' at z 390. For "3", with no rails, it is the full 680 from z 320. For "5", it is the 250
        ' gap from z 375, starting at x 10.
        If DataGridView1(1, 38).Value = "2" Or DataGridView1(1, 38).Value = "3" Then
            tmpEntity = Mesh.CreateBox(600, 19, totalHeightOfSide)
            tmpEntity.Translate(80, -19, 320 + yTranslationOfSide)
        ElseIf DataGridView1(1, 38).Value = "5" Then
            tmpEntity = Mesh.CreateBox(600, 19, 250)
            tmpEntity.Translate(10, -19, 375)
        Else
            ' Default and "4": the opening inside the rails, 680 - 70 - 70 = 540 high, starting 70
            ' above the sides' base at z 390.
            tmpEntity = Mesh.CreateBox(600, 19, totalHeightOfSide - 70 - 70)
            tmpEntity.Translate(80, -19, 320 + yTranslationOfSide + 70)
        End If
        tmpEntity.EntityData = (New partDetails(0, 0, "frame", 0, 0, 0, 0, 0, 0, 0, 0))
        ' Alpha 100 makes the panel translucent, so the frame members behind it stay visible.
        ViewportLayout1.Entities.Add(tmpEntity, System.Drawing.Color.FromArgb(100, 200, 200, 200))

        ViewportLayout1.SetView(viewType.Top)
    End Sub

End Class
