' Builds a 3D screw clip solid for the active cabinet and records the holes it needs on a given
' part, in two variants with the same geometry. Each sub loads hole sizes from the INI file and
' traces the clip's front plate outline in the XZ plane. It places that plate, turning it 180
' degrees about Y when rotate is 180, and extrudes it. It then fuses a left and a rear flange onto
' the plate with ExtrudeAdd and adds the result to TelteDex2017.Model1. Drillings are appended to
' cabPartList(partIDFix) and a hardware row is registered through addHWtoPartList. Both subs read
' shared state (cabParameterActive, nameBoxTyp, diffToPalette, startBox, openFront), which must be
' set before either is called.
Imports devDept
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Partial Module boxDrawing

    ''' <summary>
    ''' posXF, posYF and posZF place the clip, and rotate selects the turned layout only when it is
    ''' exactly 180. partIDFix indexes the part that receives the drillings. isBack selects back
    ''' placement when 1 and front placement when 0.
    ''' </summary>
    Public Sub drawScrewClipS(posXF As Double, posYF As Double, posZF As Double, rotate As Double, partIDFix As Integer, isBack As Integer)
        Dim mySolid As Solid
        Dim myCurve As CompositeCurve
        Dim myRegion As Region
        Dim myList As New List(Of ICurve)
        Dim myNature As Integer = 1


        ' boerung is the thickness of partType(7). depthFront is the first area's posXprop minus
        ' that thickness, and it only shifts drilling X positions in the turned case, because the
        ' other branch resets it to 0.
        Dim boerung As Double = cabParameterList(cabParameterActive).partType(7).partTypeThickness
        Dim depthFront = cabParameterList(cabParameterActive).cabAreaList(0).posXprop - cabParameterList(cabParameterActive).partType(7).partTypeThickness

        ' These are the fixed clip size and the default hole sizes; the C1, C2 and C3 pairs can be
        ' overridden from the INI file below.
        Dim len As Double = 107
        Dim width As Double = 40
        Dim diaC1 As Double = 3
        Dim depthC1 As Double = 8
        Dim diaC2 As Double = 10
        Dim depthC2 As Double = 4.5
        Dim diaC3 As Double = 10
        Dim depthC3 As Double = 8
        ' Each key is parsed with Val, and a positive value replaces the default. Otherwise the
        ' default is written back with commas turned into dots, because Val only accepts a dot as
        ' decimal separator. On a comma-locale system 4.5 prints as "4,5", which Val would later
        ' read as 4.
        If Val(INI.Lesen("Box", "dia_ScrewClipS", iniTelteDex)) > 0 Then
            diaC1 = Val(INI.Lesen("Box", "dia_ScrewClipS", iniTelteDex))
        Else
            INI.Schreiben("Box", "dia_ScrewClipS", Replace(diaC1.ToString, ",", "."), iniTelteDex)
        End If
        If Val(INI.Lesen("Box", "depth_ScrewClipS", iniTelteDex)) > 0 Then
            depthC1 = Val(INI.Lesen("Box", "depth_ScrewClipS", iniTelteDex))
        Else
            INI.Schreiben("Box", "depth_ScrewClipS", Replace(depthC1.ToString, ",", "."), iniTelteDex)
        End If
        If Val(INI.Lesen("Box", "dia_ScrewClipS1", iniTelteDex)) > 0 Then
            diaC2 = Val(INI.Lesen("Box", "dia_ScrewClipS1", iniTelteDex))
        Else
            INI.Schreiben("Box", "dia_ScrewClipS1", Replace(diaC2.ToString, ",", "."), iniTelteDex)
        End If
        If Val(INI.Lesen("Box", "depth_ScrewClipS1", iniTelteDex)) > 0 Then
            depthC2 = Val(INI.Lesen("Box", "depth_ScrewClipS1", iniTelteDex))
        Else
            INI.Schreiben("Box", "depth_ScrewClipS1", Replace(depthC2.ToString, ",", "."), iniTelteDex)
        End If
        If Val(INI.Lesen("Box", "dia_ScrewClipS2", iniTelteDex)) > 0 Then
            diaC3 = Val(INI.Lesen("Box", "dia_ScrewClipS2", iniTelteDex))
        Else
            INI.Schreiben("Box", "dia_ScrewClipS2", Replace(diaC3.ToString, ",", "."), iniTelteDex)
        End If
        If Val(INI.Lesen("Box", "depth_ScrewClipS2", iniTelteDex)) > 0 Then
            depthC3 = Val(INI.Lesen("Box", "depth_ScrewClipS2", iniTelteDex))
        Else
            INI.Schreiben("Box", "depth_ScrewClipS2", Replace(depthC3.ToString, ",", "."), iniTelteDex)
        End If
        ' diff raises the clip per box type; for any other name it keeps the Double default of 0.
        Dim diff As Double
        If nameBoxTyp = "SMART" Or nameBoxTyp = "ECO" Then
            diff = 1

        ElseIf nameBoxTyp = "PREMIUM" Then
            diff = 2.5
        End If


        ' These are the dimensions of the zigzag notch cut into the plate's far end.
        Dim depSlit As Double = 11
        Dim smallDepth As Double = 15
        Dim bottomCut As Double = 9
        Dim topCut As Double = 10

        'Draw Front
        myList.Add(New Line(0, 0, 0, len, 0, 0))
        ' With len 107 and width 40, the outline rises to z 17.5 and zigzags inward through
        ' (102,17.5), (96,7.5), (92,8.5), (96,20), (92,31.5), (96,32.5) and (102,22.5). It leaves
        ' the notch at z 22.5 and then closes along the top and left edges.
        myList.Add(New Line(len, 0, 0, len, 0, (width - 5) / 2))
        myList.Add(New Line(len, 0, (width - 5) / 2, len - 5, 0, (width - 5) / 2))
        myList.Add(New Line(len - 5, 0, (width - 5) / 2, len - depSlit, 0, (width - 5) / 2 - topCut))
        myList.Add(New Line(len - depSlit, 0, (width - 5) / 2 - topCut, len - smallDepth, 0, (width - 5) / 2 - bottomCut))
        myList.Add(New Line(len - smallDepth, 0, (width - 5) / 2 - bottomCut, len - depSlit, 0, (width - 0) / 2 - 0))
        myList.Add(New Line(len - depSlit, 0, (width - 0) / 2 - 0, len - smallDepth, 0, (width + 5) / 2 + bottomCut))
        myList.Add(New Line(len - smallDepth, 0, (width + 5) / 2 + bottomCut, len - depSlit, 0, (width + 5) / 2 + topCut))
        myList.Add(New Line(len - depSlit, 0, (width + 5) / 2 + topCut, len - 5, 0, (width + 5) / 2))
        myList.Add(New Line(len - 5, 0, (width + 5) / 2, len, 0, (width + 5) / 2))
        myList.Add(New Line(len, 0, (width + 5) / 2, len, 0, width))
        myList.Add(New Line(len, 0, width, 0, 0, width))
        myList.Add(New Line(0, 0, width, 0, 0, 0))

        ' screw1, screw3, screw4 and screw6C2 are X offsets along the clip; screw2, screw5C3 and
        ' screw7C1 are Z distances measured down from posZF.
        Dim name1 As String = "Clip"
        Dim screw1 As Double = 51.5
        Dim screw2 As Double = 31.5
        Dim screw3 As Double = 94.5
        Dim screw4 As Double = 67
        Dim screw5C3 As Double = 17
        Dim screw6C2 As Double = 67
        Dim screw7C1 As Double = 42

        myCurve = New CompositeCurve(myList)
        myRegion = New Region(myCurve)
        ' Turning by pi about Y maps local (x, z) to (-x, -z), and the shift by (posXF, 0, width)
        ' turns that into (posXF - x, width - z). The plate therefore runs back from posXF with an
        ' unchanged Z span, and hole offsets are mirrored the same way, e.g. screw1 becomes posXF
        ' - 51.5. In the other branch the outline itself is not moved by posXF; only the hole X
        ' values are.
        If rotate = 180 Then
            myRegion.Rotate(Math.PI, New Geometry.Vector3D(0, 1, 0))
            myRegion.Translate(New Geometry.Vector3D(posXF, 0, width))
            screw1 = posXF - screw1
            screw3 = posXF - screw3
            screw4 = posXF - screw4
            screw6C2 = posXF - screw6C2
        Else
            screw1 = posXF + screw1
            screw3 = posXF + screw3
            screw4 = posXF + screw4
            screw6C2 = posXF + screw6C2
            depthFront = 0
        End If

        ' Comparing the Integer with False tests for 0, so only front clips are moved 1 unit
        ' toward -Y.
        If isBack = False Then
            myRegion.Translate(New Geometry.Vector3D(0, -1, 0))
        End If

        ' This placement is shared by all three pieces. Z puts the plate's lower edge at posZF -
        ' width + diff - 20; for example, SMART with posZF 100 gives 100 - 40 + 1 - 20 = 41, so
        ' the plate spans Z 41 to 81.
        myRegion.Translate(New Geometry.Vector3D(diffToPalette, posYF, posZF - width + diff - 20))

        ' The plate is extruded as a mesh and converted to a Solid so the flanges can be fused
        ' onto it with ExtrudeAdd.
        mySolid = myRegion.ExtrudeAsMesh(-1, 1, myNature).ConvertToSolid


        'Draw Left
        myList.Clear()
        ' The left flange is a rectangle from x -1 to 40 over the full width. Back clips raise it
        ' 2 in Y, so the -2 extrusion covers local y 2 down to 0 instead of 0 down to -2.
        myList.Add(New Line(-1, 0, 0, 40, 0, 0))
        myList.Add(New Line(40, 0, 0, 40, 0, width))
        myList.Add(New Line(40, 0, width, -1, 0, width))
        myList.Add(New Line(-1, 0, width, -1, 0, 0))

        myCurve = New CompositeCurve(myList)
        myRegion = New Region(myCurve)
        If isBack = 1 Then
            myRegion.Translate(New Geometry.Vector3D(0, 2, 0))
        End If

        If rotate = 180 Then
            myRegion.Rotate(Math.PI, New Geometry.Vector3D(0, 1, 0))
            myRegion.Translate(New Geometry.Vector3D(posXF, 0, width))
        End If
        myRegion.Translate(New Geometry.Vector3D(diffToPalette, posYF, posZF - width + diff - 20))

        mySolid.ExtrudeAdd(myRegion, New Geometry.Vector3D(0, -2, 0), 0.1)

        'Draw Rear
        myList.Clear()
        ' The rear flange lies in the YZ plane at x 0 and is 40 deep in Y. Back clips move it by
        ' -39, so it spans local y -39 to 1 rather than 0 to 40.
        myList.Add(New Line(0, 0, 0, 0, 40, 0))
        myList.Add(New Line(0, 40, 0, 0, 40, width))
        myList.Add(New Line(0, 40, width, 0, 0, width))
        myList.Add(New Line(0, 0, width, 0, 0, 0))

        myCurve = New CompositeCurve(myList)
        myRegion = New Region(myCurve)
        If isBack = 1 Then
            myRegion.Translate(New Geometry.Vector3D(0, -39, 0))
        End If

        If rotate = 180 Then
            myRegion.Rotate(Math.PI, New Geometry.Vector3D(0, 1, 0))
            ' The extra +1 starts the turned flange at posXF + 1 before the common shift, so the
            ' 1-unit extrusion toward -X fills posXF to posXF + 1. That sits just past the turned
            ' plate's end, as -1 to 0 does in the unturned case.
            myRegion.Translate(New Geometry.Vector3D(posXF + 1, 0, width))
        End If
        myRegion.Translate(New Geometry.Vector3D(diffToPalette, posYF - 1, posZF - width + diff - 20))

        mySolid.ExtrudeAdd(myRegion, New Geometry.Vector3D(-1, 0, 0), 0.1)


        ' This is the final Y adjustment of the whole solid: back clips move by the part thickness
        ' boerung, and front clips by -diffToPalette.
        If isBack = 1 Then
            mySolid.Translate(New Geometry.Vector3D(0, boerung, 0))
        Else
            mySolid.Translate(New Geometry.Vector3D(0, -diffToPalette, 0))
        End If

        ' A hidden solid is still added to the model below.
        If startBox = True And openFront = True Then
            mySolid.Visible = False
        End If

        TelteDex2017.Model1.Entities.Add(mySolid, 0, Color.LightSlateGray)
        If isBack = 1 Then
            ' Back holes start at y -diffToPalette, run toward -Y by their depth and carry code
            ' 1001. Front holes start at posYF - diffToPalette, run toward +Y and carry code 1000.
            ' Both C1 holes sit at Z posZF - 31.5, the C2 hole at posZF - 17 and the C3 hole at
            ' posZF - 42.
            Dim y1 As Double = -diffToPalette
            cabParameterList(cabParameterActive).cabPartList(partIDFix).partDrillings.Add(New cabParts.Drilling(screw1 + depthFront, y1, posZF - screw2, screw1 + depthFront, y1 - depthC1, posZF - screw2, diaC1, depthC1, name1, 1001))
            cabParameterList(cabParameterActive).cabPartList(partIDFix).partDrillings.Add(New cabParts.Drilling(screw3 + depthFront, y1, posZF - screw2, screw3 + depthFront, y1 - depthC1, posZF - screw2, diaC1, depthC1, name1, 1001))
            cabParameterList(cabParameterActive).cabPartList(partIDFix).partDrillings.Add(New cabParts.Drilling(screw4 + depthFront, y1, posZF - screw5C3, screw4 + depthFront, y1 - depthC2, posZF - screw5C3, diaC2, depthC2, name1, 1001))
            cabParameterList(cabParameterActive).cabPartList(partIDFix).partDrillings.Add(New cabParts.Drilling(screw6C2 + depthFront, y1, posZF - screw7C1, screw6C2 + depthFront, y1 - depthC3, posZF - screw7C1, diaC3, depthC3, name1, 1001))
        Else
            Dim y2 As Double = posYF - diffToPalette
            cabParameterList(cabParameterActive).cabPartList(partIDFix).partDrillings.Add(New cabParts.Drilling(screw1 + depthFront, y2, posZF - screw2, screw1 + depthFront, y2 + depthC1, posZF - screw2, diaC1, depthC1, name1, 1000))
            cabParameterList(cabParameterActive).cabPartList(partIDFix).partDrillings.Add(New cabParts.Drilling(screw3 + depthFront, y2, posZF - screw2, screw3 + depthFront, y2 + depthC1, posZF - screw2, diaC1, depthC1, name1, 1000))
            cabParameterList(cabParameterActive).cabPartList(partIDFix).partDrillings.Add(New cabParts.Drilling(screw4 + depthFront, y2, posZF - screw5C3, screw4 + depthFront, y2 + depthC2, posZF - screw5C3, diaC2, depthC2, name1, 1000))
            cabParameterList(cabParameterActive).cabPartList(partIDFix).partDrillings.Add(New cabParts.Drilling(screw6C2 + depthFront, y2, posZF - screw7C1, screw6C2 + depthFront, y2 + depthC3, posZF - screw7C1, diaC3, depthC3, name1, 1000))
        End If
        ' The three assignments after this call write to whatever entry is last in cabPartList, so
        ' they must stay directly after addHWtoPartList. Separately, partListArray(7) of the fixed
        ' part is tagged with the clip type.
        addHWtoPartList("ScrewClipS", "0", "", 0, "", False)
        cabParameterList(cabParameterActive).cabPartList(partIDFix).partListArray(7) = "ScrewClipS"
        cabParameterList(cabParameterActive).cabPartList.Last.partListArray(2) = "1"   'Plaatmateriaal verbruikt
        cabParameterList(cabParameterActive).cabPartList.Last.partListArray(3) = "1"   'Orientatie plaat
        cabParameterList(cabParameterActive).cabPartList.Last.partListArray(4) = "1"   'Oppervlakte plaatmateriaal

    End Sub
    ''' <summary>
    ''' Uses the same clip geometry and placement as drawScrewClipS, but records only two holes of
    ''' one size at Z posZF - 30.
    ''' </summary>
    Public Sub drawScrewClipH(posXF As Double, posYF As Double, posZF As Double, rotate As Double, partIDFix As Integer, isBack As Integer)
        Dim mySolid As Solid
        Dim myCurve As CompositeCurve
        Dim myRegion As Region
        Dim myList As New List(Of ICurve)
        Dim myNature As Integer = 1


        Dim boerung As Double = cabParameterList(cabParameterActive).partType(7).partTypeThickness
        Dim depthFront = cabParameterList(cabParameterActive).cabAreaList(0).posXprop - cabParameterList(cabParameterActive).partType(7).partTypeThickness

        Dim len As Double = 107
        Dim width As Double = 40
        Dim diaC1 As Double = 6.2
        ' The default hole depth equals boerung, the partType(7) thickness.
        Dim depthC1 As Double = boerung
        If Val(INI.Lesen("Box", "dia_ScrewClipH", iniTelteDex)) > 0 Then
            diaC1 = Val(INI.Lesen("Box", "dia_ScrewClipH", iniTelteDex))
        Else
            INI.Schreiben("Box", "dia_ScrewClipH", Replace(diaC1.ToString, ",", "."), iniTelteDex)
        End If
        ' Unlike the other keys, this one needs a value above 1. A stored 0.5 is ignored and
        ' overwritten with the current boerung, which can differ between cabinets.
        If Val(INI.Lesen("Box", "depth_ScrewClipH", iniTelteDex)) > 1 Then
            depthC1 = Val(INI.Lesen("Box", "depth_ScrewClipH", iniTelteDex))
        Else
            INI.Schreiben("Box", "depth_ScrewClipH", Replace(depthC1.ToString, ",", "."), iniTelteDex)
        End If

        Dim diff As Double
        If nameBoxTyp = "SMART" Or nameBoxTyp = "ECO" Then
            diff = 1

        ElseIf nameBoxTyp = "PREMIUM" Then
            diff = 2.5
        End If

        Dim depSlit As Double = 11
        Dim smallDepth As Double = 15
        Dim bottomCut As Double = 9
        Dim topCut As Double = 10

        'Draw Front
        myList.Add(New Line(0, 0, 0, len, 0, 0))
        ' This is the same notched outline as the S clip, with the same worked points.
        myList.Add(New Line(len, 0, 0, len, 0, (width - 5) / 2))
        myList.Add(New Line(len, 0, (width - 5) / 2, len - 5, 0, (width - 5) / 2))
        myList.Add(New Line(len - 5, 0, (width - 5) / 2, len - depSlit, 0, (width - 5) / 2 - topCut))
        myList.Add(New Line(len - depSlit, 0, (width - 5) / 2 - topCut, len - smallDepth, 0, (width - 5) / 2 - bottomCut))
        myList.Add(New Line(len - smallDepth, 0, (width - 5) / 2 - bottomCut, len - depSlit, 0, (width - 0) / 2 - 0))
        myList.Add(New Line(len - depSlit, 0, (width - 0) / 2 - 0, len - smallDepth, 0, (width + 5) / 2 + bottomCut))
        myList.Add(New Line(len - smallDepth, 0, (width + 5) / 2 + bottomCut, len - depSlit, 0, (width + 5) / 2 + topCut))
        myList.Add(New Line(len - depSlit, 0, (width + 5) / 2 + topCut, len - 5, 0, (width + 5) / 2))
        myList.Add(New Line(len - 5, 0, (width + 5) / 2, len, 0, (width + 5) / 2))
        myList.Add(New Line(len, 0, (width + 5) / 2, len, 0, width))
        myList.Add(New Line(len, 0, width, 0, 0, width))
        myList.Add(New Line(0, 0, width, 0, 0, 0))

        Dim name1 As String = "Clip"
        Dim screw1 As Double = 51.5
        Dim screw2 As Double = 30
        Dim screw3 As Double = 94.5

        myCurve = New CompositeCurve(myList)
        myRegion = New Region(myCurve)
        ' Applies the same turning as the S clip to just two hole offsets.
        If rotate = 180 Then
            myRegion.Rotate(Math.PI, New Geometry.Vector3D(0, 1, 0))
            myRegion.Translate(New Geometry.Vector3D(posXF, 0, width))
            screw1 = posXF - screw1
            screw3 = posXF - screw3
        Else
            screw1 = posXF + screw1
            screw3 = posXF + screw3
            depthFront = 0
        End If

        ' Comparing the Integer with False tests for 0, so only front clips are moved 1 unit
        ' toward -Y.
        If isBack = False Then
            myRegion.Translate(New Geometry.Vector3D(0, -1, 0))
        End If

        myRegion.Translate(New Geometry.Vector3D(diffToPalette, posYF, posZF - width + diff - 20))

        mySolid = myRegion.ExtrudeAsMesh(-1, 1, myNature).ConvertToSolid


        'Draw Left
        myList.Clear()
        ' The left flange follows the same rules as in the S clip, including the 2-unit raise for
        ' back clips.
        myList.Add(New Line(-1, 0, 0, 40, 0, 0))
        myList.Add(New Line(40, 0, 0, 40, 0, width))
        myList.Add(New Line(40, 0, width, -1, 0, width))
        myList.Add(New Line(-1, 0, width, -1, 0, 0))

        myCurve = New CompositeCurve(myList)
        myRegion = New Region(myCurve)
        If isBack = 1 Then
            myRegion.Translate(New Geometry.Vector3D(0, 2, 0))
        End If

        If rotate = 180 Then
            myRegion.Rotate(Math.PI, New Geometry.Vector3D(0, 1, 0))
            myRegion.Translate(New Geometry.Vector3D(posXF, 0, width))
        End If
        myRegion.Translate(New Geometry.Vector3D(diffToPalette, posYF, posZF - width + diff - 20))

        mySolid.ExtrudeAdd(myRegion, New Geometry.Vector3D(0, -2, 0), 0.1)

        'Draw Rear
        myList.Clear()
        ' The rear flange follows the same rules as in the S clip, including the -39 shift for
        ' back clips and the +1 offset when turned.
        myList.Add(New Line(0, 0, 0, 0, 40, 0))
        myList.Add(New Line(0, 40, 0, 0, 40, width))
        myList.Add(New Line(0, 40, width, 0, 0, width))
        myList.Add(New Line(0, 0, width, 0, 0, 0))

        myCurve = New CompositeCurve(myList)
        myRegion = New Region(myCurve)
        If isBack = 1 Then
            myRegion.Translate(New Geometry.Vector3D(0, -39, 0))
        End If

        If rotate = 180 Then
            myRegion.Rotate(Math.PI, New Geometry.Vector3D(0, 1, 0))
            myRegion.Translate(New Geometry.Vector3D(posXF + 1, 0, width))
        End If

        myRegion.Translate(New Geometry.Vector3D(diffToPalette, posYF - 1, posZF - width + diff - 20))

        mySolid.ExtrudeAdd(myRegion, New Geometry.Vector3D(-1, 0, 0), 0.1)


        ' Applies the same final Y shift as the S clip: boerung for back clips and -diffToPalette
        ' for front clips.
        If isBack = 1 Then
            mySolid.Translate(New Geometry.Vector3D(0, boerung, 0))
        Else
            mySolid.Translate(New Geometry.Vector3D(0, -diffToPalette, 0))
        End If

        If startBox = True And openFront = True Then
            mySolid.Visible = False
        End If
        TelteDex2017.Model1.Entities.Add(mySolid, 0, Color.LightSlateGray)
        ' Hole direction and side codes match the S clip. Both holes sit at posZF - 30, at X
        ' offsets 51.5 and 94.5.
        If isBack = 1 Then
            Dim y1 As Double = -diffToPalette
            cabParameterList(cabParameterActive).cabPartList(partIDFix).partDrillings.Add(New cabParts.Drilling(screw1 + depthFront, y1, posZF - screw2, screw1 + depthFront, y1 - depthC1, posZF - screw2, diaC1, depthC1, name1, 1001))
            cabParameterList(cabParameterActive).cabPartList(partIDFix).partDrillings.Add(New cabParts.Drilling(screw3 + depthFront, y1, posZF - screw2, screw3 + depthFront, y1 - depthC1, posZF - screw2, diaC1, depthC1, name1, 1001))
        Else
            Dim y2 As Double = posYF - diffToPalette
            cabParameterList(cabParameterActive).cabPartList(partIDFix).partDrillings.Add(New cabParts.Drilling(screw1 + depthFront, y2, posZF - screw2, screw1 + depthFront, y2 + depthC1, posZF - screw2, diaC1, depthC1, name1, 1000))
            cabParameterList(cabParameterActive).cabPartList(partIDFix).partDrillings.Add(New cabParts.Drilling(screw3 + depthFront, y2, posZF - screw2, screw3 + depthFront, y2 + depthC1, posZF - screw2, diaC1, depthC1, name1, 1000))
        End If

        ' The three following assignments target the last cabPartList entry, so they must run
        ' right after this call.
        addHWtoPartList("ScrewClipH", "0", "", 0, "", False)
        cabParameterList(cabParameterActive).cabPartList(partIDFix).partListArray(7) = "ScrewClipH"
        cabParameterList(cabParameterActive).cabPartList.Last.partListArray(2) = "1"   'Plaatmateriaal verbruikt
        cabParameterList(cabParameterActive).cabPartList.Last.partListArray(3) = "1"   'Orientatie plaat
        cabParameterList(cabParameterActive).cabPartList.Last.partListArray(4) = "1"   'Oppervlakte plaatmateriaal

    End Sub
End Module
