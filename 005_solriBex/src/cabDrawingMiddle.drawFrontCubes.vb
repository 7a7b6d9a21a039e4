Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot
Imports devDept.Graphics


Partial Module cabDrawingMiddle

    ''' <summary>
    ''' Places the interactive marker cubes for one cabinet front, positioned from the front's left
    ''' X, width, Y, bottom height (ukFront) and height, and, under certain conditions, draws edge
    ''' strips around it. Each cube is named "cubeFront_&lt;area&gt;_&lt;frontC&gt;_&lt;suffix&gt;",
    ''' so every front in an area gets its own set of cubes. The height may first be replaced by the
    ''' linked part's Z length. Which cubes appear depends on the prefix of namefront, and "IDrawer"
    ''' gets a single smaller middle cube.
    ''' </summary>
    Private Sub drawFrontCubes(namefront As String, ByVal posXSFront As Double, ByVal posWidthFront As Double, ByVal posYSFront As Double, ByVal ukFront As Double, ByVal heightFront As Double, ByVal idFrontPartnoPuffers As Integer, partType As Integer, cabAreaidCAprop As Integer, ByVal frontC As Integer)
        Dim openFrontCubePosition As Double = 0

        ' On short fronts the lower and upper cubes move 150 to either side of the centre so they
        ' do not overlap; for example, with a height of 200 they sit at centre-150 and centre+150.
        If heightFront < 300 Then openFrontCubePosition = 150

        ' The index is range-checked before it reads the part list; out-of-range indexes keep the
        ' given height.
        If Not (idFrontPartnoPuffers < 0 Or idFrontPartnoPuffers >= cabParameterList(cabParameterActive).cabPartList.Count) Then
            ' The part's Z length replaces the height only when it is set, the cabinet has no
            ' front frame and the part is not the filling.
            If globalVars.cabParameterList(cabParameterActive).cabPartList(idFrontPartnoPuffers).lengthZprop And Not cabParameterList(cabParameterActive).cabFrontFrame And globalVars.cabParameterList(cabParameterActive).cabPartList(idFrontPartnoPuffers).partName <> nameFilling Then
                heightFront = globalVars.cabParameterList(cabParameterActive).cabPartList(idFrontPartnoPuffers).lengthZprop '// pri puffers vynimka ak vnutro nema front alebo ramcek..
            End If
        End If
        ' The lower (_u) cube at ukFront and the upper (_o) cube at ukFront+height are skipped for
        ' "profile" fronts and for IDrawer. Every cube sits in front of the front, offset by the
        ' part type's thickness plus 10.
        If Mid(namefront, 1, 7) <> "profile" And namefront <> "IDrawer" Then
            TelteDex2017.drawCubeTCFront(posXSFront + posWidthFront / 2 - openFrontCubePosition, posYSFront - globalVars.cabParameterList(cabParameterActive).partType(partType).partTypeThickness - 10, ukFront, 100, 0, 0, Math.PI / 4 * 3, "cubeFront_" & cabAreaidCAprop & "_" & frontC & "_u", cabAreaidCAprop, 0, 0)
            TelteDex2017.drawCubeTCFront(posXSFront + posWidthFront / 2 + openFrontCubePosition, posYSFront - globalVars.cabParameterList(cabParameterActive).partType(partType).partTypeThickness - 10, ukFront + heightFront, 100, 0, 0, -Math.PI / 4, "cubeFront_" & cabAreaidCAprop & "_" & frontC & "_o", cabAreaidCAprop, 0, 0)
        End If

        ' The middle cube sits 50 above half the height, at the horizontal centre. IDrawer uses
        ' size 75 instead of 100 and the suffix "_i_i".
        If namefront <> "IDrawer" Then
            TelteDex2017.drawCubeTCFront(posXSFront + posWidthFront / 2, posYSFront - globalVars.cabParameterList(cabParameterActive).partType(partType).partTypeThickness - 10, ukFront + heightFront / 2 + 50, 100, 0, 0, -Math.PI / 4, "cubeFront_" & cabAreaidCAprop & "_" & frontC & "_m", cabAreaidCAprop, 0, 0) 'stredova non symetric 
        Else
            TelteDex2017.drawCubeTCFront(posXSFront + posWidthFront / 2, posYSFront - globalVars.cabParameterList(cabParameterActive).partType(partType).partTypeThickness - 10, ukFront + heightFront / 2 + 50, 75, 0, 0, -Math.PI / 4, "cubeFront_" & cabAreaidCAprop & "_" & frontC & "_i_i", cabAreaidCAprop, 0, 0) 'stredova non symetric 
        End If

        ' Blind fronts add side cubes at X-100 and X+width-100.
        If Mid(namefront, 1, 5) = "blind" Then
            TelteDex2017.drawCubeTCFront(posXSFront - 100, posYSFront - globalVars.cabParameterList(cabParameterActive).partType(partType).partTypeThickness - 10, ukFront + heightFront / 2 + 50, 100, 0, 0, -Math.PI / 4 * 3, "cubeFront_" & cabAreaidCAprop & "_" & frontC & "_l", cabAreaidCAprop, 0, 0)
            TelteDex2017.drawCubeTCFront(posXSFront + posWidthFront - 100, posYSFront - globalVars.cabParameterList(cabParameterActive).partType(partType).partTypeThickness - 10, ukFront + heightFront / 2 + 50, 100, 0, 0, Math.PI / 4, "cubeFront_" & cabAreaidCAprop & "_" & frontC & "_r", cabAreaidCAprop, 0, 0)

        End If
        '// hrana
        If cabMath.checkVersionOK(202330) And TelteDex2017.MetroTabItem6.Checked And isProVersion And namefront <> "IDrawer" Then
            ' The strips are 15 thick and sit 1 in front of the front. The two horizontal strips
            ' span the width and the two vertical strips span the height.
            Dim lengthFE As Integer = 15
            TelteDex2017.drawCubeTCFrontEdge(posXSFront, posYSFront - 1, ukFront + lengthFE, posWidthFront, lengthFE, 0, 0, 0, "cubeFront_" & cabAreaidCAprop & "_" & frontC & "_edgeL", cabAreaidCAprop, 0, partType, globalVars.cabParameterList(cabParameterActive).cabPartList(idFrontPartnoPuffers).idPartStr, 0)
            TelteDex2017.drawCubeTCFrontEdge(posXSFront, posYSFront - 1, ukFront + heightFront, lengthFE, heightFront, 0, 0, 0, "cubeFront_" & cabAreaidCAprop & "_" & frontC & "_edgeF", cabAreaidCAprop, 0, partType, globalVars.cabParameterList(cabParameterActive).cabPartList(idFrontPartnoPuffers).idPartStr, 0)
            TelteDex2017.drawCubeTCFrontEdge(posXSFront, posYSFront - 1, ukFront + heightFront, posWidthFront, lengthFE, 0, 0, 0, "cubeFront_" & cabAreaidCAprop & "_" & frontC & "_edgeR", cabAreaidCAprop, 0, partType, globalVars.cabParameterList(cabParameterActive).cabPartList(idFrontPartnoPuffers).idPartStr, 0)
            TelteDex2017.drawCubeTCFrontEdge(posXSFront + posWidthFront - lengthFE, posYSFront - 1, ukFront + heightFront, lengthFE, heightFront, 0, 0, 0, "cubeFront_" & cabAreaidCAprop & "_" & frontC & "_edgeB", cabAreaidCAprop, 0, partType, globalVars.cabParameterList(cabParameterActive).cabPartList(idFrontPartnoPuffers).idPartStr, 0)
        End If
    End Sub


End Module
