Imports System
Imports Microsoft.Win32
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports devDept.Geometry
Imports devDept.Graphics
Imports System.Math
Imports DevComponents.AdvTree
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Controls
Imports DevComponents.DotNetBar.SuperGrid
Imports System.Net.WebRequestMethods

Partial Module cabDrawing

    ''' <summary>
    ''' Applies one typed value to whatever is selected in the 3D view, writing it into shared
    ''' module state: the room size globals, the sl* and sr* values, and the active cabinet's entry
    ''' in cabParameterList. The text is prepared first: a decimal comma becomes a point, an "="
    ''' formula is solved, and inch input is converted. Only then does any branch read it. With
    ''' entType "dim", the target is found by matching the global entityIndex against dimension ids
    ''' stored on the room (cabParameterList(0)) or on the active cabinet. Otherwise hotspotSelected
    ''' and the caption of LabelX4 choose it. Most branches end with Exit Sub and leave
    ''' redrawActiveOnly at 1, 0 or 3 as the signal for the caller's redraw.
    ''' </summary>
    Public Sub takeTextFromTextBox(ByVal entType As String, ByVal textFromBox As String, ByVal pdID As Long)

        ' Holds the slash-separated segments of the active cabinet's cabPosXText. The branches
        ' below use it only when there are at least seven segments: they overwrite one segment
        ' with the raw formula text and join exactly seven back, so any segment past the seventh
        ' is dropped. Example: "a/b/c/d/e/f/g" with width "=x" becomes "a/b/=x/d/e/f/g". Near the
        ' end it is reused to split an "offset/drawer" input.
        Dim ExistArr() As String

        ' Val accepts only a point as decimal separator and stops at the first character it cannot
        ' read, so without this step "12,5" would give 12 instead of 12.5. Every later Val call
        ' relies on this; the local Replace calls further down repeat it for text rebuilt from
        ' numbers.
        textFromBox = Replace(textFromBox, ",", ".")
        If Not textFromBox Is Nothing Then

            ' Keeps the input as typed, with its leading "=". textFromBox is replaced by the
            ' solved number below, but the width, depth and height branches need the formula text
            ' itself to store it in cabPosXText.
            Dim origText = textFromBox
            ' A formula is solved only when checkVersionOK(202112) passes. Otherwise the text
            ' keeps its "=", Val later reads it as 0, and the branches fall to their zero
            ' defaults. And evaluates both operands, so checkVersionOK runs for every input, not
            ' only for formulas.
            If textFromBox.StartsWith("=") And checkVersionOK(202112) = True Then
                Dim ew = solveEquation(textFromBox)
                ' solveEquation marks a failed formula with exactly -9999.9999. The text then
                ' becomes empty, every Val below returns 0, and the zero rule of the chosen branch
                ' decides the stored value.
                If ew <> -9999.9999 Then
                    ' ToString follows the current culture and may write a decimal comma again,
                    ' for example 12.5 as "12,5", so the comma is replaced once more before Val
                    ' reads the text.
                    textFromBox = Replace(ew.ToString, ",", ".")     ' Solved
                Else
                    textFromBox = ""        ' invalid input
                End If
            End If

            ' Conversion runs after formula solving and before the dispatch, so a solved formula
            ' is converted as well and every branch below reads the converted text. The setting is
            ' compared without regard to case through ToUpper.
            If iniIsInch.ToUpper() = "INCH" Then
                textFromBox = convertInchToMM(textFromBox)
            End If
            redrawActiveOnly = 1
            ' For a selected dimension the shared entityIndex is compared, in this order, with the
            ' sl* and sr* dimension ids, the room dimension ids in cabParameterList(0) and the
            ' dimension ids of the active cabinet. The first match wins, so an id present in two
            ' places is handled by the earlier branch only.
            If entType = "dim" Then
                ' slSX, slSZ and slA are kept consistent through slA = atan((roomHeight - slSZ) /
                ' slSX) in degrees: roomHeight 2500, slSZ 1500 and slSX 1000 give atan(1) = 45.
                ' Changing the length or the start height recomputes the angle; changing the angle
                ' recomputes the length.
                If entityIndex = dimSLLength Then
                    slSX = Val(textFromBox)

                    ' The lower limit of 5 keeps the divisor of the angle formula away from zero.
                    ' The upper limit keeps slSX plus srSX within the room width: roomWidth 4000
                    ' and srSX 1500 cap slSX at 2500.
                    If slSX <= 5.0 Then slSX = 5
                    If slSX > roomWidth - srSX Then slSX = roomWidth - srSX

                    ' Math.Atan returns radians; dividing by PI and multiplying by 180 gives
                    ' degrees, the unit in which slA is typed and stored.
                    slA = Math.Atan((roomHeight - slSZ) / slSX) / Math.PI * 180.0

                    redrawActiveOnly = 0
                    Exit Sub
                ElseIf entityIndex = dimSLStartZ Then
                    slSZ = Val(textFromBox)

                    ' Only negative start heights are corrected. A start height above roomHeight
                    ' makes the numerator negative and so yields a negative angle.
                    If slSZ < 0.0 Then slSZ = 0

                    ' The length stays unchanged and only the angle follows: roomHeight 2500, slSX
                    ' 1000 and a new slSZ of 1500 give 45 degrees.
                    slA = Math.Atan((roomHeight - slSZ) / slSX) / Math.PI * 180.0

                    redrawActiveOnly = 0
                    Exit Sub
                ElseIf entityIndex = dimSLAngle Then
                    slA = Val(textFromBox)

                    ' The cap of 89 keeps Math.Tan away from 90 degrees, where the length computed
                    ' next would grow without bound.
                    If slA > 89.0 Then slA = 89.0

                    ' Inverse of the angle formula: roomHeight 2500, slSZ 1500 and slA 45 give
                    ' tan(45) = 1, so slSX becomes 1000. The limits of the length branch are then
                    ' applied and the angle follows the limited length.
                    slSX = (roomHeight - slSZ) / Math.Tan(slA / 180.0 * Math.PI)
                    If Not (slSX > 5.0) Then slSX = 5
                    If slSX > roomWidth - srSX Then slSX = roomWidth - srSX
                    slA = Math.Atan((roomHeight - slSZ) / slSX) / Math.PI * 180.0

                    redrawActiveOnly = 0
                    Exit Sub
                ElseIf entityIndex = dimSRLength Then
                    ' Same rules as the slSX branch, with the roles of slSX and srSX swapped, so
                    ' the two lengths together still fit inside roomWidth.
                    srSX = Val(textFromBox)

                    If srSX <= 5.0 Then srSX = 5
                    If srSX > roomWidth - slSX Then srSX = roomWidth - slSX

                    srA = Math.Atan((roomHeight - srSZ) / srSX) / Math.PI * 180.0

                    redrawActiveOnly = 0
                    Exit Sub
                ElseIf entityIndex = dimSRStartZ Then
                    ' Negative start heights become 0. The angle is then recomputed from the
                    ' unchanged srSX.
                    srSZ = Val(textFromBox)

                    If srSZ < 0.0 Then srSZ = 0

                    srA = Math.Atan((roomHeight - srSZ) / srSX) / Math.PI * 180.0

                    redrawActiveOnly = 0
                    Exit Sub
                ElseIf entityIndex = dimSRAngle Then
                    ' Angle input is capped at 89 degrees, then the length is derived from it as
                    ' in the slA branch.
                    srA = Val(textFromBox)

                    If srA > 89.0 Then srA = 89.0

                    srSX = (roomHeight - srSZ) / Math.Tan(srA / 180.0 * Math.PI)
                    If Not (srSX > 5.0) Then srSX = 5
                    If srSX > roomWidth - slSX Then srSX = roomWidth - slSX
                    srA = Math.Atan((roomHeight - srSZ) / srSX) / Math.PI * 180.0

                    redrawActiveOnly = 0
                    Exit Sub
                ElseIf entityIndex = cabParameterList(0).dimRoomWidth And Not startBox Then
                    roomWidth = Val(textFromBox)
                    ' Mirrors the new value into the form's text box so the input panel shows the
                    ' same width as the drawing.
                    TelteDex2017.TextBoxItem39.Text = roomWidth
                    redrawActiveOnly = 0
                    Exit Sub
                ElseIf entityIndex = cabParameterList(0).dimRoomDepth1 And Not startBox Then
                    roomDepth1 = Val(textFromBox)
                    TelteDex2017.TextBoxItem41.Text = roomDepth1
                    redrawActiveOnly = 0
                    Exit Sub
                ElseIf entityIndex = cabParameterList(0).dimRoomDepth2 And Not startBox Then
                    ' roomDepth2 is stored without updating any form control, unlike width, depth1
                    ' and height.
                    roomDepth2 = Val(textFromBox)
                    redrawActiveOnly = 0
                    Exit Sub
                ElseIf entityIndex = cabParameterList(0).dimRoomHeight And Not startBox Then

                    ' Runs before roomHeight is overwritten. A start height at, above, or within 1
                    ' of the old room height is moved to just under the new one, so it follows the
                    ' ceiling. Example: roomHeight 2500 and slSZ 2500 with input 2700 give slSZ
                    ' 2699.999. The sr* start height follows the same rule on the next line.
                    If slSZ - roomHeight > 0.0 Or Math.Abs(slSZ - roomHeight) < 1.0 Then slSZ = Val(textFromBox) - 0.001      ' Arbeitsbereichhöhe anpassen
                    If srSZ - roomHeight > 0.0 Or Math.Abs(srSZ - roomHeight) < 1.0 Then srSZ = Val(textFromBox) - 0.001

                    roomHeight = Val(textFromBox)
                    TelteDex2017.TextBoxItem40.Text = roomHeight

                    redrawActiveOnly = 0
                    Exit Sub

                ElseIf entityIndex = cabParameterList(cabParameterActive).dimCabWidth And UCase(textFromBox) = "BOX" Then
                    startBox = Not startBox
                    If startBox Then TelteDex2017.initBox()

                    redrawActiveOnly = 0
                ElseIf entityIndex = cabParameterList(cabParameterActive).dimCabWidth Then
                    ' The number is stored first and then read back through Val to test for zero.
                    ' Non-numeric input, which Val reads as 0, therefore also ends as the default
                    ' width of 1000.
                    cabParameterList_cabParaWidthprop(cabParameterActive, Val(textFromBox))

                    If Val(cabParameterList(cabParameterActive).cabParaWidthprop) = 0.0 Then cabParameterList_cabParaWidthprop(cabParameterActive, 1000)      ' width should not be 0
                    ' Both snap-area ids above -1 mean the cabinet is attached to a snap area.
                    ' Only then, and only for formula input, does the formula text from origText
                    ' replace segment 2 of cabPosXText, so the formula is kept rather than just
                    ' its result.
                    If cabParameterList(cabParameterActive).cabIDAttachedToSnapArea(0) > -1 And cabParameterList(cabParameterActive).cabIDAttachedToSnapArea(1) > -1 Then
                        If origText.StartsWith("=") Then
                            ExistArr = Split(cabParameterList(cabParameterActive).cabPosXText, "/")
                            If ExistArr.Length >= 7 Then
                                ExistArr(2) = origText      ' Width
                                cabParameterList_cabPosXTextprop(cabParameterActive, ExistArr(0) & "/" & ExistArr(1) & "/" & ExistArr(2) & "/" & ExistArr(3) & "/" & ExistArr(4) & "/" & ExistArr(5) & "/" & ExistArr(6))
                            End If
                        End If
                    End If

                    ' Cabinet size and position branches set 3 as the redraw signal, unlike the
                    ' room and box branches, which set 0.
                    redrawActiveOnly = 3

                    Exit Sub
                ElseIf entityIndex = cabParameterList(cabParameterActive).dimCabdepth Then
                    ' A depth of zero or below becomes 500. For an attached cabinet, segment 6 of
                    ' cabPosXText is also set to "-1".
                    cabParameterList_cabParaDepthprop(cabParameterActive, Val(textFromBox))

                    ' set standard if wrong input
                    If Val(cabParameterList(cabParameterActive).cabParaDepthprop) <= 0.0 Then

                        cabParameterList_cabParaDepthprop(cabParameterActive, 500)      ' depth should not be 0
                        If cabParameterList(cabParameterActive).cabIDAttachedToSnapArea(0) > -1 And cabParameterList(cabParameterActive).cabIDAttachedToSnapArea(1) > -1 Then
                            ExistArr = Split(cabParameterList(cabParameterActive).cabPosXText, "/")
                            If ExistArr.Length >= 7 Then
                                ExistArr(6) = "-1"      ' Distance
                                cabParameterList_cabPosXTextprop(cabParameterActive, ExistArr(0) & "/" & ExistArr(1) & "/" & ExistArr(2) & "/" & ExistArr(3) & "/" & ExistArr(4) & "/" & ExistArr(5) & "/" & ExistArr(6))
                            End If
                        End If
                    End If
                    ' This formula block runs after the zero-default block. A formula whose result
                    ' is not positive therefore still ends with the formula text in segment 6, not
                    ' "-1".
                    If cabParameterList(cabParameterActive).cabIDAttachedToSnapArea(0) > -1 And cabParameterList(cabParameterActive).cabIDAttachedToSnapArea(1) > -1 Then
                        If origText.StartsWith("=") Then
                            ExistArr = Split(cabParameterList(cabParameterActive).cabPosXText, "/")
                            If ExistArr.Length >= 7 Then
                                ExistArr(6) = origText      ' Depth though angle
                                cabParameterList_cabPosXTextprop(cabParameterActive, ExistArr(0) & "/" & ExistArr(1) & "/" & ExistArr(2) & "/" & ExistArr(3) & "/" & ExistArr(4) & "/" & ExistArr(5) & "/" & ExistArr(6))
                            End If
                        End If
                    End If

                    redrawActiveOnly = 3
                    Exit Sub
                ElseIf entityIndex = cabParameterList(cabParameterActive).dimCabLeftDepth Then ' ### End Left Depth
                    ' Only exactly zero is replaced by 500 here. Unlike the cabinet depth branch,
                    ' a negative end depth is kept.
                    cabParameterList_cabEndLeftDepthprop(cabParameterActive, Val(textFromBox))

                    ' set standard if wrong input
                    If Val(cabParameterList(cabParameterActive).cabEndLeftDepthprop) = 0.0 Then
                        cabParameterList_cabEndLeftDepthprop(cabParameterActive, 500)
                    End If

                    redrawActiveOnly = 3
                    Exit Sub


                ElseIf entityIndex = cabParameterList(cabParameterActive).dimCabRightDepth Then ' ### End RIGHT Depth
                    cabParameterList_cabEndRightDepthprop(cabParameterActive, Val(textFromBox))

                    ' set standard if wrong input
                    If Val(cabParameterList(cabParameterActive).cabEndRightDepthprop) = 0.0 Then
                        cabParameterList_cabEndRightDepthprop(cabParameterActive, 500)
                    End If

                    redrawActiveOnly = 3
                    Exit Sub
                ElseIf entityIndex = cabParameterList(cabParameterActive).dimCabHeight And Not startBox Then
                    ' Negative heights are turned positive, so "-720" becomes "720";
                    ' Abs(...).ToString may write a decimal comma, hence the Replace. Zero then
                    ' falls back to 2000. The branch is skipped while startBox is on, where the
                    ' box height branches apply instead.
                    If Val(textFromBox) < 0 Then textFromBox = Replace(Math.Abs(Val(textFromBox)).ToString, ",", ".")
                    cabParameterList_cabParaHeightprop(cabParameterActive, Val(textFromBox))
                    ' set standard if wrong input
                    If Val(cabParameterList(cabParameterActive).cabParaHeightprop) = 0.0 Then
                        cabParameterList_cabParaHeightprop(cabParameterActive, 2000)      ' '  3/2015
                    End If

                    ' For an attached cabinet the formula text goes into segment 4 of cabPosXText,
                    ' matching width in segment 2 and depth in segment 6.
                    If cabParameterList(cabParameterActive).cabIDAttachedToSnapArea(0) > -1 And cabParameterList(cabParameterActive).cabIDAttachedToSnapArea(1) > -1 Then
                        If origText.StartsWith("=") Then
                            ExistArr = Split(cabParameterList(cabParameterActive).cabPosXText, "/")
                            If ExistArr.Length >= 7 Then
                                ExistArr(4) = origText      ' Height
                                cabParameterList_cabPosXTextprop(cabParameterActive, ExistArr(0) & "/" & ExistArr(1) & "/" & ExistArr(2) & "/" & ExistArr(3) & "/" & ExistArr(4) & "/" & ExistArr(5) & "/" & ExistArr(6))
                            End If
                        End If
                    End If

                    redrawActiveOnly = 3
                    Exit Sub


                ElseIf entityIndex = cabParameterList(cabParameterActive).dimCabPosX Then ' ### POS X
                    ' Positions are stored from the parsed number, so a formula text never reaches
                    ' the position fields through this branch. Non-numeric input ends as 0.
                    cabParameterList_cabPosXTextprop(cabParameterActive, Val(textFromBox))

                    ' set standard if wrong input
                    If Val(cabParameterList(cabParameterActive).cabPosXText) = 0.0 Then
                        cabParameterList_cabPosXTextprop(cabParameterActive, 0)
                    End If

                    redrawActiveOnly = 3
                    Exit Sub


                ElseIf entityIndex = cabParameterList(cabParameterActive).dimCabPosY Then ' ### POS Y
                    cabParameterList_cabPosYTextprop(cabParameterActive, Val(textFromBox))

                    ' set standard if wrong input
                    If Val(cabParameterList(cabParameterActive).cabPosYText) = 0.0 Then
                        cabParameterList_cabPosYTextprop(cabParameterActive, 0)
                    End If

                    redrawActiveOnly = 3
                    Exit Sub


                ElseIf entityIndex = cabParameterList(cabParameterActive).dimCabPosZ Then ' ### POS Z
                    cabParameterList_cabPosZTextprop(cabParameterActive, Val(textFromBox))

                    ' set standard if wrong input
                    If Val(cabParameterList(cabParameterActive).cabPosZText) = 0.0 Then
                        cabParameterList_cabPosZTextprop(cabParameterActive, 0)
                    End If

                    redrawActiveOnly = 3
                    Exit Sub

                ElseIf entityIndex = cabParameterList(cabParameterActive).dimEndLeftAngleDistDepth Then
                    ' These end-distance setters take no cabinet index, unlike the size setters
                    ' above. When cabEndLeftprop is 3, depth and width are forced to the same
                    ' value, so typing either one sets both. redrawActiveOnly stays at 1.
                    cabParameterList_cabEndLeftAngleDistDepthprop(Val(textFromBox))
                    If cabParameterList(cabParameterActive).cabEndLeftprop = 3 Then      ' if angled has to be the same
                        cabParameterList_cabEndLeftAngleDistWidthprop(Val(textFromBox))
                    End If

                    Exit Sub


                ElseIf entityIndex = cabParameterList(cabParameterActive).dimEndLeftAngleDistWidth Then
                    ' Mirror of the previous branch: the width is typed and, for end type 3, the
                    ' depth is copied from it.
                    cabParameterList_cabEndLeftAngleDistWidthprop(Val(textFromBox))
                    If cabParameterList(cabParameterActive).cabEndLeftprop = 3 Then      ' if angled has to be the same
                        cabParameterList_cabEndLeftAngleDistDepthprop(Val(textFromBox))
                    End If

                    Exit Sub
                ElseIf entityIndex = cabParameterList(cabParameterActive).dimEndRightAngleDistDepth Then
                    cabParameterList_cabEndRightAngleDistDepthprop(Val(textFromBox))
                    If cabParameterList(cabParameterActive).cabEndRightprop = 3 Then      ' if angled has to be the same
                        cabParameterList_cabEndRightAngleDistWidthprop(Val(textFromBox))
                    End If

                    Exit Sub


                ElseIf entityIndex = cabParameterList(cabParameterActive).dimEndRightAngleDistWidth Then
                    cabParameterList_cabEndRightAngleDistWidthprop(Val(textFromBox))
                    If cabParameterList(cabParameterActive).cabEndRightprop = 3 Then      ' if angled has to be the same
                        cabParameterList_cabEndRightAngleDistDepthprop(Val(textFromBox))
                    End If

                    Exit Sub

                    '++++++++++++++++++++++++++++++++
                ElseIf entityIndex = cabParameterList(cabParameterActive).dimEndLeftAngleDistDepthBack Then
                    ' For the back distances the pair is linked only on zero. Entering 0 clears
                    ' both depth and width; any other value changes only the selected one.
                    cabParameterList_cabEndLeftAngleDistDepthBackprop(Val(textFromBox))
                    If Val(textFromBox) = 0 Then
                        cabParameterList_cabEndLeftAngleDistWidthBackprop(Val(textFromBox))
                    End If

                    Exit Sub


                ElseIf entityIndex = cabParameterList(cabParameterActive).dimEndLeftAngleDistWidthBack Then
                    ' Same zero rule as the back depth branch: 0 clears the depth as well.
                    cabParameterList_cabEndLeftAngleDistWidthBackprop(Val(textFromBox))
                    If Val(textFromBox) = 0 Then
                        cabParameterList_cabEndLeftAngleDistDepthBackprop(Val(textFromBox))
                    End If

                    Exit Sub
                ElseIf entityIndex = cabParameterList(cabParameterActive).dimEndRightAngleDistDepthBack Then
                    ' Right-hand counterpart of the left back distances, with the same rule that 0
                    ' clears both values.
                    cabParameterList_cabEndRightAngleDistDepthBackprop(Val(textFromBox))
                    If Val(textFromBox) = 0 Then
                        cabParameterList_cabEndRightAngleDistWidthBackprop(Val(textFromBox))
                    End If

                    Exit Sub


                ElseIf entityIndex = cabParameterList(cabParameterActive).dimEndRightAngleDistWidthBack Then
                    cabParameterList_cabEndRightAngleDistWidthBackprop(Val(textFromBox))
                    If Val(textFromBox) = 0 Then
                        cabParameterList_cabEndRightAngleDistDepthBackprop(Val(textFromBox))
                    End If

                    Exit Sub
                    '++++++++++++++++++++++++++++++++
                ElseIf entityIndex = cabParameterList(cabParameterActive).dimEndLeftAngleDistDepthLeft Then
                    ' Same pairing as the main end distances, but decided by cabEndLeftLeftprop:
                    ' type 3 copies the value to the other distance.
                    cabParameterList_cabEndLeftAngleDistDepthLeftprop(Val(textFromBox))
                    If cabParameterList(cabParameterActive).cabEndLeftLeftprop = 3 Then      ' if angled has to be the same
                        cabParameterList_cabEndLeftAngleDistwidthLeftprop(Val(textFromBox))
                    End If


                    Exit Sub


                ElseIf entityIndex = cabParameterList(cabParameterActive).dimEndLeftAngleDistWidthLeft Then
                    cabParameterList_cabEndLeftAngleDistWidthLeftprop(Val(textFromBox))
                    If cabParameterList(cabParameterActive).cabEndLeftLeftprop = 3 Then      ' if angled has to be the same
                        cabParameterList_cabEndLeftAngleDistDepthLeftprop(Val(textFromBox))
                    End If


                    Exit Sub
                    '++++++++++++++++++++++++++++++++


                ElseIf entityIndex = cabParameterList(cabParameterActive).dimEndLeftLength Then ' ### End Left Length
                    ' The end length is passed through unchanged, with no zero default, and the
                    ' cabinet is flagged with 3 for redraw.
                    cabParameterList_cabEndLeftLengthprop(Val(textFromBox))

                    redrawActiveOnly = 3
                    Exit Sub


                ElseIf entityIndex = cabParameterList(cabParameterActive).dimEndLeftLengthCornerCabinet Then ' ### End Left Length corner cabinet
                    cabParameterList_cabEndLeftLengthCornerCabinet(Val(textFromBox))

                    redrawActiveOnly = 3
                    Exit Sub


                ElseIf entityIndex = cabParameterList(cabParameterActive).dimEndLeftAngle Then ' ### End Left Angle
                    ' End angles below 80 are raised to 80, so "45" is stored as 80. Non-numeric
                    ' text, read as 0, also ends as 80. There is no upper limit.
                    If Val(textFromBox) < 80 Then textFromBox = "80"
                    cabParameterList_cabEndLeftAngleprop(Val(textFromBox))

                    Exit Sub
                ElseIf entityIndex = cabParameterList(cabParameterActive).dimEndRightAngleDistDepthRight Then
                    ' Right-right end distances, linked for type 3 as on the other sides.
                    ' redrawActiveOnly stays at 1.
                    cabParameterList_cabEndRightAngleDistDepthRightprop(Val(textFromBox))
                    If cabParameterList(cabParameterActive).cabEndRightrightprop = 3 Then      ' if angled has to be the same
                        cabParameterList_cabEndRightAngleDistWidthRightprop(Val(textFromBox))
                    End If


                    Exit Sub


                ElseIf entityIndex = cabParameterList(cabParameterActive).dimEndRightAngleDistWidthRight Then
                    cabParameterList_cabEndRightAngleDistWidthRightprop(Val(textFromBox))
                    If cabParameterList(cabParameterActive).cabEndRightrightprop = 3 Then      ' if angled has to be the same
                        cabParameterList_cabEndRightAngleDistDepthRightprop(Val(textFromBox))
                    End If


                    Exit Sub
                    ' ++++++++++++++++++++++++++++++++++++++++++++++++

                ElseIf entityIndex = cabParameterList(cabParameterActive).dimEndRightLength Then ' ### End RIGHT Length
                    ' Unlike the left end length, this branch leaves redrawActiveOnly at 1.
                    cabParameterList_cabEndRightLengthprop(Val(textFromBox))

                    Exit Sub


                ElseIf entityIndex = cabParameterList(cabParameterActive).dimEndRightAngle Then ' ### End RIGHT Angle
                    If Val(textFromBox) < 80 Then textFromBox = "80"
                    cabParameterList_cabEndRightAngleprop(Val(textFromBox))
                    Exit Sub

                ElseIf entityIndex = cabParameterList(cabParameterActive).dimCAHeight And Not startBox Then
                    ' pdID is used only here, as the index of the area whose height dimension was
                    ' picked. Negative input is made positive first, and a stored height of 0
                    ' becomes 1.
                    If Val(textFromBox) < 0 Then textFromBox = Replace(Math.Abs(Val(textFromBox)).ToString, ",", ".")       '  1/2016
                    cabParameterList_cabAreaList_cabAreaParameters_areaHeight(pdID, Val(textFromBox), pdID, pdID)
                    ' set standard if wrong input
                    If cabParameterList(cabParameterActive).cabAreaList(pdID).cabAreaParameters.areaHeight = 0 Then
                        cabParameterList_cabAreaList_cabAreaParameters_areaHeight(pdID, 1, pdID, pdID)
                    End If
                    Exit Sub

                ElseIf entityIndex = cabParameterList(cabParameterActive).dimBoxHeight Then
                    ' Outer box height: 0, including any non-numeric text, becomes 800. Other
                    ' values are stored unchanged, negatives included.
                    If Val(textFromBox) = 0 Then
                        cabParameterList_cabParaHeightprop(cabParameterActive, 800)       '  1/2016
                    Else
                        cabParameterList_cabParaHeightprop(cabParameterActive, Val(textFromBox))
                    End If

                    redrawActiveOnly = 0
                    Exit Sub

                ElseIf entityIndex = cabParameterList(cabParameterActive).dimBoxHeightI Then
                    ' Inner height is turned into outer height by adding the plinth height and two
                    ' thicknesses of partType(7); in box mode with plinth type 0 the plinth is
                    ' left out. Example: inner 700, plinth 100 and thickness 19 give 700 + 100 +
                    ' 38 = 838.
                    Dim oldBottom = cabParameterList(cabParameterActive).cabPlinthHeight
                    If startBox = True Then
                        If cabParameterList(cabParameterActive).cabPlinthType = 0 Then
                            oldBottom = 0
                        End If
                    End If

                    If Val(textFromBox) = 0 Then
                        cabParameterList_cabParaHeightprop(cabParameterActive, 800)       '  1/2016
                    Else
                        cabParameterList_cabParaHeightprop(cabParameterActive, Val(textFromBox) + oldBottom + cabParameterList(cabParameterActive).partType(7).partTypeThicknessGes * 2.0)
                    End If

                    redrawActiveOnly = 0
                    Exit Sub

                ElseIf entityIndex = cabParameterList(cabParameterActive).dimBoxWidth Then
                    ' Outer box width: zero gives 800, and anything else is stored as typed.
                    If Val(textFromBox) = 0 Then
                        cabParameterList_cabParaWidthprop(cabParameterActive, 800)       '  1/2016
                    Else
                        cabParameterList_cabParaWidthprop(cabParameterActive, Val(textFromBox))
                    End If

                    redrawActiveOnly = 0
                    Exit Sub

                ElseIf entityIndex = cabParameterList(cabParameterActive).dimBoxWidthI Then
                    ' Whether a frame applies depends on the box type in ComboBoxEx1: always for
                    ' "PLFix", and for five other names only when cabTrimTopHeight is above 0.
                    ' This method sets the shared boxRahmen flag to True but never clears it, so
                    ' the branch taken below also depends on its earlier value.
                    Dim boxName As String = TelteDex2017.ComboBoxEx1.Text
                    Dim offDrawer As Double = 0.0
                    If boxName = "PLFix" Or (cabParameterList(cabParameterActive).cabTrimTopHeight > 0.0 And (boxName = "PREMIUM" Or boxName = "MSmart" Or boxName = "MSLong" Or boxName = "MPremium" Or boxName = "MPLong")) Then        ' with rahmen, --> + abstand 20 auf jeder seite     ' 2/2018
                        boxRahmen = True
                        offDrawer = 20
                        If boxName = "PLFix" Then offDrawer = 26.5
                    End If

                    ' Inner width plus two partType(7) thicknesses, plus two offDrawer gaps when
                    ' boxRahmen is set. Example: inner 500, thickness 19 and "PLFix" give 500 + 38
                    ' + 2 × 26.5 = 591; without a frame the result is 538.
                    If Val(textFromBox) = 0 Then
                        cabParameterList_cabParaWidthprop(cabParameterActive, 800)       '  1/2016
                    Else
                        If boxRahmen Then
                            cabParameterList_cabParaWidthprop(cabParameterActive, Val(textFromBox) + cabParameterList(cabParameterActive).partType(7).partTypeThicknessGes * 2.0 + offDrawer * 2)
                        Else
                            cabParameterList_cabParaWidthprop(cabParameterActive, Val(textFromBox) + cabParameterList(cabParameterActive).partType(7).partTypeThicknessGes * 2.0)
                        End If
                    End If

                    redrawActiveOnly = 0
                    Exit Sub

                ElseIf entityIndex = cabParameterList(cabParameterActive).dimBoxDepth Then
                    ' Outer box depth: zero gives 800, and anything else is stored unchanged.
                    If Val(textFromBox) = 0 Then
                        cabParameterList_cabParaDepthprop(cabParameterActive, 800)       '  1/2016
                    Else
                        cabParameterList_cabParaDepthprop(cabParameterActive, Val(textFromBox))
                    End If

                    redrawActiveOnly = 0
                    Exit Sub

                ElseIf entityIndex = cabParameterList(cabParameterActive).dimBoxDepthI Then
                    ' Uses the same frame test and additions as the inner width branch: inner 400,
                    ' thickness 19 and offDrawer 20 give 400 + 38 + 40 = 478.
                    Dim boxName As String = TelteDex2017.ComboBoxEx1.Text
                    Dim offDrawer As Double = 0.0
                    If boxName = "PLFix" Or (cabParameterList(cabParameterActive).cabTrimTopHeight > 0.0 And (boxName = "PREMIUM" Or boxName = "MSmart" Or boxName = "MSLong" Or boxName = "MPremium" Or boxName = "MPLong")) Then        ' with rahmen, --> + abstand 20 auf jeder seite     ' 2/2018
                        boxRahmen = True
                        offDrawer = 20
                        If boxName = "PLFix" Then offDrawer = 26.5
                    End If

                    If Val(textFromBox) = 0 Then
                        cabParameterList_cabParaDepthprop(cabParameterActive, 800)       '  1/2016
                    Else
                        If boxRahmen Then
                            cabParameterList_cabParaDepthprop(cabParameterActive, Val(textFromBox) + cabParameterList(cabParameterActive).partType(7).partTypeThicknessGes * 2.0 + offDrawer * 2)
                        Else
                            cabParameterList_cabParaDepthprop(cabParameterActive, Val(textFromBox) + cabParameterList(cabParameterActive).partType(7).partTypeThicknessGes * 2.0)
                        End If
                    End If

                    redrawActiveOnly = 0
                    Exit Sub
                Else
                    ' No fixed dimension matched, so every area of the active cabinet is searched
                    ' for a dimension with this entityIndex. The loop does not stop at a match;
                    ' every area whose id matches is updated, and the method returns after the
                    ' loop even when nothing matched.
                    Dim mt As Integer
                    For mt = 0 To cabParameterList(cabParameterActive).cabAreaList.Count - 1
                        ' Areas with idCI 0 accept all area dimensions. Other areas, in the Else
                        ' part, accept only the horizontal front and back overlaps.
                        If cabParameterList(cabParameterActive).cabAreaList(mt).idCI = 0 Then
                            If entityIndex = cabParameterList(cabParameterActive).dimAreaHeight(mt) Then
                                cabParameterList_cabAreaList_cabAreaParameters_areaHeight(mt, Val(textFromBox), mt, mt)
                            End If
                            If entityIndex = cabParameterList(cabParameterActive).dimAreaWidth1(mt) Then
                                cabParameterList_cabAreaList_cabAreaParameters_areaWidth(mt, Val(textFromBox), mt, mt)

                                ' When the parent area (idParentCAprop) has horizontal dividers,
                                ' the same width is also written to the parent, so the area and
                                ' its parent keep one width.
                                If cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(mt).idParentCAprop).cabAreaParameters.noHDivider > 0 Then
                                    cabParameterList_cabAreaList_cabAreaParameters_areaWidth(cabParameterList(cabParameterActive).cabAreaList(mt).idParentCAprop, Val(textFromBox), cabParameterList(cabParameterActive).cabAreaList(mt).idParentCAprop, cabParameterList(cabParameterActive).cabAreaList(mt).idParentCAprop)
                                End If
                            End If


                            If entityIndex = cabParameterList(cabParameterActive).dimAreaZDiff(mt) Then
                                cabParameterList_cabAreaList_cabAreaParameters_zDiffTop(mt, Val(textFromBox), mt, mt)
                            End If
                            If entityIndex = cabParameterList(cabParameterActive).dimAreaZDiffBottom(mt) Then
                                cabParameterList_cabAreaList_cabAreaParameters_zDiffBottom(mt, Val(textFromBox), mt, mt)
                            End If


                            If entityIndex = cabParameterList(cabParameterActive).dimAreaYDiff(mt) Then
                                cabParameterList_cabAreaList_cabAreaParameters_yDiffFront(mt, Val(textFromBox), mt, mt)
                            End If
                            If entityIndex = cabParameterList(cabParameterActive).dimAreaYDiffBack(mt) Then
                                cabParameterList_cabAreaList_cabAreaParameters_yDiffBack(mt, Val(textFromBox), mt, mt)
                            End If

                            If entityIndex = cabParameterList(cabParameterActive).dimAreaHorizontalYDiffFront(mt) Then
                                cabParameterList_cabAreaList_cabAreaParameters_overlapHorizontalFront(mt, Val(textFromBox), mt, mt)
                            End If
                            If entityIndex = cabParameterList(cabParameterActive).dimAreaHorizontalYDiffBack(mt) Then
                                cabParameterList_cabAreaList_cabAreaParameters_overlapHorizontalBack(mt, Val(textFromBox), mt, mt)
                            End If

                            If entityIndex = cabParameterList(cabParameterActive).dimAreaHorizontalXDiffLeft(mt) Then
                                cabParameterList_cabAreaList_cabAreaParameters_overlapHorizontalLeft(mt, Val(textFromBox), mt, mt)
                            End If
                            If entityIndex = cabParameterList(cabParameterActive).dimAreaHorizontalXDiffRight(mt) Then
                                cabParameterList_cabAreaList_cabAreaParameters_overlapHorizontalRight(mt, Val(textFromBox), mt, mt)
                            End If

                            If entityIndex = cabParameterList(cabParameterActive).dimAreaHorizontalXDiffBottomLeft(mt) Then
                                cabParameterList_cabAreaList_cabAreaParameters_overlapHorizontalBottomLeft(mt, Val(textFromBox), mt, mt)
                            End If
                            If entityIndex = cabParameterList(cabParameterActive).dimAreaHorizontalXDiffBottomRight(mt) Then
                                cabParameterList_cabAreaList_cabAreaParameters_overlapHorizontalBottomRight(mt, Val(textFromBox), mt, mt)
                            End If


                            If entityIndex = cabParameterList(cabParameterActive).dimAreaVerticalYDiffFront(mt) Then
                                cabParameterList_cabAreaList_cabAreaParameters_overlapVerticalFront(mt, Val(textFromBox), mt, mt)
                            End If
                            If entityIndex = cabParameterList(cabParameterActive).dimAreaVerticalYDiffBack(mt) Then
                                cabParameterList_cabAreaList_cabAreaParameters_overlapVerticalBack(mt, Val(textFromBox), mt, mt)
                            End If

                            If entityIndex = cabParameterList(cabParameterActive).dimAreaVerticalYDiffTop(mt) Then
                                cabParameterList_cabAreaList_cabAreaParameters_overlapVerticalTop(mt, Val(textFromBox), mt, mt)
                            End If
                            If entityIndex = cabParameterList(cabParameterActive).dimAreaVerticalYDiffBottom(mt) Then
                                cabParameterList_cabAreaList_cabAreaParameters_overlapVerticalBottom(mt, Val(textFromBox), mt, mt)
                            End If

                            If entityIndex = cabParameterList(cabParameterActive).dimAreaYTopDiff(mt) Then
                                cabParameterList_cabAreaList_cabAreaParameters_yDiffTopFront(mt, Val(textFromBox), mt, mt)
                            End If
                            If entityIndex = cabParameterList(cabParameterActive).dimAreaBackDiffTop(mt) Then
                                cabParameterList_cabAreaList_cabAreaParameters_offsetBackTop(mt, Val(textFromBox), mt, mt)
                            End If
                            If entityIndex = cabParameterList(cabParameterActive).dimAreaBackDiffBottom(mt) Then
                                cabParameterList_cabAreaList_cabAreaParameters_offsetBackBottom(mt, Val(textFromBox), mt, mt)
                            End If
                            If entityIndex = cabParameterList(cabParameterActive).dimAreaBackDiffLeft(mt) Then
                                cabParameterList_cabAreaList_cabAreaParameters_offsetBackLeft(mt, Val(textFromBox), mt, mt)
                            End If
                            If entityIndex = cabParameterList(cabParameterActive).dimAreaBackDiffRight(mt) Then
                                cabParameterList_cabAreaList_cabAreaParameters_offsetBackRight(mt, Val(textFromBox), mt, mt)
                            End If

                            ' Area width rules: 0 is stored as -1, and values under 10, negatives
                            ' included, pass unchanged. Larger values are adjusted by cabinet type
                            ' before they are stored.
                            If entityIndex = cabParameterList(cabParameterActive).dimAreaWidth(mt) Then
                                If Val(textFromBox) = 0 Then        ' width should not be 0
                                    cabParameterList_cabAreaList_cabAreaParameters_areaWidth(mt, -1, mt, mt)
                                ElseIf Val(textFromBox) < 10 Then
                                    cabParameterList_cabAreaList_cabAreaParameters_areaWidth(mt, Val(textFromBox), mt, mt)
                                ElseIf cabParameterList(cabParameterActive).cabDetailMS = 2 And cabParameterList(cabParameterActive).cabAreaList(mt).idLevelprop = 1 Then
                                    ' With cabDetailMS 2 on level-1 areas, the typed width counts
                                    ' as outer width and side thicknesses are removed:
                                    ' partType(29) and (30) by default, partType(5) on the right
                                    ' for the first area in a row, and partType(6) on the left for
                                    ' the last. Example: 600 with both sides 19 stores 562.
                                    Dim lT As Double = cabParameterList(cabParameterActive).partType(30).partTypeThicknessGes
                                    Dim rT As Double = cabParameterList(cabParameterActive).partType(29).partTypeThicknessGes
                                    If cabParameterList(cabParameterActive).cabAreaList(mt).firstInRowprop = True Then rT = cabParameterList(cabParameterActive).partType(5).partTypeThicknessGes
                                    If cabParameterList(cabParameterActive).cabAreaList(mt).lastInRowprop = True Then lT = cabParameterList(cabParameterActive).partType(6).partTypeThicknessGes
                                    cabParameterList_cabAreaList_cabAreaParameters_areaWidth(mt, Val(textFromBox) - rT - lT, mt, mt)
                                ElseIf cabParameterList(cabParameterActive).typeRevegoCab <> 0 Then
                                    ' For typeRevegoCab -1 and 2 only area 2 reacts, and for 1
                                    ' only area 1; all other areas are left alone. The area is set
                                    ' to 1, and the difference between its old width and the typed
                                    ' value is taken off the cabinet width: area 400, input 300
                                    ' and cabinet 1000 give a cabinet width of 900.
                                    If cabParameterList(cabParameterActive).typeRevegoCab = -1 Then
                                        If mt = 2 Then
                                            Dim heightneu As Double = cabParameterList(cabParameterActive).cabAreaList(mt).widthprop - Val(textFromBox)
                                            cabParameterList_cabAreaList_cabAreaParameters_areaWidth(mt, 1, mt, mt)
                                            cabParameterList(cabParameterActive).cabParaWidthprop = cabParameterList(cabParameterActive).cabParaWidthprop - heightneu
                                        End If
                                    ElseIf cabParameterList(cabParameterActive).typeRevegoCab = 1 Then
                                        If mt = 1 Then
                                            Dim heightneu As Double = cabParameterList(cabParameterActive).cabAreaList(mt).widthprop - Val(textFromBox)
                                            cabParameterList_cabAreaList_cabAreaParameters_areaWidth(mt, 1, mt, mt)
                                            cabParameterList(cabParameterActive).cabParaWidthprop = cabParameterList(cabParameterActive).cabParaWidthprop - heightneu
                                        End If
                                    ElseIf cabParameterList(cabParameterActive).typeRevegoCab = 2 Then
                                        If mt = 2 Then
                                            Dim widthneu As Double = cabParameterList(cabParameterActive).cabAreaList(mt).widthprop - Val(textFromBox)
                                            cabParameterList_cabAreaList_cabAreaParameters_areaWidth(mt, 1, mt, mt)
                                            cabParameterList(cabParameterActive).cabParaWidthprop = cabParameterList(cabParameterActive).cabParaWidthprop - widthneu
                                        End If
                                    End If
                                Else
                                    ' All other cabinets store the typed width unchanged.
                                    cabParameterList_cabAreaList_cabAreaParameters_areaWidth(mt, Val(textFromBox), mt, mt)

                                End If
                            End If


                        Else


                            ' For areas with idCI other than 0 only the horizontal overlaps are
                            ' accepted; every other area dimension is ignored for them.
                            If entityIndex = cabParameterList(cabParameterActive).dimAreaHorizontalYDiffFront(mt) Then
                                cabParameterList_cabAreaList_cabAreaParameters_overlapHorizontalFront(mt, Val(textFromBox), mt, mt)
                            End If
                            If entityIndex = cabParameterList(cabParameterActive).dimAreaHorizontalYDiffBack(mt) Then
                                cabParameterList_cabAreaList_cabAreaParameters_overlapHorizontalBack(mt, Val(textFromBox), mt, mt)
                            End If
                        End If

                    Next

                    Exit Sub

                End If

            Else  ' ############################ What is selected ? #####################################################

                ' Without a dimension, the hotspot name tells what was picked: "cubeMLV" followed
                ' by an area number, "cubeArea" with the area held in hotspotAreaSelected, or
                ' "cubeFront_<area>_<front>". An empty hotspot leads to the caption-only handling
                ' at the end.
                If hotspotSelected <> "" Then

                    Dim areaIndex As Integer = 0
                    Dim belongsTo As Integer = 0        ' 1   CI
                    ' The InStr tests run in this order, so a name containing "cubeMLV" is never
                    ' treated as an area or a front. A bare "cubeMLV" gives area 0 and is
                    ' therefore handled by the cabinet-level branch further down.
                    If InStr(hotspotSelected, "cubeMLV") > 0 Then
                        areaIndex = Val(Replace(hotspotSelected, "cubeMLV", ""))     ' Index of area
                        belongsTo = 1
                    ElseIf InStr(hotspotSelected, "cubeArea") > 0 Then
                        areaIndex = hotspotAreaSelected
                        belongsTo = 2
                    ElseIf InStr(hotspotSelected, "cubeFront") > 0 Then
                        ' Val stops at the second underscore, so "cubeFront_3_1" becomes "3_1" and
                        ' gives area 3. The front number is read later.
                        areaIndex = Val(Replace(hotspotSelected, "cubeFront" & "_", ""))     ' Index of area
                        belongsTo = 3
                    End If

                    ' Area 0 is treated as the cabinet itself, except for fronts, which always use
                    ' their own branch. A "cubeArea" pick with hotspotAreaSelected 0 therefore
                    ' also lands here and reaches the area offset captions at the end.
                    If areaIndex = 0 And Not (belongsTo = 3) Then
                        If hotspotSelected = "cubeCabinet" Then
                            ' For the cabinet cube, the caption of LabelX4 decides which property
                            ' receives the value.
                            If TelteDex2017.LabelX4.Text = cabConstants.labelCabWidth Then
                                cabParameterList_cabParaWidthprop(cabParameterActive, Val(Replace(textFromBox, ",", ".")))
                                redrawActiveOnly = 3
                                Exit Sub
                            ElseIf TelteDex2017.LabelX4.Text = cabConstants.labelCabHeight Then
                                cabParameterList_cabParaHeightprop(cabParameterActive, Val(Replace(textFromBox, ",", ".")))
                                redrawActiveOnly = 3
                                Exit Sub
                            ElseIf TelteDex2017.LabelX4.Text = cabConstants.labelCabDepth Then
                                ' The text still starts with "=" only when the formula was not
                                ' solved above. The formula text is then kept and the number after
                                ' "=" is used as the depth, so "=600" stores "=600" and 600.
                                If textFromBox.StartsWith("=") Then
                                    cabParameterList_cabDepthText(Replace(textFromBox, ",", "."))
                                    cabParameterList_cabParaDepthprop(cabParameterActive, Val(Replace(Mid(textFromBox, 2), ",", ".")))
                                Else
                                    cabParameterList_cabParaDepthprop(cabParameterActive, Val(Replace(textFromBox, ",", ".")))
                                End If

                                redrawActiveOnly = 3
                                Exit Sub
                            ElseIf TelteDex2017.LabelX4.Text = cabConstants.labelCabPosX Then
                                cabParameterList_cabPosXTextprop(cabParameterActive, Val(Replace(textFromBox, ",", ".")))
                                redrawActiveOnly = 3
                                Exit Sub
                            ElseIf TelteDex2017.LabelX4.Text = cabConstants.labelCabPosY Then
                                cabParameterList_cabPosYTextprop(cabParameterActive, Val(Replace(textFromBox, ",", ".")))
                                redrawActiveOnly = 3
                                Exit Sub
                            ElseIf TelteDex2017.LabelX4.Text = cabConstants.labelCabPosZ Then
                                cabParameterList_cabPosZTextprop(cabParameterActive, Val(Replace(textFromBox, ",", ".")))
                                redrawActiveOnly = 3
                                Exit Sub
                            ElseIf TelteDex2017.LabelX4.Text = cabConstants.labelCabPosAngle Then
                                ' Setting a free angle clears the wall assignment and the Z
                                ' rotation.
                                cabParameterList_cabPosAngleProp(Val(Replace(textFromBox, ",", ".")))
                                cabParameterList_cabWall(0)
                                cabParameterList_cabAngleZprop(0)
                                redrawActiveOnly = 3
                                Exit Sub
                            ElseIf TelteDex2017.LabelX4.Text = cabConstants.labelOverlapTopLeft Then      ' Top Overlap on both sides
                                ' One caption sets the top overlap on both sides to the same
                                ' value.
                                cabParameterList_cabOverlapTopLeft(Val(Replace(textFromBox, ",", ".")))
                                cabParameterList_cabOverlapTopRight(Val(Replace(textFromBox, ",", ".")))
                                Exit Sub
                            ElseIf TelteDex2017.LabelX4.Text = cabConstants.labelWall Then
                                ' Choosing a wall resets the free angle and sets the Z rotation
                                ' from the wall number: wall 1 gives 270, wall 2 gives 90, any
                                ' other value 0. CInt rounds, so "1.6" selects wall 2.
                                cabParameterList_cabWall(CInt(Val(Replace(textFromBox, ",", "."))))
                                cabParameterList_cabPosAngleProp(0)

                                If cabParameterList(cabParameterActive).cabWall = 1 Then
                                    cabParameterList_cabAngleZprop(270)
                                ElseIf cabParameterList(cabParameterActive).cabWall = 2 Then
                                    cabParameterList_cabAngleZprop(90)
                                Else
                                    cabParameterList_cabAngleZprop(0)
                                End If
                                Exit Sub

                            End If

                        Else

                            ' Overlap hotspots are matched by exact name. For the top and bottom
                            ' front overlaps, the LabelX4 caption also selects the branch,
                            ' whatever hotspot is picked.
                            If hotspotSelected = "cubeOLV" Then
                                cabParameterList_cabOverlapTopLeft(Val(Replace(textFromBox, ",", ".")))
                                Exit Sub
                            ElseIf hotspotSelected = "cubeORV" Then
                                cabParameterList_cabOverlapTopRight(Val(Replace(textFromBox, ",", ".")))
                                Exit Sub
                            ElseIf hotspotSelected = "cubeOMV" Or TelteDex2017.LabelX4.Text = cabConstants.labelOverlapTopFront Then 'Top Overlap on the front
                                ' The inner Val already yields the number. Turning it back into
                                ' text and through Val again keeps that number, and the comma
                                ' replacement covers cultures that write a decimal comma.
                                cabParameterList_cabOverlapTopFront(Val(Replace(Val(textFromBox), ",", ".")))
                                Exit Sub

                            ElseIf hotspotSelected = "cubeULV" Then
                                cabParameterList_cabOverlapBottomLeft(Val(Replace(textFromBox, ",", ".")))
                                Exit Sub
                            ElseIf hotspotSelected = "cubeULVCL" Then
                                cabParameterList_cabOverlapBottomLeftLeft(Val(Replace(textFromBox, ",", ".")))
                                Exit Sub
                            ElseIf hotspotSelected = "cubeURV" Then
                                cabParameterList_cabOverlapBottomRight(Val(Replace(textFromBox, ",", ".")))
                                Exit Sub
                            ElseIf hotspotSelected = "cubeURVCR" Then
                                cabParameterList_cabOverlapBottomRightRight(Val(Replace(textFromBox, ",", ".")))
                                Exit Sub
                            ElseIf hotspotSelected = "cubeUMV" Or TelteDex2017.LabelX4.Text = cabConstants.labelOverlapBottomFront Then
                                cabParameterList_cabOverlapBottomFront(Val(Replace(Val(textFromBox), ",", ".")))
                                Exit Sub
                            Else

                                ' Reached by the bare "cubeMLV" hotspot and also by the caption
                                ' alone.
                                If hotspotSelected = "cubeMLV" Or TelteDex2017.LabelX4.Text = cabConstants.labelOverlapLeftSideFront Then  ' ### MLV Left overlap vertical front
                                    cabParameterList_cabOverlapLeftSideFront(Val(Replace(Val(textFromBox), ",", ".")))
                                    Exit Sub


                                ElseIf hotspotSelected = "cubeMRV" Or TelteDex2017.LabelX4.Text = cabConstants.labelOverlapRightSideFront Then  ' ### Right overlap vertical front
                                    cabParameterList_cabOverlapRightSideFront(Val(Replace(Val(textFromBox), ",", ".")))
                                    Exit Sub

                                ElseIf hotspotSelected = "cubeMLH" Then             ' ### Left overlap vertical back
                                    cabParameterList_cabOverlapLeftSideBack(Val(Replace(Val(textFromBox), ",", ".")))
                                    Exit Sub


                                ElseIf hotspotSelected = "cubeMRH" Then             ' ### Right overlap vertical back
                                    cabParameterList_cabOverlapRightSideBack(Val(Replace(Val(textFromBox), ",", ".")))
                                    Exit Sub
                                ElseIf hotspotSelected = "cubeOMH" Then             ' ### Top overlap horizontal back
                                    cabParameterList_cabOverlapTopBack(Val(Replace(Val(textFromBox), ",", ".")))
                                    Exit Sub
                                ElseIf hotspotSelected = "cubeUMH" Then             ' ### Bottom overlap horizontal back
                                    cabParameterList_cabOverlapBottomBack(Val(Replace(Val(textFromBox), ",", ".")))
                                    Exit Sub
                                Else
                                    ' Room elements are encoded in hotspotAreaSelected in blocks
                                    ' of 1000, and the tests run from 4000 down so the first match
                                    ' subtracts the largest block. Example: 3005 fails the 4000
                                    ' tests, matches at 3000 and passes element 5. Only the
                                    ' remainder reaches the setter, and values under 1000 fall
                                    ' through to the area offset captions.
                                    If TelteDex2017.LabelX4.Text = cabConstants.labelRoomElementWidth And hotspotAreaSelected >= 4000 Then
                                        cabParameterList_RoomElementWidth(hotspotAreaSelected - 4000, Val(Replace(textFromBox, ",", ".")))
                                        Exit Sub
                                    ElseIf TelteDex2017.LabelX4.Text = cabConstants.labelRoomElementHeight And hotspotAreaSelected >= 4000 Then
                                        cabParameterList_RoomElementHeight(hotspotAreaSelected - 4000, Val(Replace(textFromBox, ",", ".")))
                                        Exit Sub
                                    ElseIf TelteDex2017.LabelX4.Text = cabConstants.labelRoomElementDepth And hotspotAreaSelected >= 4000 Then
                                        cabParameterList_RoomElementDepth(hotspotAreaSelected - 4000, Val(Replace(textFromBox, ",", ".")))
                                        Exit Sub
                                    ElseIf TelteDex2017.LabelX4.Text = cabConstants.labelRoomElementDistLeft And hotspotAreaSelected >= 4000 Then
                                        cabParameterList_RoomElementDistLeft(hotspotAreaSelected - 4000, Val(Replace(textFromBox, ",", ".")))
                                        Exit Sub
                                    ElseIf TelteDex2017.LabelX4.Text = cabConstants.labelRoomElementDistBottom And hotspotAreaSelected >= 4000 Then
                                        cabParameterList_RoomElementDistBottom(hotspotAreaSelected - 4000, Val(Replace(textFromBox, ",", ".")))
                                        Exit Sub


                                    ElseIf TelteDex2017.LabelX4.Text = cabConstants.labelRoomElementWidth And hotspotAreaSelected >= 3000 Then
                                        cabParameterList_RoomElementWidth(hotspotAreaSelected - 3000, Val(Replace(textFromBox, ",", ".")))
                                        Exit Sub
                                    ElseIf TelteDex2017.LabelX4.Text = cabConstants.labelRoomElementHeight And hotspotAreaSelected >= 3000 Then
                                        cabParameterList_RoomElementHeight(hotspotAreaSelected - 3000, Val(Replace(textFromBox, ",", ".")))
                                        Exit Sub
                                    ElseIf TelteDex2017.LabelX4.Text = cabConstants.labelRoomElementDepth And hotspotAreaSelected >= 3000 Then
                                        cabParameterList_RoomElementDepth(hotspotAreaSelected - 3000, Val(Replace(textFromBox, ",", ".")))
                                        Exit Sub
                                    ElseIf TelteDex2017.LabelX4.Text = cabConstants.labelRoomElementDistLeft And hotspotAreaSelected >= 3000 Then
                                        cabParameterList_RoomElementDistLeft(hotspotAreaSelected - 3000, Val(Replace(textFromBox, ",", ".")))
                                        Exit Sub
                                    ElseIf TelteDex2017.LabelX4.Text = cabConstants.labelRoomElementDistBottom And hotspotAreaSelected >= 3000 Then
                                        cabParameterList_RoomElementDistBottom(hotspotAreaSelected - 3000, Val(Replace(textFromBox, ",", ".")))
                                        Exit Sub


                                    ElseIf TelteDex2017.LabelX4.Text = cabConstants.labelRoomElementWidth And hotspotAreaSelected >= 2000 Then
                                        cabParameterList_RoomElementWidth(hotspotAreaSelected - 2000, Val(Replace(textFromBox, ",", ".")))
                                        Exit Sub
                                    ElseIf TelteDex2017.LabelX4.Text = cabConstants.labelRoomElementHeight And hotspotAreaSelected >= 2000 Then
                                        cabParameterList_RoomElementHeight(hotspotAreaSelected - 2000, Val(Replace(textFromBox, ",", ".")))
                                        Exit Sub
                                    ElseIf TelteDex2017.LabelX4.Text = cabConstants.labelRoomElementDepth And hotspotAreaSelected >= 2000 Then
                                        cabParameterList_RoomElementDepth(hotspotAreaSelected - 2000, Val(Replace(textFromBox, ",", ".")))
                                        Exit Sub
                                    ElseIf TelteDex2017.LabelX4.Text = cabConstants.labelRoomElementDistLeft And hotspotAreaSelected >= 2000 Then
                                        cabParameterList_RoomElementDistLeft(hotspotAreaSelected - 2000, Val(Replace(textFromBox, ",", ".")))
                                        Exit Sub
                                    ElseIf TelteDex2017.LabelX4.Text = cabConstants.labelRoomElementDistBottom And hotspotAreaSelected >= 2000 Then
                                        cabParameterList_RoomElementDistBottom(hotspotAreaSelected - 2000, Val(Replace(textFromBox, ",", ".")))
                                        Exit Sub


                                    ElseIf TelteDex2017.LabelX4.Text = cabConstants.labelRoomElementWidth And hotspotAreaSelected >= 1000 Then
                                        cabParameterList_RoomElementWidth(hotspotAreaSelected - 1000, Val(Replace(textFromBox, ",", ".")))
                                        Exit Sub
                                    ElseIf TelteDex2017.LabelX4.Text = cabConstants.labelRoomElementHeight And hotspotAreaSelected >= 1000 Then
                                        cabParameterList_RoomElementHeight(hotspotAreaSelected - 1000, Val(Replace(textFromBox, ",", ".")))
                                        Exit Sub

                                    ElseIf TelteDex2017.LabelX4.Text = cabConstants.labelRoomElementDepth And hotspotAreaSelected >= 1000 Then
                                        cabParameterList_RoomElementDepth(hotspotAreaSelected - 1000, Val(Replace(textFromBox, ",", ".")))
                                        Exit Sub
                                    ElseIf TelteDex2017.LabelX4.Text = cabConstants.labelRoomElementDistLeft And hotspotAreaSelected >= 1000 Then
                                        cabParameterList_RoomElementDistLeft(hotspotAreaSelected - 1000, Val(Replace(textFromBox, ",", ".")))
                                        Exit Sub
                                    ElseIf TelteDex2017.LabelX4.Text = cabConstants.labelRoomElementDistBottom And hotspotAreaSelected >= 1000 Then
                                        cabParameterList_RoomElementDistBottom(hotspotAreaSelected - 1000, Val(Replace(textFromBox, ",", ".")))
                                        Exit Sub


                                        ' ### offset parts und interior area

                                    ElseIf TelteDex2017.LabelX4.Text = cabConstants.labelAreaOffsetParts Then
                                        ' Area offsets on this path use areaIndex, which is 0 here
                                        ' unless the hotspot name carried a number.
                                        cabParameterList_cabAreaList_cabAreaParameters_offsetParts(areaIndex, Val(Replace(Val(textFromBox), ",", ".")), areaIndex, areaIndex)
                                        Exit Sub
                                    ElseIf TelteDex2017.LabelX4.Text = cabConstants.labelAreaOffsetInterior Then
                                        ' One value sets both the interior and the drawer offsets.
                                        ' Input like "10/20" gives 10 to both, because Val stops
                                        ' at the slash, and then 20 to the drawer offset when
                                        ' checkVersionOK(202438) passes.
                                        cabParameterList_cabAreaList_cabAreaParameters_offsetInterior(areaIndex, Val(Replace(Val(textFromBox), ",", ".")), areaIndex, areaIndex)
                                        cabParameterList_cabAreaList_cabAreaParameters_offsetInteriorDrawer(areaIndex, Val(Replace(Val(textFromBox), ",", ".")), areaIndex, areaIndex)
                                        ExistArr = Split(textFromBox, "/")
                                        If ExistArr.Length > 1 And checkVersionOK(202438) = True Then
                                            cabParameterList_cabAreaList_cabAreaParameters_offsetInteriorDrawer(areaIndex, Val(Replace(Val(ExistArr(1)), ",", ".")), areaIndex, areaIndex)
                                        End If
                                        Exit Sub

                                    ElseIf TelteDex2017.LabelX4.Text = cabConstants.labelAreaOffsetback Then
                                        cabParameterList_cabAreaList_cabAreaParameters_offsetBack(areaIndex, Val(Replace(Val(textFromBox), ",", ".")), areaIndex, areaIndex)
                                        Exit Sub
                                    End If

                                End If
                            End If
                        End If

                    ElseIf belongsTo = 1 Then
                        ' A "cubeMLV" name with an area number sets that area's vertical front
                        ' overlap to the negated input, so "5" is stored as -5.
                        If Mid(hotspotSelected, 1, Len("cubeMLV")) = "cubeMLV" And Len(hotspotSelected) > Len("cubeMLV") Then  '  ### Left overlap vertical
                            cabParameterList_cabAreaList_cabAreaParameters_overlapVerticalFront(areaIndex, Val(Replace(-1 * Val(textFromBox), ",", ".")), areaIndex, areaIndex)
                            Exit Sub
                        End If
                    ElseIf belongsTo = 2 Then
                        ' Only "cubeArea" names with a suffix are handled. The area index comes
                        ' from hotspotAreaSelected, not from the suffix.
                        If Mid(hotspotSelected, 1, Len("cubeArea")) = "cubeArea" And Len(hotspotSelected) > Len("cubeArea") Then
                            If TelteDex2017.LabelX4.Text = cabConstants.labelAreaWidth Then
                                ' A width of 0 is stored as -1, as in the area width dimension
                                ' branch.
                                If Val(textFromBox) = 0 Then
                                    cabParameterList_cabAreaList_cabAreaParameters_areaWidth(areaIndex, -1, areaIndex, areaIndex)
                                Else
                                    cabParameterList_cabAreaList_cabAreaParameters_areaWidth(areaIndex, Val(Replace(Val(textFromBox), ",", ".")), areaIndex, areaIndex)
                                End If
                            ElseIf TelteDex2017.LabelX4.Text = cabConstants.labelAreaOffsetParts Then
                                cabParameterList_cabAreaList_cabAreaParameters_offsetParts(areaIndex, Val(Replace(Val(textFromBox), ",", ".")), areaIndex, areaIndex)
                            ElseIf TelteDex2017.LabelX4.Text = cabConstants.labelAreaOffsetInterior Then
                                cabParameterList_cabAreaList_cabAreaParameters_offsetInterior(areaIndex, Val(Replace(Val(textFromBox), ",", ".")), areaIndex, areaIndex)
                                cabParameterList_cabAreaList_cabAreaParameters_offsetInteriorDrawer(areaIndex, Val(Replace(Val(textFromBox), ",", ".")), areaIndex, areaIndex)
                                ' Same "interior/drawer" split as in the cabinet-level branch: the
                                ' part after the slash sets only the drawer offset.
                                Dim Earr = Split(textFromBox, "/")      '  1 / 2013
                                If Earr.Length > 1 And checkVersionOK(202438) = True Then
                                    cabParameterList_cabAreaList_cabAreaParameters_offsetInteriorDrawer(areaIndex, Val(Replace(Val(Earr(1)), ",", ".")), areaIndex, areaIndex)
                                End If
                            ElseIf TelteDex2017.LabelX4.Text = cabConstants.labelAreaHeight Then        '  1 / 2016
                                ' Negative heights are made positive, and a height of 0 is stored
                                ' as -1.
                                If Val(textFromBox) < 0 Then textFromBox = Replace(Math.Abs(Val(textFromBox)).ToString, ",", ".")       '  1/2016
                                If Val(textFromBox) = 0 Then        ' height should not be 0
                                    cabParameterList_cabAreaList_cabAreaParameters_areaHeight(areaIndex, -1, areaIndex, areaIndex)
                                Else
                                    cabParameterList_cabAreaList_cabAreaParameters_areaHeight(areaIndex, Val(Replace(Val(textFromBox), ",", ".")), areaIndex, areaIndex)
                                End If

                            ElseIf TelteDex2017.LabelX4.Text = cabConstants.labelAreaOffsetback Then
                                cabParameterList_cabAreaList_cabAreaParameters_offsetBack(areaIndex, Val(Replace(Val(textFromBox), ",", ".")), areaIndex, areaIndex)

                                Exit Sub
                            End If
                        End If
                    ElseIf belongsTo = 3 Then
                        If hotspotSelected.StartsWith("cubeFront") = True Then
                            ' Removing "cubeFront_<area>_" leaves the front number, so
                            ' "cubeFront_3_1" gives 1. indFr is passed only to the per-front
                            ' setters below.
                            Dim indFr As Integer = CInt(Val(Replace(hotspotSelected, "cubeFront" & "_" & areaIndex & "_", "")))
                            If TelteDex2017.LabelX4.Text = cabConstants.labelFrontOverlapRight Then
                                ' A leading "+" adds 10000 to the stored right overlap, so "+5" is
                                ' stored as 10005 while "5" is stored as 5. Code that reads the
                                ' value must be able to tell the two apart.
                                If textFromBox.StartsWith("+") Then
                                    cabParameterList_cabAreaList_cabAreaParameters_overlapFrontRight(areaIndex, Val(Replace(Val(textFromBox), ",", ".")) + 10000, areaIndex, areaIndex)
                                Else
                                    cabParameterList_cabAreaList_cabAreaParameters_overlapFrontRight(areaIndex, Val(Replace(Val(textFromBox), ",", ".")), areaIndex, areaIndex)
                                End If


                                Exit Sub
                            ElseIf TelteDex2017.LabelX4.Text = cabConstants.labelFrontOverlapLeft Then
                                cabParameterList_cabAreaList_cabAreaParameters_overlapFrontLeft(areaIndex, Val(Replace(Val(textFromBox), ",", ".")), areaIndex, areaIndex)
                                Exit Sub
                            ElseIf TelteDex2017.LabelX4.Text = cabConstants.labelFrontOverlapTop Then
                                ' Top and bottom overlaps are set per front and so receive indFr;
                                ' left and right overlaps apply to the whole area.
                                cabParameterList_cabAreaList_cabAreaParameters_overlapFrontTop(areaIndex, Val(Replace(Val(textFromBox), ",", ".")), areaIndex, areaIndex, indFr)
                                Exit Sub
                            ElseIf TelteDex2017.LabelX4.Text = cabConstants.labelFrontOverlapBottom Then
                                cabParameterList_cabAreaList_cabAreaParameters_overlapFrontBottom(areaIndex, Val(Replace(Val(textFromBox), ",", ".")), areaIndex, areaIndex, indFr)
                                Exit Sub
                            ElseIf TelteDex2017.LabelX4.Text = cabConstants.labelFrontHeight Then
                                If Val(textFromBox) < 0 Then textFromBox = Replace(Math.Abs(Val(textFromBox)).ToString, ",", ".")
                                ' Values above 10 are fixed heights and clear the ratio; values of
                                ' 10 or less are ratios and clear the fixed height. Example: "250"
                                ' stores height 250 and ratio 0, while "2" stores ratio 2 and
                                ' height 0.
                                If Val(textFromBox) > 10.0 Then
                                    cabParameterList_cabAreaList_cabAreaParameters_fronts_heightFix(areaIndex, Val(Replace(textFromBox, ",", ".")), areaIndex, areaIndex, indFr)
                                    cabParameterList_cabAreaList_cabAreaParameters_fronts_heightRatio(areaIndex, 0, areaIndex, areaIndex, indFr)
                                Else
                                    cabParameterList_cabAreaList_cabAreaParameters_fronts_heightFix(areaIndex, 0, areaIndex, areaIndex, indFr)
                                    cabParameterList_cabAreaList_cabAreaParameters_fronts_heightRatio(areaIndex, Val(Replace(textFromBox, ",", ".")), areaIndex, areaIndex, indFr)
                                End If

                                Exit Sub
                            ElseIf TelteDex2017.LabelX4.Text = cabConstants.labelInteriorDepth Then
                                ' CInt rounds to the nearest whole number, ties to even, so
                                ' "300.4" stores 300.
                                cabParameterList_cabAreaList_cabAreaParameters_interiorsDrawerDepth(areaIndex, CInt(Val(Replace(textFromBox, ",", "."))), areaIndex, areaIndex, indFr)
                                Exit Sub
                            ElseIf TelteDex2017.LabelX4.Text = cabConstants.labelInteriorHeight Then
                                If Val(textFromBox) < 0 Then textFromBox = Replace(Math.Abs(Val(textFromBox)).ToString, ",", ".")       '  1/2016
                                ' Interior heights follow the same rule as front heights: above 10
                                ' the value is fixed, otherwise it is a ratio.
                                If Val(textFromBox) > 10.0 Then
                                    cabParameterList_cabAreaList_cabAreaParameters_interiors_heightFix(areaIndex, Val(Replace(textFromBox, ",", ".")), areaIndex, areaIndex, indFr)
                                    cabParameterList_cabAreaList_cabAreaParameters_interiors_heightRatio(areaIndex, 0, areaIndex, areaIndex, indFr)
                                Else
                                    cabParameterList_cabAreaList_cabAreaParameters_interiors_heightFix(areaIndex, 0, areaIndex, areaIndex, indFr)
                                    cabParameterList_cabAreaList_cabAreaParameters_interiors_heightRatio(areaIndex, Val(Replace(textFromBox, ",", ".")), areaIndex, areaIndex, indFr)
                                End If

                                Exit Sub
                            End If
                        End If

                    End If

                Else

                    ' Without a hotspot, the LabelX4 caption alone decides, and the top and bottom
                    ' overlap captions carry the side name in brackets. These branches parse with
                    ' valFromString instead of Val.
                    If TelteDex2017.LabelX4.Text = cabConstants.labelOverlapPartTop & "(" & cabConstants.nameSeiteLinks & ")" Then
                        cabParameterList_cabOverlapTopLeft(valFromString(textFromBox))
                        Exit Sub
                    ElseIf TelteDex2017.LabelX4.Text = cabConstants.labelOverlapPartBottom & "(" & cabConstants.nameSeiteLinks & ")" Then
                        cabParameterList_cabOverlapBottomLeft(valFromString(textFromBox))
                        Exit Sub
                    ElseIf TelteDex2017.LabelX4.Text = cabConstants.labelOverlapPartTop & "(" & cabConstants.nameSeiteRechts & ")" Then
                        cabParameterList_cabOverlapTopRight(valFromString(textFromBox))
                        Exit Sub
                    ElseIf TelteDex2017.LabelX4.Text = cabConstants.labelOverlapPartBottom & "(" & cabConstants.nameSeiteRechts & ")" Then
                        cabParameterList_cabOverlapBottomRight(valFromString(textFromBox))
                        Exit Sub
                    ElseIf TelteDex2017.LabelX4.Text = cabConstants.labelOverlapRightSideBack Then             ' ### right overlap vertical back
                        cabParameterList_cabOverlapRightSideBack(valFromString(textFromBox))
                        Exit Sub
                    ElseIf TelteDex2017.LabelX4.Text = cabConstants.labelOverlapLeftSideBack Then             ' ### left overlap vertical back
                        cabParameterList_cabOverlapLeftSideBack(valFromString(textFromBox))
                        Exit Sub
                    End If

                    ' In box mode entityIndex is used as an index into cabPartList, and the value
                    ' edits the first cutout's vertices directly. Vertex 0 takes x and y for the
                    ' left and bottom distances, and vertex 2 takes y for height and x for width.
                    If startBox Then
                        If TelteDex2017.LabelX4.Text = cabConstants.labelRoomElementDistLeft Then
                            cabParameterList(cabParameterActive).cabPartList(entityIndex).partCutouts(0).cutoutVertices(0).x = Val(Replace(textFromBox, ",", "."))
                            Exit Sub
                        ElseIf TelteDex2017.LabelX4.Text = cabConstants.labelRoomElementDistBottom Then
                            cabParameterList(cabParameterActive).cabPartList(entityIndex).partCutouts(0).cutoutVertices(0).y = Val(Replace(textFromBox, ",", "."))
                            Exit Sub
                        ElseIf TelteDex2017.LabelX4.Text = cabConstants.labelRoomElementHeight Then
                            Dim oldA = cabParameterList(cabParameterActive).cabPartList(entityIndex).partCutouts(0).cutoutVertices(2).y
                            Dim oldB = cabParameterList(cabParameterActive).cabPartList(entityIndex).partCutouts(0).cutoutVertices(1).y
                            cabParameterList(cabParameterActive).cabPartList(entityIndex).partCutouts(0).cutoutVertices(2).y = Val(Replace(textFromBox, ",", "."))
                            Exit Sub
                        ElseIf TelteDex2017.LabelX4.Text = cabConstants.labelRoomElementWidth Then
                            Dim oldA = cabParameterList(cabParameterActive).cabPartList(entityIndex).partCutouts(0).cutoutVertices(2).x
                            Dim oldB = cabParameterList(cabParameterActive).cabPartList(entityIndex).partCutouts(0).cutoutVertices(1).x
                            cabParameterList(cabParameterActive).cabPartList(entityIndex).partCutouts(0).cutoutVertices(2).x = Val(Replace(textFromBox, ",", "."))
                        End If
                    End If

                End If

            End If

        End If

    End Sub

End Module
