Option Explicit On

Imports devDept.Eyeshot
Imports devDept.Geometry
Imports devDept.Graphics
Imports System.Windows.Forms
Imports System.Drawing
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Layout
Imports DevComponents.DotNetBar.Controls
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports ccNcadRemote

Partial Public Class SettingsArea
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Parallel to listSettings: slot i holds the number entered for listSettings(i). It is
    ''' declared without a size, so it must be allocated with at least listSettings.Count elements
    ''' before drawCabinet stores into it.
    ''' </summary>
    Dim valListOfSettings() As Object
    ''' <summary>
    ''' Handles the selected grid row in three steps. It stores that row's value and picture, builds
    ''' a base cabinet of four sides and two boxed compartments, then dispatches on the row's name
    ''' to a draw routine that adds the illustration and sets the help text. Finally it regenerates
    ''' and repaints the viewport.
    ''' </summary>
    Public Sub drawCabinet()
        ' With no current cell (for example an empty grid) nothing is stored or redrawn, and the
        ' previous sketch, picture and text stay visible.
        If (Not DataGridView1.CurrentCell Is Nothing) Then

            Dim mCabinet As Mesh
            Dim index = DataGridView1.CurrentCell.RowIndex
            ' Every entry whose name equals the row's column 0 text is updated; the loop does not
            ' stop at the first match. With duplicate names, all of them get the value and the
            ' last one's picture is shown.
            For i As Integer = 0 To listSettings.Count - 1 'save for calculation
                If listSettings(i).nameSetting = DataGridView1.Item(0, index).Value Then
                    ' Val reads only the leading number and accepts only a period as the decimal
                    ' separator. For example "18.5 mm" gives 18.5, "18,5" gives 18, and text that
                    ' does not start with a number gives 0.
                    valListOfSettings(i) = Val(DataGridView1.Item(1, index).Value)
                    PictureBox1.Image = listSettings(i).pictureSetting
                End If
            Next

            ' Labels are cleared along with entities so annotations from an earlier illustration
            ' do not pile up on the new one.
            ViewportLayout1.Entities.Clear()
            ViewportLayout1.ActiveViewport.Labels.Clear()

            ' Left outer side: 19 thick, 500 deep and 1000 high, at the origin. Each part is
            ' tagged with a partDetails whose third argument is its part code and whose other
            ' arguments are zero.
            mCabinet = Mesh.CreateBox(19, 500, 1000, Mesh.natureType.Smooth, Mesh.edgeStyleType.Sharp)
            mCabinet.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(mCabinet, 0, Color.Aqua)

            mCabinet = Mesh.CreateBox(19, 500, 1000, Mesh.natureType.Smooth, Mesh.edgeStyleType.Sharp)
            ' The right side at x = 1731 ends at 1731 + 19 = 1750, the overall width of the base
            ' cabinet.
            mCabinet.Translate(1731, 0, 0)
            mCabinet.EntityData = New partDetails(0, 0, "sr", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(mCabinet, 0, Color.Aqua)

            mCabinet = Mesh.CreateBox(19, 500, 1000, Mesh.natureType.Smooth, Mesh.edgeStyleType.Sharp)
            ' The two inner sides at x = 231 and x = 1500 close off a compartment at each end and
            ' leave the middle span open.
            mCabinet.Translate(231, 0, 0)
            mCabinet.EntityData = New partDetails(0, 0, "ms", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(mCabinet, 0, Color.Aqua)

            mCabinet = Mesh.CreateBox(19, 500, 1000, Mesh.natureType.Smooth, Mesh.edgeStyleType.Sharp)
            mCabinet.Translate(1500, 0, 0)
            mCabinet.EntityData = New partDetails(0, 0, "ms", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(mCabinet, 0, Color.Aqua)

            ' Top of the left compartment. Its width is 231 − 19 = 212, filling the gap from the
            ' left side's inner face to the first inner side, and z = 981 puts its upper face at
            ' 981 + 19 = 1000, flush with the sides.
            mCabinet = Mesh.CreateBox(212, 500, 19, Mesh.natureType.Smooth, Mesh.edgeStyleType.Sharp)
            mCabinet.Translate(19, 0, 981)
            mCabinet.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(mCabinet, 0, Color.Aqua)

            mCabinet = Mesh.CreateBox(212, 500, 19, Mesh.natureType.Smooth, Mesh.edgeStyleType.Sharp)
            mCabinet.Translate(19, 0, 0)
            mCabinet.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(mCabinet, 0, Color.Aqua)

            mCabinet = Mesh.CreateBox(212, 500, 19, Mesh.natureType.Smooth, Mesh.edgeStyleType.Sharp)
            ' The right compartment starts at 1500 + 19 = 1519 and is again 1731 − 1519 = 212
            ' wide, so both compartments are identical.
            mCabinet.Translate(1519, 0, 981)
            mCabinet.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(mCabinet, 0, Color.Aqua)

            mCabinet = Mesh.CreateBox(212, 500, 19, Mesh.natureType.Smooth, Mesh.edgeStyleType.Sharp)
            mCabinet.Translate(1519, 0, 0)
            mCabinet.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(mCabinet, 0, Color.Aqua)

            ' The first case whose list entry has the same name as the row wins. The drawing
            ' chosen therefore depends on the entry's position in listSettings, not on the name
            ' text itself. If no case matches, the help text from the previous selection stays and
            ' only the base cabinet is shown.
            Select Case DataGridView1.Item(0, DataGridView1.CurrentCell.RowIndex).Value

                ' Each case adds its illustration on top of the base cabinet, or replaces it where
                ' the draw routine clears the entities itself, and shows that entry's help text.
                Case listSettings.Item(0).nameSetting
                    drawYDiffFront()
                    RichTextBox1.Text = listSettings.Item(0).textSetting
                Case listSettings.Item(1).nameSetting
                    drawYDiffBack()
                    RichTextBox1.Text = listSettings.Item(1).textSetting
                Case listSettings.Item(2).nameSetting
                    drawYDiffTop()
                    RichTextBox1.Text = listSettings.Item(2).textSetting
                Case listSettings.Item(3).nameSetting
                    drawZDiffBottom()
                    RichTextBox1.Text = listSettings.Item(3).textSetting
                Case listSettings.Item(4).nameSetting
                    drawZDiffTop()
                    RichTextBox1.Text = listSettings.Item(4).textSetting
                Case listSettings.Item(5).nameSetting
                    drawWidth()
                    RichTextBox1.Text = listSettings.Item(5).textSetting
                Case listSettings.Item(6).nameSetting
                    ' Entries 6, 10 and 30 to 33 have no drawing, so the bare base cabinet is
                    ' shown with their text.
                    RichTextBox1.Text = listSettings.Item(6).textSetting
                Case listSettings.Item(7).nameSetting 'OverlapVerticalFront
                    drawOverlapVerticalFront()
                    RichTextBox1.Text = listSettings.Item(7).textSetting
                Case listSettings.Item(8).nameSetting 'OverlapVerticalback
                    drawOverlapVerticalback()
                    RichTextBox1.Text = listSettings.Item(8).textSetting
                Case listSettings.Item(9).nameSetting
                    drawHeight()
                    RichTextBox1.Text = listSettings.Item(9).textSetting
                Case listSettings.Item(10).nameSetting
                    RichTextBox1.Text = listSettings.Item(10).textSetting
                Case listSettings.Item(11).nameSetting 'OverlapHorizontalFront
                    drawOverlapHorizontalFront()
                    RichTextBox1.Text = listSettings.Item(11).textSetting
                Case listSettings.Item(12).nameSetting 'OverlapHorizontalBack
                    drawOverlapHorizontalback()
                    RichTextBox1.Text = listSettings.Item(12).textSetting
                Case listSettings.Item(13).nameSetting
                    drawOffsetBack()
                    RichTextBox1.Text = listSettings.Item(13).textSetting
                Case listSettings.Item(14).nameSetting
                    drawOffsetParts()
                    RichTextBox1.Text = listSettings.Item(14).textSetting
                Case listSettings.Item(15).nameSetting
                    drawOffsetInterior()
                    RichTextBox1.Text = listSettings.Item(15).textSetting
                Case listSettings.Item(16).nameSetting
                    drawNoVDivider()
                    RichTextBox1.Text = listSettings.Item(16).textSetting
                Case listSettings.Item(17).nameSetting
                    drawNoHDivider()
                    RichTextBox1.Text = listSettings.Item(17).textSetting
                Case listSettings.Item(18).nameSetting
                    drawNoHDividerInterior()
                    RichTextBox1.Text = listSettings.Item(18).textSetting
                Case listSettings.Item(19).nameSetting
                    drawTypeOfBottom()
                    RichTextBox1.Text = listSettings.Item(19).textSetting
                Case listSettings.Item(20).nameSetting
                    drawTypeOfTop()
                    RichTextBox1.Text = listSettings.Item(20).textSetting
                Case listSettings.Item(21).nameSetting
                    drawRailFrontType()
                    RichTextBox1.Text = listSettings.Item(21).textSetting
                Case listSettings.Item(22).nameSetting
                    drawRailFrontWidth()
                    RichTextBox1.Text = listSettings.Item(22).textSetting
                Case listSettings.Item(23).nameSetting
                    drawRailBackType()
                    RichTextBox1.Text = listSettings.Item(23).textSetting
                Case listSettings.Item(24).nameSetting
                    drawRailBackWidth()
                    RichTextBox1.Text = listSettings.Item(24).textSetting
                Case listSettings.Item(25).nameSetting
                    drawFronttype()
                    RichTextBox1.Text = listSettings.Item(25).textSetting
                Case listSettings.Item(26).nameSetting
                    drawOverlapFrontTop()
                    RichTextBox1.Text = listSettings.Item(26).textSetting
                Case listSettings.Item(27).nameSetting
                    drawOverlapFrontBottom()
                    RichTextBox1.Text = listSettings.Item(27).textSetting
                Case listSettings.Item(28).nameSetting
                    drawOverlapFrontRight()
                    RichTextBox1.Text = listSettings.Item(28).textSetting
                Case listSettings.Item(29).nameSetting
                    drawOverlapFrontLeft()
                    RichTextBox1.Text = listSettings.Item(29).textSetting
                Case listSettings.Item(30).nameSetting
                    RichTextBox1.Text = listSettings.Item(30).textSetting
                Case listSettings.Item(31).nameSetting
                    RichTextBox1.Text = listSettings.Item(31).textSetting
                Case listSettings.Item(32).nameSetting
                    RichTextBox1.Text = listSettings.Item(32).textSetting
                Case listSettings.Item(33).nameSetting
                    RichTextBox1.Text = listSettings.Item(33).textSetting
                    'areaSetting
                Case listSettings.Item(34).nameSetting
                    drawareaBackString()
                    RichTextBox1.Text = listSettings.Item(34).textSetting
                Case listSettings.Item(35).nameSetting
                    drawareaBackTopString()
                    RichTextBox1.Text = listSettings.Item(35).textSetting
                Case listSettings.Item(36).nameSetting
                    drawareaBackBottomString()
                    RichTextBox1.Text = listSettings.Item(36).textSetting
                Case listSettings.Item(37).nameSetting
                    drawareaBackLeftString()
                    RichTextBox1.Text = listSettings.Item(37).textSetting
                Case listSettings.Item(38).nameSetting
                    drawareaBackRightString()
                    RichTextBox1.Text = listSettings.Item(38).textSetting
                Case listSettings.Item(39).nameSetting
                    drawareaBackConnectorsString()
                    RichTextBox1.Text = listSettings.Item(39).textSetting
                Case listSettings.Item(40).nameSetting
                    drawareaAddBackLevelString()
                    RichTextBox1.Text = listSettings.Item(40).textSetting
                Case listSettings.Item(41).nameSetting
                    drawareaOpenAreaString()
                    RichTextBox1.Text = listSettings.Item(41).textSetting
                Case listSettings.Item(42).nameSetting
                    drawareaNoHolesString()
                    RichTextBox1.Text = listSettings.Item(42).textSetting
                Case listSettings.Item(43).nameSetting
                    drawareaHolesDistFrontString()
                    RichTextBox1.Text = listSettings.Item(43).textSetting
                Case listSettings.Item(44).nameSetting
                    drawareaHolesDistBackString()
                    RichTextBox1.Text = listSettings.Item(44).textSetting
                Case listSettings.Item(45).nameSetting
                    drawareaHolesDistTopString()
                    RichTextBox1.Text = listSettings.Item(45).textSetting
                Case listSettings.Item(46).nameSetting
                    drawareaHolesDistBottomString()
                    RichTextBox1.Text = listSettings.Item(46).textSetting
                Case listSettings.Item(47).nameSetting
                    drawareaHolesDepth()
                    RichTextBox1.Text = listSettings.Item(47).textSetting
                Case listSettings.Item(48).nameSetting
                    drawareaHolesDiameter()
                    RichTextBox1.Text = listSettings.Item(48).textSetting
                Case listSettings.Item(49).nameSetting
                    drawareaHolesMaxDepth()
                    RichTextBox1.Text = listSettings.Item(49).textSetting
                Case listSettings.Item(50).nameSetting
                    drawareaHolesPosRow3()
                    RichTextBox1.Text = listSettings.Item(50).textSetting
                Case listSettings.Item(51).nameSetting
                    drawareaHolesDist()
                    RichTextBox1.Text = listSettings.Item(51).textSetting
                Case listSettings.Item(52).nameSetting
                    drawareaShelfDist()
                    RichTextBox1.Text = listSettings.Item(52).textSetting
                Case listSettings.Item(53).nameSetting 'areaNoConnectors
                    drawareaNoConnectorsString()
                    RichTextBox1.Text = listSettings.Item(53).textSetting
                Case listSettings.Item(54).nameSetting
                    drawareaEqualFrontHeight()
                    RichTextBox1.Text = listSettings.Item(54).textSetting
                Case listSettings.Item(55).nameSetting
                    ' Entries 54 and 55 share one illustration and differ only in the help text
                    ' shown.
                    drawareaEqualFrontHeight()
                    RichTextBox1.Text = listSettings.Item(55).textSetting
                Case listSettings.Item(56).nameSetting
                    drawOverlapHorizontalTopFront()
                    RichTextBox1.Text = listSettings.Item(56).textSetting
                Case listSettings.Item(57).nameSetting
                    drawOverlapHorizontalTopback()
                    RichTextBox1.Text = listSettings.Item(57).textSetting
                Case listSettings.Item(58).nameSetting
                    drawOverlapHorizontalBottomFront()
                    RichTextBox1.Text = listSettings.Item(58).textSetting
                Case listSettings.Item(59).nameSetting
                    drawOverlapHorizontalBottomback()
                    RichTextBox1.Text = listSettings.Item(59).textSetting
                Case listSettings.Item(60).nameSetting
                    ' Entries 60 to 65 all use the same inlay-front illustration; only the help
                    ' text changes.
                    drawFrontDistInlay()
                    RichTextBox1.Text = listSettings.Item(60).textSetting
                Case listSettings.Item(61).nameSetting
                    drawFrontDistInlay()
                    RichTextBox1.Text = listSettings.Item(61).textSetting
                Case listSettings.Item(62).nameSetting
                    drawFrontDistInlay()
                    RichTextBox1.Text = listSettings.Item(62).textSetting
                Case listSettings.Item(63).nameSetting
                    drawFrontDistInlay()
                    RichTextBox1.Text = listSettings.Item(63).textSetting
                Case listSettings.Item(64).nameSetting
                    drawFrontDistInlay()
                    RichTextBox1.Text = listSettings.Item(64).textSetting
                Case listSettings.Item(65).nameSetting
                    drawFrontDistInlay()
                    RichTextBox1.Text = listSettings.Item(65).textSetting
                Case listSettings.Item(66).nameSetting
                    ' Entries 66 and 67 are the last positions tested, so listSettings needs at
                    ' least 68 entries for a non-matching name to fall through without an
                    ' exception.
                    drawmsThroughTop()
                    RichTextBox1.Text = listSettings.Item(66).textSetting
                Case listSettings.Item(67).nameSetting
                    drawmsThroughBottom()
                    RichTextBox1.Text = listSettings.Item(67).textSetting
            End Select

            ' ZoomFit, then Regen to rebuild the graphics of the entities just added, then
            ' Invalidate and Refresh to repaint at once. The second ZoomFit fits the view again
            ' after the regeneration.
            ViewportLayout1.ZoomFit()
            ViewportLayout1.Entities.Regen()
            ViewportLayout1.Invalidate()
            ViewportLayout1.Refresh()
            ViewportLayout1.ZoomFit()

        End If
    End Sub

#Region "Draw Function"

    ''' <summary>
    ''' Replaces the base cabinet instead of adding to it. It draws a 1500-wide cabinet with one
    ''' centre divider, an inset front panel with a handle and a red arrow toward the front, then
    ''' turns the view to the top. Labels are not cleared here; drawCabinet has already cleared them
    ''' before calling it.
    ''' </summary>
    Private Sub drawFrontDistInlay()
        ' Without this clear, the two-compartment base cabinet from drawCabinet would overlap this
        ' sketch.
        ViewportLayout1.Entities.Clear()
        Dim mBack As Mesh
        mBack = Mesh.CreateBox(19, 500, 1000, Mesh.natureType.Smooth, Mesh.edgeStyleType.Sharp)
        mBack.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(mBack, 0, Color.Aqua)

        mBack = Mesh.CreateBox(19, 500, 1000, Mesh.natureType.Smooth, Mesh.edgeStyleType.Sharp)
        ' The right side at x = 1481 ends at 1481 + 19 = 1500, the width of this cabinet.
        mBack.Translate(1481, 0, 0)
        mBack.EntityData = New partDetails(0, 0, "sr", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(mBack, 0, Color.Aqua)

        ' The divider is 1000 − 2 × 19 = 962 high, so it stands between bottom and top. x = 740.5
        ' centres it: (1500 − 19) / 2 = 740.5.
        mBack = Mesh.CreateBox(19, 500, 962, Mesh.natureType.Smooth, Mesh.edgeStyleType.Sharp)
        mBack.Translate(740.5, 0, 19)
        mBack.EntityData = New partDetails(0, 0, "ms", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(mBack, 0, Color.Aqua)

        ' Top and bottom span the inner width 1500 − 2 × 19 = 1462, starting at the left side's
        ' inner face x = 19.
        mBack = Mesh.CreateBox(1462, 500, 19, Mesh.natureType.Smooth, Mesh.edgeStyleType.Sharp)
        mBack.Translate(19, 0, 981)
        mBack.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(mBack, 0, Color.Aqua)

        mBack = Mesh.CreateBox(1462, 500, 19, Mesh.natureType.Smooth, Mesh.edgeStyleType.Sharp)
        mBack.Translate(19, 0, 0)
        mBack.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(mBack, 0, Color.Aqua)

        ' The front panel is 700 wide, 19 thick and 650 high. Moved to (10, 10, 320), it covers x
        ' 10 to 710 and z 320 to 970, set 10 behind the cabinet's front plane at y = 0.
        mBack = Mesh.CreateBox(700, 19, 650, Mesh.natureType.Smooth, Mesh.edgeStyleType.Sharp)
        mBack.Translate(10, 10, 320)
        mBack.EntityData = New partDetails(0, 0, "front", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(mBack, 0, Color.Aqua)

        mBack = Mesh.CreateBox(8, 30, 128, Mesh.natureType.Smooth, Mesh.edgeStyleType.Sharp)
        ' The handle covers x 700 to 708 near the front's right edge, y −20 to 10 so it stands
        ' proud of the front face, and z 822 to 950.
        mBack.Translate(700, -20, 822)
        mBack.EntityData = New partDetails(0, 0, "handle", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(mBack, 0, Color.Aqua)

        ' The arrow starts at y = −30, in front of the cabinet, and points along +Y toward the
        ' front panel. Its red colour sets it apart from the aqua parts.
        mBack = Mesh.CreateArrow(New Point3D(50, -30, 470), New Vector3D(0, 1, 0), 10, 30, 20, 50, 12, Mesh.natureType.Smooth, Mesh.edgeStyleType.None)
        ViewportLayout1.Entities.Add(mBack, 0, Color.Red)

        ' The top view looks down on the cabinet, showing the front's 10 setback along Y.
        ' drawCabinet then zoom-fits this view.
        ViewportLayout1.SetView(viewType.Top)
    End Sub

#End Region
End Class
