' Cuts an edge profile into one front panel's solid and reports whether a cut was made.
' drawEdgeProfile reads the panel's front number from panelName, looks up that front's
' edge-profile string in the active cabinet's area settings, and takes the first of its first four
' slash-separated fields that starts with "P" as the edge to cut. It builds a closed outline from
' one of three fixed point lists chosen by profileID. It then turns and moves that outline against
' the bounding box of the mesh pm, depending on the edge and on cabWall, and removes it from the
' Brep ps. It reads the shared state cabParameterList, cabParameterActive, openFront,
' lastDoorAngle and lastDoorAxis, and changes entity visibility in Model1.
Imports Microsoft.Win32
Imports System.Xml.Serialization
Imports DevComponents.DotNetBar
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports devDept.Geometry
Imports devDept.Graphics
Imports Newtonsoft
Imports Newtonsoft.Json

Partial Public Class TelteDex2017
	Inherits DevComponents.DotNetBar.Metro.MetroForm

	''' <summary>
	''' Returns True only after ExtrudeRemove has run; every other path returns False.
	''' </summary>
	Public Function drawEdgeProfile(ByVal panelName As String, ByVal partOrientation As String, ByVal vertexCurveListBottom As List(Of vec3DTC), ByVal pm As Mesh, ByVal ps As Brep, ByVal profileID As Integer) As Boolean
		Dim edgeTransfer As Boolean = False
		Dim b As CompositeCurve
		Dim entityProfile As New List(Of ICurve)
		Dim c As Region
		Dim i As Integer
		Dim cP As cabParts
		' The area is taken from the last part in the active cabinet's part list, so this throws
		' if that list is empty.
		cP = Enumerable.Last(cabParameterList(cabParameterActive).cabPartList)

		Dim pHoleT As String = useLanguage.PartDisplayBohrungLanguage.ToUpper 'Schubkasten Bohrung 
		Dim pHoleK As String = useLanguage.PartDisplayNutLanguage.ToUpper 'Schubkasten Nut
		Dim edgeArray As String()
		' For example "front_f2" splits into "front" and "2", giving areaPart 1, a zero-based
		' front index. A name without "_f" gives one element, and the method returns False.
		Dim frontEdgeAll As String() = Split(panelName, "_f")
		Dim areaPart As Integer = 0
		If frontEdgeAll.Length > 1 Then 'Frontkante
			areaPart = Val(frontEdgeAll(1)) - 1
			edgeArray = Split(cabParameterList(cabParameterActive).cabAreaList(cP.idParentAreaprop).cabAreaParameters.fronts(areaPart).frontEdgeProfile, "/")
			Dim edgeId = -1
			' With fewer than four fields edgeId stays -1 and nothing is cut. Example: "K/P/K/K"
			' gives edgeId 2, which has no rotation block of its own and only gets the cabWall
			' placement below.
			If edgeArray.Length > 3 Then
				If edgeArray(0).StartsWith("P") Then
					edgeId = 1
				ElseIf edgeArray(1).StartsWith("P") Then
					edgeId = 2
				ElseIf edgeArray(2).StartsWith("P") Then
					edgeId = 3
				ElseIf edgeArray(3).StartsWith("P") Then
					edgeId = 4
				End If
			End If
			'Obere Frontkante Profil
			Dim upFront As Integer = 0

			' Full width of profile 3, so its outline spans X from -50 to 50.
			Dim yTop As Integer = 100

			' Profile 1 lies in the YZ plane at X=0 and is 18 wide (Y -2 to 16) and 22 deep (Z 2
			' to -20), with a chamfer from (-2,-10) to (2,-20).
			Dim topPointsList As New List(Of Point3D)
			topPointsList.Add(New Point3D(0, -2, 2))
			topPointsList.Add(New Point3D(0, -2, -10))
			topPointsList.Add(New Point3D(0, 2, -20))
			topPointsList.Add(New Point3D(0, 16, -20))
			topPointsList.Add(New Point3D(0, 16, 2))

			Dim biPointsList As New List(Of Point3D)
			biPointsList.Add(New Point3D(0, -2, 2))
			biPointsList.Add(New Point3D(0, -2, 0))
			biPointsList.Add(New Point3D(0, 2, 0))
			biPointsList.Add(New Point3D(0, 22, -22))
			biPointsList.Add(New Point3D(0, 22, 2))

			' Profile 3 lies in the XZ plane at Y=-2, with 10-unit chamfers at both lower corners.
			Dim topUPointsList As New List(Of Point3D)
			topUPointsList.Add(New Point3D(-yTop / 2, -2, 2))
			topUPointsList.Add(New Point3D(-yTop / 2, -2, -10))
			topUPointsList.Add(New Point3D(-yTop / 2 + 10, -2, -20))
			topUPointsList.Add(New Point3D(yTop / 2 - 10, -2, -20))
			topUPointsList.Add(New Point3D(yTop / 2, -2, -10))
			topUPointsList.Add(New Point3D(yTop / 2, -2, 2))

			' Any other profileID jumps to nextHere and returns False.
			Dim PointsList As New List(Of Point3D)
			If profileID = 1 Then
				PointsList = topPointsList
			ElseIf profileID = 2 Then
				PointsList = biPointsList
			ElseIf profileID = 3 Then
				PointsList = topUPointsList
				upFront = 1
			Else
				GoTo nextHere
			End If

			If edgeId > 0 Then
				entityProfile.Clear()
				Dim endP As Integer = PointsList.Count - 1
				For i = 1 To PointsList.Count - 1
					entityProfile.Add(New Line(PointsList(i - 1).X, PointsList(i - 1).Y, PointsList(i - 1).Z, PointsList(i).X, PointsList(i).Y, PointsList(i).Z))
				Next
				' This closing segment from the last point back to the first makes the
				' CompositeCurve a closed loop, which Region needs.
				entityProfile.Add(New Line(PointsList(endP).X, PointsList(endP).Y, PointsList(endP).Z, PointsList(0).X, PointsList(0).Y, PointsList(0).Z))
				b = New CompositeCurve(entityProfile)
				If edgeId = 1 Then ' Links
					If upFront = 1 Then
						' Angles are in radians, and the zero-degree turns about Z leave the curve
						' unchanged.
						b.Rotate(-90 * Math.PI / 180, New Point3D(0, 0, 0), Vector3D.AxisY)
						b.Rotate(0 * Math.PI / 180, New Point3D(0, 0, 0), Vector3D.AxisZ)
					Else
						b.Rotate(-90 * Math.PI / 180, New Point3D(0, 0, 0), Vector3D.AxisY)
						b.Rotate(0 * Math.PI / 180, New Point3D(0, 0, 0), Vector3D.AxisZ)
					End If
					b.Translate(pm.BoxMin.X, pm.BoxMin.Y, 0)
				End If
				If edgeId = 3 Then 'Rechts
					If upFront = 1 Then
						b.Rotate(90 * Math.PI / 180, New Point3D(0, 0, 0), Vector3D.AxisY)
					Else
						b.Rotate(90 * Math.PI / 180, New Point3D(0, 0, 0), Vector3D.AxisY)
					End If

					b.Translate(pm.BoxMax.X, pm.BoxMin.Y, 0)
				End If
				If edgeId = 4 Then 'Oben
					If upFront = 1 Then
						b.Rotate(180 * Math.PI / 180, New Point3D(0, 0, 0), Vector3D.AxisY)
					Else
						b.Rotate(180 * Math.PI / 180, New Point3D(0, 0, 0), Vector3D.AxisY)
					End If
					' The top edge is shifted down by the box height in Z.
					b.Translate(0, 0, -pm.BoxSize.Z)
				End If
				' If the door is shown open, ps is first turned back by lastDoorAngle so the cut
				' is made in the closed position. Both ps and pm are turned by lastDoorAngle after
				' the cut.
				If panelName.StartsWith("front") And openFront = True Then
					ps.Rotate(-lastDoorAngle, Vector3D.AxisZ, lastDoorAxis)
				End If
				' Profile 3 is centred on the panel's mid Y at max X (cabWall 1) or min X (cabWall
				' 2), or on mid X otherwise, at the top Z. Each cut removes the region over a
				' length of 100.
				If upFront = 1 Then
					If cabParameterList(cabParameterActive).cabWall = 1 Then
						b.Rotate(90 * Math.PI / 180, New Point3D(0, 0, 0), Vector3D.AxisZ)
						b.Translate(pm.BoxMax.X, pm.BoxMin.Y + pm.BoxSize.Y / 2, pm.BoxMax.Z)
						c = New Region(b)
						ps.ExtrudeRemove(c, 100)
					ElseIf cabParameterList(cabParameterActive).cabWall = 2 Then
						b.Rotate(90 * Math.PI / 180, New Point3D(0, 0, 0), Vector3D.AxisZ)
						b.Translate(pm.BoxMin.X, pm.BoxMin.Y + pm.BoxSize.Y / 2, pm.BoxMax.Z)
						c = New Region(b)
						ps.ExtrudeRemove(c, 100)
					Else
						b.Rotate(0 * Math.PI / 180, New Point3D(0, 0, 0), Vector3D.AxisZ)
						b.Translate(pm.BoxMin.X + pm.BoxSize.X / 2, pm.BoxMin.Y, pm.BoxMax.Z)
						c = New Region(b)
						ps.ExtrudeRemove(c, 100)
					End If

				ElseIf edgeId = 1 Then
					If cabParameterList(cabParameterActive).cabWall = 1 Then
						b.Rotate(90 * Math.PI / 180, New Point3D(0, 0, 0), Vector3D.AxisZ)
						b.Translate(pm.BoxMax.X, pm.BoxMin.Y, pm.BoxMax.Z)
						c = New Region(b)
						ps.ExtrudeRemove(c, 100)
					ElseIf cabParameterList(cabParameterActive).cabWall = 2 Then
						b.Rotate(-90 * Math.PI / 180, New Point3D(0, 0, 0), Vector3D.AxisZ)
						b.Translate(pm.BoxMin.X, pm.BoxMin.Y, pm.BoxMax.Z)
						c = New Region(b)
						ps.ExtrudeRemove(c, 100)
					Else
						c = New Region(b)
						ps.ExtrudeRemove(c, 100)
					End If

				ElseIf edgeId = 3 Then
					If cabParameterList(cabParameterActive).cabWall = 1 Then
						b.Rotate(90 * Math.PI / 180, New Point3D(0, 0, 0), Vector3D.AxisZ)
						b.Translate(pm.BoxMax.X, pm.BoxMin.Y, pm.BoxMax.Z)
						c = New Region(b)
						ps.ExtrudeRemove(c, 100)
					ElseIf cabParameterList(cabParameterActive).cabWall = 2 Then
						b.Rotate(-90 * Math.PI / 180, New Point3D(0, 0, 0), Vector3D.AxisZ)
						b.Translate(pm.BoxMin.X, pm.BoxMin.Y, pm.BoxMax.Z)
						c = New Region(b)
						ps.ExtrudeRemove(c, 100)
					Else
						c = New Region(b)
						ps.ExtrudeRemove(c, 100)
					End If
				ElseIf cabParameterList(cabParameterActive).cabWall = 1 Then
					b.Rotate(90 * Math.PI / 180, New Point3D(0, 0, 0), Vector3D.AxisZ)
					b.Translate(pm.BoxMax.X, pm.BoxMin.Y, pm.BoxMax.Z)
					c = New Region(b)
					ps.ExtrudeRemove(c, 100)
				ElseIf cabParameterList(cabParameterActive).cabWall = 2 Then
					b.Rotate(-90 * Math.PI / 180, New Point3D(0, 0, 0), Vector3D.AxisZ)
					b.Translate(pm.BoxMin.X, pm.BoxMin.Y, pm.BoxMax.Z)
					c = New Region(b)
					ps.ExtrudeRemove(c, 100)
				Else
					b.Rotate(0 * Math.PI / 180, New Point3D(0, 0, 0), Vector3D.AxisZ)
					b.Translate(pm.BoxMin.X, pm.BoxMin.Y, pm.BoxMax.Z)
					c = New Region(b)
					ps.ExtrudeRemove(c, 100)

				End If

				If panelName.StartsWith("front") And openFront = True Then
					ps.Rotate(lastDoorAngle, Vector3D.AxisZ, lastDoorAxis)
					pm.Rotate(lastDoorAngle, Vector3D.AxisZ, lastDoorAxis)
				End If
				edgeTransfer = True

				' Hides the four entities just before the last one in Model1, while the last stays
				' visible. There must be at least five entities, or the index goes negative and
				' throws.
				Model1.Entities(Model1.Entities.Count - 5).Visible = False
				Model1.Entities(Model1.Entities.Count - 4).Visible = False
				Model1.Entities(Model1.Entities.Count - 3).Visible = False
				Model1.Entities(Model1.Entities.Count - 2).Visible = False
			End If
		End If
nextHere:

		Return edgeTransfer

	End Function


End Class
