' Mirrors the active cabinet left to right by rewriting its stored data in place. Front types are
' swapped for their opposite-hand partners, backed-up area records are renumbered so each column
' takes the number of the column counted from the other end, and every paired left/right setting
' for trims, end panels, plinth, overlaps and cutouts is exchanged or negated. The renumbering
' uses two temporary markers in areaIDString: '$' marks a column or sub-column as already
' mirrored, and '§idCI/width' carries live-area values to be written back later. A cleanup pass
' then removes the markers, restores '_' separators, reapplies those values and reassigns the
' through flags by column. Every step reads and writes the shared
' cabParameterList(cabParameterActive) and cabAreaParameterBackupList, so the steps must run in
' the order written.
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports devDept.Graphics
Imports System
Imports System.Math
Imports devDept.Eyeshot.Control
Imports devDept.Eyeshot.Translators
Imports devDept.Eyeshot
Imports System.Linq

Partial Module cabMath
    ''' <summary>
    ''' Works in place on the active cabinet. Renamed backup IDs are matched against live
    ''' areaIDString values, so the backup list and the live area list must describe the same layout
    ''' when this runs.
    ''' </summary>
    Public Sub mirrorMainVerticals(cabC As Integer)
        ' Loop bounds below treat this as the number of main columns, one more than the vertical
        ' divider count; e.g. 2 dividers give noVDprop = 3.
        Dim noVDprop As Integer = cabParameterList(cabParameterActive).cabParaNoVDprop + 1
        ' Both lookup arrays are sized so that indexes 0 through noVDprop are valid.
        Dim vDprop(noVDprop) As Integer
        Dim vDmri(noVDprop) As Integer
        For i = 0 To noVDprop
            vDprop(i) = i
        Next
        ' vDmri is the reverse lookup. With noVDprop = 3 it holds 3,2,1,0, so vDmri(i - 1) is the
        ' mirrored number of column i: 1 becomes 3, 2 stays 2, and 3 becomes 1.
        For i = 0 To noVDprop
            vDmri(i) = noVDprop - i
        Next

        'For TYPES
        For Each frontM In cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.fronts
            ' Swaps each front type on the first live area for its opposite-hand partner: 1 with
            ' 2, 51 with 82, 54 with 84 and 53 with 83. Type 3 maps to itself and other IDs are
            ' left unchanged. In this pass, type 3 keeps its double-door widths.
            If frontM.typeID = 1 Then
                frontM.typeID = 2
            ElseIf frontM.typeID = 2 Then
                frontM.typeID = 1
            ElseIf frontM.typeID = 3 Then
                frontM.typeID = 3
            ElseIf frontM.typeID = 51 Then
                frontM.typeID = 82
            ElseIf frontM.typeID = 82 Then
                frontM.typeID = 51
            ElseIf frontM.typeID = 54 Then
                frontM.typeID = 84
            ElseIf frontM.typeID = 84 Then
                frontM.typeID = 54
            ElseIf frontM.typeID = 53 Then
                frontM.typeID = 83
            ElseIf frontM.typeID = 83 Then
                frontM.typeID = 53
            End If
        Next

        ''STEP 1
        ''set rows on main vertical '1', into a different front type and riflected
        If cabParameterList(cabParameterActive).cabParaNoVDprop = 0 And cabParameterList(cabParameterActive).cabParaNoHDprop > 0 Then
            ' This branch runs only when there are no vertical dividers but at least one
            ' horizontal one. There is then a single column, so IDs need no renumbering and only
            ' the fronts are mirrored. The i loop runs exactly once.
            For i = 1 To 1
                For j = 0 To cabAreaParameterBackupList.Count - 1
                    ' Entries without fronts and entries that belong to another cabinet (a
                    ' different cabParameterActiveID) are skipped.
                    If cabAreaParameterBackupList(j).fronts.Count > 0 And cabAreaParameterBackupList(j).cabParameterActiveID = cabParameterActive Then
                        For Each frontM In cabAreaParameterBackupList(j).fronts
                            If frontM.typeID = 1 Then
                                frontM.typeID = 2
                            ElseIf frontM.typeID = 2 Then
                                frontM.typeID = 1
                            ElseIf frontM.typeID = 3 Then
                                frontM.typeID = 3
                                ' A double door keeps its type, but its leaf widths trade sides;
                                ' e.g. left 300 and right 500 become left 500 and right 300.
                                Dim zT As Double = frontM.doubleDoorWidthLeft
                                frontM.doubleDoorWidthLeft = frontM.doubleDoorWidthRight
                                frontM.doubleDoorWidthRight = zT
                            ElseIf frontM.typeID = 51 Then
                                frontM.typeID = 82
                            ElseIf frontM.typeID = 82 Then
                                frontM.typeID = 51
                            ElseIf frontM.typeID = 54 Then
                                frontM.typeID = 84
                            ElseIf frontM.typeID = 84 Then
                                frontM.typeID = 54
                            ElseIf frontM.typeID = 53 Then
                                frontM.typeID = 83
                            ElseIf frontM.typeID = 83 Then
                                frontM.typeID = 53
                            End If
                        Next
                    End If

                Next
            Next
        Else
            ''set cabAreaParameter for area with IDcolumn between 1 and 'cabIDRow' into a different cabArea index = 
            For i = 1 To cabParameterList(cabParameterActive).cabParaNoVDprop + 1
                ' Iterates a sorted snapshot, so renaming areaIDString inside the loop does not
                ' change the visiting order. A parent ID such as '1_2' sorts before its children
                ' '1_2_...', so children are visited after their parent has already rewritten
                ' them.
                For Each cAP In (From x As cabAreaParameter In cabAreaParameterBackupList Order By x.areaIDString).ToList

                    ' Matches records in column i whose ID still begins with '1_'. Records already
                    ' renamed start with '1$' and no longer match. Children rewritten to
                    ' 'parent$k...' still begin with the parent's text, so they are caught here as
                    ' well and get their own column part rewritten.
                    If cAP.areaIDString.StartsWith("1_" & vDprop(i)) And cAP.cabParameterActiveID = cabParameterActive Then
                        ''check the verticals here also                      
                        If cAP.noVDivider > 0 Then
                            ' Sub-column count inside this area. It is clamped to noVDprop because
                            ' vDprop1 and vDmri1 are sized by noVDprop; e.g. 2 sub-dividers give
                            ' newV = 3.
                            Dim newV As Integer = cAP.noVDivider + 1
                            Dim vDprop1(noVDprop) As Integer
                            Dim vDmri1(noVDprop) As Integer
                            If newV > noVDprop Then
                                newV = noVDprop
                            End If
                            For i1 = 0 To newV
                                vDprop1(i1) = i1
                            Next
                            ' Sub-columns are reversed the same way: newV = 3 gives 3,2,1,0, so
                            ' sub-column j becomes newV + 1 - j.
                            For i1 = 0 To newV
                                vDmri1(i1) = newV - i1
                            Next
                            For Each cab In cabParameterList(cabParameterActive).cabAreaList
                                If cab.cabAreaParameters.areaIDString = cAP.areaIDString Then
                                    ' Applies when the matching live area is not last in its row,
                                    ' has an index above 0 and has directionDividersprop = 1. Its
                                    ' four vertical overlap values are copied to the next area in
                                    ' the list, and that next area is backed up again with its own
                                    ' column, row, sub-area, level and ID.
                                    If Not cab.lastInRowprop And cab.idCAprop > 0 And cab.directionDividersprop = 1 Then
                                        cabParameterList(cabParameterActive).cabAreaList(cab.idCAprop + 1).cabAreaParameters.overlapVerticalBack = cab.cabAreaParameters.overlapVerticalBack
                                        cabParameterList(cabParameterActive).cabAreaList(cab.idCAprop + 1).cabAreaParameters.overlapVerticalBottom = cab.cabAreaParameters.overlapVerticalBottom
                                        cabParameterList(cabParameterActive).cabAreaList(cab.idCAprop + 1).cabAreaParameters.overlapVerticalFront = cab.cabAreaParameters.overlapVerticalFront
                                        cabParameterList(cabParameterActive).cabAreaList(cab.idCAprop + 1).cabAreaParameters.overlapVerticalTop = cab.cabAreaParameters.overlapVerticalTop
                                        cabDrawing.cabParameterBackup(cab.idCAprop + 1, cabParameterList(cabParameterActive).cabAreaList(cab.idCAprop + 1).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(cab.idCAprop + 1).idRowprop, 0, cabParameterList(cabParameterActive).cabAreaList(cab.idCAprop + 1).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(cab.idCAprop + 1).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(cab.idCAprop + 1).cabAreaParameters.areaIDString)
                                    End If
                                End If
                            Next
                            For Each cAP1 In cabAreaParameterBackupList
                                ' Considers records nested under this area (their ID starts with
                                ' its ID) or records already moved into the mirrored column ('1$'
                                ' plus the new number), limited to the active cabinet.
                                If (cAP1.areaIDString.StartsWith(cAP.areaIDString) Or cAP1.areaIDString.StartsWith("1$" & vDmri(i - 1))) And cAP1.cabParameterActiveID = cabParameterActive Then
                                    For j = 1 To newV
                                        If cAP1.areaIDString.StartsWith(cAP.areaIDString & "_" & vDprop1(j)) Then
                                            ' Rewrites the sub-column part. For cAP = '1_2', newV
                                            ' = 3 and a child '1_2_1_4', j = 1 gives '1_2' & '$3'
                                            ' & '_4' = '1_2$3_4'. The '$' stops later j values
                                            ' from matching it again as an unmirrored '_'
                                            ' sub-column.
                                            cAP1.areaIDString = cAP.areaIDString & "$" & vDmri1(j - 1) & Mid(cAP1.areaIDString, Len(cAP.areaIDString & "_" & vDprop1(j)) + 1)
                                            'find the cab area associated to this, and pass the WIDTH and ID
                                            For Each catmp In cabParameterList(cabParameterActive).cabAreaList
                                                ' If a live area carries exactly the rewritten ID,
                                                ' its idCI and width are appended after '§' as
                                                ' 'idCI/width'. The cleanup pass below reads them
                                                ' back and reapplies them.
                                                If catmp.cabAreaParameters.areaIDString = cAP1.areaIDString Then
                                                    cAP1.areaIDString = cAP1.areaIDString & "§" & catmp.idCI & "/" & catmp.widthprop
                                                End If
                                            Next

                                        End If
                                    Next

                                End If
                            Next
                        End If
                        ' Replaces the first three characters, e.g. '1_2', with '1$' plus the
                        ' mirrored number, so with noVDprop = 3 the ID '1_1_5' becomes '1$3_5'.
                        ' This runs after the child loop because children are matched on the
                        ' parent's unrenamed ID.
                        cAP.areaIDString = "1" & "$" & vDmri(i - 1) & Mid(cAP.areaIDString, 4)

                        If cAP.fronts.Count > 0 Then
                            ' Same type mapping as above, but here a double door (type 3) also
                            ' swaps its leaf widths.
                            For Each frontM In cAP.fronts
                                If frontM.typeID = 1 Then
                                    frontM.typeID = 2
                                ElseIf frontM.typeID = 2 Then
                                    frontM.typeID = 1
                                ElseIf frontM.typeID = 3 Then
                                    frontM.typeID = 3
                                    Dim zT As Double = frontM.doubleDoorWidthLeft
                                    frontM.doubleDoorWidthLeft = frontM.doubleDoorWidthRight
                                    frontM.doubleDoorWidthRight = zT
                                ElseIf frontM.typeID = 51 Then
                                    frontM.typeID = 82
                                ElseIf frontM.typeID = 82 Then
                                    frontM.typeID = 51
                                ElseIf frontM.typeID = 54 Then
                                    frontM.typeID = 84
                                ElseIf frontM.typeID = 84 Then
                                    frontM.typeID = 54
                                ElseIf frontM.typeID = 53 Then
                                    frontM.typeID = 83
                                ElseIf frontM.typeID = 83 Then
                                    frontM.typeID = 53
                                End If
                            Next
                        End If
                    End If
                Next
            Next
        End If

        ' Per-column through flags for bottom, plinth and top. Each array has 101 slots (0 to
        ' 100), and the store below indexes them by the mirrored column minus one.
        Dim valTs(100) As Boolean
        Dim valTs1(100) As Boolean
        Dim valTs2(100) As Boolean
        ' Cleanup pass. Only records of the active cabinet that still carry a '$' marker are
        ' touched.
        For Each cAP In cabAreaParameterBackupList
            If cAP.cabParameterActiveID = cabParameterActive And cAP.areaIDString.Contains("$") Then
                Dim split0() As String = Split(cAP.areaIDString, "§")
                Dim split1() As String = Split(cAP.areaIDString, "$")
                If split1.Length > 1 Then
                    ' Val reads the leading number after the first '$' and stops at the next
                    ' non-digit; e.g. '1$3_4' stores the flags at index 2.
                    valTs(Val(split1(1)) - 1) = cAP.msThroughBottom
                    valTs1(Val(split1(1)) - 1) = cAP.msThroughPlinth
                    valTs2(Val(split1(1)) - 1) = cAP.msThroughTop
                End If
                If split0.Length > 1 Then
                    ' For '1_2$3_4§7/450' the ID becomes '1_2_3_4', and each live area with that
                    ' exact ID gets idCI 7 and widthprop 450. A '§' part without a '/' changes
                    ' nothing on the live areas.
                    cAP.areaIDString = Replace(split0(0), "$", "_")
                    Dim split2() As String = Split(split0(1), "/")
                    For Each ca In cabParameterList(cabParameterActive).cabAreaList
                        If ca.cabAreaParameters.areaIDString = cAP.areaIDString And split2.Length > 1 Then
                            ca.idCI = Val(split2(0))
                            ca.widthprop = Val(split2(1))
                        End If
                    Next
                Else
                    ' Without a '§' part, only the '$' markers are turned back into '_'.
                    cAP.areaIDString = Replace(cAP.areaIDString, "$", "_")
                End If
            End If
        Next

        For Each cAP In cabAreaParameterBackupList
            ' Reads the flags back, using the number after the first '_'. For '1_3_4', split0(1)
            ' is '3', so index 3 is read. Only records whose ID contains the active cabinet index
            ' followed by '_' are updated.
            If cAP.cabParameterActiveID = cabParameterActive And cAP.areaIDString.Contains(cabParameterActive.ToString & "_") Then
                Dim split0() As String = Split(cAP.areaIDString, "_")
                If split0.Length > 1 Then
                    cAP.msThroughBottom = valTs(Val(split0(1)))
                    cAP.msThroughPlinth = valTs1(Val(split0(1)))
                    cAP.msThroughTop = valTs2(Val(split0(1)))
                End If
            End If
        Next

        ''part'2 the trim part
        Dim pp As Double
        ' Each block below exchanges a left/right pair through pp, so the left and right trim
        ' settings trade places. Each value passes through a Double on the way.
        pp = cabParameterList(cabParameterActive).cabTrimLeftHeight
        cabParameterList(cabParameterActive).cabTrimLeftHeight = cabParameterList(cabParameterActive).cabTrimRightHeight
        cabParameterList(cabParameterActive).cabTrimRightHeight = pp

        pp = cabParameterList(cabParameterActive).cabTrimLeftOffsetBottom
        cabParameterList(cabParameterActive).cabTrimLeftOffsetBottom = cabParameterList(cabParameterActive).cabTrimRightOffsetBottom
        cabParameterList(cabParameterActive).cabTrimRightOffsetBottom = pp

        pp = cabParameterList(cabParameterActive).cabTrimLeftOffsetFront
        cabParameterList(cabParameterActive).cabTrimLeftOffsetFront = cabParameterList(cabParameterActive).cabTrimRightOffsetFront
        cabParameterList(cabParameterActive).cabTrimRightOffsetFront = pp

        pp = cabParameterList(cabParameterActive).cabTrimLeftOnPlinth
        cabParameterList(cabParameterActive).cabTrimLeftOnPlinth = cabParameterList(cabParameterActive).cabTrimRightOnPlinth
        cabParameterList(cabParameterActive).cabTrimRightOnPlinth = pp

        pp = cabParameterList(cabParameterActive).cabTrimLeftOverlapBottom
        cabParameterList(cabParameterActive).cabTrimLeftOverlapBottom = cabParameterList(cabParameterActive).cabTrimRightOverlapBottom
        cabParameterList(cabParameterActive).cabTrimRightOverlapBottom = pp

        pp = cabParameterList(cabParameterActive).cabTrimLeftOverlapLeft
        cabParameterList(cabParameterActive).cabTrimLeftOverlapLeft = cabParameterList(cabParameterActive).cabTrimRightOverlapLeft
        cabParameterList(cabParameterActive).cabTrimRightOverlapLeft = pp

        pp = cabParameterList(cabParameterActive).cabTrimLeftOverlapTop
        cabParameterList(cabParameterActive).cabTrimLeftOverlapTop = cabParameterList(cabParameterActive).cabTrimRightOverlapTop
        cabParameterList(cabParameterActive).cabTrimRightOverlapTop = pp

        pp = cabParameterList(cabParameterActive).cabTrimLeftPanelBack
        cabParameterList(cabParameterActive).cabTrimLeftPanelBack = cabParameterList(cabParameterActive).cabTrimRightPanelBack
        cabParameterList(cabParameterActive).cabTrimRightPanelBack = pp

        ' The trim type is exchanged as well, so each side keeps its own kind of trim after
        ' mirroring.
        pp = cabParameterList(cabParameterActive).cabTrimLeftType
        cabParameterList(cabParameterActive).cabTrimLeftType = cabParameterList(cabParameterActive).cabTrimRightType
        cabParameterList(cabParameterActive).cabTrimRightType = pp

        ''part 3 TPS
        pp = cabParameterList(cabParameterActive).cabTrimPanelLeftOverlapBack
        ' Trim panel overlaps are exchanged side for side in the same way.
        cabParameterList(cabParameterActive).cabTrimPanelLeftOverlapBack = cabParameterList(cabParameterActive).cabTrimPanelRightOverlapBack
        cabParameterList(cabParameterActive).cabTrimPanelRightOverlapBack = pp
        pp = cabParameterList(cabParameterActive).cabTrimPanelLeftOverlapBottom
        cabParameterList(cabParameterActive).cabTrimPanelLeftOverlapBottom = cabParameterList(cabParameterActive).cabTrimPanelRightOverlapBottom
        cabParameterList(cabParameterActive).cabTrimPanelRightOverlapBottom = pp

        pp = cabParameterList(cabParameterActive).cabTrimPanelLeftOverlapFront
        cabParameterList(cabParameterActive).cabTrimPanelLeftOverlapFront = cabParameterList(cabParameterActive).cabTrimPanelRightOverlapFront
        cabParameterList(cabParameterActive).cabTrimPanelRightOverlapFront = pp

        pp = cabParameterList(cabParameterActive).cabTrimPanelLeftOverlapTop
        cabParameterList(cabParameterActive).cabTrimPanelLeftOverlapTop = cabParameterList(cabParameterActive).cabTrimPanelRightOverlapTop
        cabParameterList(cabParameterActive).cabTrimPanelRightOverlapTop = pp
        ' The top trim panel has no left/right twin, so its own left and right overlaps and
        ' offsets are exchanged instead.
        pp = cabParameterList(cabParameterActive).cabTrimPanelTopOverlapLeft
        cabParameterList(cabParameterActive).cabTrimPanelTopOverlapLeft = cabParameterList(cabParameterActive).cabTrimPanelTopOverlapRight
        cabParameterList(cabParameterActive).cabTrimPanelTopOverlapRight = pp
        pp = cabParameterList(cabParameterActive).cabTrimTopOffsetLeft
        cabParameterList(cabParameterActive).cabTrimTopOffsetLeft = cabParameterList(cabParameterActive).cabTrimTopOffsetRight
        cabParameterList(cabParameterActive).cabTrimTopOffsetRight = pp
        ''part 3 the end part
        pp = cabParameterList(cabParameterActive).cabEndLeftprop
        ' End panel settings are exchanged in full: presence, angles, depths, lengths and divider
        ' counts.
        cabParameterList(cabParameterActive).cabEndLeftprop = cabParameterList(cabParameterActive).cabEndRightprop
        cabParameterList(cabParameterActive).cabEndRightprop = pp

        pp = cabParameterList(cabParameterActive).cabEndLeftAngleDistDepthBackprop
        cabParameterList(cabParameterActive).cabEndLeftAngleDistDepthBackprop = cabParameterList(cabParameterActive).cabEndRightAngleDistDepthBackprop
        cabParameterList(cabParameterActive).cabEndRightAngleDistDepthBackprop = pp

        pp = cabParameterList(cabParameterActive).cabEndLeftAngleDistDepthLeftBackprop
        ' Pairs the left end's LeftBack value with the right end's RightBack value, not with a
        ' Right-end 'Left' name. The same cross-pairing applies to the other Left/Right-suffixed
        ' end values below.
        cabParameterList(cabParameterActive).cabEndLeftAngleDistDepthLeftBackprop = cabParameterList(cabParameterActive).cabEndRightAngleDistDepthRightBackprop
        cabParameterList(cabParameterActive).cabEndRightAngleDistDepthRightBackprop = pp

        pp = cabParameterList(cabParameterActive).cabEndLeftAngleDistDepthLeftprop
        cabParameterList(cabParameterActive).cabEndLeftAngleDistDepthLeftprop = cabParameterList(cabParameterActive).cabEndRightAngleDistDepthRightprop
        cabParameterList(cabParameterActive).cabEndRightAngleDistDepthRightprop = pp

        pp = cabParameterList(cabParameterActive).cabEndLeftAngleDistWidthBackprop
        cabParameterList(cabParameterActive).cabEndLeftAngleDistWidthBackprop = cabParameterList(cabParameterActive).cabEndRightAngleDistWidthBackprop
        cabParameterList(cabParameterActive).cabEndRightAngleDistWidthBackprop = pp

        pp = cabParameterList(cabParameterActive).cabEndLeftAngleDistWidthLeftBackprop
        cabParameterList(cabParameterActive).cabEndLeftAngleDistWidthLeftBackprop = cabParameterList(cabParameterActive).cabEndRightAngleDistWidthRightBackprop
        cabParameterList(cabParameterActive).cabEndRightAngleDistWidthRightBackprop = pp

        pp = cabParameterList(cabParameterActive).cabEndLeftAngleDistWidthLeftprop
        cabParameterList(cabParameterActive).cabEndLeftAngleDistWidthLeftprop = cabParameterList(cabParameterActive).cabEndRightAngleDistWidthRightprop
        cabParameterList(cabParameterActive).cabEndRightAngleDistWidthRightprop = pp

        pp = cabParameterList(cabParameterActive).cabEndLeftAngleDistWidthprop
        cabParameterList(cabParameterActive).cabEndLeftAngleDistWidthprop = cabParameterList(cabParameterActive).cabEndRightAngleDistWidthprop
        cabParameterList(cabParameterActive).cabEndRightAngleDistWidthprop = pp

        pp = cabParameterList(cabParameterActive).cabEndLeftAngleprop
        cabParameterList(cabParameterActive).cabEndLeftAngleprop = cabParameterList(cabParameterActive).cabEndRightAngleprop
        cabParameterList(cabParameterActive).cabEndRightAngleprop = pp

        pp = cabParameterList(cabParameterActive).cabEndLeftDepthprop
        cabParameterList(cabParameterActive).cabEndLeftDepthprop = cabParameterList(cabParameterActive).cabEndRightDepthprop
        cabParameterList(cabParameterActive).cabEndRightDepthprop = pp

        pp = cabParameterList(cabParameterActive).cabEndLeftDistSideprop
        cabParameterList(cabParameterActive).cabEndLeftDistSideprop = cabParameterList(cabParameterActive).cabEndRightDistSideprop
        cabParameterList(cabParameterActive).cabEndRightDistSideprop = pp

        pp = cabParameterList(cabParameterActive).cabEndLeftLeftprop
        cabParameterList(cabParameterActive).cabEndLeftLeftprop = cabParameterList(cabParameterActive).cabEndRightRightprop
        cabParameterList(cabParameterActive).cabEndRightRightprop = pp

        pp = cabParameterList(cabParameterActive).cabEndLeftLengthCornerCabinet
        cabParameterList(cabParameterActive).cabEndLeftLengthCornerCabinet = cabParameterList(cabParameterActive).cabEndRightLengthCornerCabinet
        cabParameterList(cabParameterActive).cabEndRightLengthCornerCabinet = pp

        pp = cabParameterList(cabParameterActive).cabEndLeftLengthprop
        cabParameterList(cabParameterActive).cabEndLeftLengthprop = cabParameterList(cabParameterActive).cabEndRightLengthprop
        cabParameterList(cabParameterActive).cabEndRightLengthprop = pp

        pp = cabParameterList(cabParameterActive).cabEndLeftNoHorizontalsprop
        cabParameterList(cabParameterActive).cabEndLeftNoHorizontalsprop = cabParameterList(cabParameterActive).cabEndRightNoHorizontalsprop
        cabParameterList(cabParameterActive).cabEndRightNoHorizontalsprop = pp

        pp = cabParameterList(cabParameterActive).cabEndLeftNoVerticalsprop
        cabParameterList(cabParameterActive).cabEndLeftNoVerticalsprop = cabParameterList(cabParameterActive).cabEndRightNoVerticalsprop
        cabParameterList(cabParameterActive).cabEndRightNoVerticalsprop = pp

        pp = cabParameterList(cabParameterActive).cabPlinthLegOffsetLeft
        ' Plinth leg offsets, leg positions and the plinth offset are exchanged.
        cabParameterList(cabParameterActive).cabPlinthLegOffsetLeft = cabParameterList(cabParameterActive).cabPlinthLegOffsetRight
        cabParameterList(cabParameterActive).cabPlinthLegOffsetRight = pp

        pp = cabParameterList(cabParameterActive).cabPlinthLegsBackLeft
        cabParameterList(cabParameterActive).cabPlinthLegsBackLeft = cabParameterList(cabParameterActive).cabPlinthLegsBackRight
        cabParameterList(cabParameterActive).cabPlinthLegsBackRight = pp

        pp = cabParameterList(cabParameterActive).cabPlinthLegsFrontLeft
        cabParameterList(cabParameterActive).cabPlinthLegsFrontLeft = cabParameterList(cabParameterActive).cabPlinthLegsFrontRight
        cabParameterList(cabParameterActive).cabPlinthLegsFrontRight = pp

        pp = cabParameterList(cabParameterActive).cabPlinthOffsetLeft
        cabParameterList(cabParameterActive).cabPlinthOffsetLeft = cabParameterList(cabParameterActive).cabPlinthOffsetRight
        cabParameterList(cabParameterActive).cabPlinthOffsetRight = pp

        ''part 4
        pp = cabParameterList(cabParameterActive).cabDetailBottomLeftprop
        ' Bottom and top details and overlaps, side overlaps and the visible back overlap are
        ' exchanged.
        cabParameterList(cabParameterActive).cabDetailBottomLeftprop = cabParameterList(cabParameterActive).cabDetailBottomRightprop
        cabParameterList(cabParameterActive).cabDetailBottomRightprop = pp
        pp = cabParameterList(cabParameterActive).cabOverlapBottomLeft
        cabParameterList(cabParameterActive).cabOverlapBottomLeft = cabParameterList(cabParameterActive).cabOverlapBottomRight
        cabParameterList(cabParameterActive).cabOverlapBottomRight = pp
        pp = cabParameterList(cabParameterActive).cabDetailTopLeftprop
        cabParameterList(cabParameterActive).cabDetailTopLeftprop = cabParameterList(cabParameterActive).cabDetailTopRightprop
        cabParameterList(cabParameterActive).cabDetailTopRightprop = pp
        pp = cabParameterList(cabParameterActive).cabOverlapTopLeft
        cabParameterList(cabParameterActive).cabOverlapTopLeft = cabParameterList(cabParameterActive).cabOverlapTopRight
        cabParameterList(cabParameterActive).cabOverlapTopRight = pp
        pp = cabParameterList(cabParameterActive).cabOverlapLeftSideBack
        cabParameterList(cabParameterActive).cabOverlapLeftSideBack = cabParameterList(cabParameterActive).cabOverlapRightSideBack
        cabParameterList(cabParameterActive).cabOverlapRightSideBack = pp
        pp = cabParameterList(cabParameterActive).cabOverlapLeftSideFront
        cabParameterList(cabParameterActive).cabOverlapLeftSideFront = cabParameterList(cabParameterActive).cabOverlapRightSideFront
        cabParameterList(cabParameterActive).cabOverlapRightSideFront = pp
        pp = cabParameterList(cabParameterActive).visibleBackOverlapLeft
        cabParameterList(cabParameterActive).visibleBackOverlapLeft = cabParameterList(cabParameterActive).visibleBackOverlapRight
        cabParameterList(cabParameterActive).visibleBackOverlapRight = pp

        'part 5
        For Each cut In cabParameterList(cabParameterActive).cabPartList
            ' Cutouts on XY parts negate the first field after '-' and the first vertex's x
            ' coordinate.
            If cut.partOrientation = "XY" Then
                If cut.partCutouts.Count > 0 Then
                    For Each cut1 In cut.partCutouts
                        ' Splitting only at the first '-' keeps a minus sign inside the numbers.
                        ' 'A - -100 / 20 / 30 / 40 / 50' splits into 'A ' and ' -100 / 20 / 30 /
                        ' 40 / 50', so a second mirror reads -100 and restores 100.
                        Dim split0() As String = Split(cut1.cutoutString, "-", 2)
                        If split0.Count > 1 Then
                            Dim split1() As String = Split(split0(1), "/")
                            If split1.Length > 2 Then
                                Dim valXs As Double = Val(split1(0))
                                If cut1.cutoutType = 1 Then
                                    ' Only type 1 cutouts are changed. Spaces are stripped from
                                    ' each field and the first field is negated, so 'A - 100 / 20
                                    ' / 30 / 40 / 50' becomes 'A - -100 / 20 / 30 / 40 / 50'. Five
                                    ' fields after the '-' are read.
                                    cut1.cutoutString = Replace(split0(0), " ", "") & " - " & valXs * -1 & " / " & Replace(split1(1), " ", "") _
                                & " / " & Replace(split1(2), " ", "") & " / " & Replace(split1(3), " ", "") & " / " & Replace(split1(4), " ", "")
                                    ' The first vertex's x is set to the same negated value,
                                    ' keeping the geometry in step with the string.
                                    cut1.cutoutVertices(0).x = valXs * -1
                                End If
                            End If
                        End If
                    Next
                End If
            ElseIf cut.partOrientation = "XZ" Then
                ' Cutouts on XZ parts negate the second field after '-' and the first vertex's y
                ' coordinate instead.
                If cut.partCutouts.Count > 0 Then
                    For Each cut1 In cut.partCutouts
                        Dim split0() As String = Split(cut1.cutoutString, "-", 2)
                        Dim split1() As String = Split(split0(1), "/")
                        If split1.Length > 2 Then
                            Dim valXs As Double = Val(split1(1))
                            If cut1.cutoutType = 1 Then
                                ' For example, 'B - 10 / 200 / 30 / 40 / 50' becomes 'B - 10 /
                                ' -200 / 30 / 40 / 50', and the first vertex's y becomes -200.
                                cut1.cutoutString = Replace(split0(0), " ", "") & " - " & Replace(split1(0), " ", "") & " / " & valXs * -1 & " / " _
                                    & Replace(split1(2), " ", "") & " / " & Replace(split1(3), " ", "") & " / " & Replace(split1(4), " ", "")
                                cut1.cutoutVertices(0).y = valXs * -1
                            End If
                        End If
                    Next
                End If
            End If
        Next

    End Sub
End Module
