' Adds one drilling to a part's partDrillings list inside globalVars.cabParameterList, after
' filtering it and adjusting its coordinates. Both methods follow the same path. A negative part
' index or a zero depth or diameter ends the call. A hole row must lie inside the part and must
' not duplicate a stored drilling. Other drillings on cabinets turned 270 or 90 degrees about Z
' are shifted and rotated. Middle-side drillings with an unknown pattern get type 99, and then the
' drilling is appended. The first method also numbers hole rows, applies offsets from
' cabPartsBackupList and, when startPelraTo is set, flags collisions between holes and rows.
Imports System.Data.SqlClient
Imports devDept.Eyeshot.Translators
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Graphics
Imports devDept.Geometry
Imports Newtonsoft.Json
Imports RestSharp
Imports solriBex.myDatabaseTransactions
Imports System.Security.Cryptography

Partial Public Module changeVarsUI
    ''' <summary>
    ''' Appends valVar to part idPartIN of the cabinet at globalVars.cabParameterActive. Any of the
    ''' early returns can drop the drilling silently, so callers cannot assume the list grew by one.
    ''' A drilling that is added may differ from what was passed in: its coordinates,
    ''' drillFaceAngle, drillRepeatZ, drillType and drillCollision can all change here.
    ''' </summary>
    Public Sub cabParameterList_cabPartList_partDrillings_Add(ByVal cabParameterActiveIN As Integer, idPartIN As Integer, ByVal valVar As cabParts.Drilling)

        ' A negative index means there is no target part, and returning here keeps the cabPartList
        ' lookups below from using it.
        If idPartIN < 0 Then Return

        ' A drilling with zero depth or zero diameter makes no hole, so it is discarded before any
        ' test or transform; either zero alone is enough.
        If valVar.drilldepth = 0.0 Or valVar.drillDiameter = 0.0 Then Return

        'Gerne nachsehen-ist es das geeignete Ort um das Werkstück aufzubrechen?
        'Rückwand
        Dim vec3OrigEck As New vec3DTC(0, 0, 0)


        ' Hole rows keep their given frame, because the chained ElseIf means no rotation branch
        ' runs for them, but they must fall inside the part and are then numbered and offset. All
        ' other pattern names go to the rotation branches instead.
        If valVar.drillPatternName = "RowOfHole" Then
            ' And binds tighter than Or, so this is an Or of seven groups. For cabWall 0, the
            ' row's Y must lie inside the part's Y span, or its X inside the X span when the part
            ' is nameRW or oriented XZ. For cabWall 1 and for 2 or more, the X test applies, or
            ' the Y test for nameRW parts. Bounds are strict: posYprop 100 and lengthYprop 500
            ' accept drillPosY only strictly between 100 and 600.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabWall = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).posYprop < valVar.drillPosY And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).lengthYprop > valVar.drillPosY Or
                                                                    globalVars.cabParameterList(globalVars.cabParameterActive).cabWall = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).partName = cabConstants.nameRW And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).posXprop < valVar.drillPosX And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).lengthXprop > valVar.drillPosX Or
                                                                    globalVars.cabParameterList(globalVars.cabParameterActive).cabWall = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).partOrientation = "XZ" And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).posXprop < valVar.drillPosX And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).lengthXprop > valVar.drillPosX Or
                                                                    globalVars.cabParameterList(globalVars.cabParameterActive).cabWall = 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).posXprop < valVar.drillPosX And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).lengthXprop > valVar.drillPosX Or
                                                                    globalVars.cabParameterList(globalVars.cabParameterActive).cabWall = 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).partName = cabConstants.nameRW And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).posYprop < valVar.drillPosY And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).lengthYprop > valVar.drillPosY Or
                                                                    globalVars.cabParameterList(globalVars.cabParameterActive).cabWall >= 2 And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).posXprop < valVar.drillPosX And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).lengthXprop > valVar.drillPosX Or
                                                                    globalVars.cabParameterList(globalVars.cabParameterActive).cabWall >= 2 And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).partName = cabConstants.nameRW And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).posYprop < valVar.drillPosY And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).lengthYprop > valVar.drillPosY Then
            Else
                ' Reached when no group matches, which includes every negative cabWall, so the row
                ' is not added to this part.
                Return
            End If

            ' A stored drilling with the same pattern name, start X/Y/Z, depth and diameter blocks
            ' the add. End points and repeat values are not compared, so two rows that differ only
            ' there count as duplicates.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).partDrillings.Where(Function(opt) opt.drillPatternName = valVar.drillPatternName And opt.drillPosY = valVar.drillPosY And
                                                                                                                                               opt.drillPosZ = valVar.drillPosZ And
                                                                                                                                               opt.drillPosX = valVar.drillPosX And
                                                                                                                                               opt.drilldepth = valVar.drilldepth And
                                                                                                                                               opt.drillDiameter = valVar.drillDiameter).ToList.Count > 0 Then Return

            ' Collects the rows already on the part; the duplicate check above guarantees the new
            ' row is not among them.
            Dim sameRows As List(Of cabParts.Drilling) = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).partDrillings.Where(Function(opt) opt.drillPatternName = valVar.drillPatternName).ToList
            ' drillFaceAngle carries the row's 1-based sequence number on this part: with two rows
            ' already stored, the new one gets 3.
            valVar.drillFaceAngle = sameRows.Count + 1
            ' The key is partListArray(36), infoTrenner, the sequence number, infoTrenner and RoH.
            ' A backup entry therefore addresses a row by its position among the part's rows, not
            ' by its coordinates, so the match depends on the order in which rows are added.
            Dim backupKey As String = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).partListArray(36) & globalVars.infoTrenner & CStr(valVar.drillFaceAngle) & globalVars.infoTrenner & "RoH"
            Dim backupParts As List(Of cabPartsParameter) = globalVars.cabPartsBackupList.Where(Function(opt) opt.partIDStr = backupKey).ToList
            ' Only the first matching backup entry is used. An offsetPosY of -1 works as a marker:
            ' the row is not shifted, and its drillRepeatZ is set to 0 instead. offsetPosY must
            ' convert with CDbl, and nothing in this method catches a failed conversion.
            If backupParts.Count > 0 Then
                ' On a cabWall 0 part oriented XZ the stored offset moves the row along X; on
                ' every other part it moves the row along Y. Start and end move by the same
                ' amount, so the row keeps its length: offsetPosY 32 turns drillPosY 100 and
                ' drillPosY1 700 into 132 and 732.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabWall = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).partOrientation = "XZ" Then
                    If CDbl(backupParts(0).offsetPosY) <> -1 Then
                        valVar.drillPosX = valVar.drillPosX + CDbl(backupParts(0).offsetPosY)
                        valVar.drillPosX1 = valVar.drillPosX1 + CDbl(backupParts(0).offsetPosY)
                    Else
                        valVar.drillRepeatZ = 0
                    End If
                ElseIf CDbl(backupParts(0).offsetPosY) <> -1 Then
                    valVar.drillPosY = valVar.drillPosY + CDbl(backupParts(0).offsetPosY)
                    valVar.drillPosY1 = valVar.drillPosY1 + CDbl(backupParts(0).offsetPosY)
                Else
                    valVar.drillRepeatZ = 0
                End If
            End If

        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
            ' For a cabinet turned 270 degrees, the start point is first shifted by minus
            ' roomDepth1 in X and then rotated 270 degrees about the origin by rotateVertexZ.
            ' Because the shift comes before the rotation, it acts in the unrotated frame.
            vec3OrigEck.x = valVar.drillPosX - cabDimensions.roomDepth1
            vec3OrigEck.y = valVar.drillPosY
            vec3OrigEck.z = valVar.drillPosZ
            vec3OrigEck = rotateVertexZ(vec3OrigEck, 270, New vec3DTC(0, 0, 0))


            valVar.drillPosX = vec3OrigEck.x
            valVar.drillPosY = vec3OrigEck.y
            valVar.drillPosZ = vec3OrigEck.z

            ' The end point gets the identical shift and rotation so it stays consistent with the
            ' start point. vec3OrigEck is reused, which is why the start results are copied into
            ' valVar before this overwrites it.
            vec3OrigEck.x = valVar.drillPosX1 - cabDimensions.roomDepth1
            vec3OrigEck.y = valVar.drillPosY1
            vec3OrigEck.z = valVar.drillPosZ1
            vec3OrigEck = rotateVertexZ(vec3OrigEck, 270, New vec3DTC(0, 0, 0))
            valVar.drillPosX1 = vec3OrigEck.x
            valVar.drillPosY1 = vec3OrigEck.y
            valVar.drillPosZ1 = vec3OrigEck.z

        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
            ' For 90 degrees, roomWidth is added to Y before a 90-degree rotation about the
            ' origin. Any other cabAngleZprop, including 0, leaves non-row coordinates untouched.
            vec3OrigEck.x = valVar.drillPosX
            vec3OrigEck.y = valVar.drillPosY + cabDimensions.roomWidth
            vec3OrigEck.z = valVar.drillPosZ
            vec3OrigEck = rotateVertexZ(vec3OrigEck, 90, New vec3DTC(0, 0, 0))

            valVar.drillPosX = vec3OrigEck.x
            valVar.drillPosY = vec3OrigEck.y
            valVar.drillPosZ = vec3OrigEck.z

            ' The end point is transformed exactly like the start point above.
            vec3OrigEck.x = valVar.drillPosX1
            vec3OrigEck.y = valVar.drillPosY1 + cabDimensions.roomWidth
            vec3OrigEck.z = valVar.drillPosZ1
            vec3OrigEck = rotateVertexZ(vec3OrigEck, 90, New vec3DTC(0, 0, 0))
            valVar.drillPosX1 = vec3OrigEck.x
            valVar.drillPosY1 = vec3OrigEck.y
            valVar.drillPosZ1 = vec3OrigEck.z
        End If

        ' Drillings on cabConstants.nameMittelSeite parts whose pattern name matches no entry
        ' in cabCNCPatternList get drillType 99. They are still added.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).partName = cabConstants.nameMittelSeite Then
            ' patternName is compared exactly, so an empty cabCNCPatternList gives every
            ' middle-side drilling type 99.
            If globalVars.cabCNCPatternList.Where(Function(opt) opt.patternName = valVar.drillPatternName).ToList.Count = 0 Then
                valVar.drillType = 99

            End If
        End If

        ' Collision checks run only when startPelraTo is set, and only for drillings whose start and
        ' end Z differ by less than tol (1). tolZ (2) is the X or Y distance within which a hole
        ' and a row count as in line.
        If globalVars.startPelraTo Then
            Dim tol As Integer = 1
            Dim tolZ As Integer = 2
            ' Only a single drilling, not a row, whose start and end Z lie within tol of each
            ' other is tested here. Drillings whose Z changes by 1 or more skip the collision test
            ' entirely.
            If valVar.drillPatternName <> "RowOfHole" And Math.Abs(valVar.drillPosZ - valVar.drillPosZ1) < tol Then




                'Nicht inkludiert sind Loecher einer Reihe und Nutbohrungen.
                '1) Bei Angebohrte Seite prüfen: Eventuell Bohrungen an anderer Seite,
                For ii As Integer = 0 To globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).partDrillings.Count - 1

                    ' Each stored hole row on the part is tested against the new hole.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).partDrillings(ii).drillPatternName = "RowOfHole" Then


                        ' posHoleZ is the new hole's Z distance from the row start, reduced Mod 32
                        ' and rounded to two places; VB's Mod on Doubles keeps the sign of the
                        ' dividend. Example: a row at Z 37 and a hole at Z 103 give 66 Mod 32 = 2,
                        ' while a hole at Z 101 gives 0.
                        Dim posHoleZ = Math.Round((valVar.drillPosZ - globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).partDrillings(ii).drillPosZ) Mod 32, 2)
                        ' The row spans Z from its start to start + drillRepeatDistZ *
                        ' drillRepeatZ, so start 37, distance 32 and 10 repeats give 357. A row
                        ' whose drillRepeatZ is 0 has an empty span under the strict test below,
                        ' so no hole can collide with it.
                        Dim maxHoles As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).partDrillings(ii).drillPosZ + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).partDrillings(ii).drillRepeatDistZ * globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).partDrillings(ii).drillRepeatZ
                        Dim minHoles As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).partDrillings(ii).drillPosZ


                        Dim sameXY As Boolean = False
                        ' On a rotated cabinet, holes and rows are matched by X; otherwise they
                        ' are matched by Y. They count as in line when the difference is under
                        ' tolZ.
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop <> 0 Then
                            If Math.Abs(valVar.drillPosX - globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).partDrillings(ii).drillPosX) < tolZ Then
                                sameXY = True
                            End If
                        Else
                            If Math.Abs(valVar.drillPosY - globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).partDrillings(ii).drillPosY) < tolZ Then
                                sameXY = True
                            End If
                        End If

                        ' A collision needs a remainder that is nonzero and smaller than
                        ' cabRowOfHolesDiameter, meaning the hole sits near a row hole but not on
                        ' it. Remainders that round to 0 or to plus or minus 32 are allowed. With
                        ' diameter 5, a remainder of 2 collides but 31 does not, because this
                        ' branch checks only the distance past the previous row hole.
                        If Math.Abs(posHoleZ) <> 32 And posHoleZ <> 0 And Math.Abs(posHoleZ) < globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesDiameter And sameXY Then
                            ' Both bounds are strict, so a hole at or beyond the first or last row
                            ' position is never flagged.
                            If valVar.drillPosZ > minHoles And valVar.drillPosZ < maxHoles Then
                                ' The new hole is flagged, and the part gets partNameFull "
                                ' Eiloch" and partIsTooBig True, but the drilling is still added
                                ' below.
                                valVar.drillCollision = True
                                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).partNameFull = " Eiloch"
                                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).partIsTooBig = True
                            End If
                        End If
                    End If
                Next

            ElseIf valVar.drillPatternName = "RowOfHole" And Math.Abs(valVar.drillPosZ - valVar.drillPosZ1) < tol Then

                ' Mirror case: a new hole row is tested against every stored non-row drilling.
                ' Here the stored drilling, not the new row, receives the collision flag.
                For ii As Integer = 0 To globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).partDrillings.Count - 1
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).partDrillings(ii).drillPatternName <> "RowOfHole" Then


                        ' posHoleZ is the row start minus the stored Z, so it is zero or negative
                        ' for holes above the row start. Example: a row at 37 and a stored hole at
                        ' 103 give -66 Mod 32 = -2.
                        Dim posHoleZ = Math.Round((valVar.drillPosZ - globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).partDrillings(ii).drillPosZ) Mod 32, 2)
                        ' The span uses the new row's values after any offset or drillRepeatZ
                        ' reset from the backup entry above.
                        Dim maxHoles As Double = valVar.drillPosZ + valVar.drillRepeatDistZ * valVar.drillRepeatZ
                        Dim minHoles As Double = valVar.drillPosZ


                        Dim sameXY As Boolean = False
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop <> 0 Then
                            If Math.Abs(valVar.drillPosX - globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).partDrillings(ii).drillPosX) < tolZ Then
                                sameXY = True
                            End If
                        Else
                            If Math.Abs(valVar.drillPosY - globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).partDrillings(ii).drillPosY) < tolZ Then
                                sameXY = True
                            End If
                        End If

                        ' Unlike the single-hole branch, this test uses <= and also catches holes
                        ' close to the next row hole, where cabRowOfHolesDist minus the absolute
                        ' remainder is within the diameter. With distance 32 and diameter 5, a
                        ' remainder of -2 meets the first test, and -29 meets the second because
                        ' 32 - 29 = 3.
                        If Math.Abs(posHoleZ) <> 32 And posHoleZ <> 0 And (Math.Abs(posHoleZ) <= globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesDiameter Or globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesDist - Math.Abs(posHoleZ) <= globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesDiameter) And sameXY Then
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).partDrillings(ii).drillPosZ > minHoles And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).partDrillings(ii).drillPosZ < maxHoles Then

                                If valVar.drillPosZ < globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).partDrillings(ii).drillPosZ Or globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesType <> 2 Then


                                    ' The flag goes onto the stored drilling at index ii, and the
                                    ' part gets the same " Eiloch" name and partIsTooBig flag as
                                    ' in the other branch.
                                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).partDrillings(ii).drillCollision = True
                                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).partNameFull = " Eiloch"
                                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).partIsTooBig = True

                                End If
                            End If
                        End If
                    End If
                Next


            End If
        End If
        If valVar.drillPatternName.Contains("stabi") Then
            idPartIN = idPartIN
        End If
        ' An exception from Add is caught and held only in yRes, so the caller receives no signal
        ' when the drilling is not stored.
        Try

            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).partDrillings.Add(valVar)

        Catch ex As Exception

            Dim yRes As Exception = ex

        End Try

        If idPartIN = 4 Or idPartIN = 5 Then
            Dim aDrill = CDbl(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).partDrillings.Count)
        End If
    End Sub
    ''' <summary>
    ''' Follows the same path as the method above, but on the cabinet at cabParameterActiveIN. Hole
    ''' rows are neither numbered nor offset from backup entries, and no collision checks run, so
    ''' drillFaceAngle, drillRepeatZ and drillCollision pass through unchanged.
    ''' </summary>
    Public Sub cabParameterList_cabPartList_partDrillings_AddCabOnCab(ByVal cabParameterActiveIN As Integer, idPartIN As Integer, ByVal valVar As cabParts.Drilling)


        ' Same early exits as above: first a negative part index, then a zero depth or diameter.
        If idPartIN < 0 Then Exit Sub

        If valVar.drilldepth = 0.0 Or valVar.drillDiameter = 0.0 Then Exit Sub

        'Gerne nachsehen-ist es das geeignete Ort um das Werkstück aufzubrechen?
        'Rückwand
        Dim vec3OrigEck As New vec3DTC(0, 0, 0)


        ' Row placement is checked with six groups. The cabWall 0 group for XZ-oriented parts in
        ' the method above is absent, so on such a part a row passes only through the Y span test
        ' or the nameRW X test.
        If valVar.drillPatternName = "RowOfHole" Then
            'WandRx,Rz,Rl,Ox,Oz jeweils kleiner, oder wandLx,Lz,Ll,Ox,Oz,Rechts jeweils groesser RW/LW-Pruefen!
            If globalVars.cabParameterList(cabParameterActiveIN).cabWall = 0 And globalVars.cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).posYprop < valVar.drillPosY And globalVars.cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).posYprop + globalVars.cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).lengthYprop > valVar.drillPosY Or
                                                                    globalVars.cabParameterList(cabParameterActiveIN).cabWall = 0 And globalVars.cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partName = cabConstants.nameRW And globalVars.cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).posXprop < valVar.drillPosX And globalVars.cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).posXprop + globalVars.cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).lengthXprop > valVar.drillPosX Or
                                                                    globalVars.cabParameterList(cabParameterActiveIN).cabWall = 1 And globalVars.cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).posXprop < valVar.drillPosX And globalVars.cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).posXprop + globalVars.cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).lengthXprop > valVar.drillPosX Or
                                                                    globalVars.cabParameterList(cabParameterActiveIN).cabWall = 1 And globalVars.cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partName = cabConstants.nameRW And globalVars.cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).posYprop < valVar.drillPosY And globalVars.cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).posYprop + globalVars.cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).lengthYprop > valVar.drillPosY Or
                                                                    globalVars.cabParameterList(cabParameterActiveIN).cabWall >= 2 And globalVars.cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).posXprop < valVar.drillPosX And globalVars.cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).posXprop + globalVars.cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).lengthXprop > valVar.drillPosX Or
                                                                    globalVars.cabParameterList(cabParameterActiveIN).cabWall >= 2 And globalVars.cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partName = cabConstants.nameRW And globalVars.cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).posYprop < valVar.drillPosY And globalVars.cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).posYprop + globalVars.cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).lengthYprop > valVar.drillPosY Then
            Else
                ' No group matched, so the row is not added to this part.
                Exit Sub
            End If

            ' Same duplicate rule as above: same pattern, start point, depth and diameter. After
            ' this check the row goes straight to the type test and the add.
            If globalVars.cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partDrillings.Where(Function(opt) opt.drillPatternName = valVar.drillPatternName And opt.drillPosY = valVar.drillPosY And
                                                                                                                                               opt.drillPosZ = valVar.drillPosZ And
                                                                                                                                               opt.drillPosX = valVar.drillPosX And
                                                                                                                                               opt.drilldepth = valVar.drilldepth And
                                                                                                                                               opt.drillDiameter = valVar.drillDiameter).ToList.Count > 0 Then Exit Sub

        ElseIf globalVars.cabParameterList(cabParameterActiveIN).cabAngleZprop = 270 Then
            ' Both rotation branches match the method above but read the angle from the cabinet at
            ' cabParameterActiveIN. roomDepth1 and roomWidth still come from cabDimensions.
            vec3OrigEck.x = valVar.drillPosX - cabDimensions.roomDepth1
            vec3OrigEck.y = valVar.drillPosY
            vec3OrigEck.z = valVar.drillPosZ
            vec3OrigEck = rotateVertexZ(vec3OrigEck, 270, New vec3DTC(0, 0, 0))


            valVar.drillPosX = vec3OrigEck.x
            valVar.drillPosY = vec3OrigEck.y
            valVar.drillPosZ = vec3OrigEck.z

            vec3OrigEck.x = valVar.drillPosX1 - cabDimensions.roomDepth1
            vec3OrigEck.y = valVar.drillPosY1
            vec3OrigEck.z = valVar.drillPosZ1
            vec3OrigEck = rotateVertexZ(vec3OrigEck, 270, New vec3DTC(0, 0, 0))
            valVar.drillPosX1 = vec3OrigEck.x
            valVar.drillPosY1 = vec3OrigEck.y
            valVar.drillPosZ1 = vec3OrigEck.z

        ElseIf globalVars.cabParameterList(cabParameterActiveIN).cabAngleZprop = 90 Then
            ' For 90 degrees, roomWidth is added to Y and the point is rotated about the origin,
            ' for the start and end point alike.
            vec3OrigEck.x = valVar.drillPosX
            vec3OrigEck.y = valVar.drillPosY + cabDimensions.roomWidth
            vec3OrigEck.z = valVar.drillPosZ
            vec3OrigEck = rotateVertexZ(vec3OrigEck, 90, New vec3DTC(0, 0, 0))

            valVar.drillPosX = vec3OrigEck.x
            valVar.drillPosY = vec3OrigEck.y
            valVar.drillPosZ = vec3OrigEck.z

            vec3OrigEck.x = valVar.drillPosX1
            vec3OrigEck.y = valVar.drillPosY1 + cabDimensions.roomWidth
            vec3OrigEck.z = valVar.drillPosZ1
            vec3OrigEck = rotateVertexZ(vec3OrigEck, 90, New vec3DTC(0, 0, 0))
            valVar.drillPosX1 = vec3OrigEck.x
            valVar.drillPosY1 = vec3OrigEck.y
            valVar.drillPosZ1 = vec3OrigEck.z
        End If
        ' Middle-side drillings whose pattern matches no CNC pattern get drillType 99 here too and
        ' are still added.
        If globalVars.cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partName = cabConstants.nameMittelSeite Then
            If globalVars.cabCNCPatternList.Where(Function(opt) opt.patternName = valVar.drillPatternName).ToList.Count = 0 Then
                valVar.drillType = 99

            End If
        End If



        ' As above, an exception from Add is swallowed and the caller is not told.
        Try
            globalVars.cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partDrillings.Add(valVar)

        Catch ex As Exception

            Dim yRes As Exception = ex

        End Try

        If idPartIN = 4 Or idPartIN = 5 Then
            Dim aDrill = CDbl(globalVars.cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partDrillings.Count)
        End If
    End Sub


End Module
