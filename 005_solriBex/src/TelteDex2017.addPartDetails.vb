' Adds one part to the Model1 scene, and for wall panels first cuts rectangular window openings
' out of the part's geometry. Panels named CA or CI, and any panel whose name lacks
' cabConstants.nameWall, go straight to Model1pmEntities, with box panels and cloth rails getting
' small adjustments first. For walls, each row of cabDimensions.wallWindows whose windowWallID
' equals partSubType becomes a closed rectangle placed on that wall and extruded through it. When
' exportOBJreal is on, the first matching window is subtracted from pm as a Brep and the method
' returns at once; otherwise every matching window is removed from a Solid made from pm, and that
' solid gets partDetails and a material, is added, and may be hidden. The ByRef arguments pm,
' partTyp, useOriWall and wallInvisible can come back changed to the caller.
Imports System.IO
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry

Partial Public Class TelteDex2017
    Inherits DevComponents.DotNetBar.Metro.MetroForm

    ''' <summary>
    ''' pm is late-bound Object, so ConvertToSolid and the Brep.Difference result are resolved at
    ''' run time; after an OBJ cutout the caller's pm holds the cut Brep.
    ''' </summary>
    Private Sub addPartDetails(ByRef pm As Object, ByRef panelName As String, ByRef panelNameUsed As String,
                               ByRef partTyp As Integer, ByRef panelID As Integer, ByRef partLength As Double,
                               ByRef partWidth As Double, ByRef partThickness As Double,
                               ByRef angleL As Double, ByRef angleR As Double, ByRef angleF As Double, ByRef angleB As Double,
                               ByRef panelAreaID As Integer, ByRef partSubType As Integer,
                               ByRef useOriWall As Boolean, ByRef wallInvisible As Boolean,
                               ByRef partIDStrUsed As String)

        ' One list is reused for every window and cleared before each rectangle, so each
        ' CompositeCurve holds exactly four segments.
        Dim cutoutPos As List(Of ICurve) = New List(Of ICurve)()
        ' These panels keep the caller's panelID as their ID and are sent without partIDStrUsed,
        ' unlike every later path, which uses Model1.Entities.Count.
        If panelName = "CA" Or panelName = "CI" Then

            Model1pmEntities(pm, partTyp, panelID, panelNameUsed, partLength, partWidth, partThickness, angleL, angleR, angleF, angleB,
                                     panelAreaID)

            Exit Sub
        End If

        Dim rect As CompositeCurve
        Dim region As Region
        Dim pSolid As Solid

        ' InStr returns a 1-based position, so any panel name that contains the wall name anywhere
        ' counts as a wall.
        If InStr(panelName, cabConstants.nameWall) > 0 Then

            ' pSolid is created only when OBJ export is off. Otherwise it stays Nothing.
            If exportOBJreal = False Then
                pSolid = pm.ConvertToSolid
            End If

            ' Sub type 1 is the wall in the plane X = 0, so the window is drawn in Y-Z and pushed
            ' toward negative X.
            If partSubType = 1 Then

                For Each row In cabDimensions.wallWindows
                    If row.windowWallID = partSubType Then
                        cutoutPos.Clear()
                        ' The four lines run corner to corner and end where they started, closing
                        ' the loop that Region needs; posY 500, posZ 900, LY 1200, LZ 1000 gives Y
                        ' 500 to 1700 and Z 900 to 1900 at X = 0.
                        cutoutPos.Add(New Line(0, row.windowPosY, row.windowPosZ, 0, row.windowPosY, row.windowPosZ + row.windowLZ))

                        cutoutPos.Add(New Line(0, row.windowPosY, row.windowPosZ + row.windowLZ, 0,
                                         row.windowPosY + row.windowLY, row.windowPosZ + row.windowLZ))

                        cutoutPos.Add(New Line(0, row.windowPosY + row.windowLY, row.windowPosZ + row.windowLZ, 0,
                                         row.windowPosY + row.windowLY, row.windowPosZ))

                        cutoutPos.Add(New Line(0, row.windowPosY + row.windowLY, row.windowPosZ, 0, row.windowPosY, row.windowPosZ))

                        rect = New CompositeCurve(cutoutPos)
                        region = New Region(rect)
                        If exportOBJreal Then
                            Dim brep3 = region.ExtrudeAsBrep(New Vector3D(-100, 0, 0), 0.1, 0.001)
                            ' Difference can return several pieces; only the first is kept, and it
                            ' replaces the caller's pm.
                            pm = Brep.Difference(pm, brep3).First

                            Model1pmEntities(pm, partTyp, Model1.Entities.Count, panelNameUsed, partLength, partWidth, partThickness, angleL, angleR, angleF, angleB,
                                     panelAreaID, partIDStrUsed)

                            ' In OBJ mode the return here means only the first matching window is
                            ' cut, and the checkbox test below is skipped.
                            Exit Sub
                        Else
                            ' Unlike the OBJ path, this loop keeps going, so every matching window
                            ' is removed from the same solid.
                            pSolid.ExtrudeRemove(region, New Vector3D(-100, 0, 0), 0.1, False)

                        End If

                            ' Clearing useOriWall sends the cut solid, not the untouched pm, to
                            ' the add step at the end.
                            useOriWall = False
                    End If
                Next

                ' The checkbox hides this wall even when it has no windows; forcing useOriWall
                ' False routes it through the solid path so it can be made invisible.
                If CheckBoxItem12.Checked Then
                    wallInvisible = True
                    useOriWall = False
                End If
            ElseIf partSubType = 2 Then

                ' Sub type 2 is the wall in the plane Y = 0: the rectangle lies in X-Z and is
                ' extruded toward positive Y.
                For Each row In cabDimensions.wallWindows
                    If row.windowWallID = partSubType Then
                        cutoutPos.Clear()

                        cutoutPos.Add(New Line(row.windowPosX, 0, row.windowPosZ, row.windowPosX, 0, row.windowPosZ + row.windowLZ))

                        cutoutPos.Add(New Line(row.windowPosX, 0, row.windowPosZ + row.windowLZ, row.windowPosX +
                                        row.windowLX, 0,
                                         row.windowPosZ + row.windowLZ))

                        cutoutPos.Add(New Line(row.windowPosX + row.windowLX, 0, row.windowPosZ + row.windowLZ, row.windowPosX +
                                        row.windowLX, 0,
                                         row.windowPosZ))

                        cutoutPos.Add(New Line(row.windowPosX + row.windowLX, 0, row.windowPosZ, row.windowPosX, 0, row.windowPosZ))

                        rect = New CompositeCurve(cutoutPos)
                        region = New Region(rect)
                        If exportOBJreal Then
                            Dim brep3 = region.ExtrudeAsBrep(New Vector3D(0, 100, 0), 0.1, 0.001)
                            pm = Brep.Difference(pm, brep3).First

                            Model1pmEntities(pm, partTyp, Model1.Entities.Count, panelNameUsed, partLength, partWidth, partThickness, angleL, angleR, angleF, angleB,
                                     panelAreaID, partIDStrUsed)

                            Exit Sub
                        Else
                            pSolid.ExtrudeRemove(region, New Vector3D(0, 100, 0), 0.1, False)
                            useOriWall = False
                        End If

                    End If
                Next

                If CheckBoxItem13.Checked Then
                    wallInvisible = True
                    useOriWall = False
                End If
            ElseIf partSubType = 3 Then

                For Each row In cabDimensions.wallWindows
                    If row.windowWallID = partSubType Then
                        cutoutPos.Clear()
                        ' Sub type 3 sits at X = roomWidth and its window extends toward smaller Y
                        ' from windowPosY; posY 3000 with LY 1000 covers Y 2000 to 3000. It is
                        ' extruded toward positive X.
                        cutoutPos.Add(New Line(cabDimensions.roomWidth, row.windowPosY, row.windowPosZ, cabDimensions.roomWidth,
                                             row.windowPosY, row.windowPosZ + row.windowLZ))

                        cutoutPos.Add(New Line(cabDimensions.roomWidth, row.windowPosY, row.windowPosZ + row.windowLZ,
                                        cabDimensions.roomWidth,
                                         row.windowPosY - row.windowLY, row.windowPosZ + row.windowLZ))

                        cutoutPos.Add(New Line(cabDimensions.roomWidth, row.windowPosY - row.windowLY, row.windowPosZ + row.windowLZ,
                                        cabDimensions.roomWidth,
                                         row.windowPosY - row.windowLY, row.windowPosZ))

                        cutoutPos.Add(New Line(cabDimensions.roomWidth, row.windowPosY - row.windowLY, row.windowPosZ,
                                        cabDimensions.roomWidth, row.windowPosY, row.windowPosZ))

                        rect = New CompositeCurve(cutoutPos)
                        region = New Region(rect)
                        If exportOBJreal Then
                            Dim brep3 = region.ExtrudeAsBrep(New Vector3D(100, 0, 0), 0.1, 0.001)
                            pm = Brep.Difference(pm, brep3).First

                            Model1pmEntities(pm, partTyp, Model1.Entities.Count, panelNameUsed, partLength, partWidth, partThickness, angleL, angleR, angleF, angleB,
                                     panelAreaID, partIDStrUsed)

                            Exit Sub
                        Else
                            pSolid.ExtrudeRemove(region, New Vector3D(100, 0, 0), 0.1, False)
                            useOriWall = False
                        End If

                    End If

                Next

                If CheckBoxItem14.Checked Then
                    wallInvisible = True
                    useOriWall = False
                End If
            ElseIf partSubType > 100 Then
                ' Higher sub types are walls along segments of cabWallPolygon; the window is built
                ' locally, then turned and moved onto its segment.
                Dim cutPartNo As Integer
                For Each row In cabDimensions.wallWindows
                    ' IDs start at 101, so ID 101 gives 0 and uses the segment from point 0 to
                    ' point 1; the value is computed for every row but used only on a match.
                    cutPartNo = row.windowWallID - 100 - 1
                    If row.windowWallID = partSubType Then
                        cutoutPos.Clear()


                        ' The rectangle starts at the local origin in the X-Z plane with width
                        ' windowLX, and is moved to its place along the segment below.
                        cutoutPos.Add(New Line(0, 0, row.windowPosZ, 0, 0, row.windowPosZ + row.windowLZ))

                        cutoutPos.Add(New Line(0, 0, row.windowPosZ + row.windowLZ, 0 + row.windowLX, 0,
                                         row.windowPosZ + row.windowLZ))

                        cutoutPos.Add(New Line(0 + row.windowLX, 0, row.windowPosZ + row.windowLZ, 0 + row.windowLX, 0,
                                         row.windowPosZ))

                        cutoutPos.Add(New Line(0 + row.windowLX, 0, row.windowPosZ, 0, 0, row.windowPosZ))

                        rect = New CompositeCurve(cutoutPos)
                        region = New Region(rect)

                        Dim windowX As Double = row.windowPosX
                        Dim windowY As Double = row.windowPosY
                        ' Atan only returns angles between -π/2 and π/2, so a segment pointing
                        ' toward negative X gets π added. For a vertical segment (dx = 0),
                        ' the division gives ±Infinity and Atan gives ±π/2.
                        Dim useAngleWin As Double = Math.Atan((cabWallPolygon(cutPartNo + 1).y - cabWallPolygon(cutPartNo).y) /
                                                              (cabWallPolygon(cutPartNo + 1).x - cabWallPolygon(cutPartNo).x))

                        ' A segment from (0, 0) to (-100, 100) gives Atan(-1) = -π/4, and adding π
                        ' yields 3π/4, pointing up and to the left.
                        If cabWallPolygon(cutPartNo + 1).x - cabWallPolygon(cutPartNo).x < 0 Then
                            useAngleWin = Math.PI + useAngleWin
                        End If

                        ' These form a 200-unit vector along the segment; the extrusion uses
                        ' (-winOnY, winOnX), the same vector turned 90° counterclockwise, so the
                        ' cut runs across the wall. At angle 0 that is (0, 200).
                        Dim winOnX As Double = 200 * Math.Cos(useAngleWin)
                        Dim winOnY As Double = 200 * Math.Sin(useAngleWin)

                        ' The order matters: shifting before rotating places windowPosX along the
                        ' segment and starts the cut 20 units on the far side of the wall line.
                        ' Rotating about the origin and only then translating to the segment start
                        ' keeps the rotation from swinging the start point.
                        region.Translate(windowX, -20, 0)
                        region.Rotate(useAngleWin, New Vector3D(0, 0, 1), New Point3D(0, 0, 0))

                        region.Translate(cabWallPolygon(cutPartNo).x, cabWallPolygon(cutPartNo).y, 0)

                        If exportOBJreal Then
                            Dim brep3 = region.ExtrudeAsBrep(New Vector3D(-winOnY, winOnX, 0), 0.1, 0.001)
                            pm = Brep.Difference(pm, brep3).First

                            Model1pmEntities(pm, partTyp, Model1.Entities.Count, panelNameUsed, partLength, partWidth, partThickness, angleL, angleR, angleF, angleB,
                                     panelAreaID, partIDStrUsed)

                            Exit Sub
                        Else
                            pSolid.ExtrudeRemove(region, New Vector3D(-winOnY, winOnX, 0), 0.1, False)
                            useOriWall = False
                        End If

                    End If

                Next

                ' pSolid is Nothing in OBJ mode, so these hiding rules apply only to solids.
                If pSolid IsNot Nothing Then
                    ' Each rule matches a polygon wall to a named wall by its bounding box: here
                    ' it reaches roomWidth and is thinner in X than in Y, so it runs along Y like
                    ' wall 3.
                    If CheckBoxItem14.Checked And pSolid.BoxMax.X >= cabDimensions.roomWidth And pSolid.BoxSize.X < pSolid.BoxSize.Y Then
                        wallInvisible = True
                        useOriWall = False
                    End If
                    If CheckBoxItem13.Checked And pSolid.BoxMax.Y >= 0 And pSolid.BoxSize.Y < pSolid.BoxSize.X Then
                        wallInvisible = True
                        useOriWall = False
                    End If
                    If CheckBoxItem12.Checked And pSolid.BoxMin.X <= 0 And pSolid.BoxSize.X < pSolid.BoxSize.Y Then
                        wallInvisible = True
                        useOriWall = False
                    End If
                End If
            End If

            ' If the wall was neither cut nor hidden, or no solid exists, the original pm is added
            ' unchanged; that call passes partSubType in the slot other paths use for panelAreaID,
            ' and omits partIDStrUsed.
            If useOriWall = False AndAlso pSolid IsNot Nothing Then
                ' The ID is Model1.Entities.Count as read before the add, the same kind of ID the
                ' other paths pass.
                pSolid.EntityData = New partDetails(partTyp, Model1.Entities.Count, panelNameUsed, partLength, partWidth, partThickness,
                                                angleL, angleR, angleF, angleB,
                                                partSubType)

                ' The outer wall test always holds here, so only partSubType picks the texture; an
                ' empty texture name falls back to "MatWall", and every polygon wall shares
                ' wall4Texture.
                If (InStr(panelName, cabConstants.nameWall) > 0) And partSubType = 1 Then
                    If cabDimensions.wall1Texture <> "" Then
                        psApplyMaterialNow(pSolid, cabDimensions.wall1Texture, panelName, 0.1, 0.1)
                    Else
                        psApplyMaterialNow(pSolid, "MatWall", panelName, 0.1, 0.1)
                    End If

                ElseIf (InStr(panelName, cabConstants.nameWall) > 0) And partSubType = 2 Then
                    If cabDimensions.wall2Texture <> "" Then
                        psApplyMaterialNow(pSolid, cabDimensions.wall2Texture, panelName, 0.1, 0.1)
                    Else
                        psApplyMaterialNow(pSolid, "MatWall", panelName, 0.1, 0.1)
                    End If
                ElseIf (InStr(panelName, cabConstants.nameWall) > 0) And partSubType = 3 Then
                    If cabDimensions.wall3Texture <> "" Then
                        psApplyMaterialNow(pSolid, cabDimensions.wall3Texture, panelName, 0.1, 0.1)
                    Else
                        psApplyMaterialNow(pSolid, "MatWall", panelName, 0.1, 0.1)
                    End If
                ElseIf (InStr(panelName, cabConstants.nameWall) > 0) And partSubType > 100 Then
                    If cabDimensions.wall4Texture <> "" Then
                        psApplyMaterialNow(pSolid, cabDimensions.wall4Texture, panelName, 0.1, 0.1)
                    Else
                        psApplyMaterialNow(pSolid, "MatWall", panelName, 0.1, 0.1)
                    End If
                End If

                ' After the add, Entities.Last is used to reach the entity just added and hide it.
                Model1EntitiesAddSolid(pSolid, 0, Color.LightGray, panelName)

                If wallInvisible Then
                    Model1.Entities.Last.Visible = False
                End If
            Else
                Model1pmEntities(pm, partTyp, Model1.Entities.Count, panelNameUsed, partLength, partWidth, partThickness, angleL, angleR, angleF, angleB,
                                     partSubType)
            End If
        Else

            ' A file named exactly as panelName in the box folder under the startup path marks a
            ' box part; its ID comes from angleL, which Int rounds down, so 3.7 gives 3 and -2.5
            ' gives -3.
            If startBox = True Then
                If File.Exists(Application.StartupPath & "\box\" & panelName) Then
                    Dim bID As Integer = Int(angleL)
                    Model1pmEntities(pm, partTyp, Model1.Entities.Count, panelNameUsed, partLength, partWidth, partThickness, angleL, angleR, angleF, angleB,
                                      bID, partIDStrUsed)

                    Exit Sub
                End If
            End If

            ' partTyp is ByRef, so setting it to 18 for cloth rails also changes the caller's
            ' value.
            If panelNameUsed = cabConstants.nameClothRail Then
                partTyp = 18
            End If

            Model1pmEntities(pm, partTyp, Model1.Entities.Count, panelNameUsed, partLength, partWidth, partThickness, angleL, angleR, angleF, angleB,
                                 panelAreaID, partIDStrUsed)

        End If
    End Sub

End Class
