' Adds one drilling to a part in the cabinet parameter set held in globalVars, then brings the
' part's shared data in line with it. Some drillings that lie outside the part's Z range are
' dropped at the start. The rest are added and tagged inside a Try that takes the entry out again
' on failure, and four edge values are read from the part's partListArray. The routine then picks
' which face codes count as front, top, back and bottom, may recode the face to 1000 or 1001, may
' mark collisions against the part's other drillings, and clears three-slot edge groups in
' partListArray for the face or boundary the drilling touches. Nearly everything reads and writes
' globalVars.cabParameterList at globalVars.cabParameterActive, and globalVars.hDrillKeepEdge = 1
' switches the edge clearing off.
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports devDept.Geometry
Imports ns = ccNcadRemote

Imports System.Data.OleDb
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Control
Imports DevComponents.DotNetBar

Imports System.Windows.Forms.Form
Imports solriBex.cabParameterCalc

Partial Public Module changeVarsUI

    ''' <summary>
    ''' Nothing is returned; the results land in globalVars and in valVar itself. idPartIN must
    ''' index a part in the active parameter set, because the code reads cabPartList(idPartIN) there
    ''' before any check. cabParameterActiveIN only chooses whose drilling list the collision scan
    ''' walks, and a negative value skips that scan; everything else uses
    ''' globalVars.cabParameterActive. caID becomes the stored drilling's connection area. Its
    ''' direction strings steer the face angle and the 1000/1001 recoding, so both must be non-empty
    ''' once the drilling has been accepted.
    ''' </summary>
    Public Sub cabParameterList_cabPartList_partDrillings_Add_withCA(cabParameterActiveIN As Integer, idPartIN As Integer,
                                                               valVar As cabParts.Drilling,
                                                                caID As connectionAreas)
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).partName = cabConstants.nameBlendeOben Then
            idPartIN = idPartIN
        End If

        If valVar.drillPosZ < -1 Then
            valVar.drillPosZ = valVar.drillPosZ
        End If

        ' The empty Then branch means rejection: such a drilling is not added, flagged or used for
        ' edge clearing. Rejection needs a face code of 1000 or more, an XY part with rotateYprop
        ' 0, and a pattern name that does not start with doppelwinkelminifix in any letter case,
        ' plus a Z test on values rounded to two places. With posZprop 0 and lengthZprop 19,
        ' drillPosZ 19.004 rounds to 19.00 and is kept, while 19.01 is dropped. drillPosZ1 −3 with
        ' drillPosZ −10 is dropped, but drillPosZ1 −3 with drillPosZ 5 is kept because Z1 is then
        ' below Z.
        If (valVar.drillFace >= 1000 And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).partOrientation = "XY" And Not valVar.drillPatternName.ToLower.StartsWith("doppelwinkelminifix")) AndAlso
           globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).rotateYprop = 0 AndAlso
           (Math.Round(valVar.drillPosZ, 2) > Math.Round(
                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).posZprop +
                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).lengthZprop, 2) OrElse
           (Math.Round(valVar.drillPosZ1, 2) < Math.Round(
                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).posZprop, 2) And
            valVar.drillPosZ1 > valVar.drillPosZ)) Then
        Else
            ' Any exception while adding or tagging is passed on to the caller. If it is thrown after
            ' Add, for example by a Nothing caID or a Nothing direction string, the drilling is
            ' taken out of the list again.
            Try
                ' Last is the drilling just added, and its fields are assigned through it, so the
                ' drilling is a reference object: valVar and the list entry are the same instance.
                ' Every later change to valVar in this routine therefore shows up in the stored
                ' drilling, including the face folding, the 1000/1001 recoding and the collision
                ' flag. For the same reason, valVar.drillConnectionArea reads back caID further
                ' down. The Remove in the Catch relies on finding that same object again.
                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).partDrillings.Add(
                    valVar)
                globalVars.cabParameterList(globalVars.cabParameterActive) _
                        .cabPartList(idPartIN) _
                        .partDrillings _
                        .Last.drillConnectionArea = caID
                ' Drill type 2 needs all three conditions: a diameter above diaVerticalClamexHole,
                ' a depth under 14, and one of the four connector names anywhere in the pattern
                ' name. The name match ignores letter case because both sides go through UCase.
                ' For a matching name and diameter, depth 12 gives 2, while depth 14 or 20 falls
                ' to the Else test and gives 1. When neither test holds, drillType keeps whatever
                ' value valVar carried in.
                If valVar.drillDiameter > diaVerticalClamexHole And valVar.drilldepth < 14 And
                   (UCase(valVar.drillPatternName).Contains("CLAMEX") Or
                    UCase(valVar.drillPatternName).Contains("TENSO") Or
                    UCase(valVar.drillPatternName).Contains("BISCO") Or
                    UCase(valVar.drillPatternName).Contains("MEDIUS")) Then
                    globalVars.cabParameterList(globalVars.cabParameterActive) _
                        .cabPartList(idPartIN) _
                        .partDrillings _
                        .Last.drillType = 2
                Else
                    ' Only the depth limit is dropped here, so this catches the matching drillings
                    ' that the depth test turned away.
                    If valVar.drillDiameter > diaVerticalClamexHole And
                       (UCase(valVar.drillPatternName).Contains("CLAMEX") Or
                        UCase(valVar.drillPatternName).Contains("TENSO") Or
                        UCase(valVar.drillPatternName).Contains("BISCO") Or
                        UCase(valVar.drillPatternName).Contains("MEDIUS")) Then
                        globalVars.cabParameterList(globalVars.cabParameterActive) _
                            .cabPartList(idPartIN) _
                            .partDrillings _
                            .Last.drillType = 1
                    End If
                End If

                ' A connection area whose length direction begins with Z sets the face angle to
                ' 90; any other direction leaves the passed-in drillFaceAngle. StartsWith compares
                ' case-sensitively, so a lower-case z does not match.
                If caID.connectionAreaLengthDirection.StartsWith("Z") Then
                    globalVars.cabParameterList(globalVars.cabParameterActive) _
                        .cabPartList(idPartIN) _
                        .partDrillings _
                        .Last.drillFaceAngle = 90
                End If
            Catch ex As Exception
                ' Taking the drilling out before rethrowing leaves the part's list as it was on
                ' entry, so a caller that catches the exception finds no half-tagged entry. The
                ' bare Throw passes on the original exception with its stack trace.
                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).partDrillings.Remove(valVar)
                Throw
            End Try

            ' The four edge values are read once, here, and are not refreshed after a slot is
            ' cleared below, so every test in this call sees the values from entry. Commas become
            ' points because Val only understands a point: "12,5" would give 12, while "12.5"
            ' gives 12.5. An empty or non-numeric slot gives 0, which the clearing tests treat as
            ' nothing to clear. H comes from index 16, B from 10, L from 7 and R from 13, the
            ' middle slots of the groups 15-17, 9-11, 6-8 and 12-14.
            Dim tempDrillAreaH As Double = Val(
                Replace(globalVars.cabParameterList(globalVars.cabParameterActive) _
                            .cabPartList(idPartIN) _
                            .partListArray(16), ",", "."))
            Dim tempDrillAreaB As Double =
                    Val(Replace(
                                globalVars.cabParameterList(globalVars.cabParameterActive) _
                                    .cabPartList(idPartIN) _
                                    .partListArray(10), ",", "."))
            Dim tempDrillAreaL As Double =
                    Val(Replace(
                                globalVars.cabParameterList(globalVars.cabParameterActive) _
                                    .cabPartList(idPartIN) _
                                    .partListArray(7), ",", "."))
            Dim tempDrillAreaR As Double =
                    Val(Replace(
                                globalVars.cabParameterList(globalVars.cabParameterActive) _
                                    .cabPartList(idPartIN) _
                                    .partListArray(13), ",", "."))

            If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).partName =
               cabConstants.nameSeiteRechts Then
                valVar.drillFace = valVar.drillFace
            End If
            ' The four face codes default to bottom 0, front 90, top 180 and back 270, and the
            ' chain below replaces them as a set. Only the first matching case applies, so a cab
            ' angle of 270 on an XY or YX part wins over the part-name cases. These codes decide
            ' which edge group the face tests further down clear.
            Dim tmpCabAngle = globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop
            Dim tempDrillAreaFront As Double = 90
            Dim tempDrillAreaTop As Double = 180
            Dim tempDrillAreaBack As Double = 270
            Dim tempDrillAreaBottom As Double = 0
            ' For a cab angle of 270 on an XY or YX part, the mapping turns by 90 degrees: face
            ' 180 is now front, 270 top, 0 back and 90 bottom. A part named cabConstants.nameRail
            ' lying in XZ or ZX gets the same turned mapping in the next case.
            If tmpCabAngle = 270 And (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).partOrientation = "XY" Or
                                      globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).partOrientation = "YX") Then
                tempDrillAreaFront = 180
                tempDrillAreaTop = 270
                tempDrillAreaBack = 0
                tempDrillAreaBottom = 90
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).partName =
               cabConstants.nameRail And (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).partOrientation = "XZ" Or
                                          globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).partOrientation = "ZX") Then
                tempDrillAreaFront = 180
                tempDrillAreaTop = 270
                tempDrillAreaBack = 0
                tempDrillAreaBottom = 90
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).partName =
                   cabConstants.nameSockel And (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).partOrientation = "XZ" Or
                                                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).partOrientation = "ZX") Then
                tempDrillAreaFront = 90
                tempDrillAreaTop = 180
                tempDrillAreaBack = 270
                tempDrillAreaBottom = 0
            ElseIf tmpCabAngle = 90 And (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).partOrientation = "XY" Or
                                         globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).partOrientation = "YX") Then
                ' Only here are face codes folded back into one turn. A code strictly between 360
                ' and 1000 loses 360, so 450 becomes 90, which in this mapping is top. A code of
                ' exactly 360, and any code of 1000 or more, stays as it is. Because valVar is the
                ' stored drilling, the folded code is what the list keeps.
                If valVar.drillFace > 360 And valVar.drillFace < 1000 Then
                    valVar.drillFace = valVar.drillFace - 360
                End If
                ' For a cab angle of 90 the mapping turns the other way from the 270 case: 0 is
                ' front, 90 top, 180 back and 270 bottom.
                tempDrillAreaFront = 0
                tempDrillAreaTop = 90
                tempDrillAreaBack = 180
                tempDrillAreaBottom = 270
            End If
            If globalVars.hDrillKeepEdge = 0 Then
            End If

            ' The connection area is matched by joining the first character of each direction
            ' string, so a length direction starting with Y and a width direction starting with Z
            ' give "YZ"; First throws on an empty string. On a YZ part with tilt 0 and a face
            ' below 1000, the drilling's run along X picks the code. drillPosX1 below drillPosX
            ' gives 1001, above gives 1000, and equal X values leave the face alone. These
            ' 1000/1001 codes feed the boundary tests at the end of the routine.
            If caID.connectionAreaLengthDirection.First & caID.connectionAreaWidthDirection.First = "YZ" And
               globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).partOrientation = "YZ" And
               caID.connectionAreaTiltY = 0 And valVar.drillFace < 1000 Then
                If valVar.drillPosX1 < valVar.drillPosX Then
                    valVar.drillFace = 1001
                ElseIf valVar.drillPosX1 > valVar.drillPosX Then
                    valVar.drillFace = 1000
                End If

            ElseIf caID.connectionAreaLengthDirection.First & caID.connectionAreaWidthDirection.First = "YZ" And
               globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).partOrientation = "XY" And
               globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).rotateYprop = 0 Then
                ' On an XY part with rotateYprop 0, the run along Z picks the code, in the
                ' opposite sense to the YZ case. drillPosZ 19 with drillPosZ1 5 gives 1000, and
                ' drillPosZ 5 with drillPosZ1 19 gives 1001. This case has no face-below-1000
                ' condition, so an existing 1000 or 1001 can be swapped.
                If valVar.drillPosZ1 < valVar.drillPosZ Then
                    valVar.drillFace = 1000
                ElseIf valVar.drillPosZ1 > valVar.drillPosZ Then
                    valVar.drillFace = 1001
                End If
            End If

            ' The collision scan runs only when three things hold: cabParameterActiveIN is not
            ' negative, cabMath.checkVersionOK(202438) returns True, and idPartIN is a valid part
            ' index in that parameter set. Because And does not short-circuit, both of the last
            ' two terms are evaluated whenever this ElseIf is reached.
            If cabParameterActiveIN < 0 Then
                cabParameterActiveIN = cabParameterActiveIN
            ElseIf cabMath.checkVersionOK(202438) _
                And globalVars.cabParameterList(cabParameterActiveIN).cabPartList.Count > idPartIN Then

                If globalVars.cabParameterList(cabParameterActiveIN).cabPartList(idPartIN).partName = nameMittelSeite _
                        AndAlso idPartIN = 5 Then
                    nameMittelSeite = nameMittelSeite
                End If
                ' Two branches below use the pattern name split on underscores to let drillings of
                ' the same pattern pass each other. Split with a non-empty delimiter always yields
                ' at least one element, so taking the first and the last element stays in range.
                Dim val1 = Split(valVar.drillPatternName, "_")
                ' The list already holds the new drilling, so the drilling is also compared with
                ' itself. Every run test compares a start position strictly against the other
                ' drilling's start, which is false for the same drilling, so it never flags
                ' itself. Each pair goes through at most one orientation branch. Orientation and
                ' cab angle are read from globalVars.cabParameterActive even when
                ' cabParameterActiveIN names another set. Flags are only ever set to True here,
                ' always on both drillings of a colliding pair.
                For Each var In globalVars.cabParameterList(cabParameterActiveIN).cabPartList(idPartIN) _
                        .partDrillings
                    ' XY branch: both drillings share drillPosZ and drillPosZ1. dx is the gap
                    ' between their X1 values, and dy the gap between their Y1 values.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                                   .partOrientation = "XY" _
                            And var.drillPosZ = valVar.drillPosZ _
                            And var.drillPosZ1 = valVar.drillPosZ1 Then
                        Dim dx = Math.Abs(valVar.drillPosX1 - var.drillPosX1)
                        Dim dy = Math.Abs(valVar.drillPosY1 - var.drillPosY1)
                        ' A hit needs dx under the other drilling's radius and the new start Y
                        ' inside that drilling's run, taken from its start Y to one radius past
                        ' its end Y. Take another drilling running Y 0 to 30 at diameter 8 with
                        ' equal X1: a new start at Y 20 lies between 0 and 34, so both are
                        ' flagged. A start at 40 is past 34 and is not flagged.
                        If dx < var.drillDiameter / 2 _
                                AndAlso (valVar.drillPosY > var.drillPosY AndAlso valVar.drillPosY <
                                         var.drillPosY1 + var.drillDiameter / 2 OrElse
                                         valVar.drillPosY < var.drillPosY AndAlso valVar.drillPosY >
                                         var.drillPosY1 - var.drillDiameter / 2) Then
                            valVar.drillCollision = True
                            var.drillCollision = True
                        End If
                        ' The same test across the other axis: dy under the radius and the new
                        ' start X inside the other drilling's X run.
                        If dy < var.drillDiameter / 2 _
                                AndAlso (valVar.drillPosX > var.drillPosX AndAlso valVar.drillPosX <
                                         var.drillPosX1 + var.drillDiameter / 2 OrElse
                                         valVar.drillPosX < var.drillPosX AndAlso valVar.drillPosX >
                                         var.drillPosX1 - var.drillDiameter / 2) Then
                            valVar.drillCollision = True
                            var.drillCollision = True
                        End If
                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                                   .partOrientation = "XY" _
                            And Math.Abs(valVar.drillPosY - var.drillPosY) < 20 Then
                        ' Second XY branch, reached when the Z pair differs but the start Y values
                        ' are less than 20 apart. Here drillings that belong to the same pattern
                        ' are let through.
                        Dim dx = Math.Abs(valVar.drillPosX1 - var.drillPosX1)
                        Dim dy = Math.Abs(valVar.drillPosY1 - var.drillPosY1)
                        Dim val2 = Split(var.drillPatternName, "_")
                        ' Names are compared by their first two underscore parts, or only by the
                        ' first part when both names have exactly four parts. So Clamex_P_1 and
                        ' Clamex_P_2 match on Clamex_P, and A_B_C_D and A_X_Y_Z match on A. A name
                        ' without any underscore is never exempted this way.
                        If val1.Count > 1 And
                           val2.Count > 1 Then
                            Dim val11 = val1(0) & "_" & val1(1)
                            Dim val21 = val2(0) & "_" & val2(1)
                            If val1.Count = val2.Count And val2.Count = 4 Then
                                val11 = val1(0)
                                val21 = val2(0)
                            End If
                            ' Setting both gaps to 1000 makes both run tests below fail as long as
                            ' the two diameters add up to no more than 2000.
                            If val11 = val21 Then
                                dx = 1000 '-> keine kollision wenn bearbeitung gleichen PATTERN haben
                                dy = 1000
                            End If
                        End If
                        ' Same Y-run test as in the first XY branch.
                        If dx < var.drillDiameter / 2 _
                                AndAlso (valVar.drillPosY > var.drillPosY AndAlso valVar.drillPosY <
                                         var.drillPosY1 + var.drillDiameter / 2 OrElse
                                         valVar.drillPosY < var.drillPosY AndAlso valVar.drillPosY >
                                         var.drillPosY1 - var.drillDiameter / 2) Then
                            valVar.drillCollision = True
                            var.drillCollision = True
                        End If
                        ' This X test differs from the first branch. The gap limit is the sum of
                        ' both radii, and the roles are swapped, so the other drilling's start X
                        ' must lie in the new drilling's run. Take a new drilling running X 0 to
                        ' 40 at diameter 8 and another at X 30 with diameter 10: 30 lies between 0
                        ' and 44, and a Y1 gap of 6 is under 5 + 4, so both are flagged.
                        If dy < var.drillDiameter / 2 + valVar.drillDiameter / 2 _
                                AndAlso (var.drillPosX > valVar.drillPosX AndAlso var.drillPosX <
                                         valVar.drillPosX1 + valVar.drillDiameter / 2 OrElse
                                         var.drillPosX < valVar.drillPosX AndAlso var.drillPosX >
                                         valVar.drillPosX1 - valVar.drillDiameter / 2) Then
                            valVar.drillCollision = True
                            var.drillCollision = True
                        End If
                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                                   .partOrientation = "YZ" _
                            And valVar.drillPosX = var.drillPosX _
                            And valVar.drillPosX1 = var.drillPosX1 _
                            And Not globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop _
                                    <> 0 Then
                        ' YZ branch for a cab angle of 0, written as Not angle <> 0, which by
                        ' operator precedence means angle = 0. Both drillings share drillPosX and
                        ' drillPosX1. dx is the Z1 gap and dy the Y1 gap; the tests look at the Y
                        ' run and then at the Z run.
                        Dim dx = Math.Abs(valVar.drillPosZ1 - var.drillPosZ1)
                        Dim dy = Math.Abs(valVar.drillPosY1 - var.drillPosY1)
                        If dx < var.drillDiameter / 2 _
                                AndAlso (valVar.drillPosY > var.drillPosY AndAlso valVar.drillPosY <
                                         var.drillPosY1 + var.drillDiameter / 2 OrElse
                                         valVar.drillPosY < var.drillPosY AndAlso valVar.drillPosY >
                                         var.drillPosY1 - var.drillDiameter / 2) Then
                            valVar.drillCollision = True
                            var.drillCollision = True
                        End If
                        ' Z-run test: dy under the radius, and the new start Z inside the other
                        ' drilling's Z run, taken to one radius past its end Z.
                        If dy < var.drillDiameter / 2 _
                                AndAlso (valVar.drillPosZ > var.drillPosZ AndAlso valVar.drillPosZ <
                                         var.drillPosZ1 + var.drillDiameter / 2 OrElse
                                         valVar.drillPosZ < var.drillPosZ AndAlso valVar.drillPosZ >
                                         var.drillPosZ1 - var.drillDiameter / 2) Then
                            valVar.drillCollision = True
                            var.drillCollision = True
                        End If
                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                                   .partOrientation = "YZ" _
                            And valVar.drillPosY = var.drillPosY _
                            And valVar.drillPosY1 = var.drillPosY1 _
                            And Not globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop _
                                    = 0 _
                            Then
                        ' YZ branch for any non-zero cab angle (Not angle = 0) with a shared Y
                        ' pair. The branch already requires a non-zero angle, so the If below
                        ' always replaces dy with the X1 gap, and the Z-run test uses that gap.
                        Dim dx = Math.Abs(valVar.drillPosZ1 - var.drillPosZ1)
                        Dim dy = Math.Abs(valVar.drillPosY1 - var.drillPosY1)
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop _
                                <> 0 Then
                            dy = Math.Abs(valVar.drillPosX1 - var.drillPosX1)
                        End If
                        If dx < var.drillDiameter / 2 _
                                AndAlso (valVar.drillPosY > var.drillPosY AndAlso valVar.drillPosY <
                                         var.drillPosY1 + var.drillDiameter / 2 OrElse
                                         valVar.drillPosY < var.drillPosY AndAlso valVar.drillPosY >
                                         var.drillPosY1 - var.drillDiameter / 2) Then
                            valVar.drillCollision = True
                            var.drillCollision = True
                        End If
                        If dy < var.drillDiameter / 2 _
                                AndAlso (valVar.drillPosZ > var.drillPosZ AndAlso valVar.drillPosZ <
                                         var.drillPosZ1 + var.drillDiameter / 2 OrElse
                                         valVar.drillPosZ < var.drillPosZ AndAlso valVar.drillPosZ >
                                         var.drillPosZ1 - var.drillDiameter / 2) Then
                            valVar.drillCollision = True
                            var.drillCollision = True
                        End If
                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                                   .partOrientation = "YZ" _
                        AndAlso var.drillPosZ > valVar.drillPosZ AndAlso var.drillPosZ1 < valVar.drillPosZ1 AndAlso
                            var.drillPosZ <> var.drillPosZ1 AndAlso valVar.drillPosZ = valVar.drillPosZ1 Then
                        ' Last YZ branch: the new drilling stays at one Z height while the other
                        ' drilling runs down through it, starting above that height and ending
                        ' below it. For example, a new drilling at Z 100 to 100 meets another
                        ' running from Z 150 to 50. The gap is taken along the part's longer side:
                        ' the X1 gap when lengthXprop exceeds lengthYprop, otherwise the Y1 gap.
                        Dim dx = Math.Abs(valVar.drillPosX1 - var.drillPosX1)
                        Dim dy = Math.Abs(valVar.drillPosY1 - var.drillPosY1)
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                                .lengthXprop _
                                > globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(
                                    idPartIN).lengthYprop Then
                            dy = dx
                        End If
                        Dim val2 = Split(var.drillPatternName, "_")
                        ' Two cases never collide here. One is two drillings on a nameCoverUp part
                        ' whose names both start with Clamex. The other is two drillings whose
                        ' names share both the first and the last underscore part, such as
                        ' Clamex_P_10 and Clamex_Q_10. Otherwise a gap under the other drilling's
                        ' radius flags both, with no run test.
                        If Not (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(
                                    idPartIN).partName = nameCoverUp _
                                AndAlso valVar.drillPatternName.StartsWith("Clamex") _
                                AndAlso var.drillPatternName.StartsWith("Clamex")) _
                                AndAlso Not (val2(0) = val1(0) AndAlso
                                              val2(val2.Count - 1) = val1(val1.Count - 1)) _
                                    AndAlso dy < var.drillDiameter / 2 Then
                            valVar.drillCollision = True
                            var.drillCollision = True
                        End If
                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                                   .partOrientation = "XZ" _
                            And valVar.drillPosY = var.drillPosY _
                            And valVar.drillPosY1 = var.drillPosY1 Then
                        ' XZ branch: both drillings share drillPosY and drillPosY1. dx is the Z1
                        ' gap and is tested against the X run; dy is the X1 gap and is tested
                        ' against the Z run.
                        Dim dx = Math.Abs(valVar.drillPosZ1 - var.drillPosZ1)
                        Dim dy = Math.Abs(valVar.drillPosX1 - var.drillPosX1)
                        If dx < var.drillDiameter / 2 _
                                AndAlso (valVar.drillPosX > var.drillPosX AndAlso valVar.drillPosX <
                                         var.drillPosX1 + var.drillDiameter / 2 OrElse
                                         valVar.drillPosX < var.drillPosX AndAlso valVar.drillPosX >
                                         var.drillPosX1 - var.drillDiameter / 2) Then
                            valVar.drillCollision = True
                            var.drillCollision = True
                        End If
                        If dy < var.drillDiameter / 2 _
                                AndAlso (valVar.drillPosZ > var.drillPosZ AndAlso valVar.drillPosZ <
                                         var.drillPosZ1 + var.drillDiameter / 2 OrElse
                                         valVar.drillPosZ < var.drillPosZ AndAlso valVar.drillPosZ >
                                         var.drillPosZ1 - var.drillDiameter / 2) Then
                            valVar.drillCollision = True
                            var.drillCollision = True
                        End If
                    End If
                Next
            End If
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).partName =
               cabConstants.nameSeiteLinks Then
                valVar.drillFace = valVar.drillFace
            End If
            ' From here the part's edge groups are cleared. Each group is three slots of
            ' partListArray; clearing writes "0" into the middle slot and empty strings into the
            ' outer two, so the next call reads 0 there and skips that group. Every test needs
            ' globalVars.hDrillKeepEdge other than 1 and a non-zero edge value. The four face
            ' codes are distinct, so at most one face test fires per call. This first case covers
            ' nameDrawerboxFront and nameDrawerboxBack parts and a nameSockel part in XZ.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).partName =
               cabConstants.nameDrawerboxFront Or
               globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).partName =
               cabConstants.nameDrawerboxBack Or
               (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).partName =
                cabConstants.nameSockel _
                And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                    .partOrientation = "XZ") Then
                ' For the nameSockel part, the four values are read again from turned slots: H
                ' from 7, B from 13, L from 16 and R from 10. Each face test below then reads the
                ' same middle slot it clears: front reads 16 and clears 15-17, back reads 10 and
                ' clears 9-11, bottom reads 7 and clears 6-8, and top reads 13 and clears 12-14.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).partName =
                   cabConstants.nameSockel Then
                    tempDrillAreaH =
                        Val(Replace(
                                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                                        .partListArray(7), ",", "."))
                    tempDrillAreaB =
                        Val(Replace(
                                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                                        .partListArray(13), ",", "."))
                    tempDrillAreaL =
                        Val(Replace(
                                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                                        .partListArray(16), ",", "."))
                    tempDrillAreaR =
                        Val(Replace(
                                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                                        .partListArray(10), ",", "."))
                End If
                ' In this case front clears group 15-17, back 9-11, bottom 6-8 and top 12-14.
                ' These are gated by tempDrillAreaL, R, H and B respectively.
                If valVar.drillFace = tempDrillAreaFront And
                   tempDrillAreaL <> 0 And globalVars.hDrillKeepEdge <> 1 Then
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                        .partListArray(15) = "" 'tempOldDrillAreaPartH
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                        .partListArray(16) = "0" 'tempDrillAreaH
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                        .partListArray(17) = "" 'tempOldDrillAreaPartID
                End If
                If valVar.drillFace = tempDrillAreaBack And
                   tempDrillAreaR <> 0 And globalVars.hDrillKeepEdge <> 1 Then
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                        .partListArray(9) = "" 'tempOldDrillAreaPartB
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                        .partListArray(10) = "0" 'tempDrillAreaB
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                        .partListArray(11) = "" 'tempOldDrillAreaPartnummer
                End If
                If valVar.drillFace = tempDrillAreaBottom And
                   tempDrillAreaH <> 0 And globalVars.hDrillKeepEdge <> 1 Then
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                        .partListArray(6) = "" 'tempOldDrillAreaPartL
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                        .partListArray(7) = "0" 'tempDrillAreaL
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                        .partListArray(8) = "" 'tempOldDrillAreaPartnummer
                End If
                If valVar.drillFace = tempDrillAreaTop And
                   tempDrillAreaB <> 0 And globalVars.hDrillKeepEdge <> 1 Then
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                        .partListArray(12) = "" 'tempOldDrillAreaPartR
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                        .partListArray(13) = "0" 'tempDrillAreaR
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                        .partListArray(14) = "" 'tempOldDrillAreaPartnummer
                End If
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).partName =
                    cabConstants.nameSockel And
                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                    .partOrientation = "YZ" Then
                ' A nameSockel part in YZ uses the same face-to-group pairs as the case above. Its
                ' values come from their entry slots, since no re-read happens on this path.
                If valVar.drillFace = tempDrillAreaFront And
                   tempDrillAreaL <> 0 And globalVars.hDrillKeepEdge <> 1 Then
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                        .partListArray(15) = "" 'tempOldDrillAreaPartH
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                        .partListArray(16) = "0" 'tempDrillAreaH
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                        .partListArray(17) = "" 'tempOldDrillAreaPartID
                End If
                If valVar.drillFace = tempDrillAreaBack And
                   tempDrillAreaR <> 0 And globalVars.hDrillKeepEdge <> 1 Then
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                        .partListArray(9) = "" 'tempOldDrillAreaPartB
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                        .partListArray(10) = "0" 'tempDrillAreaB
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                        .partListArray(11) = "" 'tempOldDrillAreaPartnummer
                End If
                If valVar.drillFace = tempDrillAreaTop And
                   tempDrillAreaB <> 0 And globalVars.hDrillKeepEdge <> 1 Then
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                        .partListArray(12) = "" 'tempOldDrillAreaPartR
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                        .partListArray(13) = "0" 'tempDrillAreaR
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                        .partListArray(14) = "" 'tempOldDrillAreaPartnummer
                End If
                If valVar.drillFace = tempDrillAreaBottom And
                   tempDrillAreaH <> 0 And globalVars.hDrillKeepEdge <> 1 Then
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                        .partListArray(6) = "" 'tempOldDrillAreaPartL
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                        .partListArray(7) = "0" 'tempDrillAreaL
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                        .partListArray(8) = "" 'tempOldDrillAreaPartnummer
                End If

            ElseIf globalVars.hDrillKeepEdge <> 1 Then
                ' All other parts, and only while hDrillKeepEdge is not 1. Parts named
                ' nameDrawerboxSideLeft or nameDrawerboxSideRight go back to the default codes,
                ' which overrides any turned mapping chosen above.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).partName =
                       cabConstants.nameDrawerboxSideLeft Or
                   globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).partName =
                       cabConstants.nameDrawerboxSideRight Then
                    tempDrillAreaFront = 90
                    tempDrillAreaTop = 180
                    tempDrillAreaBack = 270
                    tempDrillAreaBottom = 0
                End If
                ' A nameBlendeLinks or nameBlendeRechts part in YZ takes front 0, top 90, back 180
                ' and bottom 270. A nameBlendeOben part in XY goes back to the defaults. Both
                ' replace whatever the first mapping chose.
                If (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).partName =
                    cabConstants.nameBlendeLinks _
                    Or globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                        .partName = cabConstants.nameBlendeRechts) _
                        And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                        .partOrientation = "YZ" Then
                    tempDrillAreaFront = 0
                    tempDrillAreaTop = 90
                    tempDrillAreaBack = 180
                    tempDrillAreaBottom = 270
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                               .partName =
                           cabConstants.nameBlendeOben _
                       And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                               .partOrientation =
                           "XY" Then
                    tempDrillAreaFront = 90
                    tempDrillAreaTop = 180
                    tempDrillAreaBack = 270
                    tempDrillAreaBottom = 0

                End If
                ' In this case bottom clears group 15-17 and top clears 9-11, which differs from
                ' the pairing in the drawer cases above. Both tests skip a drilling on an XY part
                ' whose Z changes along its run, since the Not excludes drillPosZ differing from
                ' drillPosZ1 there.
                If valVar.drillFace = tempDrillAreaBottom And
                   tempDrillAreaH <> 0 And globalVars.hDrillKeepEdge <> 1 _
                        AndAlso Not (valVar.drillPosZ <> valVar.drillPosZ1 _
                                     And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(
                                         idPartIN).partOrientation = "XY") Then
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                        .partListArray(15) = "" 'tempOldDrillAreaPartH
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                        .partListArray(16) = "0" 'tempDrillAreaH
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                        .partListArray(17) = "" 'tempOldDrillAreaPartID
                End If
                If valVar.drillFace = tempDrillAreaTop And
                   tempDrillAreaB <> 0 And globalVars.hDrillKeepEdge <> 1 _
                        AndAlso Not (valVar.drillPosZ <> valVar.drillPosZ1 _
                                     And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(
                                         idPartIN).partOrientation = "XY") Then
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                        .partListArray(9) = "" 'tempOldDrillAreaPartB
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                        .partListArray(10) = "0" 'tempDrillAreaB
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                        .partListArray(11) = "" 'tempOldDrillAreaPartnummer
                End If
                ' Front clears group 6-8 unless one of six run shapes applies. Each shape combines
                ' the axis along which the drilling runs, the part orientation and, for some, the
                ' cab angle. The term that looks up the part at
                ' valVar.drillConnectionArea.connectionAreaPartID2, which is caID's, is joined
                ' with And. It is therefore evaluated whenever the condition gets that far, not
                ' only when Y changes, so that part index must then be valid.
                If valVar.drillFace = tempDrillAreaFront And
                   tempDrillAreaL <> 0 And globalVars.hDrillKeepEdge <> 1 _
                        AndAlso Not (valVar.drillPosX > valVar.drillPosX1 And
                                     globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop _
                                         = 90 And globalVars.cabParameterList(globalVars.cabParameterActive) _
                                            .cabPartList(idPartIN).partOrientation = "XY") _
                        AndAlso Not (valVar.drillPosY <> valVar.drillPosY1 And
                                     globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(
                                         idPartIN).partOrientation = "XZ") _
                        AndAlso Not (valVar.drillPosX <> valVar.drillPosX1 And
                                     globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(
                                         idPartIN).partOrientation = "YZ") _
                        AndAlso Not (valVar.drillPosY <> valVar.drillPosY1 And
                                     globalVars.cabParameterList(globalVars.cabParameterActive) _
                                        .cabPartList(idPartIN).partOrientation = "YZ" And
                                     (globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop _
                                          = 90 Or
                                      globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop _
                                          = 270)) _
                        AndAlso Not (valVar.drillPosY <> valVar.drillPosY1 And
                                     globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(
                                         idPartIN).partOrientation = "YZ" And
                                     globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(
                                         valVar.drillConnectionArea.connectionAreaPartID2).partName _
                                     = cabConstants.nameRW) _
                        AndAlso Not (valVar.drillPosX <> valVar.drillPosX1 And
                                     globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(
                                         idPartIN).partOrientation = "XZ" And
                                     globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop _
                                         = 270) Then

                    ' A drilling on an XY part that runs along Y is gated by the cabinet end
                    ' values. With cabEndRightprop under 5, only a nameBlendeOben part is cleared.
                    ' Otherwise, a cabEndLeftprop under 5 leaves the group alone. In all other
                    ' cases group 6-8 is cleared. For example, right 3 clears only a
                    ' nameBlendeOben, right 10 with left 3 clears nothing, and right 10 with left
                    ' 10 clears.
                    If valVar.drillPosY <> valVar.drillPosY1 And
                       globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).partOrientation _
                           = "XY" And
                       globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightprop < _
                       5 Then
                        'keep EndRight
                        If globalVars.cabParameterList(globalVars.cabParameterActive) _
                                .cabPartList(idPartIN).partName = cabConstants.nameBlendeOben Then
                            globalVars.cabParameterList(globalVars.cabParameterActive) _
                            .cabPartList(idPartIN) _
                                .partListArray(6) = "" 'tempOldDrillAreaPartL
                            globalVars.cabParameterList(globalVars.cabParameterActive) _
                            .cabPartList(idPartIN) _
                                .partListArray(7) = "0" 'tempDrillAreaL
                            globalVars.cabParameterList(globalVars.cabParameterActive) _
                            .cabPartList(idPartIN) _
                                .partListArray(8) = "" 'tempOldDrillAreaPartnummer
                        End If
                    ElseIf Not (valVar.drillPosY <> valVar.drillPosY1 And
                                globalVars.cabParameterList(globalVars.cabParameterActive) _
                                    .cabPartList(idPartIN).partOrientation _
                                = "XY" And globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftprop < 5) Then
                        globalVars.cabParameterList(globalVars.cabParameterActive) _
                        .cabPartList(idPartIN) _
                            .partListArray(6) = "" 'tempOldDrillAreaPartL
                        globalVars.cabParameterList(globalVars.cabParameterActive) _
                        .cabPartList(idPartIN) _
                            .partListArray(7) = "0" 'tempDrillAreaL
                        globalVars.cabParameterList(globalVars.cabParameterActive) _
                        .cabPartList(idPartIN) _
                            .partListArray(8) = "" 'tempOldDrillAreaPartnummer
                    End If
                End If
                ' Back clears group 12-14 unless the drilling runs along Y on a YZ part at cab
                ' angle 90 or 270, along X on a YZ part at angle 0, or along Y on an XZ part at
                ' angle 0.
                If valVar.drillFace = tempDrillAreaBack And
                   tempDrillAreaR <> 0 And globalVars.hDrillKeepEdge <> 1 _
                        AndAlso Not (valVar.drillPosY <> valVar.drillPosY1 And
                                     globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(
                                         idPartIN).partOrientation = "YZ" And
                                 (globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop _
                                          = 90 Or
                                  globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop _
                                          = 270)) _
                        AndAlso Not (valVar.drillPosX <> valVar.drillPosX1 And
                                     globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(
                                         idPartIN).partOrientation = "YZ" And
                                     globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop _
                                     = 0) _
                        AndAlso Not (valVar.drillPosY <> valVar.drillPosY1 And
                                     globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(
                                         idPartIN).partOrientation = "XZ" And
                                     globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop _
                                         = 0) _
                    Then
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                        .partListArray(12) = "" 'tempOldDrillAreaPartR
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                        .partListArray(13) = "0" 'tempDrillAreaR
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                        .partListArray(14) = "" 'tempOldDrillAreaPartnummer
                End If
                ' Faces of 1000 or more, such as the 1000/1001 codes set above, are tested against
                ' the part's box. The drilling's centre plus or minus its radius is compared with
                ' the part's position and with position plus length on each axis. Each ElseIf
                ' chain clears at most one group, the first that matches, and each test is gated
                ' by the entry value of the group it would clear. Parts in other orientations, and
                ' XY parts at other cab angles, clear nothing here.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 And
                   globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).partOrientation =
                   "XY" Then
                    ' At angle 0 on XY: past the far Y side clears 12-14, past the far X side
                    ' 9-11, before the near X side 15-17, and before the near Y side 6-8. With
                    ' posYprop 0, lengthYprop 500, drillPosY 497 and diameter 8, 497 + 4 = 501 is
                    ' past 500, so 12-14 is cleared if its value is non-zero.
                    If valVar.drillFace >= 1000 AndAlso
                       valVar.drillPosY + valVar.drillDiameter / 2 >
                       globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).posYprop +
                       globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).lengthYprop _
                            AndAlso tempDrillAreaR <> 0 And globalVars.hDrillKeepEdge <> 1 Then
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                            .partListArray(12) = "" 'tempOldDrillAreaPartR
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                            .partListArray(13) = "0" 'tempDrillAreaR
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                            .partListArray(14) = "" 'tempOldDrillAreaPartnummer
                    ElseIf valVar.drillFace >= 1000 AndAlso
                           valVar.drillPosX + valVar.drillDiameter / 2 >
                           globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).posXprop _
                           +
                           globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).lengthXprop _
                            AndAlso tempDrillAreaB <> 0 And globalVars.hDrillKeepEdge <> 1 Then
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                            .partListArray(9) = "" 'tempOldDrillAreaPartB
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                            .partListArray(10) = "0" 'tempDrillAreaB
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                            .partListArray(11) = "" 'tempOldDrillAreaPartnummer
                    ElseIf valVar.drillFace >= 1000 AndAlso
                           valVar.drillPosX - valVar.drillDiameter / 2 <
                           globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).posXprop _
                            AndAlso tempDrillAreaH <> 0 And globalVars.hDrillKeepEdge <> 1 Then
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                            .partListArray(15) = "" 'tempOldDrillAreaPartH
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                            .partListArray(16) = "0" 'tempDrillAreaH
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                            .partListArray(17) = "" 'tempOldDrillAreaPartID
                    ElseIf valVar.drillFace >= 1000 AndAlso
                           valVar.drillPosY - valVar.drillDiameter / 2 <
                           globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).posYprop _
                            AndAlso tempDrillAreaL <> 0 And globalVars.hDrillKeepEdge <> 1 Then
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                            .partListArray(6) = "" 'tempOldDrillAreaPartL
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                            .partListArray(7) = "0" 'tempDrillAreaL
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                            .partListArray(8) = "" 'tempOldDrillAreaPartnummer
                    End If
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 And
                       globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).partOrientation =
                       "XY" Then
                    ' At angle 270 on XY the sides turn: far Y clears 9-11, far X 6-8, near X
                    ' 12-14 and near Y 15-17.
                    If valVar.drillFace >= 1000 AndAlso
                       valVar.drillPosY + valVar.drillDiameter / 2 >
                       globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).posYprop +
                       globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).lengthYprop _
                            AndAlso
                       tempDrillAreaB <>
                       0 And globalVars.hDrillKeepEdge <> 1 Then
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                            .partListArray(9) = "" 'tempOldDrillAreaPartB
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                            .partListArray(10) = "0" 'tempDrillAreaB
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                            .partListArray(11) = "" 'tempOldDrillAreaPartnummer
                    ElseIf valVar.drillFace >= 1000 AndAlso
                           valVar.drillPosX + valVar.drillDiameter / 2 >
                           globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).posXprop _
                           +
                           globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).lengthXprop _
                            AndAlso
                       tempDrillAreaL <>
                       0 And globalVars.hDrillKeepEdge <> 1 Then
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                            .partListArray(6) = "" 'tempOldDrillAreaPartL
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                            .partListArray(7) = "0" 'tempDrillAreaL
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                            .partListArray(8) = "" 'tempOldDrillAreaPartnummer
                    ElseIf valVar.drillFace >= 1000 AndAlso
                           valVar.drillPosX - valVar.drillDiameter / 2 <
                           globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).posXprop _
                            AndAlso
                       tempDrillAreaR <>
                       0 And globalVars.hDrillKeepEdge <> 1 Then
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                            .partListArray(12) = "" 'tempOldDrillAreaPartR
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                            .partListArray(13) = "0" 'tempDrillAreaR
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                            .partListArray(14) = "" 'tempOldDrillAreaPartnummer
                    ElseIf valVar.drillFace >= 1000 AndAlso
                           valVar.drillPosY - valVar.drillDiameter / 2 <
                           globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).posYprop _
                            AndAlso
                       tempDrillAreaH <>
                       0 And globalVars.hDrillKeepEdge <> 1 Then
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                            .partListArray(15) = "" 'tempOldDrillAreaPartH
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                            .partListArray(16) = "0" 'tempDrillAreaH
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                            .partListArray(17) = "" 'tempOldDrillAreaPartID
                    End If
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 And
                       globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).partOrientation =
                       "XY" Then
                    ' At angle 90 on XY: far Y clears 15-17, far X 12-14, near X 6-8 and near Y
                    ' 9-11.
                    If valVar.drillFace >= 1000 AndAlso
                       valVar.drillPosY + valVar.drillDiameter / 2 >
                       globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).posYprop +
                       globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).lengthYprop _
                            AndAlso tempDrillAreaH <> 0 And globalVars.hDrillKeepEdge <> 1 Then
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                            .partListArray(15) = "" 'tempOldDrillAreaPartH
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                            .partListArray(16) = "0" 'tempDrillAreaH
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                            .partListArray(17) = "" 'tempOldDrillAreaPartID
                    ElseIf valVar.drillFace >= 1000 AndAlso
                           valVar.drillPosX + valVar.drillDiameter / 2 >
                           globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).posXprop _
                           +
                           globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).lengthXprop _
                            AndAlso tempDrillAreaR <> 0 And globalVars.hDrillKeepEdge <> 1 Then
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                            .partListArray(12) = "" 'tempOldDrillAreaPartR
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                            .partListArray(13) = "0" 'tempDrillAreaR
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                            .partListArray(14) = "" 'tempOldDrillAreaPartnummer
                    ElseIf valVar.drillFace >= 1000 AndAlso
                           valVar.drillPosX - valVar.drillDiameter / 2 <
                           globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).posXprop _
                            AndAlso tempDrillAreaL <> 0 And globalVars.hDrillKeepEdge <> 1 Then
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                            .partListArray(6) = "" 'tempOldDrillAreaPartL
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                            .partListArray(7) = "0" 'tempDrillAreaL
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                            .partListArray(8) = "" 'tempOldDrillAreaPartnummer
                    ElseIf valVar.drillFace >= 1000 AndAlso
                           valVar.drillPosY - valVar.drillDiameter / 2 <
                           globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).posYprop _
                            AndAlso tempDrillAreaB <> 0 And globalVars.hDrillKeepEdge <> 1 Then
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                            .partListArray(9) = "" 'tempOldDrillAreaPartB
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                            .partListArray(10) = "0" 'tempDrillAreaB
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                            .partListArray(11) = "" 'tempOldDrillAreaPartnummer
                    End If
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).partOrientation =
                       "YZ" Then
                    ' On a YZ part the Z sides are tested first: above the top clears 9-11 and
                    ' below the bottom clears 15-17. A second chain on the cab angle follows, so
                    ' one drilling can clear two groups in the same call.
                    If valVar.drillFace >= 1000 AndAlso
                       valVar.drillPosZ + valVar.drillDiameter / 2 >
                       globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).posZprop +
                       globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).lengthZprop _
                            AndAlso tempDrillAreaB <> 0 And globalVars.hDrillKeepEdge <> 1 Then
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                            .partListArray(9) = "" 'tempOldDrillAreaPartB
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                            .partListArray(10) = "0" 'tempDrillAreaB
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                            .partListArray(11) = "" 'tempOldDrillAreaPartnummer
                    ElseIf valVar.drillFace >= 1000 AndAlso
                           valVar.drillPosZ - valVar.drillDiameter / 2 <
                           globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).posZprop _
                            AndAlso tempDrillAreaH <> 0 And globalVars.hDrillKeepEdge <> 1 Then
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                            .partListArray(15) = "" 'tempOldDrillAreaPartH
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                            .partListArray(16) = "0" 'tempDrillAreaH
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                            .partListArray(17) = "" 'tempOldDrillAreaPartID
                    End If
                    ' At angle 0 the Y sides are tested: far Y clears 12-14 and near Y clears 6-8.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                        If valVar.drillFace >= 1000 AndAlso
                           valVar.drillPosY + valVar.drillDiameter / 2 >
                           globalVars.cabParameterList(globalVars.cabParameterActive) _
                               .cabPartList(idPartIN).posYprop +
                           globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                               .lengthYprop _
                                AndAlso tempDrillAreaR <> 0 And globalVars.hDrillKeepEdge <> 1 Then
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                                .partListArray(12) = "" 'tempOldDrillAreaPartR
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                                .partListArray(13) = "0" 'tempDrillAreaR
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                                .partListArray(14) = "" 'tempOldDrillAreaPartnummer
                        ElseIf valVar.drillFace >= 1000 AndAlso
                               valVar.drillPosY - valVar.drillDiameter / 2 <
                               globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                               .posYprop _
                                AndAlso tempDrillAreaL <> 0 And globalVars.hDrillKeepEdge <> 1 Then
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                                .partListArray(6) = "" 'tempOldDrillAreaPartL
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                                .partListArray(7) = "0" 'tempDrillAreaL
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                                .partListArray(8) = "" 'tempOldDrillAreaPartnummer
                        End If
                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                        ' At angle 90 the X sides are tested: far X clears 12-14 and near X clears
                        ' 6-8.
                        If valVar.drillFace >= 1000 AndAlso
                           valVar.drillPosX + valVar.drillDiameter / 2 >
                           globalVars.cabParameterList(globalVars.cabParameterActive) _
                               .cabPartList(idPartIN).posXprop +
                           globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                               .lengthXprop _
                                AndAlso tempDrillAreaR <> 0 And globalVars.hDrillKeepEdge <> 1 Then
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                                .partListArray(12) = "" 'tempOldDrillAreaPartR
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                                .partListArray(13) = "0" 'tempDrillAreaR
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                                .partListArray(14) = "" 'tempOldDrillAreaPartnummer
                        ElseIf valVar.drillFace >= 1000 AndAlso
                               valVar.drillPosX - valVar.drillDiameter / 2 <
                               globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                               .posXprop _
                                AndAlso tempDrillAreaL <> 0 And globalVars.hDrillKeepEdge <> 1 Then
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                                .partListArray(6) = "" 'tempOldDrillAreaPartL
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                                .partListArray(7) = "0" 'tempDrillAreaL
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                                .partListArray(8) = "" 'tempOldDrillAreaPartnummer
                        End If
                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                        ' At angle 270 the X sides swap: far X clears 6-8 and near X clears 12-14.
                        If valVar.drillFace >= 1000 AndAlso
                           valVar.drillPosX + valVar.drillDiameter / 2 >
                           globalVars.cabParameterList(globalVars.cabParameterActive) _
                               .cabPartList(idPartIN).posXprop +
                           globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                               .lengthXprop _
                                AndAlso tempDrillAreaL <> 0 And globalVars.hDrillKeepEdge <> 1 Then
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                                .partListArray(6) = "" 'tempOldDrillAreaPartL
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                                .partListArray(7) = "0" 'tempDrillAreaL
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                                .partListArray(8) = "" 'tempOldDrillAreaPartnummer
                        ElseIf valVar.drillFace >= 1000 AndAlso
                               valVar.drillPosX - valVar.drillDiameter / 2 <
                               globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                               .posXprop _
                                AndAlso tempDrillAreaR <> 0 And globalVars.hDrillKeepEdge <> 1 Then
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                                .partListArray(12) = "" 'tempOldDrillAreaPartR
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                                .partListArray(13) = "0" 'tempDrillAreaR
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                                .partListArray(14) = "" 'tempOldDrillAreaPartnummer
                        End If
                    End If

                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                               .partOrientation =
                           "XZ" Then
                    ' An XZ part gets the same Z tests as a YZ part: above the top clears 9-11 and
                    ' below the bottom clears 15-17.
                    If valVar.drillFace >= 1000 AndAlso
                       valVar.drillPosZ + valVar.drillDiameter / 2 >
                       globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).posZprop +
                       globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).lengthZprop _
                            AndAlso tempDrillAreaB <> 0 And globalVars.hDrillKeepEdge <> 1 Then
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                            .partListArray(9) = "" 'tempOldDrillAreaPartB
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                            .partListArray(10) = "0" 'tempDrillAreaB
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                            .partListArray(11) = "" 'tempOldDrillAreaPartnummer
                    ElseIf valVar.drillFace >= 1000 AndAlso
                           valVar.drillPosZ - valVar.drillDiameter / 2 <
                           globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN).posZprop _
                            AndAlso tempDrillAreaH <> 0 And globalVars.hDrillKeepEdge <> 1 Then
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                            .partListArray(15) = "" 'tempOldDrillAreaPartH
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                            .partListArray(16) = "0" 'tempDrillAreaH
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                            .partListArray(17) = "" 'tempOldDrillAreaPartID
                    End If
                    ' At angle 0 the X sides of an XZ part are tested: far X clears 12-14 and near
                    ' X clears 6-8, so this drilling can also clear a second group.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                        If valVar.drillFace >= 1000 AndAlso
                           valVar.drillPosX + valVar.drillDiameter / 2 >
                           globalVars.cabParameterList(globalVars.cabParameterActive) _
                               .cabPartList(idPartIN).posXprop +
                           globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                               .lengthXprop _
                                AndAlso tempDrillAreaR <> 0 And globalVars.hDrillKeepEdge <> 1 Then
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                                .partListArray(12) = "" 'tempOldDrillAreaPartR
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                                .partListArray(13) = "0" 'tempDrillAreaR
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                                .partListArray(14) = "" 'tempOldDrillAreaPartnummer
                        ElseIf valVar.drillFace >= 1000 AndAlso
                               valVar.drillPosX - valVar.drillDiameter / 2 <
                               globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                               .posXprop _
                                AndAlso tempDrillAreaL <> 0 And globalVars.hDrillKeepEdge <> 1 Then
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                                .partListArray(6) = "" 'tempOldDrillAreaPartL
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                                .partListArray(7) = "0" 'tempDrillAreaL
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                                .partListArray(8) = "" 'tempOldDrillAreaPartnummer
                        End If
                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                        If valVar.drillFace >= 1000 AndAlso
                           valVar.drillPosY + valVar.drillDiameter / 2 >
                           globalVars.cabParameterList(globalVars.cabParameterActive) _
                               .cabPartList(idPartIN).posYprop +
                           globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                               .lengthYprop _
                                AndAlso tempDrillAreaL <> 0 And globalVars.hDrillKeepEdge <> 1 Then
                        ElseIf valVar.drillFace >= 1000 AndAlso
                               valVar.drillPosY - valVar.drillDiameter / 2 <
                               globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                               .posYprop _
                                AndAlso tempDrillAreaR <> 0 And globalVars.hDrillKeepEdge <> 1 Then
                        End If
                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                        If valVar.drillFace >= 1000 AndAlso
                           valVar.drillPosY + valVar.drillDiameter / 2 >
                           globalVars.cabParameterList(globalVars.cabParameterActive) _
                               .cabPartList(idPartIN).posYprop +
                           globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                               .lengthYprop _
                                AndAlso tempDrillAreaR <> 0 And globalVars.hDrillKeepEdge <> 1 Then
                        ElseIf valVar.drillFace >= 1000 AndAlso
                               valVar.drillPosY - valVar.drillDiameter / 2 <
                               globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartIN) _
                               .posYprop _
                                AndAlso tempDrillAreaL <> 0 And globalVars.hDrillKeepEdge <> 1 Then
                        End If
                    End If
                End If
            End If
            If valVar.drillPatternName.Contains("stabi") Then
                idPartIN = idPartIN
            End If
        End If
    End Sub

End Module
