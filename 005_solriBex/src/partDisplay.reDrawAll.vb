Partial Public Class partDisplay

    ''' <summary>
    ''' Draws the shown board again, with every part of the active cabinet that shares its CAD id,
    ''' as the option handlers of this window do.
    ''' </summary>
    Public Sub reDrawAll(partIN As cabParts)
        Dim partListDraw As List(Of cabParts) = cabParameterList(cabParameterActive).cabPartList.Where(Function(o) o.idPartCAD = partIN.idPartCAD).ToList()
        drawPart(partListDraw, 0)
    End Sub

    ' The part a contour is applied to (fillPolygonDXF) is the shown part.
    Private ReadOnly Property partName As String
        Get
            Return partCNC.partName
        End Get
    End Property
    Private ReadOnly Property idPartStr As String
        Get
            Return partCNC.idPartStr
        End Get
    End Property
    Private ReadOnly Property partOrientation As String
        Get
            Return partCNC.partOrientation
        End Get
    End Property
    Private ReadOnly Property idParentAreaprop As Integer
        Get
            Return partCNC.idParentAreaprop
        End Get
    End Property

    ''' <summary>
    ''' Cutouts whose line was removed from the cutout list (ListViewEx1) are dropped from the part.
    ''' </summary>
    Private Function removeCutouts(c As cabParts.Cutout) As Boolean
        For Each item As ListViewItem In ListViewEx1.Items
            If item.Text = c.cutoutString Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' Writes the machining programs of one part into cncOutPath, named after its part-list ID and
    ''' name: HOP or MPR top and bottom files, or the tccnc layouts (top, bottom, and horizontal
    ''' drillings when they go into a file of their own), as INI CNC/Export says. The programs kept
    ''' are recorded in the part list's CNC columns 32 (top), 33 (bottom) and 34 (horizontal), with
    ''' their full path, where the part-list exports and the single-part copy read them.
    ''' </summary>
    Private Sub writeTopBottom(partDefIN As cabParts, firstPart As Boolean, lastPart As Boolean, newCabinet As Boolean)
        If Not System.IO.Directory.Exists(cncOutPath) Then
            Try
                System.IO.Directory.CreateDirectory(cncOutPath)
            Catch ex As Exception
                Exit Sub
            End Try
        End If
        Dim baseName As String = cncOutPath & "\" & cabMath.removeSpecialCharacters(partDefIN.partListArray(36) & "_" & partDefIN.partName)
        ' tcCNC sets these to the files it keeps ("" for an empty one it deletes).
        outPathTop = "" : outPathBottom = "" : outPathHDrill = ""
        Select Case UCase(INI.Lesen("CNC", "Export", iniTelteDex))
            Case "HOP"
                outPathTop = baseName & ".hop" : outPathBottom = baseName & "_B.hop"
                hops.writeTop(outPathTop)
                hops.writeBottom(outPathBottom)
            Case "MPR"
                outPathTop = baseName & ".mpr" : outPathBottom = baseName & "_B.mpr"
                mpr.writeTop(outPathTop)
                mpr.writeBottom(outPathBottom)
            Case Else
                writeCNCTop(baseName)
                writeCNCBottom(baseName & "_B")
                If UCase(INI.Lesen("CNC", "HDrillInOwnFile", iniTelteDex)) = "TRUE" Then writeCNCHDrill(baseName & "_H")
        End Select
        partDefIN.partListArray(32) = outPathTop
        partDefIN.partListArray(33) = outPathBottom
        partDefIN.partListArray(34) = outPathHDrill
    End Sub
End Class
