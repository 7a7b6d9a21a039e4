Imports devDept.Eyeshot.Entities
Imports devDept.Geometry

Partial Public Class VerticalDetails
    Inherits System.Windows.Forms.Form


#Region "Draw Part Details"
    ''' <summary>
    ''' Builds the whole cabinet in one pass in a fixed order: panels, shelf, margin arrows, then
    ''' support holes, and finally the action mode and one-time zoom. Each call adds new meshes to
    ''' ViewportLayout1.Entities and does not remove earlier ones.
    ''' </summary>
    Public Sub drawShelfDetails()
        drawID = 6


        ' Body -----------------------------------------------------------------------------------
        Dim docleftsid As Mesh
        ' Side panel 19 by 500 by 1000, spanning x 0 to 19, y 0 to 500 and z 0 to 1000; the other
        ' panels are sized against these numbers.
        docleftsid = Mesh.CreateBox(19, 500, 1000, CType(8, Mesh.natureType), CType(2, Mesh.edgeStyleType))
        docleftsid.Translate(0, 0, 0)
        ' The third partDetails argument is the part's name, so each entity carries a label ("sl",
        ' "sr", "top", "bottom", "shelf", arrow names or "hole").
        docleftsid.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
        '----------------------------------------------------------------------------------------------------------
        ViewportLayout1.Entities.Add(docleftsid, 0, Color.FromArgb(50, 255, 0, 0))
        '----------------------------------------------------------------------------------------------------------


        Dim docrightside As Mesh
        docrightside = Mesh.CreateBox(19, 500, 1000, CType(8, Mesh.natureType), CType(2, Mesh.edgeStyleType))
        ' 481 = 500 - 19, so the right side spans x 481 to 500 and the cabinet is 500 wide
        ' overall.
        docrightside.Translate(481, 0, 0)
        docrightside.EntityData = New partDetails(0, 0, "sr", 0, 0, 0, 0, 0, 0, 0, 0)
        '----------------------------------------------------------------------------------------------------------
        ViewportLayout1.Entities.Add(docrightside, 0, Color.FromArgb(50, 255, 0, 0))
        '----------------------------------------------------------------------------------------------------------


        Dim doctop As Mesh
        ' Width 462 = 500 - 2 * 19, so top and bottom fit exactly between the inner faces of the
        ' sides.
        doctop = Mesh.CreateBox(462, 500, 19, CType(8, Mesh.natureType), CType(2, Mesh.edgeStyleType))
        ' z 981 = 1000 - 19 puts the top's upper face level with the tops of the sides.
        doctop.Translate(19, 0, 981)
        doctop.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        '----------------------------------------------------------------------------------------------------------
        ViewportLayout1.Entities.Add(doctop, 0, Color.FromArgb(50, 255, 0, 0))
        '----------------------------------------------------------------------------------------------------------


        Dim docbottom As Mesh
        docbottom = Mesh.CreateBox(462, 500, 19, CType(8, Mesh.natureType), CType(2, Mesh.edgeStyleType))
        ' Bottom starts at z 0, level with the lower ends of the sides.
        docbottom.Translate(19, 0, 0)
        docbottom.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
        '----------------------------------------------------------------------------------------------------------
        ViewportLayout1.Entities.Add(docbottom, 0, Color.FromArgb(50, 255, 0, 0))
        '----------------------------------------------------------------------------------------------------------

        Dim docShelf As Mesh
        ' The shelf shrinks by its margins: with L = 2, R = 2, F = 20 and B = 0 it is 458 wide and
        ' 480 deep.
        docShelf = Mesh.CreateBox(462 - dimShelfL - dimShelfR, 500 - dimShelfF - dimShelfB, 19, CType(8, Mesh.natureType), CType(2, Mesh.edgeStyleType))
        ' Offsets the shelf by the left and front margins from the left side's inner face (x 19)
        ' and the front edge (y 0); in the example it starts at x 21, y 20, with its underside at
        ' z 491.5.
        docShelf.Translate(19 + dimShelfL, dimShelfF, 491.5)
        docShelf.EntityData = New partDetails(0, 0, "shelf", 0, 0, 0, 0, 0, 0, 0, 0)
        '----------------------------------------------------------------------------------------------------------
        ViewportLayout1.Entities.Add(docShelf, 0, Color.Aqua)
        '----------------------------------------------------------------------------------------------------------


        ' Dimensions -----------------------------------------------------------------------------
        Dim dimArrowShelfF As Mesh
        dimArrowShelfF = Mesh.CreateArrow(10, 50, 15, 20, 8, CType(8, Mesh.natureType))
        ' A quarter turn about Z points this arrow the opposite way from the back arrow, which
        ' turns +90 degrees.
        dimArrowShelfF.Rotate(-1.5707963267948966, Vector3D.AxisZ)
        dimArrowShelfF.Translate(250, dimShelfF, 500)
        dimArrowShelfF.EntityData = New partDetails(0, 0, "arrowShelfF", 0, 0, 0, 0, 0, 0, 0, 0)
        '----------------------------------------------------------------------------------------------------------
        ViewportLayout1.Entities.Add(dimArrowShelfF, 0, Color.FromArgb(255, 0, 255, 0))
        '----------------------------------------------------------------------------------------------------------
        Dim dimArrowShelfB As Mesh
        dimArrowShelfB = Mesh.CreateArrow(10, 50, 15, 20, 8, CType(8, Mesh.natureType))
        dimArrowShelfB.Rotate(1.5707963267948966, Vector3D.AxisZ)
        ' y = 500 - dimShelfB is the back edge of the shelf, so this arrow sits where the back
        ' margin starts.
        dimArrowShelfB.Translate(250, 500 - dimShelfB, 500)
        dimArrowShelfB.EntityData = New partDetails(0, 0, "arrowShelfB", 0, 0, 0, 0, 0, 0, 0, 0)
        '----------------------------------------------------------------------------------------------------------
        ViewportLayout1.Entities.Add(dimArrowShelfB, 0, Color.FromArgb(255, 0, 255, 0))
        '----------------------------------------------------------------------------------------------------------
        Dim dimArrowShelfL As Mesh
        dimArrowShelfL = Mesh.CreateArrow(10, 50, 15, 20, 8, CType(8, Mesh.natureType))
        dimArrowShelfL.Rotate(0.0, Vector3D.AxisZ)
        ' x 19.5 is half a unit inside the left side's inner face at 19, and z 520 lifts the side
        ' arrows above the shelf.
        dimArrowShelfL.Translate(19.5, 250, 520)
        dimArrowShelfL.EntityData = New partDetails(0, 0, "arrowShelfL", 0, 0, 0, 0, 0, 0, 0, 0)
        '----------------------------------------------------------------------------------------------------------
        ViewportLayout1.Entities.Add(dimArrowShelfL, 0, Color.FromArgb(255, 0, 255, 0))
        '----------------------------------------------------------------------------------------------------------
        Dim dimArrowShelfR As Mesh
        dimArrowShelfR = Mesh.CreateArrow(10, 50, 15, 20, 8, CType(8, Mesh.natureType))
        ' A half turn makes this arrow face opposite to the left arrow.
        dimArrowShelfR.Rotate(Math.PI, Vector3D.AxisZ)
        ' 480.5 mirrors the left arrow: half a unit inside the right side's inner face at 481.
        dimArrowShelfR.Translate(481 - 0.5, 250, 520)
        dimArrowShelfR.EntityData = New partDetails(0, 0, "arrowShelfR", 0, 0, 0, 0, 0, 0, 0, 0)
        '----------------------------------------------------------------------------------------------------------
        ViewportLayout1.Entities.Add(dimArrowShelfR, 0, Color.FromArgb(255, 0, 255, 0))
        '----------------------------------------------------------------------------------------------------------


        'Holes
        For i As Integer = 0 To 7
            Dim doorholeF, doorholeB As Mesh
            '------------------------------------------
            doorholeF = Mesh.CreateCylinder(5, 10, 8, CType(8, Mesh.natureType))
            ' Turning -90 degrees about Y swings the cylinder's axis from +Z to -X, so once placed
            ' at x 19 it runs from 19 back to 9, 10 deep into the left panel.
            doorholeF.Rotate(-1.5707963267948966, Vector3D.AxisY)
            ' Rows step 32 up from 404, so the eight rows sit at z 404, 436, and so on up to 628.
            doorholeF.Translate(19, 47, 404 + i * 32)
            doorholeF.EntityData = New partDetails(0, 0, "hole", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(doorholeF, 0, Color.FromArgb(255, 100, 100, 100))
            '------------------------------------------
            doorholeB = Mesh.CreateCylinder(5, 10, 8, CType(8, Mesh.natureType))
            doorholeB.Rotate(-1.5707963267948966, Vector3D.AxisY)
            ' y 453 = 500 - 47 mirrors the front row, so the two hole columns are equally inset
            ' from front and back.
            doorholeB.Translate(19, 453, 404 + i * 32)
            doorholeB.EntityData = New partDetails(0, 0, "hole", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(doorholeB, 0, Color.FromArgb(255, 100, 100, 100))
            '------------------------------------------
            doorholeF = Mesh.CreateCylinder(5, 10, 8, CType(8, Mesh.natureType))
            doorholeF.Rotate(1.5707963267948966, Vector3D.AxisY)
            ' +90 degrees points the axis along +X, so the hole runs from the right panel's inner
            ' face at 481 out to 491.
            doorholeF.Translate(481, 47, 404 + i * 32)
            doorholeF.EntityData = New partDetails(0, 0, "hole", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(doorholeF, 0, Color.FromArgb(255, 100, 100, 100))
            '------------------------------------------
            doorholeB = Mesh.CreateCylinder(5, 10, 8, CType(8, Mesh.natureType))
            doorholeB.Rotate(1.5707963267948966, Vector3D.AxisY)
            doorholeB.Translate(481, 453, 404 + i * 32)
            doorholeB.EntityData = New partDetails(0, 0, "hole", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(doorholeB, 0, Color.FromArgb(255, 100, 100, 100))
            '------------------------------------------
        Next
        '----------------------------------------------------------------------------------------------------------
        ViewportLayout1.ActionMode = CType(9, devDept.Eyeshot.actionType)

        ' The fit runs only while firstDraw is True, and clearing it leaves the user's view
        ' unchanged on later redraws.
        If firstDraw Then
            ' Zoom to fit all the entities on the workspace
            ViewportLayout1.ZoomFit()
            firstDraw = False
        End If

    End Sub

#End Region

End Class
