' Builds two kinds of clip hardware as Eyeshot solids, adds them to the shared model, and records
' them in the active cabinet's part list. Both routines assemble the clip from the same three
' pieces: a notched 107×40 profile plate in the XZ plane, a 41×40 plate swept 2 units along −Y,
' and a 40×40 plate in the YZ plane swept 1 unit along −X. A rotate of 180 mirrors every piece,
' and isBack picks the Y offsets. drawScrewClip also adds two drillings to the part at partIDFix.
' Both read and seed INI keys and rely on module state such as nameBoxTyp, diffToPalette, startBox
' and openFront.
Imports devDept.Geometry
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports System.Math
Imports System
Imports System.Collections.Generic
Imports System.Linq
Imports devDept.Eyeshot.Translators
Imports devDept.Graphics
Imports devDept.Serialization
Imports devDept.Eyeshot.Labels

Partial Module boxDrawing

#Region "Clip"

    ''' <summary>
    ''' Draws a Z-clip. Any partIDFix below zero skips the part-list bookkeeping at the end, so
    ''' callers with no owning part can pass -1. Only rotate = 180.0 exactly counts as mirrored, and
    ''' only isBack = 1 or 0 are tested; other values take the non-back paths in some branches and
    ''' neither path in others.
    ''' </summary>
    Public Sub drawZClip(posXF As Double, posYF As Double, posZF As Double, rotate As Double, partIDFix As Integer, isBack As Integer)

        Dim crvContour As devDept.Eyeshot.Entities.CompositeCurve
        Dim region As devDept.Eyeshot.Entities.Region
        Dim vectorList As List(Of devDept.Eyeshot.Entities.ICurve) = New List(Of devDept.Eyeshot.Entities.ICurve)()
        Dim extrudeRegion As Solid

        Dim natType As Integer = 1
        ' Thickness of partType(7) in the active cabinet parameters. It is the final Y shift for
        ' back clips and also the suffix of the hardware name.
        Dim backOffset As Double = globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThickness
        Dim sideOffset As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posXprop
        Dim partLength As Double = globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThickness

        Dim clipLength As Double = 107.0
        Dim clipDepth As Double = 40.0
        Dim clipDiameter As Double = 3.0
        Dim clipThicknes As Double = 3.0

        ' Val parses only a leading number with a period as decimal separator, so a missing, empty
        ' or non-numeric entry gives 0 and falls through to writing the default.
        If Val(INI.Lesen("Box", "dia_ScrewClip", globalVars.iniTelteDex)) > 0 Then
            clipDiameter = Val(INI.Lesen("Box", "dia_ScrewClip", globalVars.iniTelteDex))
        Else
            ' The default is stored with "," replaced by "." because ToString follows the current
            ' culture (3.5 may print as "3,5"), and Val would read "3,5" as 3.
            INI.Schreiben("Box", "dia_ScrewClip", Replace(clipDiameter.ToString, ",", "."), globalVars.iniTelteDex)
        End If

        If Val(INI.Lesen("Box", "depth_ScrewClip", globalVars.iniTelteDex)) > 0 Then
            clipThicknes = Val(INI.Lesen("Box", "depth_ScrewClip", globalVars.iniTelteDex))
        Else
            INI.Schreiben("Box", "depth_ScrewClip", Replace(clipThicknes.ToString, ",", "."), globalVars.iniTelteDex)
        End If

        Dim rastX As Double
        ' Any other box type leaves rastX at its default of 0. The value only raises the clip's Z
        ' position: SMART/ECO by 1.0, PREMIUM by 2.5.
        If nameBoxTyp = "SMART" Or nameBoxTyp = "ECO" Then rastX = 1.0 Else If nameBoxTyp = "PREMIUM" Then rastX = 2.5

        Dim smallLength As Double = 11.0
        Dim smallDepth As Double = 15.0
        Dim bottomCut As Double = 9.0
        Dim topCut As Double = 10.0

        ' Closed outline traced in the XZ plane (y = 0). With the defaults it runs (0,0) → (107,0)
        ' → (107,17.5) → (102,17.5), and the slot continues inward to x = 92..96, then back out at
        ' z = 22.5 and round to (0,40). The 5-unit opening is centred at z = 20.
        vectorList.Add(New devDept.Eyeshot.Entities.Line(0, 0, 0, clipLength, 0, 0))
        vectorList.Add(New devDept.Eyeshot.Entities.Line(clipLength, 0, 0, clipLength, 0, (clipDepth - 5.0) / 2))
        vectorList.Add(New devDept.Eyeshot.Entities.Line(clipLength, 0, (clipDepth - 5.0) / 2, clipLength - 5.0, 0, (clipDepth - 5.0) / 2))

        ' Inner slot: from the 5-unit mouth it widens to z 7.5..32.5 (topCut 10) and narrows at x
        ' = 92 to z 8.5..31.5 (bottomCut 9), meeting at (96,20).
        vectorList.Add(New devDept.Eyeshot.Entities.Line(clipLength - 5.0, 0, (clipDepth - 5.0) / 2, clipLength - smallLength, 0, (clipDepth - 5.0) / 2 - topCut))
        vectorList.Add(New devDept.Eyeshot.Entities.Line(clipLength - smallLength, 0, (clipDepth - 5.0) / 2 - topCut, clipLength - smallDepth, 0, (clipDepth - 5.0) / 2 - bottomCut))
        vectorList.Add(New devDept.Eyeshot.Entities.Line(clipLength - smallDepth, 0, (clipDepth - 5.0) / 2 - bottomCut, clipLength - smallLength, 0, (clipDepth - 0.0) / 2 - 0.0))

        vectorList.Add(New devDept.Eyeshot.Entities.Line(clipLength - smallLength, 0, (clipDepth - 0.0) / 2 - 0.0, clipLength - smallDepth, 0, (clipDepth + 5.0) / 2 + bottomCut))
        vectorList.Add(New devDept.Eyeshot.Entities.Line(clipLength - smallDepth, 0, (clipDepth + 5.0) / 2 + bottomCut, clipLength - smallLength, 0, (clipDepth + 5.0) / 2 + topCut))
        vectorList.Add(New devDept.Eyeshot.Entities.Line(clipLength - smallLength, 0, (clipDepth + 5.0) / 2 + topCut, clipLength - 5.0, 0, (clipDepth + 5.0) / 2))

        ' Each segment starts where the previous ends, which CompositeCurve/Region need to form a
        ' closed boundary.
        vectorList.Add(New devDept.Eyeshot.Entities.Line(clipLength - 5.0, 0, (clipDepth + 5.0) / 2, clipLength, 0, (clipDepth + 5.0) / 2))
        vectorList.Add(New devDept.Eyeshot.Entities.Line(clipLength, 0, (clipDepth + 5.0) / 2, clipLength, 0, clipDepth))
        vectorList.Add(New devDept.Eyeshot.Entities.Line(clipLength, 0, clipDepth, 0, 0, clipDepth))
        vectorList.Add(New devDept.Eyeshot.Entities.Line(0, 0, clipDepth, 0, 0, 0))

        Dim distAreaLeft As Double = 51.5
        Dim distPrevious As Double = 94.5
        crvContour = New CompositeCurve(vectorList)
        region = New Region(crvContour)

        ' Rotating by π about Y maps (x,z) to (−x,−z), and the shift then gives x' = posXF − x and
        ' z' = 40 − z. The plate therefore spans posXF−107..posXF, with the slot at the low-x end.
        ' posXF only enters the geometry in this branch.
        If rotate = 180.0 Then
            region.Rotate(Math.PI, New Vector3D(0.0, 1.0, 0.0))
            region.Translate(New Vector3D(posXF, 0.0, clipDepth))
            distAreaLeft = posXF - distAreaLeft
            distPrevious = posXF - distPrevious
        Else
            distAreaLeft = posXF + distAreaLeft
            distPrevious = posXF + distPrevious
        End If

        ' Front clips sit one unit further toward −Y before extrusion.
        If isBack = 0 Then
            region.Translate(New Vector3D(0, -1.0, 0))
        End If
        ' Common placement of every piece. Example: posZF = 500 with SMART gives z from 500 − 40 +
        ' 1 − 20 = 441 to 481. X gains diffToPalette and Y gains posYF.
        region.Translate(New Vector3D(diffToPalette, posYF, posZF - clipDepth + rastX - 20.0))
        ' Converted to a Solid so that the next two pieces can be merged into it with ExtrudeAdd.
        extrudeRegion = region.ExtrudeAsMesh(-1.0, 1.0, natType).ConvertToSolid()


        ' Second piece: a rectangle x −1..40 by z 0..40. Its x = −1 edge lines up with the third
        ' piece below.
        vectorList.Clear()
        vectorList.Add(New devDept.Eyeshot.Entities.Line(-1.0, 0, 0, 40.0, 0, 0))
        vectorList.Add(New devDept.Eyeshot.Entities.Line(40.0, 0, 0, 40.0, 0, clipDepth))
        vectorList.Add(New devDept.Eyeshot.Entities.Line(40.0, 0, clipDepth, -1.0, 0, clipDepth))
        vectorList.Add(New devDept.Eyeshot.Entities.Line(-1.0, 0, clipDepth, -1.0, 0, 0))

        crvContour = New CompositeCurve(vectorList)
        region = New Region(crvContour)

        ' Back clips move this plate 2 units toward +Y, before the −2 Y sweep below.
        If isBack = 1 Then
            region.Translate(New Vector3D(0, 2.0, 0))
        End If

        If rotate = 180.0 Then
            region.Rotate(Math.PI, New Vector3D(0.0, 1.0, 0.0))
            region.Translate(New Vector3D(posXF, 0.0, clipDepth))
        End If

        region.Translate(New Vector3D(diffToPalette, posYF, posZF - clipDepth + rastX - 20.0))
        ' Swept 2 units along −Y and merged into the solid, with 0.1 as the tolerance argument.
        extrudeRegion.ExtrudeAdd(region, New Vector3D(0, -2.0, 0), 0.1)

        ' Third piece: a 40×40 square in the YZ plane at x = 0. After the −1 X sweep it fills x
        ' −1..0, or posXF..posXF+1 when mirrored, which closes the end opposite the slot.
        vectorList.Clear()
        vectorList.Add(New devDept.Eyeshot.Entities.Line(0, 0, 0, 0, 40.0, 0.0))
        vectorList.Add(New devDept.Eyeshot.Entities.Line(0.0, 40.0, 0, 0.0, 40.0, clipDepth))
        vectorList.Add(New devDept.Eyeshot.Entities.Line(0.0, 40.0, clipDepth, 0.0, 0.0, clipDepth))
        vectorList.Add(New devDept.Eyeshot.Entities.Line(0.0, 0.0, clipDepth, 0.0, 0.0, 0.0))

        crvContour = New CompositeCurve(vectorList)
        region = New Region(crvContour)

        ' With the −39 shift and the later posYF − 1, a back clip's square spans y
        ' posYF−40..posYF, and a front clip's spans posYF−1..posYF+39.
        If isBack = 1 Then
            region.Translate(New Vector3D(0, -39.0, 0))
        End If

        If rotate = 180.0 Then
            region.Rotate(Math.PI, New Vector3D(0.0, 1.0, 0.0))
            ' The extra +1 is needed because the mirrored square still sits at x = 0, and the
            ' following −1 X sweep would otherwise end at posXF − 1.
            region.Translate(New Vector3D(posXF + 1.0, 0.0, clipDepth))
        End If

        region.Translate(New Vector3D(diffToPalette, posYF - 1.0, posZF - clipDepth + rastX - 20.0))
        extrudeRegion.ExtrudeAdd(region, New Vector3D(-1.0, 0, 0), 0.1)

        ' Final Y placement of the merged solid: back clips move by the partType(7) thickness,
        ' front clips cancel diffToPalette in Y.
        If isBack = 1 Then
            extrudeRegion.Translate(New Vector3D(0, backOffset, 0))
        Else
            extrudeRegion.Translate(New Vector3D(0, -diffToPalette, 0))
        End If

        ' The clip is still added to the model and part list when hidden; only its visibility
        ' changes.
        If startBox And openFront Then extrudeRegion.Visible = False

        ' Added on layer index 0 in LightSlateGray.
        TelteDex2017.Model1.Entities.Add(extrudeRegion, 0, Color.LightSlateGray)
        ' Example name: backOffset 8 gives "Z-Clip-8". ToString uses the current culture, so 8.5
        ' may become "Z-Clip-8,5".
        addHWtoPartList("Z-Clip-" + backOffset.ToString, "0", "", 0.0, "", False)
        If partIDFix >= 0 Then
            ' partListArray(7) of the owning part gets the hardware name. Indices 2–4 of whatever
            ' entry is now last in cabPartList are set to "1".
            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partIDFix).partListArray(7) = "Z-Clip-" + backOffset.ToString
            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partListArray(2) = "1"
            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partListArray(3) = "1"
            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partListArray(4) = "1"
        End If

    End Sub

    ''' <summary>
    ''' Draws a screw clip with the same geometry and placement as drawZClip, then records two screw
    ''' drillings on the part at partIDFix. There is no partIDFix check here, so it must index an
    ''' existing part in the active cabinet.
    ''' </summary>
    Public Sub drawScrewClip(posXF As Double, posYF As Double, posZF As Double, rotate As Double, partIDFix As Integer, isBack As Integer)

        Dim crvContour As devDept.Eyeshot.Entities.CompositeCurve
        Dim region As devDept.Eyeshot.Entities.Region
        Dim vectorList As List(Of devDept.Eyeshot.Entities.ICurve) = New List(Of devDept.Eyeshot.Entities.ICurve)()
        Dim extrudeRegion As Solid

        Dim natType As Integer = 1
        Dim backOffset As Double = globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThickness
        ' X correction for the drillings, equal to cabAreaList(0).posXprop minus the partType(7)
        ' thickness. It is kept only for mirrored clips, because the else branch below resets it
        ' to 0.
        Dim sideOffset As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posXprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThickness
        Dim clipLength As Double = 107.0
        Dim clipDepth As Double = 40.0
        Dim clipDiameter As Double = 3.0
        ' Drilling depth of both screw holes. It defaults to 3 and is read from the
        ' depth_ScrewClip key, not from a thickness key.
        Dim clipThicknes As Double = 3.0

        If Val(INI.Lesen("Box", "dia_ScrewClip", globalVars.iniTelteDex)) > 0 Then
            clipDiameter = Val(INI.Lesen("Box", "dia_ScrewClip", globalVars.iniTelteDex))
        Else
            INI.Schreiben("Box", "dia_ScrewClip", Replace(clipDiameter.ToString, ",", "."), globalVars.iniTelteDex)
        End If

        If Val(INI.Lesen("Box", "depth_ScrewClip", globalVars.iniTelteDex)) > 0 Then
            clipThicknes = Val(INI.Lesen("Box", "depth_ScrewClip", globalVars.iniTelteDex))
        Else
            INI.Schreiben("Box", "depth_ScrewClip", Replace(clipThicknes.ToString, ",", "."), globalVars.iniTelteDex)
        End If

        Dim rastX As Double
        If nameBoxTyp = "SMART" Or nameBoxTyp = "ECO" Then rastX = 1.0 Else If nameBoxTyp = "PREMIUM" Then rastX = 2.5

        Dim smallLength As Double = 11.0
        Dim smallDepth As Double = 15.0
        Dim bottomCut As Double = 9.0
        Dim topCut As Double = 10.0

        vectorList.Add(New devDept.Eyeshot.Entities.Line(0, 0, 0, clipLength, 0, 0))
        vectorList.Add(New devDept.Eyeshot.Entities.Line(clipLength, 0, 0, clipLength, 0, (clipDepth - 5.0) / 2))
        vectorList.Add(New devDept.Eyeshot.Entities.Line(clipLength, 0, (clipDepth - 5.0) / 2, clipLength - 5.0, 0, (clipDepth - 5.0) / 2))

        vectorList.Add(New devDept.Eyeshot.Entities.Line(clipLength - 5.0, 0, (clipDepth - 5.0) / 2, clipLength - smallLength, 0, (clipDepth - 5.0) / 2 - topCut))
        vectorList.Add(New devDept.Eyeshot.Entities.Line(clipLength - smallLength, 0, (clipDepth - 5.0) / 2 - topCut, clipLength - smallDepth, 0, (clipDepth - 5.0) / 2 - bottomCut))
        vectorList.Add(New devDept.Eyeshot.Entities.Line(clipLength - smallDepth, 0, (clipDepth - 5.0) / 2 - bottomCut, clipLength - smallLength, 0, (clipDepth - 0.0) / 2 - 0.0))

        vectorList.Add(New devDept.Eyeshot.Entities.Line(clipLength - smallLength, 0, (clipDepth - 0.0) / 2 - 0.0, clipLength - smallDepth, 0, (clipDepth + 5.0) / 2 + bottomCut))
        vectorList.Add(New devDept.Eyeshot.Entities.Line(clipLength - smallDepth, 0, (clipDepth + 5.0) / 2 + bottomCut, clipLength - smallLength, 0, (clipDepth + 5.0) / 2 + topCut))
        vectorList.Add(New devDept.Eyeshot.Entities.Line(clipLength - smallLength, 0, (clipDepth + 5.0) / 2 + topCut, clipLength - 5.0, 0, (clipDepth + 5.0) / 2))

        vectorList.Add(New devDept.Eyeshot.Entities.Line(clipLength - 5.0, 0, (clipDepth + 5.0) / 2, clipLength, 0, (clipDepth + 5.0) / 2))
        vectorList.Add(New devDept.Eyeshot.Entities.Line(clipLength, 0, (clipDepth + 5.0) / 2, clipLength, 0, clipDepth))
        vectorList.Add(New devDept.Eyeshot.Entities.Line(clipLength, 0, clipDepth, 0, 0, clipDepth))
        vectorList.Add(New devDept.Eyeshot.Entities.Line(0, 0, clipDepth, 0, 0, 0))

        ' Layer name passed to each Drilling. The solid itself still goes on layer index 0.
        Dim layerName As String = "Clip"
        ' Hole X positions are measured from posXF: 51.5 and 94.5 away, so the holes are 43 apart.
        ' distAreaRight is the Z drop below posZF for both holes.
        Dim distAreaLeft As Double = 51.5
        Dim distAreaRight As Double = 30.0
        Dim distPrevious As Double = 94.5
        crvContour = New CompositeCurve(vectorList)
        region = New Region(crvContour)

        If rotate = 180.0 Then
            region.Rotate(Math.PI, New Vector3D(0.0, 1.0, 0.0))
            region.Translate(New Vector3D(posXF, 0.0, clipDepth))
            ' Example for the mirrored case: posXF = 600 gives 548.5 and 505.5 before sideOffset
            ' is added. Unmirrored, they are 651.5 and 694.5.
            distAreaLeft = posXF - distAreaLeft
            distPrevious = posXF - distPrevious
        Else
            distAreaLeft = posXF + distAreaLeft
            distPrevious = posXF + distPrevious
            sideOffset = 0.0
        End If

        If isBack = 0 Then
            region.Translate(New Vector3D(0, -1.0, 0))
        End If
        region.Translate(New Vector3D(diffToPalette, posYF, posZF - clipDepth + rastX - 20.0))
        extrudeRegion = region.ExtrudeAsMesh(-1.0, 1.0, natType).ConvertToSolid()


        vectorList.Clear()
        vectorList.Add(New devDept.Eyeshot.Entities.Line(-1.0, 0, 0, 40.0, 0, 0))
        vectorList.Add(New devDept.Eyeshot.Entities.Line(40.0, 0, 0, 40.0, 0, clipDepth))
        vectorList.Add(New devDept.Eyeshot.Entities.Line(40.0, 0, clipDepth, -1.0, 0, clipDepth))
        vectorList.Add(New devDept.Eyeshot.Entities.Line(-1.0, 0, clipDepth, -1.0, 0, 0))

        crvContour = New CompositeCurve(vectorList)
        region = New Region(crvContour)

        If isBack = 1 Then
            region.Translate(New Vector3D(0, 2.0, 0))
        End If

        If rotate = 180.0 Then
            region.Rotate(Math.PI, New Vector3D(0.0, 1.0, 0.0))
            region.Translate(New Vector3D(posXF, 0.0, clipDepth))
        End If

        region.Translate(New Vector3D(diffToPalette, posYF, posZF - clipDepth + rastX - 20.0))
        extrudeRegion.ExtrudeAdd(region, New Vector3D(0, -2.0, 0), 0.1)

        vectorList.Clear()
        vectorList.Add(New devDept.Eyeshot.Entities.Line(0, 0, 0, 0, 40.0, 0.0))
        vectorList.Add(New devDept.Eyeshot.Entities.Line(0.0, 40.0, 0, 0.0, 40.0, clipDepth))
        vectorList.Add(New devDept.Eyeshot.Entities.Line(0.0, 40.0, clipDepth, 0.0, 0.0, clipDepth))
        vectorList.Add(New devDept.Eyeshot.Entities.Line(0.0, 0.0, clipDepth, 0.0, 0.0, 0.0))

        crvContour = New CompositeCurve(vectorList)
        region = New Region(crvContour)

        If isBack = 1 Then
            region.Translate(New Vector3D(0, -39.0, 0))
        End If

        If rotate = 180.0 Then
            region.Rotate(Math.PI, New Vector3D(0.0, 1.0, 0.0))
            region.Translate(New Vector3D(posXF + 1.0, 0.0, clipDepth))
        End If

        region.Translate(New Vector3D(diffToPalette, posYF - 1.0, posZF - clipDepth + rastX - 20.0))
        extrudeRegion.ExtrudeAdd(region, New Vector3D(-1.0, 0, 0), 0.1)

        If isBack = 1 Then
            extrudeRegion.Translate(New Vector3D(0, backOffset, 0))
        Else
            extrudeRegion.Translate(New Vector3D(0, -diffToPalette, 0))
        End If

        If startBox And openFront Then extrudeRegion.Visible = False

        TelteDex2017.Model1.Entities.Add(extrudeRegion, 0, Color.LightSlateGray)
        ' Both holes sit at z = posZF − 30. Back clips drill from y = −diffToPalette toward −Y and
        ' pass 1001 as the last argument. Front clips start at posYF − diffToPalette, drill toward
        ' +Y, and pass 1000.
        If isBack = 1 Then
            Dim backY As Double = -diffToPalette
            ' Start and end points differ only in Y, by clipThicknes, and diameter and depth come
            ' from the INI-backed values. Example: posZF 500, posXF 600, mirrored, sideOffset 11
            ' gives a hole at x 559.5, z 470.
            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partIDFix).partDrillings.Add(New cabParts.Drilling(distAreaLeft + sideOffset, backY, posZF - distAreaRight, distAreaLeft + sideOffset, backY - clipThicknes, posZF - distAreaRight, clipDiameter, clipThicknes, layerName, 1001))
            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partIDFix).partDrillings.Add(New cabParts.Drilling(distPrevious + sideOffset, backY, posZF - distAreaRight, distPrevious + sideOffset, backY - clipThicknes, posZF - distAreaRight, clipDiameter, clipThicknes, layerName, 1001))
        Else
            Dim frontY As Double = posYF - diffToPalette
            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partIDFix).partDrillings.Add(New cabParts.Drilling(distAreaLeft + sideOffset, frontY, posZF - distAreaRight, distAreaLeft + sideOffset, frontY + clipThicknes, posZF - distAreaRight, clipDiameter, clipThicknes, layerName, 1000))
            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partIDFix).partDrillings.Add(New cabParts.Drilling(distPrevious + sideOffset, frontY, posZF - distAreaRight, distPrevious + sideOffset, frontY + clipThicknes, posZF - distAreaRight, clipDiameter, clipThicknes, layerName, 1000))
        End If

        ' Unlike drawZClip, the name carries no thickness suffix and the bookkeeping always runs.
        ' It writes partListArray(7) on partIDFix and indices 2–4 on the last cabPartList entry.
        addHWtoPartList("ScrewClip", "0", "", 0.0, "", False)
        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partIDFix).partListArray(7) = "ScrewClip"
        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partListArray(2) = "1"
        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partListArray(3) = "1"
        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partListArray(4) = "1"

    End Sub


#End Region

End Module
