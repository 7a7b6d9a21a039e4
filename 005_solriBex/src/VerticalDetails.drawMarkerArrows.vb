' Adds helper geometry to the form's Eyeshot viewport: a fixed six-piece marker around a stored
' point, and green arrows around the currently selected entity. Every added mesh carries a
' partDetails tag whose name string ("marker…", "arrow…") lets other code tell helper geometry
' apart from real parts. drawArrows depends on listArrows holding the viewport indices of the
' arrows it added last, and it clears those before drawing new ones. findPartDetailsUnderMouse
' reads the tag back from an entity index, and the MouseDown handler stores the click location in
' mousePos.
Imports devDept.Data
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Control
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports devDept.Geometry
Imports devDept.Graphics
Imports Newtonsoft.Json
Imports RestSharp
Imports System.Collections.Generic
Imports System.Data.OleDb
Imports System.Math


Partial Public Class VerticalDetails
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds two black cylinders per axis, each 5 long, that meet at (markerPosX, markerPosY,
    ''' markerPosZ). Each one is tagged with its axis and direction and made unselectable so that
    ''' picking ignores it.
    ''' </summary>
    Private Sub drawMarker()
        Dim Mesh As Mesh
        ' An untransformed cylinder runs along +Z from 0 to 5, so translating it to markerPosZ - 5
        ' makes it cover Z-5..Z. The next cylinder then covers Z..Z+5.
        Mesh = Mesh.CreateCylinder(0.5, 5, 6)
        Mesh.Translate(markerPosX, markerPosY, markerPosZ - 5)
        Mesh.EntityData = New partDetails(0, 0, "markerzm", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(Mesh, 0, System.Drawing.Color.Black)
        ' Entities.Add appends at the end, so Count - 1 is the mesh that was just added.
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False
        Mesh = Mesh.CreateCylinder(0.5, 5, 6)
        Mesh.Translate(markerPosX, markerPosY, markerPosZ)
        Mesh.EntityData = New partDetails(0, 0, "markerzp", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(Mesh, 0, System.Drawing.Color.Black)
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

        Mesh = Mesh.CreateCylinder(0.5, 5, 6)
        ' Rotating +90° about X turns the +Z axis into -Y. Placed at markerPosY, this cylinder
        ' covers Y-5..Y; the next one is shifted by +5 and covers Y..Y+5.
        Mesh.Rotate(90 / 180 * PI, New Vector3D(1, 0, 0))
        Mesh.Translate(markerPosX, markerPosY, markerPosZ)
        Mesh.EntityData = New partDetails(0, 0, "markeryp", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(Mesh, 0, System.Drawing.Color.Black)
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False
        Mesh = Mesh.CreateCylinder(0.5, 5, 6)
        Mesh.Rotate(90 / 180 * PI, New Vector3D(1, 0, 0))
        Mesh.Translate(markerPosX, markerPosY + 5, markerPosZ)
        Mesh.EntityData = New partDetails(0, 0, "markerym", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(Mesh, 0, System.Drawing.Color.Black)
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

        Mesh = Mesh.CreateCylinder(0.5, 5, 6)
        ' Rotating +90° about Y turns +Z into +X, so this cylinder covers X..X+5. The next one is
        ' shifted by -5 and covers X-5..X.
        Mesh.Rotate(90 / 180 * PI, New Vector3D(0, 1, 0))
        Mesh.Translate(markerPosX, markerPosY, markerPosZ)
        Mesh.EntityData = New partDetails(0, 0, "markerxp", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(Mesh, 0, System.Drawing.Color.Black)
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False
        Mesh = Mesh.CreateCylinder(0.5, 5, 6)
        Mesh.Rotate(90 / 180 * PI, New Vector3D(0, 1, 0))
        Mesh.Translate(markerPosX - 5, markerPosY, markerPosZ)
        Mesh.EntityData = New partDetails(0, 0, "markerxm", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(Mesh, 0, System.Drawing.Color.Black)
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

    End Sub

    ''' <summary>
    ''' Replaces the previous arrow set with arrows placed on the bounding-box faces of the entity
    ''' at index entSelected. Nothing happens if that index is out of range.
    ''' </summary>
    Private Sub drawArrows()
        If entSelected < ViewportLayout1.Entities.Count Then
            ' The entity reference is taken before the old arrows are removed. The later placement
            ' therefore uses this object and not an index that RemoveRange could shift.
            Dim part = ViewportLayout1.Entities(entSelected)
            Dim partDetailsObject = findPartDetailsUnderMouse(entSelected)
            Dim mesh As Mesh
            ' Helper geometry and untagged entities get no arrows of their own. Selecting one of
            ' them only clears the arrows that are already shown.
            If partDetailsObject Is Nothing OrElse partDetailsObject.partNameprop.StartsWith("arrow") OrElse partDetailsObject.partNameprop.StartsWith("detail") Then
                If listArrows.Count > 0 Then
                    ' RemoveRange(start, count) relies on the recorded arrows being consecutive.
                    ' They are, because each one was appended with Add and its index was pushed
                    ' right after.
                    ViewportLayout1.Entities.RemoveRange(listArrows(0), listArrows.Count)
                    listArrows.Clear()
                End If
                Exit Sub
            End If
            If listArrows.Count > 0 Then
                ViewportLayout1.Entities.RemoveRange(listArrows(0), listArrows.Count)
                listArrows.Clear()
            End If
            ' A front arrow is always drawn at the centre of the box face with minimum Y, rotated
            ' -90° about Z. A back arrow follows at the face with maximum Y, rotated +90°.
            mesh = mesh.CreateArrow(10, 50, 15, 20)
            mesh.Rotate(-90 / 180 * PI, New Vector3D(0, 0, 1))
            mesh.Translate(part.BoxMin.X + part.BoxSize.X / 2, part.BoxMin.Y, part.BoxMin.Z + part.BoxSize.Z / 2)
            ' The tag name joins "arrow", the part name and a face suffix (F, B, BO, TO, LE, RI),
            ' so the part and face can be read back from the string.
            mesh.EntityData = New partDetails(0, 0, "arrow" & partDetailsObject.partNameprop & "F", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(mesh, 0, System.Drawing.Color.FromArgb(255, 0, 255, 0))
            listArrows.Add(ViewportLayout1.Entities.Count - 1)
            mesh = mesh.CreateArrow(10, 50, 15, 20)
            mesh.Rotate(90 / 180 * PI, New Vector3D(0, 0, 1))
            mesh.Translate(part.BoxMin.X + part.BoxSize.X / 2, part.BoxMin.Y + part.BoxSize.Y, part.BoxMin.Z + part.BoxSize.Z / 2)
            mesh.EntityData = New partDetails(0, 0, "arrow" & partDetailsObject.partNameprop & "B", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(mesh, 0, System.Drawing.Color.FromArgb(255, 0, 255, 0))
            listArrows.Add(ViewportLayout1.Entities.Count - 1)

            ' The extra arrows read Vertices indices up to 5, so these parts need at least six
            ' vertices.
            If partDetailsObject.partNameprop = "sl" Or partDetailsObject.partNameprop = "sr" Then
                ' A bottom arrow (BO) is added only when both vertex 0 and vertex 1 lie at Z = 0.
                ' A top arrow (TO) is added only when vertices 4 and 5 are both at Z = 1000.
                If part.Vertices(0).Z = 0 And part.Vertices(1).Z = 0 Then
                    mesh = mesh.CreateArrow(10, 50, 15, 20)
                    mesh.Rotate(90 / 180 * PI, New Vector3D(0, 1, 0))
                    mesh.Translate(part.BoxMin.X + part.BoxSize.X / 2, part.BoxMin.Y + part.BoxSize.Y / 2, part.BoxMin.Z)
                    mesh.EntityData = New partDetails(0, 0, "arrow" & partDetailsObject.partNameprop & "BO", 0, 0, 0, 0, 0, 0, 0, 0)
                    ViewportLayout1.Entities.Add(mesh, 0, System.Drawing.Color.FromArgb(255, 0, 255, 0))
                    listArrows.Add(ViewportLayout1.Entities.Count - 1)
                End If
                If part.Vertices(4).Z = 1000 And part.Vertices(5).Z = 1000 Then
                    mesh = mesh.CreateArrow(10, 50, 15, 20)
                    mesh.Rotate(-90 / 180 * PI, New Vector3D(0, 1, 0))
                    mesh.Translate(part.BoxMin.X + part.BoxSize.X / 2, part.BoxMin.Y + part.BoxSize.Y / 2, part.BoxMin.Z + part.BoxSize.Z)
                    mesh.EntityData = New partDetails(0, 0, "arrow" & partDetailsObject.partNameprop & "TO", 0, 0, 0, 0, 0, 0, 0, 0)
                    ViewportLayout1.Entities.Add(mesh, 0, System.Drawing.Color.FromArgb(255, 0, 255, 0))
                    listArrows.Add(ViewportLayout1.Entities.Count - 1)
                End If

            ElseIf partDetailsObject.partNameprop = "bottom" Or partDetailsObject.partNameprop = "top" Then
                ' A left arrow is drawn at BoxMin.X only when vertices 3 and 4 both have X = 0. A
                ' right arrow is drawn at BoxMax.X only when vertices 2 and 5 both have X = 500.
                If part.Vertices(3).X = 0 And part.Vertices(4).X = 0 Then
                    mesh = mesh.CreateArrow(10, 50, 15, 20)
                    mesh.Rotate(180 / 180 * PI, New Vector3D(0, 0, 1))
                    mesh.Translate(part.BoxMin.X, part.BoxMin.Y + part.BoxSize.Y / 2, part.BoxMin.Z + part.BoxSize.Z / 2)
                    mesh.EntityData = New partDetails(0, 0, "arrow" & partDetailsObject.partNameprop & "LE", 0, 0, 0, 0, 0, 0, 0, 0)
                    ViewportLayout1.Entities.Add(mesh, 0, System.Drawing.Color.FromArgb(255, 0, 255, 0))
                    listArrows.Add(ViewportLayout1.Entities.Count - 1)
                End If
                If part.Vertices(2).X = 500 And part.Vertices(5).X = 500 Then
                    mesh = mesh.CreateArrow(10, 50, 15, 20)
                    mesh.Rotate(0 / 180 * PI, New Vector3D(0, 0, 1))
                    mesh.Translate(part.BoxMax.X, part.BoxMin.Y + part.BoxSize.Y / 2, part.BoxMin.Z + part.BoxSize.Z / 2)
                    mesh.EntityData = New partDetails(0, 0, "arrow" & partDetailsObject.partNameprop & "RI", 0, 0, 0, 0, 0, 0, 0, 0)
                    ViewportLayout1.Entities.Add(mesh, 0, System.Drawing.Color.FromArgb(255, 0, 255, 0))
                    listArrows.Add(ViewportLayout1.Entities.Count - 1)
                End If

            End If
            ' Refresh and Invalidate make the new arrows appear without waiting for another
            ' repaint.
            ViewportLayout1.Refresh()
            ViewportLayout1.Invalidate()
        End If


    End Sub

    ''' <summary>
    ''' Returns the partDetails tag of the entity at entityIndex. If EntityData is some other type
    ''' or empty, the function result is never assigned and stays Nothing, which drawArrows checks
    ''' for.
    ''' </summary>
    Private Function findPartDetailsUnderMouse(ByVal entityIndex As Integer) As partDetails
        Dim e = ViewportLayout1.Entities(entityIndex)
        If TypeOf e.EntityData Is partDetails Then
            findPartDetailsUnderMouse = CType(e.EntityData, partDetails)
        End If
    End Function

    Private Sub ViewportLayout1_MouseDown1(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles ViewportLayout1.MouseDown
        ' Only the press location is recorded here, in mousePos, for other code in the class to
        ' use.
        mousePos = e.Location
    End Sub
End Class
