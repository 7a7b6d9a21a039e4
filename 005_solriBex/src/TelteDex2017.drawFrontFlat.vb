' Draws a flat front elevation of one model entity and adds the dimensions the caller requests for
' it. The part's details are found from the entity. The cabinet record and the part are decoded
' from its part-list ID. A closed 2D outline is built in the drawing's X/Y plane, with model X on
' X and model Z on Y. The outline is coloured by part group, or marked as hidden or cut, and added
' to Model1 on a matching layer. Each nonzero slot of arrayDims then adds one linear dimension
' kind and is reset to zero, and everything added during the call is left selected. Shared state
' read or changed here includes Model1, cabParameterList, nameDashDash, iniIsInch and the
' xzBereichHDone/xzBereichBDone flags.
Imports RestSharp
Imports ccNcadRemote
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports DevComponents.DotNetBar
Imports devDept.Graphics
Imports System.Resources
Imports DevComponents.Editors
Imports System.Data.SqlClient
Imports System.Math
Imports System.Drawing.Text
Imports System.Net.Mail
Imports System.Net.Mime
Imports Newtonsoft.Json

Partial Public Class TelteDex2017
    Inherits DevComponents.DotNetBar.Metro.MetroForm

    ''' <summary>
    ''' entC indexes Model1.Entities. cuty is a Y cut position that only takes effect when negative.
    ''' moveZ shifts the finished outline along drawing Y. arrayDims holds per-kind dimension
    ''' offsets, where zero means skip. arrayDimsH holds per-kind dimension heights, where zero
    ''' means use the default of 50. Slots 0 to 5 of both arrays are always read once a part is
    ''' drawn, and slot 6 only when arrayDims has more than six entries.
    ''' </summary>
    Private Sub drawFrontFlat(entC As Integer, cuty As Integer, moveZ As Integer, arrayDims() As Integer, arrayDimsH() As Integer)
        Dim partnameSplit() As String
        Dim thisPartDetails As partDetails = Nothing
        ' Every check below that rules a part out only clears this flag, so the dash line type is
        ' still ensured before the method decides whether to draw.
        Dim drawCondition As Boolean = True 'false=part will not drawn
        ' An entC at or beyond the entity count draws nothing.
        If Model1.Entities.Count > entC Then
            thisPartDetails = findPartDetailsOfEntity(Model1.Entities(entC))
            If thisPartDetails Is Nothing Then
                drawCondition = False
            ElseIf thisPartDetails.partNameprop = "" Then
                drawCondition = False
            ElseIf thisPartDetails.partTextureName = "__EDGE__" Then
                drawCondition = False
            Else
                With thisPartDetails
                    Dim pName As String = .partNameprop
                    ' The ID is split on "_": field 0 is a 1-based cabinet record and field 1 is a
                    ' 1-based part number. For example, "3_7" gives cabIdx 2 and partIdx 6. IDs
                    ' with fewer than two fields are skipped.
                    partnameSplit = Split(.partIDPartlistStr, "_")
                    If partnameSplit.Length < 2 Then
                        drawCondition = False
                    End If
                End With
            End If
        Else
            drawCondition = False
        End If
        ' Entity count snapshot taken before anything is added, used at the end to select exactly
        ' the entities this call created.
        Dim entCount0 As Integer = Model1.Entities.Count
        Dim lttSuchlauf As Boolean = False
        ' Linear search of the line types by name, so the dash type is added at most once per
        ' model.
        For iL As Integer = 0 To Model1.LineTypes.Count - 1
            If Model1.LineTypes(iL).Name = nameDashDash Then lttSuchlauf = True
        Next
        If lttSuchlauf = False Then
            ' Dash pattern of 10 units on and 10 units off, repeated twice.
            Model1.LineTypes.Add(nameDashDash, New Single() {10, -10, 10, -10})
        End If
        If drawCondition = True Then
            ' Val converts the leading number of each field, and subtracting 1 turns the 1-based
            ' IDs into list indexes.
            Dim cabIdx As Integer = Val(partnameSplit(0)) - 1 'Nr des Parameterrecords
            Dim partIdx As Integer = Val(partnameSplit(1)) - 1 'NR des Item in cabPartList()
            ' Only the upper bound of partIdx is checked against the cabinet's part list before
            ' indexing.
            If cabParameterList(cabIdx).cabPartList.Count > partIdx Then
                Dim partFlag As Boolean
                ' Parts that belong to the room are left out of the cabinet front, unless they are
                ' holes.
                If cabParameterList(cabIdx).cabPartList(partIdx).partOfRoom = True And thisPartDetails.partNameprop <> "hole" Then
                    partFlag = True
                Else
                    partFlag = False
                End If
                If partFlag = False Then
                    ' Called with -1 here and with 1 at the end with the same indexes. The
                    ' bounding-box reads of entity entC in between happen between the two calls.
                    rotateW12an0(cabIdx, entC, partIdx, -1)
                    Dim lc As New List(Of ICurve)
                    lc.Clear()
                    ' A hole whose box is as deep (Z) as it is wide (X) is drawn as a circle of
                    ' diameter BoxSize.Z. For example, BoxMin X=100, Z=40 and size 20 give centre
                    ' (110, 50) and radius 10.
                    If thisPartDetails.partNameprop = "hole" And
                        Model1.Entities(entC).BoxSize.Z = Model1.Entities(entC).BoxSize.X Then
                        Dim circleCenter As Point2D
                        With Model1.Entities(entC)
                            circleCenter = New Point2D(0, 0)
                            circleCenter.X = .BoxMin.X + .BoxSize.Z / 2
                            circleCenter.Y = .BoxMin.Z + .BoxSize.Z / 2
                            Dim crcl As ICurve = New Circle(circleCenter.X, circleCenter.Y, 0, .BoxSize.Z / 2)
                            lc.Add(crcl)
                        End With
                    ElseIf cabParameterList(cabIdx).cabPartList(partIdx).partOrientation = "XY" Then

                        ' XY parts take their four corners from the first two bottom and top
                        ' polygon points, projected to (x, z). The order bottom0, bottom1, top1,
                        ' top0 walks the rim, so the four Lines form a non-crossing closed loop.
                        Dim pnts2ls(3, 1) As Double
                        pnts2ls(0, 0) = cabParameterList(cabIdx).cabPartList(partIdx).partPolygonBottom(0).x '### polylines Koordinaten
                        pnts2ls(1, 0) = cabParameterList(cabIdx).cabPartList(partIdx).partPolygonBottom(1).x
                        pnts2ls(2, 0) = cabParameterList(cabIdx).cabPartList(partIdx).partPolygonTop(1).x
                        pnts2ls(3, 0) = cabParameterList(cabIdx).cabPartList(partIdx).partPolygonTop(0).x
                        pnts2ls(0, 1) = cabParameterList(cabIdx).cabPartList(partIdx).partPolygonBottom(0).z
                        pnts2ls(1, 1) = cabParameterList(cabIdx).cabPartList(partIdx).partPolygonBottom(1).z
                        pnts2ls(2, 1) = cabParameterList(cabIdx).cabPartList(partIdx).partPolygonTop(1).z
                        pnts2ls(3, 1) = cabParameterList(cabIdx).cabPartList(partIdx).partPolygonTop(0).z
                        lc.Add(New Line(pnts2ls(0, 0), pnts2ls(0, 1), 0, pnts2ls(1, 0), pnts2ls(1, 1), 0))
                        lc.Add(New Line(pnts2ls(1, 0), pnts2ls(1, 1), 0, pnts2ls(2, 0), pnts2ls(2, 1), 0))
                        lc.Add(New Line(pnts2ls(2, 0), pnts2ls(2, 1), 0, pnts2ls(3, 0), pnts2ls(3, 1), 0))
                        lc.Add(New Line(pnts2ls(3, 0), pnts2ls(3, 1), 0, pnts2ls(0, 0), pnts2ls(0, 1), 0))
                    ElseIf cabParameterList(cabIdx).cabPartList(partIdx).partOrientation = "XZ" Then
                        ' XZ parts follow partPolygonBottom point by point: each consecutive pair
                        ' gives one Line, so n points give n-1 segments.
                        Dim pnts2lsX(cabParameterList(cabIdx).cabPartList(partIdx).partPolygonBottom.Count - 1) As Double
                        Dim pnts2lsZ(cabParameterList(cabIdx).cabPartList(partIdx).partPolygonBottom.Count - 1) As Double
                        For iT As Integer = 0 To cabParameterList(cabIdx).cabPartList(partIdx).partPolygonBottom.Count - 2
                            pnts2lsX(iT) = cabParameterList(cabIdx).cabPartList(partIdx).partPolygonBottom(iT).x '### polylines Koordinaten
                            pnts2lsZ(iT) = cabParameterList(cabIdx).cabPartList(partIdx).partPolygonBottom(iT).z
                            lc.Add(New Line(pnts2lsX(iT), pnts2lsZ(iT), 0, cabParameterList(cabIdx).cabPartList(partIdx).partPolygonBottom(iT + 1).x, cabParameterList(cabIdx).cabPartList(partIdx).partPolygonBottom(iT + 1).z, 0))
                        Next
                    ElseIf cabParameterList(cabIdx).cabPartList(partIdx).partOrientation = "YZ" Then
                        ' YZ parts use the corner order bottom0, top0, top1, bottom1 for the same
                        ' closed four-edge loop.
                        Dim pnts2ls(3, 1) As Double
                        pnts2ls(0, 0) = cabParameterList(cabIdx).cabPartList(partIdx).partPolygonBottom(0).x '### polylines Koordinaten
                        pnts2ls(1, 0) = cabParameterList(cabIdx).cabPartList(partIdx).partPolygonTop(0).x
                        pnts2ls(2, 0) = cabParameterList(cabIdx).cabPartList(partIdx).partPolygonTop(1).x
                        pnts2ls(3, 0) = cabParameterList(cabIdx).cabPartList(partIdx).partPolygonBottom(1).x
                        pnts2ls(0, 1) = cabParameterList(cabIdx).cabPartList(partIdx).partPolygonBottom(0).z
                        pnts2ls(1, 1) = cabParameterList(cabIdx).cabPartList(partIdx).partPolygonTop(0).z
                        pnts2ls(2, 1) = cabParameterList(cabIdx).cabPartList(partIdx).partPolygonTop(1).z
                        pnts2ls(3, 1) = cabParameterList(cabIdx).cabPartList(partIdx).partPolygonBottom(1).z
                        lc.Add(New Line(pnts2ls(0, 0), pnts2ls(0, 1), 0, pnts2ls(1, 0), pnts2ls(1, 1), 0))
                        lc.Add(New Line(pnts2ls(1, 0), pnts2ls(1, 1), 0, pnts2ls(2, 0), pnts2ls(2, 1), 0))
                        lc.Add(New Line(pnts2ls(2, 0), pnts2ls(2, 1), 0, pnts2ls(3, 0), pnts2ls(3, 1), 0))
                        lc.Add(New Line(pnts2ls(3, 0), pnts2ls(3, 1), 0, pnts2ls(0, 0), pnts2ls(0, 1), 0))
                    Else
                        ' Any other orientation falls back to the rectangle of the entity's
                        ' bounding box in X/Z.
                        lc.Add(New Line(Model1.Entities(entC).BoxMin.X, Model1.Entities(entC).BoxMin.Z, 0,
                                                    Model1.Entities(entC).BoxMax.X, Model1.Entities(entC).BoxMin.Z, 0))
                        lc.Add(New Line(Model1.Entities(entC).BoxMax.X, Model1.Entities(entC).BoxMin.Z, 0,
                                         Model1.Entities(entC).BoxMax.X, Model1.Entities(entC).BoxMax.Z, 0))
                        lc.Add(New Line(Model1.Entities(entC).BoxMax.X, Model1.Entities(entC).BoxMax.Z, 0,
                                         Model1.Entities(entC).BoxMin.X, Model1.Entities(entC).BoxMax.Z, 0))
                        lc.Add(New Line(Model1.Entities(entC).BoxMin.X, Model1.Entities(entC).BoxMax.Z, 0,
                                         Model1.Entities(entC).BoxMin.X, Model1.Entities(entC).BoxMin.Z, 0))
                    End If
                    ' The edges are joined into one curve, and that curve is what gets coloured,
                    ' layered and added.
                    Dim cc1 As New CompositeCurve(lc)
                    Dim rgn1 As Entities.Region
                    rgn1 = New Entities.Region(cc1)
                    ' Green remains for parts whose group ID is not 0, 1 or 2.
                    Dim colrF As Color = Color.Green
                    ' Moves the outline to cabinet-relative coordinates. For example, with cabPosX
                    ' 600 a part edge at x=650 ends up at x=50.
                    cc1.Translate(-cabParameterList(cabIdx).cabPosXprop, -cabParameterList(cabIdx).cabPosZprop, 0)
                    ' The part's partType indexes the cabinet's partType table. Its group ID
                    ' chooses the colour and, below, the layer name.
                    Dim partIndex As Integer = cabParameterList(cabIdx).cabPartList(partIdx).partType
                    Dim partGroupID As Integer = cabParameterList(cabIdx).partType(partIndex).partTypeGroupID
                    If partGroupID = 2 Then colrF = Color.Blue
                    If partGroupID = 1 Then colrF = Color.Red
                    If partGroupID = 0 Then colrF = Color.Gray
                    ' The part's parent area is looked up by idParentAreaprop. Its fronts, and
                    ' those of its parent and grandparent areas, decide the hidden-line case
                    ' below.
                    Dim ca As cabArea = cabParameterList(cabIdx).cabAreaList(cabParameterList(cabIdx).cabPartList(partIdx).idParentAreaprop)

                    ' Cut case: cuty is negative and the part's Y span strictly contains it. For
                    ' example, posY -300, lengthY 200 and cuty -150 satisfy -300 < -150 < -100.
                    ' The part goes pink onto the cut layer via the -9998 marker.
                    If cuty < 0 And cabParameterList(cabIdx).cabPartList(partIdx).posYprop < cuty And
                            cabParameterList(cabIdx).cabPartList(partIdx).posYprop +
                            cabParameterList(cabIdx).cabPartList(partIdx).lengthYprop > cuty Then
                        If cabParameterList(cabIdx).cabPartList(partIdx).posYprop +
                            cabParameterList(cabIdx).cabPartList(partIdx).lengthYprop < cuty Then Exit Sub
                        colrF = Color.Pink
                        partGroupID = -9998
                    ElseIf (ca.cabAreaParameters.fronts.Count > 0 And ca.idCI = 0) Or
                            cabParameterList(cabIdx).cabAreaList(ca.idParentCAprop).cabAreaParameters.fronts.Count > 0 Or
                            cabParameterList(cabIdx).cabAreaList(cabParameterList(cabIdx).cabAreaList(ca.idParentCAprop).idParentCAprop).cabAreaParameters.fronts.Count > 0 Then
                        ' When the area, its parent or its grandparent carries fronts, parts
                        ' starting in front of the area's Y position are dashed orange on the
                        ' hidden layer (-9999). Parts starting behind it keep their group colour.
                        If cabParameterList(cabIdx).cabPartList(partIdx).posYprop < ca.posYprop Then
                            'back parts
                        Else
                            colrF = Color.Orange
                            cc1.LineTypeName = nameDashDash
                            partGroupID = -9999
                        End If
                    ElseIf thisPartDetails.partNameprop = nameSockel And
                        cabParameterList(cabIdx).cabPartList(partIdx).partOrientation = "YZ" Then
                        'For the socket luring
                        colrF = Color.Orange
                        ' Plinth parts standing in YZ orientation are shown as hidden dashed
                        ' lines.
                        cc1.LineTypeName = nameDashDash
                        partGroupID = -9999
                    ElseIf thisPartDetails.partNameprop = "hole" Then
                        'For the hole luring
                        colrF = Color.Orange
                        ' Holes that reach this point are always drawn hidden.
                        cc1.LineTypeName = nameDashDash
                        partGroupID = -9999
                    End If
                    ' Normal parts get a layer named after their group ID. The two marker values
                    ' are redirected to the shared "0_Hidden" and "0_Cut" layers.
                    Dim ltgStr As String = removeSpecialCharacters(partGroupID)
                    If partGroupID = -9999 Then
                        ltgStr = "0_Hidden"
                    End If
                    If partGroupID = -9998 Then
                        ltgStr = "0_Cut"
                    End If
                    ' A layer is created only once, with the colour of the first part that needs
                    ' it. Later parts on it pass their own colour to Entities.Add.
                    If Model1.Layers.Contains(ltgStr) = False Then Model1.Layers.Add(ltgStr, colrF)
                    ' The vertical shift is applied after the cabinet-relative move, so moveZ is
                    ' measured from the cabinet's own origin.
                    cc1.Translate(0, moveZ, 0)
                    ' Only group IDs of zero or more, or one of the two markers, add the outline.
                    ' Any other negative ID adds nothing.
                    If partGroupID >= 0 Then
                        Model1.Entities.Add(cc1, ltgStr, colrF)
                    ElseIf partGroupID = -9999 Then
                        Model1.Entities.Add(cc1, ltgStr, colrF)
                    ElseIf partGroupID = -9998 Then
                        Model1.Entities.Add(cc1, ltgStr, colrF)
                    End If
                    ' Default dimension height of 50. Each dimension block below may override it
                    ' from arrayDimsH and then restores it from oldDimHLater, so one override
                    ' never leaks into the next block.
                    Dim oldDimH As Integer = 50
                    Dim oldDimHLater As Integer = oldDimH
                    ' Index of the last entity, which is the outline just added whenever one was
                    ' added. Most dimensions below take their positions from its box.
                    Dim entCDim As Integer = Model1.Entities.Count - 1
                    'Sockelabschnittsmaß eintragen
                    If cabParameterList(cabIdx).cabPartList(partIdx).partName = nameSockel And arrayDims(0) <> 0 Then
                        ' Plinth dimension (slot 0), drawn only while the current part is the
                        ' plinth. It runs vertically at X = box left + arrayDims(0), from the
                        ' outline's bottom to its top, so it measures BoxSize.Y. The text anchor
                        ' is at mid-height on the box's left edge.
                        If arrayDimsH(0) <> 0 Then
                            oldDimH = arrayDimsH(0)
                        End If
                        Dim fD As New devDept.Eyeshot.Entities.LinearDim(Plane.YX,
                                New Point3D(Model1.Entities(entCDim).BoxMin.X + arrayDims(0), Model1.Entities(entCDim).BoxMin.Y, Model1.Entities(entCDim).BoxMin.Z),
                                New Point3D(Model1.Entities(entCDim).BoxMin.X + arrayDims(0), Model1.Entities(entCDim).BoxMax.Y, Model1.Entities(entCDim).BoxMin.Z),
                                New Point3D(Model1.Entities(entCDim).BoxMin.X, Model1.Entities(entCDim).BoxMax.Y - Model1.Entities(entCDim).BoxSize.Y / 2, Model1.Entities(entCDim).BoxMin.Z),
                                oldDimH)
                        ' In inch mode only the displayed text is replaced by the converted
                        ' distance. The dimension geometry itself is unchanged.
                        If iniIsInch.ToUpper = "INCH" Then
                            fD.TextOverride = convertMMToInch(fD.Distance.ToString)
                        End If
                        ' Each dimension carries a partDetails with zeros, an empty name and -1 as
                        ' its EntityData.
                        fD.EntityData = New partDetails(0, 0, "", 0, 0, 0, 0, 0, 0, 0, -1)
                        Dim lsBasePoint As New Point3D(Model1.Entities(entCDim).BoxMin.X + arrayDims(0), Model1.Entities(entCDim).BoxMin.Y, Model1.Entities(entCDim).BoxMin.Z)
                        ' A half turn about the Y axis through a point on the dimension line flips
                        ' the dimension about that vertical line, so it keeps its X position and
                        ' still spans the same Y range.
                        fD.Rotate(Math.PI, New Vector3D(0, 1, 0), lsBasePoint)
                        ' This dimension is shifted by -moveZ, while the outline was shifted by
                        ' +moveZ.
                        fD.Translate(0, -moveZ)
                        Model1.Entities.Add(fD, Color.FromArgb(255, 255, 255, 255))
                        ' Arrays are reference types, so clearing the slot is seen by the caller.
                        ' Later calls that share the same array then skip this dimension, making
                        ' it a one-time dimension.
                        arrayDims(0) = 0
                        oldDimH = oldDimHLater
                    End If
                    'Blendeobenabschnittsmaß eintragen
                    If cabParameterList(cabIdx).cabPartList(partIdx).partName = nameBlendeOben And arrayDims(1) <> 0 Then
                        ' Top-panel dimension (slot 1): same construction as the plinth dimension,
                        ' but used when the part is nameBlendeOben.
                        If arrayDimsH(1) <> 0 Then
                            oldDimH = arrayDimsH(1)
                        End If
                        Dim fD As New devDept.Eyeshot.Entities.LinearDim(Plane.YX,
                                New Point3D(Model1.Entities(entCDim).BoxMin.X + arrayDims(1), Model1.Entities(entCDim).BoxMin.Y, Model1.Entities(entCDim).BoxMin.Z),
                                New Point3D(Model1.Entities(entCDim).BoxMin.X + arrayDims(1), Model1.Entities(entCDim).BoxMax.Y, Model1.Entities(entCDim).BoxMin.Z),
                                New Point3D(Model1.Entities(entCDim).BoxMin.X, Model1.Entities(entCDim).BoxMax.Y - Model1.Entities(entCDim).BoxSize.Y / 2, Model1.Entities(entCDim).BoxMin.Z),
                                oldDimH)
                        If iniIsInch.ToUpper = "INCH" Then
                            fD.TextOverride = convertMMToInch(fD.Distance.ToString)
                        End If
                        fD.EntityData = New partDetails(0, 0, "", 0, 0, 0, 0, 0, 0, 0, -1)
                        Dim lsBasePoint As New Point3D(Model1.Entities(entCDim).BoxMin.X + arrayDims(1), Model1.Entities(entCDim).BoxMin.Y, Model1.Entities(entCDim).BoxMin.Z)
                        fD.Rotate(Math.PI, New Vector3D(0, 1, 0), lsBasePoint)
                        fD.Translate(0, -moveZ)
                        Model1.Entities.Add(fD, Color.FromArgb(255, 255, 255, 255))
                        arrayDims(1) = 0
                        oldDimH = oldDimHLater
                    End If
                    'Schrankbreitenmaß  eintragen(hinten)
                    If arrayDims(2) <> 0 Then
                        ' Slot 2 is not tied to any part name. On the first call that reaches here
                        ' it draws a vertical dimension from Y=0 to the cabinet's
                        ' cabParaHeightprop, at X = outline left + arrayDims(2). It is flipped
                        ' like the others but not shifted by moveZ.
                        If arrayDimsH(2) <> 0 Then
                            oldDimH = arrayDimsH(2)
                        End If
                        Dim fD As New devDept.Eyeshot.Entities.LinearDim(Plane.YX,
                                New Point3D(Model1.Entities(entCDim).BoxMin.X + arrayDims(2), 0, Model1.Entities(entCDim).BoxMin.Z),
                                New Point3D(Model1.Entities(entCDim).BoxMin.X + arrayDims(2), 0 + cabParameterList(cabIdx).cabParaHeightprop, Model1.Entities(entCDim).BoxMin.Z),
                                New Point3D(Model1.Entities(entCDim).BoxMin.X, 0 + cabParameterList(cabIdx).cabParaHeightprop / 2, Model1.Entities(entCDim).BoxMin.Z),
                                oldDimH)
                        If iniIsInch.ToUpper = "INCH" Then
                            fD.TextOverride = convertMMToInch(fD.Distance.ToString)
                        End If
                        fD.EntityData = New partDetails(0, 0, "", 0, 0, 0, 0, 0, 0, 0, -1)
                        Dim lsBasePoint As New Point3D(Model1.Entities(entCDim).BoxMin.X + arrayDims(2), 0, Model1.Entities(entCDim).BoxMin.Z)
                        fD.Rotate(Math.PI, New Vector3D(0, 1, 0), lsBasePoint)
                        Model1.Entities.Add(fD, Color.FromArgb(255, 255, 255, 255))
                        arrayDims(2) = 0
                        oldDimH = oldDimHLater
                    End If
                    'Schranktiefenmaß  eintragen()
                    If arrayDims(3) <> 0 Then
                        ' Slot 3 draws a horizontal dimension in Plane.XY from X=0 to
                        ' cabParaWidthprop at Y=0. The text is placed arrayDims(3) above
                        ' mid-width. It is neither rotated nor shifted.
                        If arrayDimsH(3) <> 0 Then
                            oldDimH = arrayDimsH(3)
                        End If
                        Dim fD As New devDept.Eyeshot.Entities.LinearDim(Plane.XY,
                                New Point3D(0, 0, Model1.Entities(entCDim).BoxMin.Z),
                                New Point3D(0 + cabParameterList(cabIdx).cabParaWidthprop, 0, Model1.Entities(entCDim).BoxMin.Z),
                                New Point3D(0 + cabParameterList(cabIdx).cabParaWidthprop / 2, 0 + arrayDims(3), Model1.Entities(entCDim).BoxMin.Z),
                                oldDimH)
                        If iniIsInch.ToUpper = "INCH" Then
                            fD.TextOverride = convertMMToInch(fD.Distance.ToString)
                        End If
                        fD.EntityData = New partDetails(0, 0, "", 0, 0, 0, 0, 0, 0, 0, -1)
                        Model1.Entities.Add(fD, Color.FromArgb(255, 255, 255, 255))
                        arrayDims(3) = 0
                        oldDimH = oldDimHLater
                    End If
                    'Blendehöhe   eintragen
                    If arrayDims(4) <> 0 Then
                        If arrayDimsH(4) <> 0 Then
                            oldDimH = arrayDimsH(4)
                        End If

                        arrayDims(4) = 0
                        oldDimH = oldDimHLater
                    End If
                    'AreaHAbmessung unten eintragen
                    If arrayDims(5) <> 0 Then
                        ' Slot 5 adds one vertical height dimension per area that has no dividers
                        ' of any kind, has idCI 0, and is either first in its row or has
                        ' directionDividersprop 2. The areas are checked in cabAreaList order.
                        If arrayDimsH(5) <> 0 Then
                            oldDimH = arrayDimsH(5)
                        End If
                        For iV As Integer = 0 To cabParameterList(cabIdx).cabAreaList.Count - 1
                            If cabParameterList(cabIdx).cabAreaList(iV).cabAreaParameters.noHDivider = 0 And
                                cabParameterList(cabIdx).cabAreaList(iV).cabAreaParameters.noVDivider = 0 And
                                cabParameterList(cabIdx).cabAreaList(iV).cabAreaParameters.noHDividerInterior = 0 And
                                (cabParameterList(cabIdx).cabAreaList(iV).firstInRowprop = True Or cabParameterList(cabIdx).cabAreaList(iV).directionDividersprop = 2) And
                                cabParameterList(cabIdx).cabAreaList(iV).idCI = 0 Then
                                'x
                                Dim px = cabParameterList(cabIdx).cabAreaList(iV).posXprop - cabParameterList(cabIdx).cabPosXprop +
                               cabParameterList(cabIdx).cabAreaList(iV).widthprop / 4 + arrayDims(5)
                                If cabParameterList(cabIdx).cabAreaList(iV).cabAreaParameters.noVDivider > 0 Then
                                    px = cabParameterList(cabIdx).cabAreaList(cabParameterList(cabIdx).cabAreaList(iV).idParentCAprop).posXprop - cabParameterList(cabIdx).cabPosXprop +
                               cabParameterList(cabIdx).cabAreaList(cabParameterList(cabIdx).cabAreaList(iV).idParentCAprop).widthprop / 4 + arrayDims(5)
                                End If
                                'y
                                Dim py = cabParameterList(cabIdx).cabAreaList(iV).posZprop - cabParameterList(cabIdx).cabPosZprop
                                'z 
                                Dim pz = Model1.Entities(entCDim).BoxMin.Z
                                Dim px2 = cabParameterList(cabIdx).cabAreaList(iV).posXprop - cabParameterList(cabIdx).cabPosXprop +
                               cabParameterList(cabIdx).cabAreaList(iV).widthprop / 4 + arrayDims(5)
                                If cabParameterList(cabIdx).cabAreaList(iV).cabAreaParameters.noVDivider > 0 Then
                                    px = cabParameterList(cabIdx).cabAreaList(cabParameterList(cabIdx).cabAreaList(iV).idParentCAprop).posXprop - cabParameterList(cabIdx).cabPosXprop +
                               cabParameterList(cabIdx).cabAreaList(cabParameterList(cabIdx).cabAreaList(iV).idParentCAprop).widthprop / 4 + arrayDims(5)
                                End If
                                Dim py2 = cabParameterList(cabIdx).cabAreaList(iV).posZprop - cabParameterList(cabIdx).cabPosZprop +
                               cabParameterList(cabIdx).cabAreaList(iV).heightprop
                                Dim pz2 = Model1.Entities(entCDim).BoxMin.Z
                                ' The text anchor uses the quarter-width X without the offset and
                                ' the area's mid-height.
                                Dim px3 = cabParameterList(cabIdx).cabAreaList(iV).posXprop - cabParameterList(cabIdx).cabPosXprop +
                               cabParameterList(cabIdx).cabAreaList(iV).widthprop / 4
                                If cabParameterList(cabIdx).cabAreaList(iV).cabAreaParameters.noVDivider > 0 Then
                                    px = cabParameterList(cabIdx).cabAreaList(cabParameterList(cabIdx).cabAreaList(iV).idParentCAprop).posXprop - cabParameterList(cabIdx).cabPosXprop +
                               cabParameterList(cabIdx).cabAreaList(cabParameterList(cabIdx).cabAreaList(iV).idParentCAprop).widthprop / 4 + arrayDims(5)
                                End If
                                Dim py3 = cabParameterList(cabIdx).cabAreaList(iV).posZprop - cabParameterList(cabIdx).cabPosZprop +
                               cabParameterList(cabIdx).cabAreaList(iV).heightprop / 2
                                Dim pz3 = Model1.Entities(entCDim).BoxMin.Z
                                Dim fD As New devDept.Eyeshot.Entities.LinearDim(Plane.YX,
                                New Point3D(px, py, pz),
                                New Point3D(px2, py2, pz2),
                                New Point3D(px3, py3, pz3),
                                oldDimH)
                                If iniIsInch.ToUpper = "INCH" Then
                                    fD.TextOverride = convertMMToInch(fD.Distance.ToString)
                                End If
                                fD.EntityData = New partDetails(0, 0, "", 0, 0, 0, 0, 0, 0, 0, -1)
                                ' The flip pivots on the start point, which lies on the dimension
                                ' line, so the line keeps its X. The dimension is then shifted up
                                ' by moveZ like the outline.
                                Dim lsBasePoint As New Point3D(px, py, pz)
                                fD.Rotate(Math.PI, New Vector3D(0, 1, 0), lsBasePoint)
                                fD.Translate(0, moveZ)
                                Model1.Entities.Add(fD, Color.FromArgb(255, 255, 255, 255))
                                ' Set as soon as at least one area height dimension is added. The
                                ' flag is shared with code outside this method.
                                xzBereichHDone = True
                            End If
                        Next
                        ' The slot is cleared after the loop even when no area matched, so area
                        ' heights are attempted only once.
                        arrayDims(5) = 0
                        oldDimH = oldDimHLater
                    End If
                    'AreaBAbmessung oben eintragen
                    If arrayDims.Length > 6 Then
                        If arrayDims(6) <> 0 Then
                            If arrayDimsH(6) <> 0 Then
                                oldDimH = arrayDimsH(6)
                            End If
                            ' Horizontal width dimensions go to undivided areas that are first in
                            ' their row or have directionDividersprop 1, again restricted to idCI
                            ' 0.
                            For iV As Integer = 0 To cabParameterList(cabIdx).cabAreaList.Count - 1
                                If cabParameterList(cabIdx).cabAreaList(iV).cabAreaParameters.noHDivider = 0 And
                                cabParameterList(cabIdx).cabAreaList(iV).cabAreaParameters.noVDivider = 0 And
                                cabParameterList(cabIdx).cabAreaList(iV).cabAreaParameters.noHDividerInterior = 0 And
                                (cabParameterList(cabIdx).cabAreaList(iV).firstInRowprop = True Or cabParameterList(cabIdx).cabAreaList(iV).directionDividersprop = 1) And
                                cabParameterList(cabIdx).cabAreaList(iV).idCI = 0 Then
                                    'x
                                    Dim px = cabParameterList(cabIdx).cabAreaList(iV).posXprop - cabParameterList(cabIdx).cabPosXprop
                                    'y
                                    Dim py = cabParameterList(cabIdx).cabAreaList(iV).posZprop - cabParameterList(cabIdx).cabPosZprop +
                               cabParameterList(cabIdx).cabAreaList(iV).heightprop / 4 + arrayDims(6)
                                    'z 
                                    Dim pz = Model1.Entities(entCDim).BoxMin.Z
                                    Dim fD As New devDept.Eyeshot.Entities.LinearDim(Plane.XY,
                                New Point3D(px, py, pz),
                                New Point3D(px + cabParameterList(cabIdx).cabAreaList(iV).widthprop, py, pz),
                                New Point3D(px + cabParameterList(cabIdx).cabAreaList(iV).widthprop / 2, cabParameterList(cabIdx).cabAreaList(iV).posZprop - cabParameterList(cabIdx).cabPosZprop +
                               cabParameterList(cabIdx).cabAreaList(iV).heightprop / 4, pz),
                                oldDimH)

                                    If iniIsInch.ToUpper = "INCH" Then
                                        fD.TextOverride = convertMMToInch(fD.Distance.ToString)
                                    End If
                                    fD.EntityData = New partDetails(0, 0, "", 0, 0, 0, 0, 0, 0, 0, -1)
                                    ' This dimension is shifted by moveZ but not rotated, because
                                    ' it already lies in Plane.XY.
                                    fD.Translate(0, moveZ)
                                    Model1.Entities.Add(fD, Color.FromArgb(255, 255, 255, 255))
                                    ' Shared flag set once any area width dimension has been
                                    ' added.
                                    xzBereichBDone = True
                                End If
                            Next
                            arrayDims(6) = 0
                            oldDimH = oldDimHLater
                        End If

                    End If
                    Dim indEntD As Integer
                    ' Selects the outline and every dimension added in this call, starting from
                    ' the count taken before any additions. Entities that existed before the call
                    ' keep their selection state.
                    For indEntD = entCount0 To Model1.Entities.Count - 1
                        Model1.Entities(indEntD).Selected = True
                    Next
                    ' Second half of the rotateW12an0 pair, called with 1 and the same cabinet,
                    ' entity and part indexes as the first call.
                    rotateW12an0(cabIdx, entC, partIdx, 1)
                End If
            End If
        End If
    End Sub

End Class
