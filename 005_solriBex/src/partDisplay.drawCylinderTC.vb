' Builds a 16-sided cylinder mesh of the given radius between two points and adds it, in a fixed
' light grey, to the detail viewport.
Partial Public Class partDisplay
    Sub drawCylinderTC(Px1 As Double, Py1 As Double, Pz1 As Double, Px2 As Double, Py2 As Double, Pz2 As Double, rad As Double)

        Dim anzEdgesPerCircle = 16 'Einstellbar 4 bis 8 bis 16 bis 24 bis 32; Eckig bis Rund


        ' The axis runs from the first point to the second, so those two points also set the
        ' cylinder's length and direction.
        Dim Cyl As devDept.Eyeshot.Entities.Mesh = devDept.Eyeshot.Entities.Mesh.CreateCylinder(rad, New devDept.Geometry.Point3D(Px1, Py1, Pz1), New devDept.Geometry.Point3D(Px2, Py2, Pz2), anzEdgesPerCircle)
        ViewportLayout1Detail.Entities.Add(Cyl, 0, Color.FromArgb(188, 188, 188))

    End Sub
End Class
