' Moves one area's top down, or its bottom up, where a window or door on its wall overlaps it
' along the wall. The code loads the room's openings from cabDimensions, keeping only those whose
' wall ID matches the caller's wallID. It handles windows first and then doors, each sorted by
' their X position. For each opening it picks the coordinate test for walls 2, 21, 1, 3 or 31,
' decides whether the opening overlaps the area, and then writes a negative zDiffTop or a positive
' zDiffBottom. Each opening visited on one of these walls also sets typeOfTop to 1 and calls
' cabParameterBackup with IDs read from the active parameter set's area list.
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports Z3DModel
Imports System.Math

Partial Module cabDrawing

    ''' <summary>
    ''' Changes the passed area in place and returns nothing. wallID selects which openings are
    ''' loaded and, after the angle remap below, which coordinate test is used. Everything else it
    ''' reads is shared module or form state: cabParameterList, cabParameterActive, cabHeight,
    ''' roomDepth1, cabDimensions and the TelteDex2017 controls.
    ''' </summary>
    Private Sub automaticZDiff(areaC As cabArea, wallID As Integer)

        ' Windows on the caller's wall. ToList builds a new list here, and the Order By queries
        ' below sort copies of these lists rather than cabDimensions.
        Dim roomwindows As List(Of roomParameters.roomWindow)
        ' Doors filtered the same way by doorWallID. They are only walked after the window pass,
        ' and only if that pass leaves zDiffTop at 0.
        Dim roomdoors As List(Of roomParameters.roomDoor)
        ' Start of the area expressed in the side wall's Y coordinates for walls 21 and 31. It is
        ' recomputed for every opening before that opening's overlap test.
        Dim copyPositionfu As Double
        Dim copyLengthfu As Double
        Dim wallExtrudy As Double
        ' Height threshold read from the form. An opening whose bottom edge lies above it, and
        ' below cabHeight, cuts the top. An opening whose top edge plus this value stays under
        ' cabPosZprop + cabHeight raises the bottom instead.
        Dim furnitureTopLimitA As Double
        Dim wallArea As Double
        Dim abstand As Double
        ' Clearance added to every bottom raise, so zDiffBottom ends 50 above the opening's top
        ' edge, measured from areaC.posZprop.
        Dim ho As Double
        Dim winckelSumme As Double
        ' Set once any window cuts the top. After that, windows that miss the area no longer reset
        ' zDiffTop, but a later overlapping window can still overwrite the cut or zero it.
        Dim windowTopCut As Boolean
        ' Plays the same role for the door pass and is kept separate from windowTopCut. Both flags
        ' start as False on every call.
        Dim doorTopCut As Boolean

        ' The whole routine only runs while this check box is ticked. Otherwise the area is left
        ' exactly as it came in.
        If TelteDex2017.CheckBoxItem16.Checked Then
            ' Only areas with idLevelprop 1 are adjusted. Areas on any other level pass through
            ' unchanged.
            If areaC.idLevelprop = 1 Then
                ' This filter uses wallID as passed in, before the remap below. A rotated area
                ' therefore still takes the openings tagged with the caller's wall ID.
                roomwindows = cabDimensions.wallWindows.Where(Function(x) x.windowWallID = wallID).ToList
                roomdoors = cabDimensions.doors.Where(Function(x) x.doorWallID = wallID).ToList
                ' Val reads the leading number of the text and returns 0 for empty or non-numeric
                ' text. With a blank field, any opening whose bottom is above 0 and below
                ' cabHeight becomes a top-cut candidate.
                furnitureTopLimitA = Val(TelteDex2017.TextBoxItem57.Text)
                ho = 50
                ' A Z angle of 270 routes the area through the wall 21 test, and 90 routes it
                ' through the wall 31 test. Any other angle keeps the given wallID. Only the
                ' branch choice changes; the lists loaded above stay as they are.
                If cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                    wallID = 21
                End If
                If cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                    wallID = 31
                End If

                ' Openings are visited in ascending windowPosX order, and each overlapping one
                ' writes zDiffTop or zDiffBottom again. An opening that misses the area keeps a
                ' top cut set earlier in this pass. An empty list, or a wallID other than 2, 21,
                ' 1, 3 or 31, leaves the area untouched and unsaved.
                For Each window1 In (From x In roomwindows Order By x.windowPosX).ToList
                    ' On wall 2, overlap is measured along X by comparing posXprop and widthprop
                    ' with windowPosX and windowLX.
                    If wallID = 2 Then
                        ' First case: the window's start lies in the half-open span from posX up
                        ' to, but not including, posX + width. Example: posX 1000 and width 600
                        ' accept windowPosX from 1000 up to just under 1600. A windowPosX of 1600
                        ' falls through to the next test.
                        If areaC.posXprop <= window1.windowPosX And areaC.posXprop + areaC.widthprop > window1.windowPosX Then
                            ' The order of these tests sets precedence. A window whose bottom edge
                            ' lies between furnitureTopLimitA and cabHeight always cuts the top,
                            ' and a bottom raise is only tried otherwise. If neither rule fits,
                            ' zDiffTop returns to 0, even when an earlier window had cut it.
                            If window1.windowPosZ > furnitureTopLimitA And window1.windowPosZ < cabHeight Then
                                ' Example: cabParaHeightprop 2400 and windowPosZ 900 give zDiffTop
                                ' = -(2400 - 900) = -1500. The offset is the window's bottom edge
                                ' minus cabParaHeightprop.
                                areaC.cabAreaParameters.zDiffTop = -1 * (cabParameterList(cabParameterActive).cabParaHeightprop - window1.windowPosZ)
                                windowTopCut = True
                            ElseIf cabParameterList(cabParameterActive).cabPosZprop + cabHeight > window1.windowPosZ + window1.windowLZ + furnitureTopLimitA And window1.windowPosZ + window1.windowLZ > cabParameterList(cabParameterActive).cabPosZprop Then
                                ' The bottom raise applies when the window's top edge is above
                                ' cabPosZprop and, with furnitureTopLimitA added, still below
                                ' cabPosZprop + cabHeight. Example: cabPosZprop 0, cabHeight 2400,
                                ' limit 800, windowPosZ 100, LZ 400 and posZprop 0 pass both
                                ' checks (2400 > 1300 and 500 > 0). The result is zDiffBottom =
                                ' 100 + 400 - 0 + 50 = 550.
                                areaC.cabAreaParameters.zDiffBottom = window1.windowPosZ + window1.windowLZ - areaC.posZprop + ho
                            Else
                                ' Reached by a window that overlaps but fits neither rule, for
                                ' example one starting at or above cabHeight. It clears a cut left
                                ' by an earlier window, while windowTopCut stays True.
                                areaC.cabAreaParameters.zDiffTop = 0
                            End If
                            ' typeOfTop becomes 1 on every visited opening, whether it overlaps or
                            ' not, on each of the five walls.
                            areaC.cabAreaParameters.typeOfTop = 1
                            ' Apart from idCAprop and Nothing, every argument comes from
                            ' cabParameterList(cabParameterActive).cabAreaList indexed by
                            ' areaC.idCAprop. idCAprop must therefore be a valid index into that
                            ' list. The call runs once for each visited opening.
                            cabParameterBackup(areaC.idCAprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idRowprop, Nothing, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).cabAreaParameters.areaIDString)
                        ElseIf areaC.posXprop > window1.windowPosX And areaC.posXprop < window1.windowPosX + window1.windowLX Then
                            ' Second case: the area's start lies strictly inside the window span
                            ' from windowPosX to windowPosX + windowLX. This catches a window that
                            ' begins left of the area and reaches into it. Example: windowPosX 800
                            ' and LX 400 match posX 1000, because 800 < 1000 < 1200.
                            If window1.windowPosZ > furnitureTopLimitA And window1.windowPosZ < cabHeight Then
                                areaC.cabAreaParameters.zDiffTop = -1 * (cabParameterList(cabParameterActive).cabParaHeightprop - window1.windowPosZ)
                                windowTopCut = True
                            ElseIf cabParameterList(cabParameterActive).cabPosZprop + cabHeight > window1.windowPosZ + window1.windowLZ + furnitureTopLimitA And window1.windowPosZ + window1.windowLZ > cabParameterList(cabParameterActive).cabPosZprop Then
                                areaC.cabAreaParameters.zDiffBottom = window1.windowPosZ + window1.windowLZ - areaC.posZprop + ho
                            Else
                                areaC.cabAreaParameters.zDiffTop = 0
                            End If
                            areaC.cabAreaParameters.typeOfTop = 1
                            cabParameterBackup(areaC.idCAprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idRowprop, Nothing, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).cabAreaParameters.areaIDString)
                        Else
                            ' No overlap along the wall. The top is reset only while no earlier
                            ' opening in this pass has cut it, and the area is saved.
                            ' A top cut set by an earlier opening is kept.
                            If Not windowTopCut Then areaC.cabAreaParameters.zDiffTop = 0
                            areaC.cabAreaParameters.typeOfTop = 1
                            cabParameterBackup(areaC.idCAprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idRowprop, Nothing, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).cabAreaParameters.areaIDString)
                        End If
                    ElseIf wallID = 21 Then
                        ' Wall 21 maps the area's X start onto the side wall's Y axis by
                        ' subtracting roomDepth1. Example: roomDepth1 4000 and posX 1000 give
                        ' -3000.
                        copyPositionfu = -1 * (roomDepth1 - areaC.posXprop)
                        ' With width 600, the area covers -3000 up to -2400, so a window at
                        ' windowPosY -2800 overlaps. This test and the next one also require
                        ' windowPosZ below cabHeight, so a higher window is treated as a miss.
                        If copyPositionfu <= window1.windowPosY And copyPositionfu + areaC.widthprop > window1.windowPosY And window1.windowPosZ < cabHeight Then
                            If window1.windowPosZ > furnitureTopLimitA And window1.windowPosZ < cabHeight Then
                                areaC.cabAreaParameters.zDiffTop = -1 * (cabParameterList(cabParameterActive).cabParaHeightprop - window1.windowPosZ)
                                windowTopCut = True
                            ElseIf cabParameterList(cabParameterActive).cabPosZprop + cabHeight > window1.windowPosZ + window1.windowLZ + furnitureTopLimitA And window1.windowPosZ + window1.windowLZ > cabParameterList(cabParameterActive).cabPosZprop Then
                                areaC.cabAreaParameters.zDiffBottom = window1.windowPosZ + window1.windowLZ - areaC.posZprop + ho
                            Else
                                areaC.cabAreaParameters.zDiffTop = 0
                            End If
                            areaC.cabAreaParameters.typeOfTop = 1
                            cabParameterBackup(areaC.idCAprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idRowprop, Nothing, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).cabAreaParameters.areaIDString)
                        ElseIf copyPositionfu > window1.windowPosY And copyPositionfu < window1.windowPosY + window1.windowLY And window1.windowPosZ < cabHeight Then
                            ' Here the area's start lies strictly inside the window's Y span,
                            ' which runs upward from windowPosY by windowLY.
                            If window1.windowPosZ > furnitureTopLimitA And window1.windowPosZ < cabHeight Then
                                areaC.cabAreaParameters.zDiffTop = -1 * (cabParameterList(cabParameterActive).cabParaHeightprop - window1.windowPosZ)
                                windowTopCut = True
                            ElseIf cabParameterList(cabParameterActive).cabPosZprop + cabHeight > window1.windowPosZ + window1.windowLZ + furnitureTopLimitA And window1.windowPosZ + window1.windowLZ > cabParameterList(cabParameterActive).cabPosZprop Then
                                areaC.cabAreaParameters.zDiffBottom = window1.windowPosZ + window1.windowLZ - areaC.posZprop + ho
                            Else
                                areaC.cabAreaParameters.zDiffTop = 0
                            End If
                            areaC.cabAreaParameters.typeOfTop = 1
                            cabParameterBackup(areaC.idCAprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idRowprop, Nothing, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).cabAreaParameters.areaIDString)
                        Else
                            ' This reset is guarded by windowTopCut in the same way as on wall 2.
                            If Not windowTopCut Then areaC.cabAreaParameters.zDiffTop = 0
                            areaC.cabAreaParameters.typeOfTop = 1
                            cabParameterBackup(areaC.idCAprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idRowprop, Nothing, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).cabAreaParameters.areaIDString)
                        End If
                    ElseIf wallID = 1 Then
                        ' Wall 1 compares posYprop and depthprop directly with the window's Y
                        ' values, with no mirroring.
                        copyPositionfu = window1.windowPosY
                        copyLengthfu = window1.windowLY
                        ' Example: posY 500 and depth 600 cover 500 up to just under 1100, so
                        ' windowPosY 700 overlaps. As on wall 21, windowPosZ must also be below
                        ' cabHeight.
                        If areaC.posYprop <= window1.windowPosY And areaC.posYprop + areaC.depthprop > window1.windowPosY And window1.windowPosZ < cabHeight Then
                            If window1.windowPosZ > furnitureTopLimitA And window1.windowPosZ < cabHeight Then
                                areaC.cabAreaParameters.zDiffTop = -1 * (cabParameterList(cabParameterActive).cabParaHeightprop - window1.windowPosZ)
                                windowTopCut = True
                            ElseIf cabParameterList(cabParameterActive).cabPosZprop + cabHeight > window1.windowPosZ + window1.windowLZ + furnitureTopLimitA And window1.windowPosZ + window1.windowLZ > cabParameterList(cabParameterActive).cabPosZprop Then
                                areaC.cabAreaParameters.zDiffBottom = window1.windowPosZ + window1.windowLZ - areaC.posZprop + ho
                            Else
                                areaC.cabAreaParameters.zDiffTop = 0
                            End If
                            areaC.cabAreaParameters.typeOfTop = 1
                            cabParameterBackup(areaC.idCAprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idRowprop, Nothing, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).cabAreaParameters.areaIDString)
                        ElseIf areaC.posYprop > window1.windowPosY And areaC.posYprop < window1.windowPosY + window1.windowLY And window1.windowPosZ < cabHeight Then
                            ' This branch covers a window that starts before posYprop and whose
                            ' span, windowPosY + windowLY, reaches past it.
                            If window1.windowPosZ > furnitureTopLimitA And window1.windowPosZ < cabHeight Then
                                areaC.cabAreaParameters.zDiffTop = -1 * (cabParameterList(cabParameterActive).cabParaHeightprop - window1.windowPosZ)
                                windowTopCut = True
                            ElseIf cabParameterList(cabParameterActive).cabPosZprop + cabHeight > window1.windowPosZ + window1.windowLZ + furnitureTopLimitA And window1.windowPosZ + window1.windowLZ > cabParameterList(cabParameterActive).cabPosZprop Then
                                areaC.cabAreaParameters.zDiffBottom = window1.windowPosZ + window1.windowLZ - areaC.posZprop + ho
                            Else
                                areaC.cabAreaParameters.zDiffTop = 0
                            End If
                            areaC.cabAreaParameters.typeOfTop = 1
                            cabParameterBackup(areaC.idCAprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idRowprop, Nothing, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).cabAreaParameters.areaIDString)
                        Else
                            If Not windowTopCut Then areaC.cabAreaParameters.zDiffTop = 0
                            areaC.cabAreaParameters.typeOfTop = 1
                            cabParameterBackup(areaC.idCAprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idRowprop, Nothing, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).cabAreaParameters.areaIDString)
                        End If
                    ElseIf wallID = 3 Then
                        ' Wall 3 treats windowPosY as the window's upper Y end, so its span runs
                        ' from windowPosY - windowLY up to windowPosY. Example: windowPosY 3000
                        ' and LY 1000 put the lower end at 2000, which an area with posY 1800 and
                        ' depth 600 contains.
                        If areaC.posYprop <= window1.windowPosY - window1.windowLY And areaC.posYprop + areaC.depthprop > window1.windowPosY - window1.windowLY Then
                            If window1.windowPosZ > furnitureTopLimitA And window1.windowPosZ < cabHeight Then
                                areaC.cabAreaParameters.zDiffTop = -1 * (cabParameterList(cabParameterActive).cabParaHeightprop - window1.windowPosZ)
                                windowTopCut = True
                            ElseIf cabParameterList(cabParameterActive).cabPosZprop + cabHeight > window1.windowPosZ + window1.windowLZ + furnitureTopLimitA And window1.windowPosZ + window1.windowLZ > cabParameterList(cabParameterActive).cabPosZprop Then
                                areaC.cabAreaParameters.zDiffBottom = window1.windowPosZ + window1.windowLZ - areaC.posZprop + ho
                            Else
                                areaC.cabAreaParameters.zDiffTop = 0
                            End If
                            areaC.cabAreaParameters.typeOfTop = 1
                            cabParameterBackup(areaC.idCAprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idRowprop, Nothing, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).cabAreaParameters.areaIDString)
                        ElseIf areaC.posYprop > window1.windowPosY - window1.windowLY And areaC.posYprop < window1.windowPosY Then
                            ' The area's start lies strictly between the window's lower end,
                            ' windowPosY - windowLY, and windowPosY.
                            If window1.windowPosZ > furnitureTopLimitA And window1.windowPosZ < cabHeight Then
                                areaC.cabAreaParameters.zDiffTop = -1 * (cabParameterList(cabParameterActive).cabParaHeightprop - window1.windowPosZ)
                                windowTopCut = True
                            ElseIf cabParameterList(cabParameterActive).cabPosZprop + cabHeight > window1.windowPosZ + window1.windowLZ + furnitureTopLimitA And window1.windowPosZ + window1.windowLZ > cabParameterList(cabParameterActive).cabPosZprop Then
                                areaC.cabAreaParameters.zDiffBottom = window1.windowPosZ + window1.windowLZ - areaC.posZprop + ho
                            Else
                                areaC.cabAreaParameters.zDiffTop = 0
                            End If
                            areaC.cabAreaParameters.typeOfTop = 1
                            cabParameterBackup(areaC.idCAprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idRowprop, Nothing, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).cabAreaParameters.areaIDString)
                        Else
                            If Not windowTopCut Then areaC.cabAreaParameters.zDiffTop = 0
                            areaC.cabAreaParameters.typeOfTop = 1
                            cabParameterBackup(areaC.idCAprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idRowprop, Nothing, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).cabAreaParameters.areaIDString)
                        End If
                    ElseIf wallID = 31 Then
                        ' Wall 31 negates posXprop, so the area runs along the wall's Y axis from
                        ' copyPositionfu down to copyPositionfu - widthprop.
                        copyPositionfu = -1 * areaC.posXprop
                        ' Example: posX 500 and width 600 give an area from -500 down to -1100. A
                        ' window at windowPosY -800 overlaps, since -500 >= -800 and -1100 < -800.
                        If copyPositionfu >= window1.windowPosY And copyPositionfu - areaC.widthprop < window1.windowPosY Then
                            If window1.windowPosZ > furnitureTopLimitA And window1.windowPosZ < cabHeight Then
                                areaC.cabAreaParameters.zDiffTop = -1 * (cabParameterList(cabParameterActive).cabParaHeightprop - window1.windowPosZ)
                                windowTopCut = True
                            ElseIf cabParameterList(cabParameterActive).cabPosZprop + cabHeight > window1.windowPosZ + window1.windowLZ + furnitureTopLimitA And window1.windowPosZ + window1.windowLZ > cabParameterList(cabParameterActive).cabPosZprop Then
                                areaC.cabAreaParameters.zDiffBottom = window1.windowPosZ + window1.windowLZ - areaC.posZprop + ho
                            Else
                                areaC.cabAreaParameters.zDiffTop = 0
                            End If
                            areaC.cabAreaParameters.typeOfTop = 1
                            cabParameterBackup(areaC.idCAprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idRowprop, Nothing, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).cabAreaParameters.areaIDString)
                        ElseIf copyPositionfu < window1.windowPosY And copyPositionfu > window1.windowPosY - window1.windowLY Then
                            ' Here the window's span runs downward from windowPosY by windowLY,
                            ' and the area's start must lie strictly inside it. Example:
                            ' windowPosY -300 and LY 400 reach down to -700, and -500 lies inside
                            ' that span.
                            If window1.windowPosZ > furnitureTopLimitA And window1.windowPosZ < cabHeight Then
                                areaC.cabAreaParameters.zDiffTop = -1 * (cabParameterList(cabParameterActive).cabParaHeightprop - window1.windowPosZ)
                                windowTopCut = True
                            ElseIf cabParameterList(cabParameterActive).cabPosZprop + cabHeight > window1.windowPosZ + window1.windowLZ + furnitureTopLimitA And window1.windowPosZ + window1.windowLZ > cabParameterList(cabParameterActive).cabPosZprop Then
                                areaC.cabAreaParameters.zDiffBottom = window1.windowPosZ + window1.windowLZ - areaC.posZprop + ho
                            Else
                                areaC.cabAreaParameters.zDiffTop = 0
                            End If
                            areaC.cabAreaParameters.typeOfTop = 1
                            cabParameterBackup(areaC.idCAprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idRowprop, Nothing, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).cabAreaParameters.areaIDString)
                        Else
                            If Not windowTopCut Then areaC.cabAreaParameters.zDiffTop = 0
                            areaC.cabAreaParameters.typeOfTop = 1
                            cabParameterBackup(areaC.idCAprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idRowprop, Nothing, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).cabAreaParameters.areaIDString)
                        End If
                    End If

                Next

                ' Doors are only checked when the window pass ends with zDiffTop at 0. With an
                ' empty window list, zDiffTop keeps the value the area had on entry, so a nonzero
                ' value from earlier also skips the doors. A zDiffBottom set by windows is not
                ' cleared here, and any door may overwrite it.
                If areaC.cabAreaParameters.zDiffTop = 0 Then

                    ' Doors go through the same per-wall tests and the same top and bottom rules
                    ' as windows, in ascending doorPosX order. As with windows, later overlapping
                    ' doors overwrite earlier results, and a door that misses keeps a top cut.
                    For Each door1 In (From x In roomdoors Order By x.doorPosX).ToList
                        ' For doors on wall 2, the start-inside test has no height guard. The
                        ' area-inside test below additionally requires doorPosZ to be under
                        ' cabHeight.
                        If wallID = 2 Then
                            ' This is the same half-open X span test used for windows, with
                            ' doorPosX as the opening's start.
                            If areaC.posXprop <= door1.doorPosX And areaC.posXprop + areaC.widthprop > door1.doorPosX Then
                                ' Example: with furnitureTopLimitA at 0 or more, a door at
                                ' doorPosZ 0 never cuts the top, because 0 > limit fails. Such a
                                ' door can only raise the bottom or zero the top.
                                If door1.doorPosZ > furnitureTopLimitA And door1.doorPosZ < cabHeight Then
                                    areaC.cabAreaParameters.zDiffTop = -1 * (cabParameterList(cabParameterActive).cabParaHeightprop - door1.doorPosZ)
                                    doorTopCut = True
                                ElseIf cabParameterList(cabParameterActive).cabPosZprop + cabHeight > door1.doorPosZ + door1.doorLZ + furnitureTopLimitA And door1.doorPosZ + door1.doorLZ > cabParameterList(cabParameterActive).cabPosZprop Then
                                    ' Example: cabPosZprop 0, cabHeight 2400, limit 300, doorPosZ
                                    ' 0 and doorLZ 2000 pass both checks (2400 > 2300 and 2000 >
                                    ' 0). The result is zDiffBottom = 2000 - posZprop + 50.
                                    areaC.cabAreaParameters.zDiffBottom = door1.doorPosZ + door1.doorLZ - areaC.posZprop + ho
                                Else
                                    areaC.cabAreaParameters.zDiffTop = 0
                                End If

                                areaC.cabAreaParameters.typeOfTop = 1
                                ' As with windows, typeOfTop is set and cabParameterBackup is
                                ' called for every visited door on one of the five walls.
                                cabParameterBackup(areaC.idCAprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idRowprop, Nothing, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).cabAreaParameters.areaIDString)
                            ElseIf areaC.posXprop > door1.doorPosX And areaC.posXprop < door1.doorPosX + door1.doorLX And door1.doorPosZ < cabHeight Then
                                ' Entered when the door begins left of posXprop, reaches past it,
                                ' and has its doorPosZ below cabHeight.
                                If door1.doorPosZ > furnitureTopLimitA And door1.doorPosZ < cabHeight Then
                                    areaC.cabAreaParameters.zDiffTop = -1 * (cabParameterList(cabParameterActive).cabParaHeightprop - door1.doorPosZ)
                                    doorTopCut = True
                                ElseIf cabParameterList(cabParameterActive).cabPosZprop + cabHeight > door1.doorPosZ + door1.doorLZ + furnitureTopLimitA And door1.doorPosZ + door1.doorLZ > cabParameterList(cabParameterActive).cabPosZprop Then
                                    areaC.cabAreaParameters.zDiffBottom = door1.doorPosZ + door1.doorLZ - areaC.posZprop + ho
                                Else
                                    areaC.cabAreaParameters.zDiffTop = 0
                                End If
                                areaC.cabAreaParameters.typeOfTop = 1
                                cabParameterBackup(areaC.idCAprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idRowprop, Nothing, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).cabAreaParameters.areaIDString)
                            Else
                                If Not doorTopCut Then areaC.cabAreaParameters.zDiffTop = 0
                                areaC.cabAreaParameters.typeOfTop = 1
                                cabParameterBackup(areaC.idCAprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idRowprop, Nothing, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).cabAreaParameters.areaIDString)
                            End If
                        ElseIf wallID = 21 Then
                            ' This is the same mirrored start as for wall 21 windows, recomputed
                            ' for each door.
                            copyPositionfu = -1 * (roomDepth1 - areaC.posXprop)
                            ' On this wall the door's Y span starts at doorPosY and runs upward by
                            ' doorLY. Both tests also need doorPosZ below cabHeight.
                            If copyPositionfu <= door1.doorPosY And copyPositionfu + areaC.widthprop > door1.doorPosY And door1.doorPosZ < cabHeight Then
                                If door1.doorPosZ > furnitureTopLimitA And door1.doorPosZ < cabHeight Then
                                    areaC.cabAreaParameters.zDiffTop = -1 * (cabParameterList(cabParameterActive).cabParaHeightprop - door1.doorPosZ)
                                    doorTopCut = True
                                ElseIf cabParameterList(cabParameterActive).cabPosZprop + cabHeight > door1.doorPosZ + door1.doorLZ + furnitureTopLimitA And door1.doorPosZ + door1.doorLZ > cabParameterList(cabParameterActive).cabPosZprop Then
                                    areaC.cabAreaParameters.zDiffBottom = door1.doorPosZ + door1.doorLZ - areaC.posZprop + ho
                                Else
                                    areaC.cabAreaParameters.zDiffTop = 0
                                End If

                                areaC.cabAreaParameters.typeOfTop = 1
                                cabParameterBackup(areaC.idCAprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idRowprop, Nothing, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).cabAreaParameters.areaIDString)
                            ElseIf copyPositionfu > door1.doorPosY And copyPositionfu < door1.doorPosY + door1.doorLY And door1.doorPosZ < cabHeight Then
                                If door1.doorPosZ > furnitureTopLimitA And door1.doorPosZ < cabHeight Then
                                    areaC.cabAreaParameters.zDiffTop = -1 * (cabParameterList(cabParameterActive).cabParaHeightprop - door1.doorPosZ)
                                    doorTopCut = True
                                ElseIf cabParameterList(cabParameterActive).cabPosZprop + cabHeight > door1.doorPosZ + door1.doorLZ + furnitureTopLimitA And door1.doorPosZ + door1.doorLZ > cabParameterList(cabParameterActive).cabPosZprop Then
                                    areaC.cabAreaParameters.zDiffBottom = door1.doorPosZ + door1.doorLZ - areaC.posZprop + ho
                                Else
                                    areaC.cabAreaParameters.zDiffTop = 0
                                End If
                                areaC.cabAreaParameters.typeOfTop = 1
                                cabParameterBackup(areaC.idCAprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idRowprop, Nothing, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).cabAreaParameters.areaIDString)
                            Else
                                If Not doorTopCut Then areaC.cabAreaParameters.zDiffTop = 0
                                areaC.cabAreaParameters.typeOfTop = 1
                                cabParameterBackup(areaC.idCAprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idRowprop, Nothing, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).cabAreaParameters.areaIDString)
                            End If
                        ElseIf wallID = 1 Then
                            ' Wall 1 doors compare posYprop and depthprop with doorPosY, with no
                            ' mirroring.
                            copyPositionfu = door1.doorPosY
                            copyLengthfu = door1.doorLY
                            ' Example: posY 0 and depth 900 cover 0 up to just under 900. A door
                            ' at doorPosY 850 overlaps; one at 900 does not.
                            If areaC.posYprop <= door1.doorPosY And areaC.posYprop + areaC.depthprop > door1.doorPosY And door1.doorPosZ < cabHeight Then
                                If door1.doorPosZ > furnitureTopLimitA And door1.doorPosZ < cabHeight Then
                                    areaC.cabAreaParameters.zDiffTop = -1 * (cabParameterList(cabParameterActive).cabParaHeightprop - door1.doorPosZ)
                                    doorTopCut = True
                                ElseIf cabParameterList(cabParameterActive).cabPosZprop + cabHeight > door1.doorPosZ + door1.doorLZ + furnitureTopLimitA And door1.doorPosZ + door1.doorLZ > cabParameterList(cabParameterActive).cabPosZprop Then
                                    areaC.cabAreaParameters.zDiffBottom = door1.doorPosZ + door1.doorLZ - areaC.posZprop + ho
                                Else
                                    areaC.cabAreaParameters.zDiffTop = 0
                                End If
                                areaC.cabAreaParameters.typeOfTop = 1
                                cabParameterBackup(areaC.idCAprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idRowprop, Nothing, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).cabAreaParameters.areaIDString)
                            ElseIf areaC.posYprop > door1.doorPosY And areaC.posYprop < door1.doorPosY + door1.doorLY And door1.doorPosZ < cabHeight Then
                                If door1.doorPosZ > furnitureTopLimitA And door1.doorPosZ < cabHeight Then
                                    areaC.cabAreaParameters.zDiffTop = -1 * (cabParameterList(cabParameterActive).cabParaHeightprop - door1.doorPosZ)
                                    doorTopCut = True
                                ElseIf cabParameterList(cabParameterActive).cabPosZprop + cabHeight > door1.doorPosZ + door1.doorLZ + furnitureTopLimitA And door1.doorPosZ + door1.doorLZ > cabParameterList(cabParameterActive).cabPosZprop Then
                                    areaC.cabAreaParameters.zDiffBottom = door1.doorPosZ + door1.doorLZ - areaC.posZprop + ho
                                Else
                                    areaC.cabAreaParameters.zDiffTop = 0
                                End If
                                areaC.cabAreaParameters.typeOfTop = 1
                                cabParameterBackup(areaC.idCAprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idRowprop, Nothing, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).cabAreaParameters.areaIDString)
                            Else
                                If Not doorTopCut Then areaC.cabAreaParameters.zDiffTop = 0
                                areaC.cabAreaParameters.typeOfTop = 1
                                cabParameterBackup(areaC.idCAprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idRowprop, Nothing, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).cabAreaParameters.areaIDString)
                            End If
                        ElseIf wallID = 3 Then
                            ' As for windows on wall 3, the door's span runs from doorPosY -
                            ' doorLY up to doorPosY, and its lower end is tested first.
                            If areaC.posYprop <= door1.doorPosY - door1.doorLY And areaC.posYprop + areaC.depthprop > door1.doorPosY - door1.doorLY Then
                                If door1.doorPosZ > furnitureTopLimitA And door1.doorPosZ < cabHeight Then
                                    areaC.cabAreaParameters.zDiffTop = -1 * (cabParameterList(cabParameterActive).cabParaHeightprop - door1.doorPosZ)
                                    doorTopCut = True
                                ElseIf cabParameterList(cabParameterActive).cabPosZprop + cabHeight > door1.doorPosZ + door1.doorLZ + furnitureTopLimitA And door1.doorPosZ + door1.doorLZ > cabParameterList(cabParameterActive).cabPosZprop Then
                                    areaC.cabAreaParameters.zDiffBottom = door1.doorPosZ + door1.doorLZ - areaC.posZprop + ho
                                Else
                                    areaC.cabAreaParameters.zDiffTop = 0
                                End If
                                areaC.cabAreaParameters.typeOfTop = 1
                                cabParameterBackup(areaC.idCAprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idRowprop, Nothing, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).cabAreaParameters.areaIDString)
                            ElseIf areaC.posYprop > door1.doorPosY - door1.doorLY And areaC.posYprop < door1.doorPosY Then
                                ' The area's start lies strictly between the door's two Y ends.
                                If door1.doorPosZ > furnitureTopLimitA And door1.doorPosZ < cabHeight Then
                                    areaC.cabAreaParameters.zDiffTop = -1 * (cabParameterList(cabParameterActive).cabParaHeightprop - door1.doorPosZ)
                                    doorTopCut = True
                                ElseIf cabParameterList(cabParameterActive).cabPosZprop + cabHeight > door1.doorPosZ + door1.doorLZ + furnitureTopLimitA And door1.doorPosZ + door1.doorLZ > cabParameterList(cabParameterActive).cabPosZprop Then
                                    areaC.cabAreaParameters.zDiffBottom = door1.doorPosZ + door1.doorLZ - areaC.posZprop + ho
                                Else
                                    areaC.cabAreaParameters.zDiffTop = 0
                                End If
                                areaC.cabAreaParameters.typeOfTop = 1
                                cabParameterBackup(areaC.idCAprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idRowprop, Nothing, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).cabAreaParameters.areaIDString)
                            Else
                                If Not doorTopCut Then areaC.cabAreaParameters.zDiffTop = 0
                                areaC.cabAreaParameters.typeOfTop = 1
                                cabParameterBackup(areaC.idCAprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idRowprop, Nothing, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).cabAreaParameters.areaIDString)
                            End If
                        ElseIf wallID = 31 Then
                            ' This is the mirrored start for wall 31 doors, with the area running
                            ' downward by widthprop.
                            copyPositionfu = -1 * areaC.posXprop
                            ' Neither wall 31 door test compares doorPosZ with cabHeight. An
                            ' overlapping door at or above cabHeight reaches the inner rules,
                            ' where the top-cut rule cannot hold.
                            If copyPositionfu >= door1.doorPosY And copyPositionfu - areaC.widthprop < door1.doorPosY Then
                                If door1.doorPosZ > furnitureTopLimitA And door1.doorPosZ < cabHeight Then
                                    areaC.cabAreaParameters.zDiffTop = -1 * (cabParameterList(cabParameterActive).cabParaHeightprop - door1.doorPosZ)
                                    doorTopCut = True
                                ElseIf cabParameterList(cabParameterActive).cabPosZprop + cabHeight > door1.doorPosZ + door1.doorLZ + furnitureTopLimitA And door1.doorPosZ + door1.doorLZ > cabParameterList(cabParameterActive).cabPosZprop Then
                                    areaC.cabAreaParameters.zDiffBottom = door1.doorPosZ + door1.doorLZ - areaC.posZprop + ho
                                Else
                                    areaC.cabAreaParameters.zDiffTop = 0
                                End If
                                areaC.cabAreaParameters.typeOfTop = 1
                                cabParameterBackup(areaC.idCAprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idRowprop, Nothing, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).cabAreaParameters.areaIDString)
                            ElseIf copyPositionfu < door1.doorPosY And copyPositionfu > door1.doorPosY - door1.doorLY Then
                                ' This branch covers a door reaching into the area from above. Its
                                ' span runs from doorPosY down to doorPosY - doorLY, and the
                                ' area's start must lie strictly inside that span.
                                If door1.doorPosZ > furnitureTopLimitA And door1.doorPosZ < cabHeight Then
                                    areaC.cabAreaParameters.zDiffTop = -1 * (cabParameterList(cabParameterActive).cabParaHeightprop - door1.doorPosZ)
                                    doorTopCut = True
                                ElseIf cabParameterList(cabParameterActive).cabPosZprop + cabHeight > door1.doorPosZ + door1.doorLZ + furnitureTopLimitA And door1.doorPosZ + door1.doorLZ > cabParameterList(cabParameterActive).cabPosZprop Then
                                    areaC.cabAreaParameters.zDiffBottom = door1.doorPosZ + door1.doorLZ - areaC.posZprop + ho
                                Else
                                    areaC.cabAreaParameters.zDiffTop = 0
                                End If
                                areaC.cabAreaParameters.typeOfTop = 1
                                cabParameterBackup(areaC.idCAprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idRowprop, Nothing, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).cabAreaParameters.areaIDString)
                            Else
                                ' As with windows, a door that misses the area resets zDiffTop
                                ' unless an earlier door cut it, sets typeOfTop and saves the area.
                                If Not doorTopCut Then areaC.cabAreaParameters.zDiffTop = 0
                                areaC.cabAreaParameters.typeOfTop = 1
                                ' After the loop ends, the area keeps the last zDiffTop,
                                ' zDiffBottom and typeOfTop written in doorPosX order.
                                cabParameterBackup(areaC.idCAprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idRowprop, Nothing, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(areaC.idCAprop).cabAreaParameters.areaIDString)
                            End If
                        End If
                    Next
                End If
            End If
        End If


    End Sub

End Module
