' Finds where the part partID1, given by its box part1XS..part1ZE, meets neighbouring cabinet
' parts, and records a connection area for each contact in the active parameter set's
' cabConnectionAreas. Three variants handle the neighbour IDs listed in each area's idRightprop,
' idLeftprop and idTopprop. Each variant reads a neighbour's box from cabPartList and passes it,
' with a rotation of 180, to rotatePartBackToWallMiddle. It then intersects that box with the
' part's box along one axis and checks that the facing sides lie within 1 unit of each other. An
' area is added through changeVarsUI.cabParameterList_cabConnectionAreas_Add only when the overlap
' is at least 16 units and the trim flags and relative Y positions allow it. Each added entry is
' then passed by index to rotateConnectionAreaToWall.
Imports System.Drawing.Design
Imports devDept.Eyeshot
Imports devDept.Geometry
Imports devDept.Graphics
Imports Eyeshot = devDept.Eyeshot
Imports Geometry = devDept.Geometry
Imports Graphics = devDept.Graphics
Imports System.Data.SqlClient

Imports System.Math
Imports System.Runtime.InteropServices

Imports System.Reflection
Imports RestSharp.Extensions
Imports devDept.Eyeshot.Translators

Partial Module cabDrawing

#Region "Functions"

    ''' <summary>
    ''' Adds connection areas between partID1 and the parts listed in idRightprop. A contact needs
    ''' the part's start X face (part1XS) to meet the neighbour's end X face (part2XE). cabPart
    ''' supplies the parent area, whose idSubAreaprop chooses the plane tag and the shape of the
    ''' added area.
    ''' </summary>
    Private Sub calcConnectorAreasBlendeRechtsVonKorpus(cabPart As cabParts, panelNameUsed As String, partID1 As Integer, part1XS As Double, part1XE As Double, part1YS As Double, part1YE As Double, part1ZS As Double, part1ZE As Double, areaMinX As Double, areaMaxX As Double, areaMinY As Double, areaMaxY As Double, areaMinZ As Double, areaMaxZ As Double)
        Dim rotateY As Double
        Dim connectionType As Integer
        Dim flipped As New Boolean
        flipped = False
        ' Walks the areas of the active parameter set in list order. The check at the end of the
        ' loop stops after the first area whose idLevelprop exceeds 1, so areas after it are never
        ' visited.
        For Each cabAreaEle As cabArea In globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList
            ' Each entry is used directly as an index into cabPartList, so it must be a valid part
            ' index in the active set.
            For Each subAreaID As Integer In cabAreaEle.idRightprop
                ' Reset for every neighbour, so every area added by this method carries
                ' connectionType 0.
                connectionType = 0
                ' The tag depends only on cabPart's parent area, never on the neighbour:
                ' idSubAreaprop 1 or 2 gives "YZ", and any other value keeps "XZ".
                Dim compPlane As String = "XZ"
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idSubAreaprop = 1 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idSubAreaprop = 2 Then
                    compPlane = "YZ"
                End If
                ' The neighbour's box runs from its position to position plus length on each axis,
                ' so a negative length makes the end coordinate smaller than the start.
                Dim part2XS As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(subAreaID).posXprop
                Dim part2YS As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(subAreaID).posYprop
                Dim part2ZS As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(subAreaID).posZprop
                Dim part2XE As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(subAreaID).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(subAreaID).lengthXprop
                Dim part2YE As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(subAreaID).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(subAreaID).lengthYprop
                Dim part2ZE As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(subAreaID).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(subAreaID).lengthZprop
                ' This 180 is used only for the call below. rotateY is overwritten in the contact
                ' branch before any area receives it, and the neighbour coordinates used
                ' afterwards are whatever the variables hold once rotatePartBackToWallMiddle
                ' returns.
                rotateY = 180
                rotatePartBackToWallMiddle(part2XS, part2YS, part2ZS, part2XE, part2YE, part2ZE, rotateY)
                ' The connector span runs along Z, from cabMath.maxWert of the two Z starts to
                ' cabMath.minWert of the two Z ends. Its length decides below whether a connector
                ' fits at all.
                Dim connectorStartX As Double = cabMath.maxWert(part1ZS, part2ZS)
                Dim connectorEndX As Double = cabMath.minWert(part1ZE, part2ZE)
                ' Thickness of partID1's part type. It is the reference for the thin-panel test
                ' below and the extent passed to most of the added areas.
                Dim connectorThickness = globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThickness
                ' Spans shorter than 16 units get no area. For example, start 100 and end 110 give
                ' 10 and are skipped, while 100 to 116 gives exactly 16 and passes.
                If connectorEndX - connectorStartX < 2 * 8 Then
                    'connector is very small > should not be added
                Else
                    ' Contact test: the part's start X and the neighbour's end X must be less than
                    ' 1 unit apart. For example, 600 and 600.4 pass, but 600 and 601.5 do not.
                    If Abs(part1XS - part2XE) < 1 Then
                        If part2YE - part1YE > 150 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                            flipped = False
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(subAreaID).partName = nameBodenOben Then
                                flipped = True
                            End If
                        ElseIf part2XE - part1XE > 150 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                            flipped = False
                        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                            flipped = True
                        ElseIf Abs(part2YS - part1YS) < 5 * 30 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                            flipped = True
                        Else
                            flipped = False
                        End If
                        ' A right-hand contact starts with rotateY 0. Only the thin-panel branch
                        ' below may change it to 270.
                        rotateY = 0
                        flipped = True
                        ' Counted before any add, so the check after the branches can tell whether
                        ' this neighbour produced a new entry.
                        Dim connectorAreaCountOld As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count

                        ' Either trim flag suppresses the area completely. So does, at Z angle 0,
                        ' a part whose posYprop is smaller than the neighbour's. These empty
                        ' branches add nothing and leave the count unchanged.
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimFlushToFront = True Or globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimConnectionPanel = True Then
                        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).posYprop < globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(subAreaID).posYprop And globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                        Else
                            ' Parent sub type 1: the area lies in the plane Z = part1ZS, with the
                            ' connector span in the first coordinate and part1YS..part1YE in Y.
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idSubAreaprop = 1 Then

                                ' Passes part1's ID, type thickness and rotateYprop, then the same
                                ' three values for the neighbour, then rotateY, flipped and
                                ' compPlane. The two extents are the part's Y size and
                                ' connectorThickness.
                                changeVarsUI.cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(connectorStartX, part1YS, part1ZS, connectorEndX, part1YE, part1ZS, partID1, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop, subAreaID, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(subAreaID).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(subAreaID).rotateYprop, rotateY, 0.0, flipped, compPlane, part1YE - part1YS, connectorThickness, 0.0, connectionType))
                            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idSubAreaprop = 2 Then

                                ' Sub type 2 passes the same corners but uses the part's X size as
                                ' the second extent instead of the thickness.
                                changeVarsUI.cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(connectorStartX, part1YS, part1ZS, connectorEndX, part1YE, part1ZS, partID1, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop, subAreaID, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(subAreaID).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(subAreaID).rotateYprop, rotateY, 0.0, flipped, compPlane, part1YE - part1YS, part1XE - part1XS, 0.0, connectionType))
                            ElseIf ((Abs(Abs(part1XE - part1XS) - connectorThickness)) < 0.1 Or (Abs(Abs(part1YE - part1YS) - connectorThickness)) < 0.1) Then
                                ' Reached for other sub types only when the part's X or Y size
                                ' equals its type thickness within 0.1, e.g. a size of 19.05
                                ' against a thickness of 19. A cabinet turned about Z then gets
                                ' the depth test below.
                                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop <> 0.0 Then
                                    ' Negating both sides makes this true when part1YS <
                                    ' cabPosYprop - cabDepth / 2. For example, with cabPosYprop 0
                                    ' and cabDepth 600 it holds once part1YS is below -300, and
                                    ' rotateY becomes 270.
                                    If -1 * part1YS > -1 * globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop + globalVars.cabDepth / 2 Then
                                        'connectorArea was not wrong but not on front part. 
                                        rotateY = 270
                                    End If
                                End If
                                ' Here the area is a plane at X = part1XS, the part's contact
                                ' face, spanning Y over the part and Z over the connector span.
                                ' Its extents are the span length and the thickness.
                                changeVarsUI.cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(part1XS, part1YS, connectorStartX, part1XS, part1YE, connectorEndX, partID1, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop, subAreaID, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(subAreaID).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(subAreaID).rotateYprop, rotateY, 0.0, flipped, compPlane, connectorEndX - connectorStartX, connectorThickness, 0.0, connectionType))
                            End If
                        End If
                        ' The last index is treated as the entry just added, so only that area is
                        ' turned by rotateConnectionAreaToWall and earlier entries are left as
                        ' they are.
                        If connectorAreaCountOld < globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count Then
                            rotateConnectionAreaToWall(globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count - 1)
                        End If
                    End If
                End If
            Next
            ' Checked after all neighbours of the current area, so the first area with idLevelprop
            ' above 1 is still fully processed before the loop ends.
            If cabAreaEle.idLevelprop > 1 Then
                Exit For
            End If
        Next

    End Sub
    ''' <summary>
    ''' Same procedure as the right-hand variant, for the IDs in idLeftprop. A contact needs the
    ''' part's end X (part1XE) to meet the neighbour's start X (part2XS), the default rotateY is
    ''' 270, and the Y order check applies at every Z angle.
    ''' </summary>
    Private Sub calcConnectorAreasBlendeLinksVonKorpus(cabPart As cabParts, panelNameUsed As String, partID1 As Integer, part1XS As Double, part1XE As Double, part1YS As Double, part1YE As Double, part1ZS As Double, part1ZE As Double, areaMinX As Double, areaMaxX As Double, areaMinY As Double, areaMaxY As Double, areaMinZ As Double, areaMaxZ As Double)
        Dim rotateY As Double
        Dim connectionType As Integer
        Dim flipped As New Boolean
        flipped = False
        For Each cabAreaEle As cabArea In globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList
            ' The entries index cabPartList directly, and each one is checked against every area
            ' visited before the level cut-off.
            For Each subAreaID As Integer In cabAreaEle.idLeftprop
                connectionType = 0

                ' As on the right, only the parent area's idSubAreaprop 1 or 2 switches the tag to
                ' "YZ".
                Dim compPlane As String = "XZ"
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idSubAreaprop = 1 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idSubAreaprop = 2 Then
                    compPlane = "YZ"
                End If
                Dim part2XS As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(subAreaID).posXprop
                Dim part2YS As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(subAreaID).posYprop
                Dim part2ZS As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(subAreaID).posZprop
                Dim part2XE As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(subAreaID).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(subAreaID).lengthXprop
                Dim part2YE As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(subAreaID).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(subAreaID).lengthYprop
                Dim part2ZE As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(subAreaID).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(subAreaID).lengthZprop
                ' The 180 here serves only the call below; rotateY is reassigned before any area
                ' is added.
                rotateY = 180
                rotatePartBackToWallMiddle(part2XS, part2YS, part2ZS, part2XE, part2YE, part2ZE, rotateY)
                ' The span again runs along Z over the common range of both boxes, and the 16-unit
                ' minimum below applies to its length.
                Dim connectorStartX As Double = cabMath.maxWert(part1ZS, part2ZS)
                Dim connectorEndX As Double = cabMath.minWert(part1ZE, part2ZE)
                Dim connectorThickness = globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThickness
                If connectorEndX - connectorStartX < 2 * 8 Then
                    'connector is very small > should not be added
                Else
                    ' Mirror of the right-hand contact test. For example, a part ending at X 1200
                    ' meets a neighbour starting at 1200.9, but not one starting at 1202.
                    If Abs(part1XE - part2XS) < 1 Then
                        If part2YE - part1YE > 150 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                            flipped = False
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(subAreaID).partName = nameBodenOben Then
                                flipped = True
                            End If
                        ElseIf part2XE - part1XE > 150 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                            flipped = False
                        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                            flipped = True
                        ElseIf Abs(part2YS - part1YS) < 5 * 30 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                            flipped = True
                        Else
                            flipped = False
                        End If
                        ' Left-hand contacts default to rotation 270. The thin-panel branch
                        ' switches this to 0 when the cabinet is turned about Z.
                        rotateY = 270
                        flipped = True
                        ' Counted before any add, so only an entry appended for this neighbour is
                        ' rotated afterwards.
                        Dim connectorAreaCountOld As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count

                        ' Unlike the right-hand variant, this Y comparison has no Z angle
                        ' condition, so a part with a smaller posYprop than its neighbour never
                        ' gets an area here at any angle.
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimFlushToFront = True Or globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimConnectionPanel = True Then
                        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).posYprop < globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(subAreaID).posYprop Then
                        Else
                            ' Sub type 1 and sub type 2 pass the same corners in the plane Z =
                            ' part1ZS. They differ only in the second extent: thickness for sub
                            ' type 1, the part's X size for sub type 2.
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idSubAreaprop = 1 Then
                                changeVarsUI.cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(connectorStartX, part1YS, part1ZS, connectorEndX, part1YE, part1ZS, partID1, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop, subAreaID, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(subAreaID).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(subAreaID).rotateYprop, rotateY, 0.0, flipped, compPlane, part1YE - part1YS, connectorThickness, 0.0, connectionType))

                            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idSubAreaprop = 2 Then
                                'hier die YZ-Ebene
                                changeVarsUI.cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(connectorStartX, part1YS, part1ZS, connectorEndX, part1YE, part1ZS, partID1, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop, subAreaID, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(subAreaID).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(subAreaID).rotateYprop, rotateY, 0.0, flipped, compPlane, part1YE - part1YS, part1XE - part1XS, 0.0, connectionType))

                            ElseIf ((Abs(Abs(part1XE - part1XS) - connectorThickness)) < 0.1 Or (Abs(Abs(part1YE - part1YS) - connectorThickness)) < 0.1) Then
                                ' Any non-zero cabAngleZprop sets rotateY to 0, without the depth
                                ' test used in the right-hand variant.
                                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop <> 0.0 Then
                                    rotateY = 0
                                End If
                                ' A plane at X = part1XE, the part's end face that touches the
                                ' neighbour, spanning Y over the part and Z over the connector
                                ' span.
                                changeVarsUI.cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(part1XE, part1YS, connectorStartX, part1XE, part1YE, connectorEndX, partID1, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop, subAreaID, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(subAreaID).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(subAreaID).rotateYprop, rotateY, 0.0, flipped, compPlane, connectorEndX - connectorStartX, connectorThickness, 0.0, connectionType))

                            End If
                        End If
                        ' As in the other variants, only the entry just added is passed to
                        ' rotateConnectionAreaToWall.
                        If connectorAreaCountOld < globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count Then
                            rotateConnectionAreaToWall(globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count - 1)
                        End If
                    End If
                End If
            Next
            ' Stops the walk after the first area with idLevelprop above 1, once its left
            ' neighbours are done.
            If cabAreaEle.idLevelprop > 1 Then
                Exit For
            End If
        Next

    End Sub


    ''' <summary>
    ''' Adds connection areas between partID1 and the parts listed in idTopprop. Here the span runs
    ''' along X, and a contact needs the part's start Z (part1ZS) to meet the neighbour's end Z
    ''' (part2ZE). rotateY stays 0, and the flipped value chosen below is the one passed on.
    ''' </summary>
    Private Sub calcConnectorAreasBlendeObenAufKorpus(cabPart As cabParts, panelNameUsed As String, partID1 As Integer, part1XS As Double, part1XE As Double, part1YS As Double, part1YE As Double, part1ZS As Double, part1ZE As Double, areaMinX As Double, areaMaxX As Double, areaMinY As Double, areaMaxY As Double, areaMinZ As Double, areaMaxZ As Double)
        Dim rotateY As Double
        Dim connectionType As Integer
        Dim flipped As New Boolean
        flipped = False
        For Each cabAreaEle As cabArea In globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList
            ' Each entry indexes cabPartList directly, like the side neighbours in the other
            ' variants.
            For Each subAreaID As Integer In cabAreaEle.idTopprop
                connectionType = 0
                Dim compPlane As String = "XZ"
                ' The plane tag again depends only on the parent area's idSubAreaprop.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idSubAreaprop = 1 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idSubAreaprop = 2 Then
                    compPlane = "YZ"
                End If
                Dim part2XS As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(subAreaID).posXprop
                Dim part2YS As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(subAreaID).posYprop
                Dim part2ZS As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(subAreaID).posZprop
                Dim part2XE As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(subAreaID).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(subAreaID).lengthXprop
                Dim part2YE As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(subAreaID).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(subAreaID).lengthYprop
                Dim part2ZE As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(subAreaID).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(subAreaID).lengthZprop
                ' The 180 here is only for the call below; every area added by this method
                ' receives rotateY 0.
                rotateY = 180
                rotatePartBackToWallMiddle(part2XS, part2YS, part2ZS, part2XE, part2YE, part2ZE, rotateY)
                ' Unlike the side variants, the overlap is taken on X: from cabMath.maxWert of the
                ' X starts to cabMath.minWert of the X ends.
                Dim connectorStartX As Double = cabMath.maxWert(part1XS, part2XS)
                Dim connectorEndX As Double = cabMath.minWert(part1XE, part2XE)
                Dim connectorThickness = globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThickness
                ' The same 16-unit minimum applies. For example, part X 0..600 against a neighbour
                ' at 590..1200 leaves a span of 10 and adds nothing.
                If connectorEndX - connectorStartX < 2 * 8 Then
                    'connector is very small > should not be added
                Else
                    ' Contact test on Z: the part's start Z and the neighbour's end Z must be less
                    ' than 1 unit apart.
                    If Abs(part1ZS - part2ZE) < 1 Then
                        ' At Z angle 0, a neighbour whose Y end lies more than 150 beyond the
                        ' part's gets flipped False by default. For example, part1YE 300 and
                        ' part2YE 500 differ by 200.
                        If part2YE - part1YE > 150 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                            flipped = False
                            ' Within that case, a neighbour whose partName equals nameBodenOben is
                            ' flipped instead.
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(subAreaID).partName = nameBodenOben Then
                                flipped = True
                            End If
                        ElseIf part2XE - part1XE > 150 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                            ' At Z angle 90, a neighbour whose X end lies more than 150 beyond the
                            ' part's is not flipped.
                            flipped = False
                        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                            ' At Z angle 90, every other neighbour is flipped.
                            flipped = True
                        Else
                            ' Any other angle or smaller offset leaves flipped False.
                            flipped = False
                        End If
                        ' Fixed for every top area; none of the branches below changes it.
                        rotateY = 0
                        ' Counted before any add, so the check below reacts only to an entry
                        ' appended for this neighbour.
                        Dim connectorAreaCountOld As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count

                        ' Same suppression rules as the right-hand variant: either trim flag, or
                        ' at Z angle 0 a part with a smaller posYprop than the neighbour.
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimFlushToFront = True Or globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimConnectionPanel = True Then
                        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).posYprop < globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(subAreaID).posYprop And globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                        Else
                            'wird am Rand der Trennwand oben keine ConnectorArea erstellt, liegt das daran, dass die connectorFläche auf das backpanel keinen contact hat.

                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idSubAreaprop = 1 Then
                                ' Sub type 1: the area lies in the plane Z = part1ZS, spanning the
                                ' X overlap and the part's Y range, with the part's Y size and the
                                ' thickness as extents.
                                changeVarsUI.cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(connectorStartX, part1YS, part1ZS, connectorEndX, part1YE, part1ZS, partID1, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop, subAreaID, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(subAreaID).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(subAreaID).rotateYprop, rotateY, 0.0, flipped, compPlane, part1YE - part1YS, connectorThickness, 0.0, connectionType))
                            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idSubAreaprop = 2 Then
                                'hier die YZ-Ebene
                                changeVarsUI.cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(connectorStartX, part1YS, part1ZS, connectorEndX, part1YE, part1ZS, partID1, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop, subAreaID, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(subAreaID).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(subAreaID).rotateYprop, rotateY, 0.0, flipped, compPlane, part1YE - part1YS, part1XE - part1XS, 0.0, connectionType))
                            ElseIf ((Abs(Abs(part1XE - part1XS) - connectorThickness)) < 0.1 Or (Abs(Abs(part1YE - part1YS) - connectorThickness)) < 0.1) Then
                                ' Thin panels use the same corners as sub types 1 and 2. Only the
                                ' extents change, to the span length and the thickness.
                                changeVarsUI.cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(connectorStartX, part1YS, part1ZS, connectorEndX, part1YE, part1ZS, partID1, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop, subAreaID, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(subAreaID).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(subAreaID).rotateYprop, rotateY, 0.0, flipped, compPlane, connectorEndX - connectorStartX, connectorThickness, 0.0, connectionType))
                            End If
                        End If

                        ' Only a newly appended entry is rotated, using the last index of the
                        ' list.
                        If connectorAreaCountOld < globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count Then
                            rotateConnectionAreaToWall(globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count - 1)
                        End If
                    End If

                End If
            Next
            ' Checked after all top neighbours of the current area, so the first area with
            ' idLevelprop above 1 is still processed before the walk stops.
            If cabAreaEle.idLevelprop > 1 Then
                Exit For
            End If
        Next
    End Sub


#End Region

End Module
