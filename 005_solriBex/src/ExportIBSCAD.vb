' Exports cabinet parts to a Gcad drawing as lofted solids. exportIBSCAD attaches to a running
' Gcad application or starts one, then picks the active document and keeps both in module fields
' that createLoftFormTuB relies on. For each qualifying part, createLoftFormTuB draws two closed
' 3D polylines from the part's point lists and lofts them with a command-line call. It then waits
' for the solid to appear, deletes both outlines and puts the solid on a layer named after the
' part.
Imports GcadVbaLib

Module ExportIBSCAD

    Dim CADApp As GcadVbaLib.GcadApplication
    Dim CADDoc As GcadVbaLib.GcadDocument

    Sub exportIBSCAD()

        Try
            ' GetObject raises when no instance is running, and the catch then starts a new one.
            CADApp = GetObject(, "Gcad.Application")
        Catch ex As Exception
            Dim exceptionMessage As String = ex.Message
            Err.Clear()
            CADApp = CreateObject("Gcad.Application")
        End Try

        CADApp.Visible = True

        Try
            ' If ActiveDocument cannot be read, a new document is added, and it becomes the active
            ' one.
            CADDoc = CADApp.ActiveDocument
        Catch ex As Exception
            CADApp.Documents.Add()
            CADDoc = CADApp.ActiveDocument
        End Try

        Dim idPoly As Integer = 0

        ' Both bounds are inclusive, so cabinets 0 through maxCab are visited.
        For i = 0 To globalVars.maxCab
            For Each part As cabParts In globalVars.cabParameterList(i).cabPartList
                If part.partPolygonBottom IsNot Nothing AndAlso part.partPolygonBottom.Count > 2 Then

                    ' The layer name is the trimmed second entry of the part's list array.
                    createLoftFormTuB(part.partPolygonTop, part.partPolygonBottom, idPoly, part.partListArray(1).Trim)
                    idPoly += 1

                End If

            Next
        Next

        Exit Sub
    End Sub

    Private Sub createLoftFormTuB(polyB As List(Of vec3DTC), polyT As List(Of vec3DTC), idPoly As Integer, layerName As String)

        ' Both outlines need the same nonzero point count.
        If polyB.Count <> polyT.Count Or polyB.Count = 0 Then
            Exit Sub
        End If

        layerName = cabMath.removeSpecialCharacters(layerName)

        Dim c0 As Gcad3DPolyline
        Dim c2 As Gcad3DPolyline
        ' Each array holds x, y and z for the first Count-1 points. With 5 points, indices run 0
        ' to 11, which is 12 doubles for 4 points; the loop skips the last point.
        Dim pts3d0(0 To 2 + 3 * (polyT.Count - 2)) As Double
        Dim pts3d2(0 To 2 + 3 * (polyB.Count - 2)) As Double
        Dim k As Integer = 0

        For i = 0 To polyT.Count - 2
            k = 3 * i
            pts3d0(k) = polyT(i).x
            pts3d0(k + 1) = polyT(i).y
            pts3d0(k + 2) = polyT(i).z
            pts3d2(k) = polyB(i).x
            pts3d2(k + 1) = polyB(i).y
            pts3d2(k + 2) = polyB(i).z
        Next
        c0 = CADDoc.ModelSpace.Add3DPoly(pts3d0)
        c0.Closed = True
        k = CADDoc.ModelSpace.Count - 1
        c2 = CADDoc.ModelSpace.Add3DPoly(pts3d2)
        c2.Closed = True
        ' After the second polyline is added, k is its model space index, so the loft result is
        ' looked for at k+1.
        k = CADDoc.ModelSpace.Count - 1

        ' Both outlines are passed to the loft command by handle, and the two empty strings close
        ' its prompts.
        CADDoc.SendCommand($"(command ""{"_.loft"}"" (handent ""{c0.Handle.ToString}"") (handent ""{c2.Handle.ToString}"") ""{""}"" ""{""}"") ")

        Dim ix As Integer = 0
        ' The busy loop only spends time, letting the sent command run before polling starts.
        For x = 0 To 10000000
            ix += 1
        Next

        Dim loftSolid As Object = Nothing
        Dim cad3DPLine0Delete As Boolean = False
        Dim cad3DPLine2Delete As Boolean = False
        Dim timeStart As Date = Now
        ' The outlines are deleted only once the loft solid exists; delete is retried for up to
        ' two seconds; after that any outline not yet deleted stays.
        While Not ((cad3DPLine0Delete And cad3DPLine2Delete) Or Now.AddSeconds(-2) > timeStart)
            Try
                ' Errors raised while the command is still working are swallowed, and the loop
                ' tries again.
                If loftSolid Is Nothing AndAlso CADDoc.ModelSpace.Count > k + 1 Then
                    loftSolid = CADDoc.ModelSpace.Item(k + 1)
                End If
                If loftSolid IsNot Nothing Then
                    If Not cad3DPLine2Delete Then
                        c2.Delete()
                        cad3DPLine2Delete = True
                    End If
                    If Not cad3DPLine0Delete Then
                        c0.Delete()
                        cad3DPLine0Delete = True
                    End If
                End If
            Catch ex As Exception

            End Try
        End While

        ' Layers
        Dim lay0 As Integer = 0
        ' Layers are matched by exact name, and a new one is added when none matches.
        For Each l As GcadLayer In CADDoc.Layers
            If l.Name = layerName Then
                lay0 = 1
                Exit For
            End If
        Next
        If lay0 = 0 Then
            CADDoc.Layers.Add(layerName)
        End If
        ' Takes the model space item added after the outlines as the loft solid, when it exists.
        If loftSolid IsNot Nothing Then
            loftSolid.Layer = layerName
        End If

    End Sub
End Module
