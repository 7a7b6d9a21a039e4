Imports System.Math
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry

Partial Public Class TelteDex2017
    Inherits DevComponents.DotNetBar.Metro.MetroForm

    ''' <summary>
    '''     Draws the main Dimension of the Cabinet
    ''' </summary>
    ''' <param name="cabParameterListID">Which cabinet parameter list should be drawn</param>
    Public Sub drawDimensionsOfBox(ByVal cabParameterListID As Integer)
        Dim cabDepth As Double = globalVars.cabDepth
        Dim tabPosX As Double = globalVars.cabParameterList(cabParameterListID).cabPosXprop
        Dim tabPosY As Double = 0
        Dim tabPosZ As Double = globalVars.cabParameterList(cabParameterListID).cabPosZprop
        ' Inset added on each side of the inner dimensions beyond the partType(7) thickness. It is
        ' 0 without boxRahmen, 20 with it, and 26.5 when the combo box also reads "PLFix".
        Dim rahmenVersatz As Double = 0
        If globalVars.boxRahmen = True Then
            rahmenVersatz = 20
            If Me.ComboBoxEx1.Text = "PLFix" Then
                rahmenVersatz = 26.5
            End If
        End If
        ' These three values are zeroed on every call, even when drawingDepth is 0 and nothing is
        ' drawn.
        globalVars.cabParameterList(cabParameterListID).dimCabdepth = 0
        globalVars.cabParameterList(cabParameterListID).dimCabWidth = 0
        globalVars.cabParameterList(cabParameterListID).dimCabHeight = 0
        ' With no drawing depth nothing is drawn, and the stored dim* indices keep their previous
        ' values. The same holds while an OBJ export skips dimensions.
        If globalVars.drawingDepth > 0 And Not (globalVars.exportOBJ = True And (globalVars.visibleDim = False Or globalVars.exportOBJreal = True)) Then
            ' Inner depth runs from cabPosY - t - r to cabPosY - cabDepth + t + r, where t is the
            ' partType(7) thickness and r is rahmenVersatz. It lies at the top face, is turned 90°
            ' about Y through (tabPosX, 0, top) and is shifted by t in X. Example: cabDepth 560, t
            ' 19, r 20 gives 560 - 2*39 = 482.
            drawLinearDimRotAndTrans(Plane.YX, tabPosX + globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThickness + rahmenVersatz, globalVars.cabParameterList(cabParameterListID).cabPosYprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThickness - rahmenVersatz, tabPosZ + globalVars.cabHeight, tabPosX + globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThickness + rahmenVersatz, globalVars.cabParameterList(cabParameterListID).cabPosYprop - globalVars.cabDepth + globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThickness + rahmenVersatz, tabPosZ + globalVars.cabHeight, tabPosX + 200, globalVars.cabParameterList(cabParameterListID).cabPosYprop - globalVars.cabDepth / 2, tabPosZ + globalVars.cabHeight, 65, True, "dimBoxDepthI", 90, New Vector3D(0, 1, 0), New Point3D(tabPosX, 0, tabPosZ + globalVars.cabHeight), New Vector3D(globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThickness, 0, 0))

            ' Count - 1 is the dimension just appended, because the helper adds exactly one entity
            ' at the end. If the helper returned early, no entity was added.
            globalVars.cabParameterList(cabParameterListID).dimBoxDepthI = Model1.Entities.Count - 1

            ' Outer depth is drawn along Y at floor height, then rotated 180° about Z through
            ' (tabPosX, 0, tabPosZ) and shifted by (cabWidth + 20, -cabDepth, 0). This moves it to
            ' the far side of the cabinet.
            drawLinearDimRotAndTrans(Plane.YX, tabPosX + 0, globalVars.cabParameterList(cabParameterListID).cabPosYprop - globalVars.cabDepth, tabPosZ, tabPosX + 0, globalVars.cabParameterList(cabParameterListID).cabPosYprop, tabPosZ, tabPosX + 200, globalVars.cabParameterList(cabParameterListID).cabPosYprop - globalVars.cabDepth / 2, tabPosZ, 100, True, "dimBoxDepth", 180, New Vector3D(0, 0, 1), New Point3D(tabPosX, 0, tabPosZ), New Vector3D(globalVars.cabWidth + 20, -globalVars.cabDepth, 0))
            globalVars.cabParameterList(cabParameterListID).dimBoxDepth = Model1.Entities.Count - 1
            ' Outer width spans tabPosX to tabPosX + cabWidth, 50 in front of area 0's Y position,
            ' with its text 200 below the floor. Example: tabPosX 1000, cabWidth 600 puts the text
            ' at x 1300, z tabPosZ - 200.
            drawLinearDim(Plane.XZ, tabPosX + 0, tabPosY + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop - 50, tabPosZ + 0, tabPosX + globalVars.cabWidth, tabPosY + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop - 50, tabPosZ + 0, tabPosX + globalVars.cabWidth / 2, tabPosY + globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop - 50, tabPosZ - 200, 100, True, "dimBoxWidth")
            globalVars.cabParameterList(cabParameterListID).dimBoxWidth = Model1.Entities.Count - 1

            ' Height is built at x = 0 and y = -posY + 50, since tabPosY is 0. The 180° turn about
            ' Z at the origin maps y to posY - 50, the same line as the width dimension, and moves
            ' the text from x 200 to -200. The final shift by tabPosX then places the text 200
            ' left of the cabinet.
            drawLinearDimRotAndTrans(Plane.ZX, 0, tabPosY - globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop + 50, tabPosZ + 0, 0, tabPosY - globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop + 50, tabPosZ + globalVars.cabHeight, 200, tabPosY - globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop + 50, tabPosZ + globalVars.cabHeight / 2, 100, True, "dimBoxHeight", 180, New Vector3D(0, 0, 1), New Point3D(0, 0, 0), New Vector3D(tabPosX, 0, 0))

            globalVars.cabParameterList(cabParameterListID).dimBoxHeight = Model1.Entities.Count - 1

            ' Only the area with idCAprop 0 gets inner dimensions, and only when dimAreaWidth has
            ' at least one entry.
            For Each cArea As cabArea In globalVars.cabParameterList(cabParameterListID).cabAreaList
                If cArea.idCAprop = 0 And globalVars.cabParameterList(cabParameterListID).dimAreaWidth.Count > cArea.idCAprop Then
                    ' Inner width runs between the inner faces at the top of area 0: tabPosX + t +
                    ' r to tabPosX + cabWidth - t - r. Example: cabWidth 600, t 19, r 20 gives
                    ' 522.
                    drawLinearDim(Plane.XZ, tabPosX + globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThickness + rahmenVersatz, globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThickness + rahmenVersatz, cArea.posZprop + cArea.heightprop, tabPosX + globalVars.cabWidth - globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThickness - rahmenVersatz, globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThickness + rahmenVersatz, cArea.posZprop + cArea.heightprop, cArea.posXprop + cArea.widthprop / 2, globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop + 200, cArea.posZprop + cArea.heightprop + 200, 65, True, "dimBoxWidthI")
                    globalVars.cabParameterList(cabParameterListID).dimBoxWidthI = Model1.Entities.Count - 1
                    ' Uses the same 180° turn and tabPosX shift as the outer height, but its text
                    ' offset is 100 and it spans only this area's Z range.
                    drawLinearDimRotAndTrans(Plane.ZX, 0, tabPosY - globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop + 50, cArea.posZprop, 0, tabPosY - globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop + 50, cArea.posZprop + cArea.heightprop, 100, tabPosY - globalVars.cabParameterList(cabParameterListID).cabAreaList(0).posYprop + 50, cArea.posZprop + cArea.heightprop / 2, 65, True, "dimBoxHeightI", 180, New Vector3D(0, 0, 1), New Point3D(0, 0, 0), New Vector3D(tabPosX, 0, 0))

                    globalVars.cabParameterList(cabParameterListID).dimBoxHeightI = Model1.Entities.Count - 1
                End If
            Next


        End If
    End Sub
    ''' <summary>
    ''' Adds one straight dimension between points 1 and 2, with its text at point 3. An explicit
    ''' dimText or a non-zero dimColor overrides the default text and colour.
    ''' </summary>
    Public Sub drawLinearDim(ByVal dimPlane As Plane, ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal z2 As Double, ByVal x3 As Double, ByVal y3 As Double, ByVal z3 As Double, ByVal dimTextHeight As Integer, ByVal rotateToWall As Boolean, ByVal dimName As String, Optional ByVal dimText As String = "", Optional ByVal dimColor As Integer = 0)
        ' During OBJ export, dimensions are skipped when they are hidden or when a real export is
        ' running.
        If globalVars.exportOBJ = True And (globalVars.visibleDim = False Or globalVars.exportOBJreal = True) Then Exit Sub
        ' A dimension whose two end points are identical is never created, so callers storing
        ' Count - 1 must allow for this.
        If x1 = x2 And y1 = y2 And z1 = z2 Then Exit Sub
        If x2 - x1 = 55 Then
            x1 = x1
        End If
        Dim aLinDim = New LinearDim(dimPlane, New Point3D(x1, y1, z1), New Point3D(x2, y2, z2), New Point3D(x3, y3, z3), dimTextHeight)
        ' In inch mode the text becomes the measured Distance converted by convertMMToInch. The
        ' geometry stays in millimetres.
        If globalVars.iniIsInch.ToUpper = "INCH" Then
            aLinDim.TextOverride = convertMMToInch(aLinDim.Distance.ToString)
        End If
        ' A side length that ends 0.1 from the room edge (x2 = 0.1 on the left, roomWidth - 0.1 on
        ' the right) is labelled 0 instead of its tiny measured value.
        If dimName = "dimSLLength" And x2 = 0.1 Then
            aLinDim.TextOverride = "0"
        End If
        If dimName = "dimSRLength" And x2 = roomWidth - 0.1 Then
            aLinDim.TextOverride = "0"
        End If
        ' Applied last, so a caller's text beats both the inch and the zero overrides.
        If dimText <> "" Then
            aLinDim.TextOverride = dimText
        End If
        ' Only dimName is meaningful in this partDetails; the numeric fields are zero and the last
        ' is -1.
        aLinDim.EntityData = New partDetails(0, 0, dimName, 0, 0, 0, 0, 0, 0, 0, -1)
        ' Dimensions in the YX plane are turned half a revolution about Y around their first point
        ' before any other transform.
        If dimPlane = Plane.YX Then aLinDim.Rotate(Math.PI, New Vector3D(0, 1, 0), New Point3D(x1, y1, z1))
        ' Cabinets at angle 270 are turned 90° about Z at the origin and shifted by -roomDepth1 in
        ' Y. Example: (100, 0) becomes (0, 100), then (0, 100 - roomDepth1). Angle 90 uses a 270°
        ' turn and a shift by roomWidth in X.
        If globalVars.cabParameterList.Count > 0 And rotateToWall = True Then
            Dim wallEdgePosition As String = ""
            ' A missing cabWallOrigin leaves the string empty, and Val of it is 0, so the plain
            ' branch is taken unless cabPosAngle is non-zero.
            If Not globalVars.cabParameterList(globalVars.cabParameterActive).cabWallOrigin Is Nothing Then wallEdgePosition = globalVars.cabParameterList(globalVars.cabParameterActive).cabWallOrigin.edgePosition
            ' Both branches apply the same fixed turns. This branch additionally calls
            ' rotateObjectInModel1 for angled cabinets or edge positions of 100 and above.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabPosAngle <> 0 Or Val(wallEdgePosition) >= 100 Then
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                    aLinDim.Rotate((PI / 180) * 90, New Vector3D(0, 0, 1))
                    aLinDim.Translate(New Vector3D(0, -roomDepth1, 0))
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                    aLinDim.Rotate((PI / 180) * 270, New Vector3D(0, 0, 1))
                    aLinDim.Translate(New Vector3D(roomWidth, 0, 0))

                End If
                rotateObjectInModel1(1, aLinDim)
            Else
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                    aLinDim.Rotate((PI / 180) * 90, New Vector3D(0, 0, 1))
                    aLinDim.Translate(New Vector3D(0, -roomDepth1, 0))
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                    aLinDim.Rotate((PI / 180) * 270, New Vector3D(0, 0, 1))
                    aLinDim.Translate(New Vector3D(roomWidth, 0, 0))
                End If

            End If
        End If
        ' Every dimension goes on the "Dimension" layer. Any non-zero dimColor selects one fixed
        ' blue, whatever its value.
        If dimColor = 0 Then
            Model1.Entities.Add(aLinDim, "Dimension", cabDimensionColor)
        Else
            Model1.Entities.Add(aLinDim, "Dimension", Color.FromArgb(55, 55, 255))
        End If
        ' Names starting with "dimarea", in any case, are listed in both cabIDsDim and
        ' cabIDsDimArea, so they can also be hidden by visibleDimArea.
        If dimName.ToLower.StartsWith("dimarea") Then
            globalVars.cabIDsDim.Add(Model1.Entities.Count - 1)
            globalVars.cabIDsDimArea.Add(Model1.Entities.Count - 1)
            ' Visibility is set after adding. Annotations of a cabinet other than the active one
            ' are hidden unless the whole room is being drawn (drawRoom3D non-zero).
            If globalVars.visibleDim = False Or globalVars.visibleDimArea = False Or ((drawCabParameterActive = globalVars.cabParameterActive) = False And globalVars.drawRoom3D = 0) Then aLinDim.Visible = False
        Else
            globalVars.cabIDsDim.Add(Model1.Entities.Count - 1)
            If globalVars.visibleDim = False Or ((drawCabParameterActive = globalVars.cabParameterActive) = False And globalVars.drawRoom3D = 0) Then aLinDim.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Same pipeline as drawLinearDim, but there is no zero-length check and no side-length zero
    ''' text. An extra rotation and translation are applied before the wall rotation.
    ''' </summary>
    Public Sub drawLinearDimRotAndTrans(ByVal dimPlane As Plane, ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal z2 As Double, ByVal x3 As Double, ByVal y3 As Double, ByVal z3 As Double, ByVal dimTextHeight As Integer, ByVal rotateToWall As Boolean, ByVal dimName As String, ByVal rotAngleDeg As Double, ByVal rotAxis As Vector3D, ByVal posAxis As Point3D, ByVal transVector As Vector3D, Optional ByVal dimText As String = "", Optional dimColor As Integer = 0)
        If globalVars.exportOBJ = True And (globalVars.visibleDim = False Or globalVars.exportOBJreal = True) Then Exit Sub
        ' When INIDrawPosZOFF is "1", the cabinet height-position dimension is never drawn.
        If dimName = "dimCabPosZ" And INIDrawPosZOFF = "1" Then Exit Sub
        Dim aLinDim = New LinearDim(dimPlane, New Point3D(x1, y1, z1), New Point3D(x2, y2, z2), New Point3D(x3, y3, z3), dimTextHeight)
        If globalVars.iniIsInch.ToUpper = "INCH" Then
            aLinDim.TextOverride = convertMMToInch(aLinDim.Distance.ToString)
        End If
        If dimText <> "" Then
            aLinDim.TextOverride = dimText
        End If
        aLinDim.EntityData = New partDetails(0, 0, dimName, 0, 0, 0, 0, 0, 0, 0, -1)
        If dimPlane = Plane.YX Then aLinDim.Rotate(Math.PI, New Vector3D(0, 1, 0), New Point3D(x1, y1, z1))
        ' rotAngleDeg is converted to radians (180 gives PI) and applied around posAxis, after the
        ' YX flip and before the translation.
        aLinDim.Rotate(rotAngleDeg / 180 * PI, rotAxis, posAxis)
        aLinDim.Translate(transVector)
        If globalVars.cabParameterList.Count > 0 And rotateToWall = True Then
            Dim wallEdgePosition As String = ""
            If Not globalVars.cabParameterList(globalVars.cabParameterActive).cabWallOrigin Is Nothing Then wallEdgePosition = globalVars.cabParameterList(globalVars.cabParameterActive).cabWallOrigin.edgePosition
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabPosAngle <> 0 Or Val(wallEdgePosition) >= 100 Then
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                    aLinDim.Rotate((PI / 180) * 90, New Vector3D(0, 0, 1))
                    aLinDim.Translate(New Vector3D(0, -roomDepth1, 0))
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                    aLinDim.Rotate((PI / 180) * 270, New Vector3D(0, 0, 1))
                    aLinDim.Translate(New Vector3D(roomWidth, 0, 0))

                End If
                rotateObjectInModel1(1, aLinDim)
            Else
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                    aLinDim.Rotate((PI / 180) * 90, New Vector3D(0, 0, 1))
                    aLinDim.Translate(New Vector3D(0, -roomDepth1, 0))
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                    aLinDim.Rotate((PI / 180) * 270, New Vector3D(0, 0, 1))
                    aLinDim.Translate(New Vector3D(roomWidth, 0, 0))
                End If

            End If
        End If
        If dimColor = 0 Then
            Model1.Entities.Add(aLinDim, "Dimension", cabDimensionColor)
        Else
            Model1.Entities.Add(aLinDim, "Dimension", Color.FromArgb(55, 55, 255))
        End If
        If dimName.ToLower.StartsWith("dimarea") Then
            globalVars.cabIDsDim.Add(Model1.Entities.Count - 1)
            globalVars.cabIDsDimArea.Add(Model1.Entities.Count - 1)
            If globalVars.visibleDim = False Or globalVars.visibleDimArea = False Or ((drawCabParameterActive = globalVars.cabParameterActive) = False And globalVars.drawRoom3D = 0) Then aLinDim.Visible = False
        Else
            globalVars.cabIDsDim.Add(Model1.Entities.Count - 1)
            If globalVars.visibleDim = False Or ((drawCabParameterActive = globalVars.cabParameterActive) = False And globalVars.drawRoom3D = 0) Then aLinDim.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Builds an angular dimension from a plane (a point plus a normal), two lines and two points.
    ''' It is skipped during any OBJ export.
    ''' </summary>
    Public Sub drawAngularDim(ByVal Px1 As Double, ByVal Py1 As Double, ByVal Pz1 As Double, ByVal Vx2 As Double, ByVal Vy2 As Double, ByVal Vz2 As Double, ByVal Lx3 As Double, ByVal Ly3 As Double, ByVal Lz3 As Double, ByVal Lx4 As Double, ByVal Ly4 As Double, ByVal Lz4 As Double, ByVal Lx5 As Double, ByVal Ly5 As Double, ByVal Lz5 As Double, ByVal Lx6 As Double, ByVal Ly6 As Double, ByVal Lz6 As Double, ByVal Px7 As Double, ByVal Py7 As Double, ByVal Pz7 As Double, ByVal Px8 As Double, ByVal Py8 As Double, ByVal Pz8 As Double, ByVal dimTextHeight As Integer)
        If globalVars.exportOBJ = True Then Exit Sub
        ' If construction or adding throws, the exception is swallowed, so no entity is added and
        ' nothing is recorded in cabIDsDim.
        Try
            Dim aAngularDim As New AngularDim(New Plane(New Point3D(Px1, Py1, Pz1), New Vector3D(Vx2, Vy2, Vz2)), New Line(Lx3, Ly3, Lz3, Lx4, Ly4, Lz4), New Line(Lx5, Ly5, Lz5, Lx6, Ly6, Lz6), New Point3D(Px7, Py7, Pz7), New Point3D(Px8, Py8, Pz8), dimTextHeight)
            aAngularDim.EntityData = New partDetails(0, 0, "", 0, 0, 0, 0, 0, 0, 0, -1)
            ' Added to layer index 0. Unlike linear dimensions, it ignores the active-cabinet and
            ' area visibility rules.
            Model1.Entities.Add(aAngularDim, 0, cabDimensionColor)
            globalVars.cabIDsDim.Add(Model1.Entities.Count - 1)
            If globalVars.visibleDim = False Then aAngularDim.Visible = False

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Draws one hole as a 16-sided cylinder of radius rad from point 1 to point 2. It becomes a
    ''' display mesh, or a solid when exporting an unrotated cabinet.
    ''' </summary>
    Public Sub drawCylinderTC(ByVal Px1 As Double, ByVal Py1 As Double, ByVal Pz1 As Double, ByVal Px2 As Double, ByVal Py2 As Double, ByVal Pz2 As Double, ByVal rad As Double, Optional ByVal idParentPart As String = "", Optional ByVal collisionPart As Boolean = False)
        Dim vertices As Integer = 16
        Dim aMesh As Mesh
        Try

            aMesh = Mesh.CreateCylinder(rad, New Point3D(Px1, Py1, Pz1), New Point3D(Px2, Py2, Pz2), vertices)
        Catch e As Exception
            ' If the mesh cannot be created, nothing is drawn at all, including the export body.
            Exit Sub
        End Try
        ' Holds the numeric edge position. Values of 100 and above select rotateObjectInModel1
        ' instead of rotateMeshToWall.
        Dim wallEdgePosition As Integer = 0
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabWallOrigin Is Nothing Then
            wallEdgePosition = 0
        Else
            wallEdgePosition = Val(globalVars.cabParameterList(globalVars.cabParameterActive).cabWallOrigin.edgePosition)
        End If
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPosAngle <> 0 And wallEdgePosition < 100 Then
            rotateMeshToWall(aMesh)
        ElseIf wallEdgePosition >= 100 Then
            rotateObjectInModel1(1, aMesh)
        End If

        'necessary for 3D creation of holes
        If (globalVars.exportOBJreal = True Or globalVars.export3DwithoutTextures = True) And globalVars.cabParameterList(globalVars.cabParameterActive).cabPosAngle = 0 And wallEdgePosition < 100 Then
            Dim aBrep As Brep

            Dim topCircle As New CompositeCurve(New ICurve() {})
            Dim bottomCircle As New CompositeCurve(New ICurve() {})

            topCircle.CurveList.Add(New devDept.Eyeshot.Entities.Circle(Px1, Py1, Pz1, rad))
            bottomCircle.CurveList.Add(New devDept.Eyeshot.Entities.Circle(Px2, Py2, Pz2, rad))
            If Math.Abs(Px1 - Px2) < 0.01 And Math.Abs(Py1 - Py2) < 0.01 Then
                ' The cylinder is created along +Z from the origin and moved to point 1. It is
                ' turned half a revolution about Y when point 2 lies below point 1, so it extends
                ' downward.
                aBrep = Brep.CreateCylinder(rad, Math.Abs(Pz2 - Pz1), 0.001)
                aBrep.Translate(New Vector3D(Px1, Py1, Pz1))
                If Pz2 < Pz1 Then
                    aBrep.Rotate(PI, New Vector3D(0, 1, 0), New Point3D(Px1, Py1, Pz1))
                End If
            ElseIf Math.Abs(Px1 - Px2) < 0.01 And Math.Abs(Pz1 - Pz2) < 0.01 Then
                aBrep = Brep.CreateCylinder(rad, Math.Abs(Py2 - Py1), 0.001)
                aBrep.Translate(New Vector3D(Px1, Py1, Pz1))
                ' A quarter turn about X maps +Z to -Y. The extra half turn is therefore needed
                ' only when Py2 > Py1.
                aBrep.Rotate(PI / 2, New Vector3D(1, 0, 0), New Point3D(Px1, Py1, Pz1))
                bottomCircle.Rotate(PI / 2, New Vector3D(1, 0, 0), New Point3D(Px1, Py1, Pz1))
                If Py2 > Py1 Then
                    aBrep.Rotate(PI, New Vector3D(1, 0, 0), New Point3D(Px1, Py1, Pz1))
                End If
            ElseIf Math.Abs(Py1 - Py2) < 0.01 And Math.Abs(Pz1 - Pz2) < 0.01 Then
                aBrep = Brep.CreateCylinder(rad, Math.Abs(Px2 - Px1), 0.001)
                aBrep.Translate(New Vector3D(Px1, Py1, Pz1))
                ' A quarter turn about Y maps +Z to +X. The half turn is therefore needed only
                ' when Px2 < Px1.
                aBrep.Rotate(PI / 2, New Vector3D(0, 1, 0), New Point3D(Px1, Py1, Pz1))
                bottomCircle.Rotate(PI / 2, New Vector3D(0, 1, 0), New Point3D(Px1, Py1, Pz1))
                If Px2 < Px1 Then
                    aBrep.Rotate(PI, New Vector3D(0, 1, 0), New Point3D(Px1, Py1, Pz1))

                End If
            End If

            If globalVars.cabParameterList(globalVars.cabParameterActive).cabPosAngle Then
                aBrep.Rotate(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosAngle / 180 * PI, New Vector3D(0, 0, 1), New Point3D(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop, 0))
            End If
            ' The record keeps both end points and idParentPart, so the body can be traced back to
            ' its hole and part.
            aBrep.EntityData = New partDetails(0, 0, "hole", Px1, Py1, Pz1, Px2, Py2, Pz2, 0, 0, idParentPart)
            Model1EntitiesAddMesh(aBrep, 0, Color.FromArgb(0, 255, 0), "hole")

        ElseIf globalVars.export3DwithoutTextures = True And globalVars.cabParameterList(globalVars.cabParameterActive).cabPosAngle = 0 And wallEdgePosition < 100 Then
            Dim cylinder As Solid
            cylinder = aMesh.ConvertToSolid
            cylinder.EntityData = New partDetails(0, 0, "hole", Px1, Py1, Pz1, Px2, Py2, Pz2, 0, 0, idParentPart)


            Model1.Entities.Add(cylinder, 0, Color.FromArgb(0, 255, 0))

        Else
            ' Non-export holes go to the viewport. Collision parts are passed with 10011.
            If collisionPart = True Then addMeshToViewport(aMesh, 10011) Else addMeshToViewport(aMesh)
            aMesh.EntityData = New partDetails(0, 0, "hole", Px1, Py1, Pz1, Px2, Py2, Pz2, 0, 0, idParentPart)

        End If

        ' The visibility of aMesh is set here, after any wall rotation. Parents containing "1_59"
        ' are made visible first, but the next line can still hide them, so the active-cabinet
        ' rule wins.
        If idParentPart.Contains("1_59") Then aMesh.Visible = True
        If globalVars.drawRoom3D = 0 And (drawCabParameterActive = globalVars.cabParameterActive) = False Then aMesh.Visible = False
        If Not idParentPart = "" Then idParentPart = idParentPart
    End Sub


End Class
