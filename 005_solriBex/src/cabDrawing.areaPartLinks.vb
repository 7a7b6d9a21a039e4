' Records which cabinet parts bound each area of a cabinet on its left, right, bottom, top, back
' and front sides. It stores each link as a part index in the matching per-side list of the area
' inside cabParameterList. While movingMouse is False, each link is also shown in the TelteDex2017
' tree as a path of nodes: the area node, then a group node ending in "_Con", then a side node,
' then one node per part. Each Add routine runs in the same order: input and geometry guards, a
' duplicate check, the tree update, the list append, and then optional propagation to neighbouring
' or sub-areas (idSubAreaprop >= 10 or >= 20). drawPanel and drawArrowTC only forward their
' arguments to drawing code elsewhere.
Imports devDept.Eyeshot
Imports devDept.Geometry
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports devDept.Graphics
Imports System.Linq

Partial Module cabDrawing



    ''' <summary>
    ''' Adds part IDLeft as a left neighbour of area IDArea in cabinet cabActive. A negative IDLeft
    ''' adds nothing to any list, but it can still create the empty group and side nodes in the tree
    ''' and trigger the pruning at the end.
    ''' </summary>
    Sub cabParameterList_cabAreaList_idLeftprop_Add(cabActive As Integer, IDArea As Integer, IDLeft As Integer)

        ' Removes one stale entry before adding. A left part fits the area when its right edge
        ' (posX + lengthX) lies within 10 units of the area's start X. Example: with area posX
        ' 600, a part at 582 with length 19 ends at 601, a difference of 1, so it is kept; a part
        ' at 0 with length 19 ends at 19, a difference of 581, so it is removed. Exit For stops
        ' after the first removal because RemoveAt shifts the list. Nothing is pruned while the
        ' list holds fewer than two entries.
        If cabParameterList(cabActive).cabAreaList(IDArea).idLeftprop.Count > 1 Then
            For i As Integer = 0 To cabParameterList(cabActive).cabAreaList(IDArea).idLeftprop.Count - 1
                Dim tmpIDLeft As Integer = cabParameterList(cabActive).cabAreaList(IDArea).idLeftprop(i)
                Dim areaStartX As Double = cabParameterList(cabActive).cabAreaList(IDArea).posXprop
                Dim areaPosZ As Double = cabParameterList(cabActive).cabAreaList(IDArea).posXprop
                Dim areaLX As Double = cabParameterList(cabActive).cabAreaList(IDArea).widthprop
                Dim partPosY As Double = cabParameterList(cabActive).cabPartList(tmpIDLeft).posXprop
                If Math.Abs(cabParameterList(cabActive).cabPartList(tmpIDLeft).posXprop + cabParameterList(cabActive).cabPartList(tmpIDLeft).lengthXprop - areaStartX) > 10 Then
                    cabParameterList(cabActive).cabAreaList(IDArea).idLeftprop.RemoveAt(i)
                    Exit For
                End If
            Next
        End If


        If IDArea = 4 Then
            IDArea = IDArea
        End If

        ' If the part is already listed, the call ends before any tree change, list change or
        ' propagation to other areas.
        For Each itm As Integer In cabParameterList(cabActive).cabAreaList(IDArea).idLeftprop
            If itm = IDLeft Then Exit Sub
        Next


        Dim hsText As String = "Con"
        Dim hbText As String = "Left"

        ' While movingMouse is True, only the lists below are updated and the tree is left alone.
        If Not movingMouse Then
            ' Node keys form a path. Example: for area key K and part 7, the keys are K, K_Con
            ' (captioned treeviewConnectedParts), K_Con_Left, and K_Con_Left_7p (captioned with
            ' the part name and " (7)").
            Dim string1 As String = cabParameterList(globalVars.cabParameterActive).cabAreaList(IDArea).cabAreaParameters.areaIDString & "_" & hsText
            Dim x As TreeNode() = TelteDex2017.TreeView1.Nodes.Find(cabParameterList(globalVars.cabParameterActive).cabAreaList(IDArea).cabAreaParameters.areaIDString, True)

            ' Find with True searches all descendants. If the area node is not found, no nodes are
            ' created and control falls through to the list update.
            If x.Length Then
                Dim str11 As TreeNode() = x(0).Nodes.Find((string1), True)
                ' The group node is created on the first link and then searched for again, so
                ' str11(0) is valid afterwards.
                If str11.Length = 0 Then
                    x(0).Nodes.Add(string1, treeviewConnectedParts)
                    str11 = x(0).Nodes.Find((string1), True)
                End If

                Dim str111 As TreeNode() = str11(0).Nodes.Find((string1 & "_" & hbText), True)
                If str111.Length = 0 Then
                    str11(0).Nodes.Add(string1 & "_" & hbText, hbText)
                    ' The new side node is found again by a deep search from the area node, which
                    ' also reaches it under the group node.
                    str111 = x(0).Nodes.Find((string1 & "_" & hbText), True)
                End If

                ' An existing part node means the tree already shows the link while the list lacks
                ' it. The index is appended and the call ends, which skips propagation and the
                ' final pruning. Because both conditions are joined with And, a negative IDLeft
                ' takes the Else branch and does nothing there.
                If str111(0).Nodes.Find((string1 & "_" & hbText & "_" & IDLeft & "p"), True).Length = 0 And IDLeft >= 0 Then
                    str111(0).Nodes.Add(string1 & "_" & hbText & "_" & IDLeft & "p", cabParameterList(cabActive).cabPartList(IDLeft).partName & " (" & IDLeft & ")")
                Else
                    If IDLeft >= 0 Then
                        cabParameterList(cabActive).cabAreaList(IDArea).idLeftprop.Add(IDLeft)
                        Exit Sub
                    End If
                End If
            End If
        End If

        ' This is the path for a new link: the index is appended here, then it may also be copied
        ' to neighbouring areas.
        If IDLeft >= 0 Then
            cabParameterList(cabActive).cabAreaList(IDArea).idLeftprop.Add(IDLeft)

            ' If the area just before this one has zero height, it gets the same left part. The
            ' test is IDArea > 1, so area 0 is never updated from area 1.
            If IDArea > 1 Then
                If cabParameterList(cabActive).cabAreaList(IDArea - 1).heightprop = 0 Then
                    cabParameterList(cabActive).cabAreaList(IDArea - 1).idLeftprop.Add(IDLeft)
                End If
            End If

            ' Applies to area 0 only. If part IDLeft-1 has the same partName as IDLeft and that
            ' name equals nameSeiteLinks, the earlier part may also be linked. And and AndAlso
            ' share one precedence level and are evaluated left to right, so IDLeft > 0 is checked
            ' before index IDLeft-1 is read.
            If IDLeft > 0 And IDArea = 0 AndAlso cabParameterList(cabActive).cabPartList(IDLeft - 1).partName = cabParameterList(cabActive).cabPartList(IDLeft).partName And cabParameterList(cabActive).cabPartList(IDLeft).partName = nameSeiteLinks Then
                ' Strict Z-overlap test between the area and part IDLeft-1. Example: an area
                ' spanning Z 0 to 720 and a part spanning 700 to 1400 gives 0 < 1400 and 720 >
                ' 700, so they are linked; a part starting at 720 fails because 720 > 720 is
                ' false.
                If cabParameterList(cabActive).cabAreaList(IDArea).posZprop < cabParameterList(cabActive).cabPartList(IDLeft - 1).posZprop + cabParameterList(cabActive).cabPartList(IDLeft - 1).lengthZprop And cabParameterList(cabActive).cabAreaList(IDArea).posZprop + cabParameterList(cabActive).cabAreaList(IDArea).heightprop > cabParameterList(cabActive).cabPartList(IDLeft - 1).posZprop Then
                    cabParameterList(cabActive).cabAreaList(IDArea).idLeftprop.Add(IDLeft - 1)

                End If
            End If

        End If

        ' If the next area is a sub-area (>= 10) and this one is not, every area in the cabinet
        ' with idSubAreaprop >= 20 also gets the part, with no duplicates. AndAlso checks the list
        ' count first, so IDArea + 1 is always in range.
        If IDLeft >= 0 AndAlso cabParameterList(cabActive).cabAreaList.Count > IDArea + 1 AndAlso (cabParameterList(cabActive).cabAreaList(IDArea + 1).idSubAreaprop >= 10 And cabParameterList(cabActive).cabAreaList(IDArea).idSubAreaprop < 10) Then

            Dim lstCabArea As List(Of cabArea) = cabParameterList(cabActive).cabAreaList.Where(Function(a) a.idSubAreaprop >= 20).ToList
            If lstCabArea.Count > 0 Then
                For Each CabArea In lstCabArea
                    If Not CabArea.idLeftprop.Contains(IDLeft) Then CabArea.idLeftprop.Add(IDLeft)
                Next
            End If

        End If

        ' Second prune, run only for sub-areas (>= 10). It uses the same 10-unit right-edge rule,
        ' so it can remove the entry just added. Exit Sub ends the call after the first removal.
        If cabParameterList(cabActive).cabAreaList(IDArea).idSubAreaprop >= 10 AndAlso cabParameterList(cabActive).cabAreaList(IDArea).idLeftprop.Count > 1 Then
            For i As Integer = 0 To cabParameterList(cabActive).cabAreaList(IDArea).idLeftprop.Count - 1
                Dim tmpIDLeft As Integer = cabParameterList(cabActive).cabAreaList(IDArea).idLeftprop(i)
                Dim areaStartX As Double = cabParameterList(cabActive).cabAreaList(IDArea).posXprop
                Dim areaPosZ As Double = cabParameterList(cabActive).cabAreaList(IDArea).posXprop
                Dim areaLX As Double = cabParameterList(cabActive).cabAreaList(IDArea).widthprop
                Dim partPosY As Double = cabParameterList(cabActive).cabPartList(tmpIDLeft).posXprop
                If Math.Abs(cabParameterList(cabActive).cabPartList(tmpIDLeft).posXprop + cabParameterList(cabActive).cabPartList(tmpIDLeft).lengthXprop - areaStartX) > 10 Then
                    cabParameterList(cabActive).cabAreaList(IDArea).idLeftprop.RemoveAt(i)
                    Exit Sub
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Adds part IDRight as a right neighbour of area IDArea. A negative IDRight, or a part with
    ''' partType above 900, ends the call at once, so the code below never sees a negative index.
    ''' </summary>
    Sub cabParameterList_cabAreaList_idRightprop_Add(cabActive As Integer, IDArea As Integer, IDRight As Integer)

        If IDRight >= 0 Then
            If cabParameterList(cabActive).cabPartList(IDRight).partType > 900 Then Exit Sub
        Else
            Exit Sub
        End If

        ' A right part fits the area when its start X lies within 10 units of the area's end X
        ' (posX + width). Example: with area posX 0 and width 600, a part at 600 is kept and a
        ' part at 619 (19 > 10) is removed. At most one entry is removed, and only when two or
        ' more are listed.
        If cabParameterList(cabActive).cabAreaList(IDArea).idRightprop.Count > 1 Then
            For i As Integer = 0 To cabParameterList(cabActive).cabAreaList(IDArea).idRightprop.Count - 1
                Dim tmpIDRight As Integer = cabParameterList(cabActive).cabAreaList(IDArea).idRightprop(i)
                Dim areaStartX As Double = cabParameterList(cabActive).cabAreaList(IDArea).posXprop
                Dim areaEndeX As Double = cabParameterList(cabActive).cabAreaList(IDArea).posXprop + cabParameterList(cabActive).cabAreaList(IDArea).widthprop
                Dim partStartX As Double = cabParameterList(cabActive).cabPartList(tmpIDRight).posXprop
                Dim partEndeX As Double = cabParameterList(cabActive).cabPartList(tmpIDRight).posXprop
                Dim partBreiteX As Double = cabParameterList(cabActive).cabPartList(tmpIDRight).lengthXprop

                If Math.Abs(partStartX - areaEndeX) > 10 Then
                    cabParameterList(cabActive).cabAreaList(IDArea).idRightprop.RemoveAt(i)
                    Exit For
                End If
            Next
        End If

        ' If the part is already listed, the call ends with no tree change and no propagation.
        For Each itm As Integer In cabParameterList(cabActive).cabAreaList(IDArea).idRightprop
            If itm = IDRight Then Exit Sub
        Next

        Dim hsText As String = "Con"
        Dim hbText As String = "Right"

        If Not movingMouse Then
            Dim string1 As String = cabParameterList(cabActive).cabAreaList(IDArea).cabAreaParameters.areaIDString & "_" & hsText
            Dim x As TreeNode() = TelteDex2017.TreeView1.Nodes.Find(cabParameterList(cabActive).cabAreaList(IDArea).cabAreaParameters.areaIDString, True)

            If x.Length Then
                Dim str11 As TreeNode() = x(0).Nodes.Find((string1), True)
                If str11.Length = 0 Then
                    x(0).Nodes.Add(string1, treeviewConnectedParts)
                    str11 = x(0).Nodes.Find((string1), True)
                End If

                Dim str111 As TreeNode() = str11(0).Nodes.Find((string1 & "_" & hbText), True)
                If str111.Length = 0 Then
                    str11(0).Nodes.Add(string1 & "_" & hbText, hbText)
                    str111 = x(0).Nodes.Find((string1 & "_" & hbText), True)
                End If

                ' The lookup key ends in "_<id>p", the same key the Add below uses, so a second
                ' call finds the node instead of adding another one.
                Dim str1111 As TreeNode() = str111(0).Nodes.Find((string1 & "_" & hbText & "_" & IDRight & "p"), True)

                ' The entry guard has already made IDRight non-negative, so only the Find result
                ' decides between adding a node and taking the early exit.
                If IDRight >= 0 Then
                    If str1111.Length = 0 Then
                        str111(0).Nodes.Add(string1 & "_" & hbText & "_" & IDRight & "p", cabParameterList(cabActive).cabPartList(IDRight).partName & " (" & IDRight & ")")
                    Else
                        ' The node exists but the list lacked the part, so the list is brought
                        ' back in line with the tree and the call ends before propagation.
                        cabParameterList(cabActive).cabAreaList(IDArea).idRightprop.Add(IDRight)
                        Exit Sub
                    End If

                End If

            End If
        End If


        ' No sign check is needed here because negative values were rejected at entry.
        cabParameterList(cabActive).cabAreaList(IDArea).idRightprop.Add(IDRight)

        ' How the link spreads depends on the sub-area levels of this area and the next one.
        If cabParameterList(cabActive).cabAreaList.Count > IDArea + 1 Then
            If (cabParameterList(cabActive).cabAreaList(IDArea + 1).idSubAreaprop >= 10 And cabParameterList(cabActive).cabAreaList(IDArea).idSubAreaprop < 10) Then

                ' This area is a top-level area (< 10) followed by a sub-area, so every area with
                ' idSubAreaprop >= 20 gets the part, with no duplicates.
                Dim lstCabArea As List(Of cabArea) = cabParameterList(cabActive).cabAreaList.Where(Function(a) a.idSubAreaprop >= 20).ToList
                If lstCabArea.Count > 0 Then
                    For Each CabArea In lstCabArea
                        If Not CabArea.idRightprop.Contains(IDRight) Then CabArea.idRightprop.Add(IDRight)
                    Next
                End If

            Else
                ' This runs when this area and the next are both sub-areas, for example levels 11
                ' and 12. This area's right part becomes the next area's left part, with no
                ' duplicate check.
                If cabParameterList(cabActive).cabAreaList(IDArea + 1).idSubAreaprop >= 10 And cabParameterList(cabActive).cabAreaList(IDArea).idSubAreaprop >= 10 Then
                    'additional UT
                    cabParameterList(cabActive).cabAreaList(IDArea + 1).idLeftprop.Add(IDRight)
                End If
            End If
        End If

        ' Second prune for sub-areas only. It uses the same 10-unit start-to-end rule, so it can
        ' drop the entry just added, and it ends after the first removal.
        If cabParameterList(cabActive).cabAreaList(IDArea).idSubAreaprop >= 10 AndAlso cabParameterList(cabActive).cabAreaList(IDArea).idRightprop.Count > 1 Then
            For i As Integer = 0 To cabParameterList(cabActive).cabAreaList(IDArea).idRightprop.Count - 1
                Dim tmpIDRight As Integer = cabParameterList(cabActive).cabAreaList(IDArea).idRightprop(i)
                Dim areaStartX As Double = cabParameterList(cabActive).cabAreaList(IDArea).posXprop
                Dim areaEndeX As Double = cabParameterList(cabActive).cabAreaList(IDArea).posXprop + cabParameterList(cabActive).cabAreaList(IDArea).widthprop
                Dim partStartX As Double = cabParameterList(cabActive).cabPartList(tmpIDRight).posXprop
                Dim partEndeX As Double = cabParameterList(cabActive).cabPartList(tmpIDRight).posXprop
                Dim partBreiteX As Double = cabParameterList(cabActive).cabPartList(tmpIDRight).lengthXprop

                If Math.Abs(partStartX - areaEndeX) > 10 Then
                    cabParameterList(cabActive).cabAreaList(IDArea).idRightprop.RemoveAt(i)
                    Exit Sub
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Adds part IDBottom below area IDArea. A negative IDBottom changes nothing. Along the
    ''' cabinet's width, the part must overlap the area; which axis that is depends on
    ''' cabAngleZprop.
    ''' </summary>
    Sub cabParameterList_cabAreaList_idBottomprop_Add(cabActive As Integer, IDArea As Integer, IDBottom As Integer)

        If IDBottom >= 0 Then
            For Each itm As Integer In cabParameterList(cabActive).cabAreaList(IDArea).idBottomprop
                If itm = IDBottom Then Exit Sub
            Next

            Dim partStartX As Double = cabParameterList(cabActive).cabPartList(IDBottom).posXprop
            Dim partEndeX As Double = cabParameterList(cabActive).cabPartList(IDBottom).posXprop + cabParameterList(cabActive).cabPartList(IDBottom).lengthXprop
            Dim areaStartX As Double = cabParameterList(cabActive).cabAreaList(IDArea).posXprop
            Dim areaEndeX As Double = cabParameterList(cabActive).cabAreaList(IDArea).posXprop + cabParameterList(cabActive).cabAreaList(IDArea).widthprop

            Dim partStartY As Double = cabParameterList(cabActive).cabPartList(IDBottom).posYprop
            Dim partEndeY As Double = cabParameterList(cabActive).cabPartList(IDBottom).posYprop + cabParameterList(cabActive).cabPartList(IDBottom).lengthYprop
            Dim areaStartY As Double = cabParameterList(cabActive).cabAreaList(IDArea).posYprop
            Dim areaEndeY As Double = cabParameterList(cabActive).cabAreaList(IDArea).posYprop
            Dim areaDepth As Double = cabParameterList(cabActive).cabAreaList(IDArea).depthprop

            ' At angle 0 the width runs along X. The part is rejected when it lies wholly to one
            ' side of the area. Example: for an area from 0 to 600, a part from 610 to 1200 is
            ' rejected because 610 > 600. Parts that only touch an edge pass, because the
            ' comparisons are strict.
            If cabParameterList(cabActive).cabAngleZprop = 0 And (partEndeX < areaStartX Or partStartX > areaEndeX) Then
                Exit Sub
            End If

            ' At angle 270 the width runs along Y, shifted by -cabDimensions.roomDepth1. Example:
            ' with roomDepth1 3000, area X 0 to 600 maps to Y -3000 to -2400.
            If cabParameterList(cabActive).cabAngleZprop = 270 And (partEndeY < (-cabDimensions.roomDepth1 + areaStartX) Or partStartY > (-cabDimensions.roomDepth1 + areaEndeX)) Then
                Exit Sub
            End If

            ' At angle 90 the area X range maps to negative Y. Example: area X 0 to 600 maps to Y
            ' -600 to 0. At any other angle no overlap test is made.
            If cabParameterList(cabActive).cabAngleZprop = 90 And (partEndeY < (-areaEndeX) Or partStartY > (-areaStartX)) Then
                Exit Sub
            End If

            Dim hsText As String = "Con"
            Dim hbText As String = "Bottom"

            If Not movingMouse Then
                Dim string1 As String = cabParameterList(cabActive).cabAreaList(IDArea).cabAreaParameters.areaIDString & "_" & hsText
                Dim x As TreeNode() = TelteDex2017.TreeView1.Nodes.Find(cabParameterList(cabActive).cabAreaList(IDArea).cabAreaParameters.areaIDString, True)

                If x.Length Then
                    Dim str11 As TreeNode() = x(0).Nodes.Find((string1), True)
                    If str11.Length = 0 Then
                        x(0).Nodes.Add(string1, treeviewConnectedParts)
                        str11 = x(0).Nodes.Find((string1), True)
                    End If

                    Dim str111 As TreeNode() = str11(0).Nodes.Find((string1 & "_" & hbText), True)
                    If str111.Length = 0 Then
                        str11(0).Nodes.Add(string1 & "_" & hbText, hbText)
                        str111 = x(0).Nodes.Find((string1 & "_" & hbText), True)
                    End If

                    ' The part node key ends in "_<id>p". If that node already exists, the list is
                    ' made to match the tree and the call ends before propagation.
                    If str111(0).Nodes.Find((string1 & "_" & hbText & "_" & IDBottom & "p"), True).Length = 0 Then
                        str111(0).Nodes.Add(string1 & "_" & hbText & "_" & IDBottom & "p", cabParameterList(cabActive).cabPartList(IDBottom).partName & " (" & IDBottom & ")")
                    Else
                        cabParameterList(cabActive).cabAreaList(IDArea).idBottomprop.Add(IDBottom)
                        Exit Sub
                    End If

                End If
            End If

            ' Appends the part. A duplicate is impossible here because of the check at the start
            ' of this routine.
            cabParameterList(cabActive).cabAreaList(IDArea).idBottomprop.Add(IDBottom)

            ' If the next area is a sub-area (>= 10), it gets the same bottom part, without a
            ' duplicate check.
            If cabParameterList(cabActive).cabAreaList.Count > IDArea + 1 Then
                If cabParameterList(cabActive).cabAreaList(IDArea + 1).idSubAreaprop >= 10 Then
                    cabParameterList(cabActive).cabAreaList(IDArea).idSubAreaprop = cabParameterList(cabActive).cabAreaList(IDArea).idSubAreaprop
                    cabParameterList(cabActive).cabAreaList(IDArea + 1).idBottomprop.Add(IDBottom)
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Adds part IDTop above area IDArea. A negative IDTop changes nothing. Before linking, the
    ''' part must pass an X-overlap test (angle 0 only), a Z-overlap test and a height test for
    ''' rotated parts.
    ''' </summary>
    Sub cabParameterList_cabAreaList_idTopprop_Add(cabActive As Integer, IDArea As Integer, IDTop As Integer)

        If IDTop >= 0 Then

            For Each itm As Integer In cabParameterList(cabActive).cabAreaList(IDArea).idTopprop
                If itm = IDTop Then Exit Sub
            Next

            If cabParameterList(cabActive).cabPartList(IDTop).partName = nameBodenOben Then
                IDTop = IDTop
            End If

            ' The X and Z ranges are each built as start and start + length, for the part and for
            ' the area.
            Dim partStartX As Double = cabParameterList(cabActive).cabPartList(IDTop).posXprop
            Dim partEndeX As Double = cabParameterList(cabActive).cabPartList(IDTop).posXprop + cabParameterList(cabActive).cabPartList(IDTop).lengthXprop
            Dim areaStartX As Double = cabParameterList(cabActive).cabAreaList(IDArea).posXprop
            Dim areaEndeX As Double = cabParameterList(cabActive).cabAreaList(IDArea).posXprop + cabParameterList(cabActive).cabAreaList(IDArea).widthprop

            Dim partStartZ As Double = cabParameterList(cabActive).cabPartList(IDTop).posZprop
            Dim partEndeZ As Double = cabParameterList(cabActive).cabPartList(IDTop).posZprop + cabParameterList(cabActive).cabPartList(IDTop).lengthZprop
            Dim areaStartZ As Double = cabParameterList(cabActive).cabAreaList(IDArea).posZprop

            Dim areaEndeZ As Double = cabParameterList(cabActive).cabAreaList(IDArea).posZprop + cabParameterList(cabActive).cabAreaList(IDArea).heightprop

            ' At angle 0 the part is rejected when its X span misses the area's X span; touching
            ' edges still pass.
            If cabParameterList(cabActive).cabAngleZprop = 0 And (partEndeX < areaStartX Or partStartX > areaEndeX) Then
                 Exit Sub
            End If

            ' Z values are compared after rounding to two decimals, so faces that meet within
            ' 0.005 count as touching. Example: a part starting at 720.004 above an area ending at
            ' 720.001 gives 720.00 > 720.00, which is false, so the part passes. When startBox is
            ' True, a part with no Z overlap is still accepted.
            If Math.Round(partEndeZ, 2) < Math.Round(areaStartZ, 2) Or Math.Round(partStartZ, 2) > Math.Round(areaEndeZ, 2) Then
                If Not startBox Then
                    Exit Sub
                End If
            End If

            ' If the cabinet is rotated and the part has a Y rotation, the area's top must reach
            ' at least the top of area 0 (posZ + height of area 0).
            If cabParameterList(cabActive).cabAngleZprop <> 0 And cabParameterList(cabActive).cabPartList(IDTop).rotateYprop <> 0 Then
                If areaEndeZ < cabParameterList(cabActive).cabAreaList(0).posZprop + cabParameterList(cabActive).cabAreaList(0).heightprop Then
                    Exit Sub
                End If
            End If

            Dim hsText As String = "Con"
            Dim hbText As String = "Top"
            ' A part rotated about Y in an unrotated cabinet gets a tree node only where it is stored.
            Dim topLinked As Boolean = Not (cabParameterList(cabActive).cabPartList(IDTop).rotateYprop <> 0 And cabParameterList(cabActive).cabAngleZprop = 0) OrElse (cabParameterList(cabActive).cabAreaList(IDArea).posXprop < cabParameterList(cabActive).cabPartList(IDTop).partPolygonBottom(1).x And cabParameterList(cabActive).cabAreaList(IDArea).posXprop + cabParameterList(cabActive).cabAreaList(IDArea).widthprop > cabParameterList(cabActive).cabPartList(IDTop).partPolygonBottom(0).x)
            If Not movingMouse AndAlso topLinked Then
                Dim string1 As String = cabParameterList(cabActive).cabAreaList(IDArea).cabAreaParameters.areaIDString & "_" & hsText
                Dim x As TreeNode() = TelteDex2017.TreeView1.Nodes.Find(cabParameterList(cabActive).cabAreaList(IDArea).cabAreaParameters.areaIDString, True)

                If x.Length Then
                    Dim str11 As TreeNode() = x(0).Nodes.Find((string1), True)
                    If str11.Length = 0 Then
                        x(0).Nodes.Add(string1, treeviewConnectedParts)
                        str11 = x(0).Nodes.Find((string1), True)
                    End If

                    Dim str111 As TreeNode() = str11(0).Nodes.Find((string1 & "_" & hbText), True)
                    If str111.Length = 0 Then
                        str11(0).Nodes.Add(string1 & "_" & hbText, hbText)
                        str111 = x(0).Nodes.Find((string1 & "_" & hbText), True)
                    End If

                    ' If the part node already exists, the list is updated and the call ends, so
                    ' the next sub-area does not get the part.
                    If str111(0).Nodes.Find((string1 & "_" & hbText & "_" & IDTop & "p"), True).Length = 0 Then
                        str111(0).Nodes.Add(string1 & "_" & hbText & "_" & IDTop & "p", cabParameterList(cabActive).cabPartList(IDTop).partName & " (" & IDTop & ")")
                    Else
                        cabParameterList(cabActive).cabAreaList(IDArea).idTopprop.Add(IDTop)
                        Exit Sub
                    End If

                End If
            End If

            ' The append uses the same rule as topLinked, so the tree node and the list entry
            ' agree for Y-rotated parts in an unrotated cabinet.
            If cabParameterList(cabActive).cabPartList(IDTop).rotateYprop <> 0 And cabParameterList(cabActive).cabAngleZprop = 0 Then
                If cabParameterList(cabActive).cabAreaList(IDArea).posXprop < cabParameterList(cabActive).cabPartList(IDTop).partPolygonBottom(1).x And cabParameterList(cabActive).cabAreaList(IDArea).posXprop + cabParameterList(cabActive).cabAreaList(IDArea).widthprop > cabParameterList(cabActive).cabPartList(IDTop).partPolygonBottom(0).x Then
                    cabParameterList(cabActive).cabAreaList(IDArea).idTopprop.Add(IDTop)
                End If
            Else
                cabParameterList(cabActive).cabAreaList(IDArea).idTopprop.Add(IDTop)
            End If

            ' Even when the rule above adds nothing to this area, the next area gets the part if
            ' it is a sub-area (>= 10), without a duplicate check.
            If cabParameterList(cabActive).cabAreaList.Count > IDArea + 1 Then
                If cabParameterList(cabActive).cabAreaList(IDArea + 1).idSubAreaprop >= 10 Then
                    cabParameterList(cabActive).cabAreaList(IDArea).idSubAreaprop = cabParameterList(cabActive).cabAreaList(IDArea).idSubAreaprop
                    cabParameterList(cabActive).cabAreaList(IDArea + 1).idTopprop.Add(IDTop)
                End If
            End If

        End If

    End Sub


    ''' <summary>
    ''' Adds part IDBack behind area IDArea. No geometry or part-type test is made. A negative
    ''' IDBack gets no tree node but is still appended to idBackprop.
    ''' </summary>
    Sub cabParameterList_cabAreaList_idBackprop_Add(cabActive As Integer, IDArea As Integer, IDBack As Integer)

        ' If the value is already listed, the call ends, so each back index, negative ones
        ' included, is stored at most once per area.
        For Each itm As Integer In cabParameterList(cabActive).cabAreaList(IDArea).idBackprop
            If itm = IDBack Then Exit Sub
        Next

        Dim hsText As String = "Con"
        Dim hbText As String = "Back"

        If Not movingMouse Then
            Dim string1 As String = cabParameterList(cabActive).cabAreaList(IDArea).cabAreaParameters.areaIDString & "_" & hsText
            Dim x As TreeNode() = TelteDex2017.TreeView1.Nodes.Find(cabParameterList(cabActive).cabAreaList(IDArea).cabAreaParameters.areaIDString, True)

            If x.Length Then
                Dim str11 As TreeNode() = x(0).Nodes.Find((string1), True)
                If str11.Length = 0 Then
                    x(0).Nodes.Add(string1, treeviewConnectedParts)
                    str11 = x(0).Nodes.Find((string1), True)
                End If

                Dim str111 As TreeNode() = str11(0).Nodes.Find((string1 & "_" & hbText), True)
                If str111.Length = 0 Then
                    str11(0).Nodes.Add(string1 & "_" & hbText, hbText)
                    str111 = x(0).Nodes.Find((string1 & "_" & hbText), True)
                End If

                ' The key is built before the sign test, so a negative ID produces a lookup that
                ' finds nothing and has no effect.
                Dim str1111 As TreeNode() = str111(0).Nodes.Find((string1 & "_" & hbText & "_" & IDBack & "p"), True)

                If IDBack >= 0 Then
                    If str1111.Length = 0 Then
                        str111(0).Nodes.Add(string1 & "_" & hbText & "_" & IDBack & "p", cabParameterList(cabActive).cabPartList(IDBack).partName & " (" & IDBack & ")")
                    Else
                        cabParameterList(cabActive).cabAreaList(IDArea).idBackprop.Add(IDBack)
                        Exit Sub
                    End If

                End If

            End If
        End If

        If IDBack = 13 Then
            IDBack = IDBack
        End If

        ' This runs for a new link, or whenever the tree step is skipped because movingMouse is
        ' True or the area node is missing.
        cabParameterList(cabActive).cabAreaList(IDArea).idBackprop.Add(IDBack)

    End Sub

    ''' <summary>
    ''' Adds part IDFront in front of area IDArea. Parts with partType 998 or 999 are never linked
    ''' here. A negative IDFront skips that type check; like in the back routine, it gets no tree
    ''' node but is appended to the list.
    ''' </summary>
    Sub cabParameterList_cabAreaList_idFrontprop_Add(cabActive As Integer, IDArea As Integer, IDFront As Integer)

        If IDFront >= 0 Then
            If (cabParameterList(cabActive).cabPartList(IDFront).partType = 999 Or cabParameterList(cabActive).cabPartList(IDFront).partType = 998) Then Exit Sub
        End If

        ' If the part is already listed, the call ends before any change.
        For Each itm As Integer In cabParameterList(cabActive).cabAreaList(IDArea).idFrontprop
            If itm = IDFront Then Exit Sub
        Next

        Dim hsText As String = "Con"
        Dim hbText As String = "Front"

        If Not movingMouse Then

            Dim string1 As String = cabParameterList(cabActive).cabAreaList(IDArea).cabAreaParameters.areaIDString & "_" & hsText
            Dim x As TreeNode() = TelteDex2017.TreeView1.Nodes.Find(cabParameterList(cabActive).cabAreaList(IDArea).cabAreaParameters.areaIDString, True)

            If x.Length Then
                Dim str11 As TreeNode() = x(0).Nodes.Find((string1), True)
                If str11.Length = 0 Then
                    x(0).Nodes.Add(string1, treeviewConnectedParts)
                    str11 = x(0).Nodes.Find((string1), True)
                End If

                Dim str111 As TreeNode() = str11(0).Nodes.Find((string1 & "_" & hbText), True)
                If str111.Length = 0 Then
                    str11(0).Nodes.Add(string1 & "_" & hbText, hbText)
                    str111 = x(0).Nodes.Find((string1 & "_" & hbText), True)
                End If

                ' Looks up the per-part node under the "Front" side node. A hit means only the
                ' list needs updating.
                Dim str1111 As TreeNode() = str111(0).Nodes.Find((string1 & "_" & hbText & "_" & IDFront & "p"), True)

                If IDFront >= 0 Then
                    If str1111.Length = 0 Then
                        str111(0).Nodes.Add(string1 & "_" & hbText & "_" & IDFront & "p", cabParameterList(cabActive).cabPartList(IDFront).partName & " (" & IDFront & ")")
                    Else

                        cabParameterList(cabActive).cabAreaList(IDArea).idFrontprop.Add(IDFront)
                        Exit Sub
                    End If

                End If

            End If

        End If

        ' This is the only list append for a new front link; front links are not copied to
        ' neighbouring areas.
        cabParameterList(cabActive).cabAreaList(IDArea).idFrontprop.Add(IDFront)

    End Sub

    ''' <summary>
    ''' Forwards every argument, including the optional area ID and rotation values with their
    ''' defaults, to drawPanelRegion in the same order.
    ''' </summary>
    Sub drawPanel(posX As Double, posY As Double, posZ As Double, panelLX As Double, panelLY As Double, panelLZ As Double, panelID As Integer, panelName As String, partOrientation As String, partTyp As Integer, Optional partSubType As Integer = 0, Optional panelAreaID As Integer = 0, Optional rotAngle As Double = 0, Optional rotAxisX As Double = 0, Optional rotAxisY As Double = 0, Optional rotAxisZ As Double = 0)

        drawPanelRegion(posX, posY, posZ, panelLX, panelLY, panelLZ, panelID, panelName, partOrientation, partTyp, partSubType, panelAreaID, rotAngle, rotAxisX, rotAxisY, rotAxisZ)

    End Sub

    ''' <summary>
    ''' Passes every argument unchanged to TelteDex2017.drawArrow.
    ''' </summary>
    Sub drawArrowTC(arrowStart As devDept.Geometry.Point3D, arrowL1 As Double, arrowL2 As Double, arrowRad1 As Double, arrowRad2 As Double, arrowDir3D As devDept.Geometry.Vector3D, arrowName As String, Optional arrowRotate As Double = 0)

        TelteDex2017.drawArrow(arrowStart, arrowL1, arrowL2, arrowRad1, arrowRad2, arrowDir3D, arrowName, arrowRotate)

    End Sub

End Module
