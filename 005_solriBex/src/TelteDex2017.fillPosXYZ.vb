Imports System.Windows.Forms
Imports devDept.Eyeshot
Imports devDept.Geometry
Imports devDept.Eyeshot.Translators
Imports devDept.Eyeshot.Control
Imports devDept.Eyeshot.Entities
Imports devDept.Graphics
Imports System
Imports System.Linq
Imports Newtonsoft.Json
Imports RestSharp


Partial Public Class TelteDex2017
    Inherits DevComponents.DotNetBar.Metro.MetroForm


    ''' <summary>
    ''' Computes the 3D position, and for compartment fillings also the size, of the active entry in
    ''' globalVars.cabParameterList from its typed X, Y and Z texts and its snap links. The typed
    ''' values are first copied straight into cabPosXprop, cabPosYprop and cabPosZprop, so every
    ''' early exit leaves that raw placement in place. An area link (cabIDAttachedToSnapArea) puts
    ''' the cabinet inside another cabinet's compartment and can read a slash-separated spec from
    ''' cabPosXText, with optional formulas solved through cabMath. Otherwise one anchor cabinet is
    ''' resolved from the left, right and top-area links. Element 1 of the chosen link is a type
    ''' code that picks the offset formula, built from the anchor's position, width, depth, height
    ''' and angle.
    ''' </summary>
    Sub fillPosXYZ()

        ' clearSnappoints is called here only for the cabinet at index 0; every other cabinet
        ' keeps its links for the lookups below.
        If globalVars.cabParameterActive = 0 Then
            clearSnappoints()
        End If


        'Da bei Texteingabe von Position die Länge nicht mehr aktuell vorliegt, wird die Position nach valVal geupdated
        'posXProp wird geändert, als erstes die Berechnungen durchführen und danach zurücksetzen.
        globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop = Val(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXText)
        ' The typed Y is stored with the opposite sign, and the Y formulas below keep that rule by
        ' negating either the typed Y or their result. Val stops at the first character it cannot
        ' parse and reads only "." as a decimal point, so "600" gives 600 but "12,5" gives 12
        ' here; the snap formulas below read the texts again with commas replaced by dots.
        globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop = -Val(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYText)
        ' These three raw values remain whenever the method ends before a snap formula runs, for
        ' example when no anchor can be found or a type code matches no branch.
        globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop = Val(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZText)


        'Prüfung snappunkte, falls nicht vorhanden dann in Wand einhängen
        'Varible snappunkte falls 360ert oder Wand

        Dim snapID As Integer
        ' The anchor candidate is the first valid ID among the left neighbour link, the left
        ' top-back area link and the left top-front area link. Element 0 of each link array holds
        ' a cabinet index; element 1 holds a type code or an area index.
        snapID = globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapLeft(0)

        If snapID = globalVars.invalidID Then snapID = globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapAreaLeftTopBack(0)
        If snapID = globalVars.invalidID Then snapID = globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapAreaLeftTopFront(0)


        ' An ID above the list count is treated as stale: the left link is cleared and snapID is
        ' set to invalid, so the fallbacks further down take over.
        If snapID > globalVars.cabParameterList.Count Then
            globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapLeft(0) = globalVars.invalidID
            snapID = globalVars.invalidID
        End If

        ' Compartment filling path, taken when both entries of cabIDAttachedToSnapArea (host
        ' cabinet index and its area index) are above invalidID. It is the If side of an If/Else,
        ' so this path never runs the neighbour logic below.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapArea(0) > globalVars.invalidID And globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapArea(1) > globalVars.invalidID Then

            snapID = globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapArea(0)
            ' snapIDsub indexes the host's cabAreaList and is checked against that list's length
            ' before any area values are read.
            Dim snapIDsub As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapArea(1)

            Dim xGap As Double = 0
            Dim zGap As Double = 0

            ' In this path cabPosXText also serves as a slash-separated filling spec. With seven
            ' or more parts, index 1 is an X offset, 2 the width, 3 a Z offset, 4 the height, 5 a
            ' Y offset and 6 the depth; index 0 is not read. Example "a/10/400/20/500/0/300" on an
            ' area at X 100 and Z 50 gives width 400, X 110, Z 70, height 500 and depth 300.
            Dim areaInput() As String = Split(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXText, "/")

            ' The area index must exist in the host's area list. If it does not, the Else clears
            ' both entries of the area link, the spec test below also fails, and the method ends
            ' with the raw typed position.
            If globalVars.cabParameterList(snapID).cabAreaList.Count > snapIDsub Then
                ' X and Z start at the compartment's own origin, and any spec offsets read further
                ' down are added to these values.
                globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop = globalVars.cabParameterList(snapID).cabAreaList(snapIDsub).posXprop + xGap
                globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYText, ",", ".")) - globalVars.cabParameterList(snapID).cabAreaList(snapIDsub).posYprop + globalVars.cabParameterList(snapID).cabParaDepthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop
                ' Y becomes the area's Y plus the cabinet's own depth minus the typed Y. Area Y 0,
                ' depth 300 and typed 20 give 280. A filling spec can replace this value further
                ' down.
                globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop = globalVars.cabParameterList(snapID).cabAreaList(snapIDsub).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop - Val(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYText)
                globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop = globalVars.cabParameterList(snapID).cabAreaList(snapIDsub).posZprop + zGap

                ' Only a closed area (openArea False) passes its width on, and only while the
                ' cabinet's width is 1 or less, which the code treats as unset. Area width 564 and
                ' cabinet width 0 give 564, while a typed width of 500 is kept. The height check
                ' below works the same way for open and closed areas.
                If globalVars.cabParameterList(snapID).cabAreaList(snapIDsub).cabAreaParameters.openArea = False Then

                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabParaWidthprop <= 1 Then

                        globalVars.cabParameterList(globalVars.cabParameterActive).cabParaWidthprop = globalVars.cabParameterList(snapID).cabAreaList(snapIDsub).widthprop - xGap - xGap

                    End If

                End If

                If globalVars.cabParameterList(globalVars.cabParameterActive).cabParaHeightprop <= 1 Then
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabParaHeightprop = globalVars.cabParameterList(snapID).cabAreaList(snapIDsub).heightprop - zGap - zGap
                End If
            Else
                ' Clearing both entries means later calls no longer take the compartment path for
                ' this cabinet.
                globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapArea(0) = globalVars.invalidID
                globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapArea(1) = globalVars.invalidID
            End If

            ' The spec path needs at least seven parts and a valid area index. With fewer parts,
            ' the area placement above is final and the method ends after this If block.
            If areaInput.Length >= 7 And globalVars.cabParameterList(snapID).cabAreaList.Count > snapIDsub Then 'Area füllung

                ' A filling takes over the host's wall and both angle values, so it always ends up
                ' in the host's orientation.
                globalVars.cabParameterList(globalVars.cabParameterActive).cabWall = globalVars.cabParameterList(snapID).cabWall
                globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = globalVars.cabParameterList(snapID).cabAngleZprop
                globalVars.cabParameterList(globalVars.cabParameterActive).cabPosAngle = globalVars.cabParameterList(snapID).cabPosAngle

                ' A return of -1 from cabMath.valFromString marks a spec field as not given, so
                ' the value set above stays; the same test guards every field below.
                If cabMath.valFromString(areaInput(2)) <> -1 Then

                    ' A field that starts with "=" is a formula. replaceVarInString fills in
                    ' values for this host and area (the last argument is 0 in all three calls),
                    ' solveEquation evaluates the result, and the number is written back into the
                    ' spec with a dot decimal separator so that valFromString can read it.
                    If areaInput(2).StartsWith("=") Then

                        Dim formular As String = cabMath.replaceVarInString(areaInput(2), snapIDsub, snapID, 0)

                        Dim areaValue As Double = cabMath.solveEquation(formular)

                        ' solveEquation returns -9999.9999 on failure. The field is then replaced
                        ' by the fixed text "1234", so the size below still gets a number instead
                        ' of the formula text.
                        If areaValue <> -9999.9999 Then

                            areaInput(2) = Replace(areaValue.ToString(), ",", ".")

                        Else

                            ' The same fixed fallback text is used for height and depth formulas.
                            areaInput(2) = "1234"

                        End If

                    End If

                    ' A width from the spec replaces any width that was copied from the area
                    ' above.
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabParaWidthprop = cabMath.valFromString(areaInput(2))

                End If

                ' The X offset is added to the area's X set above, not to a typed value, because
                ' the whole X text is the spec.
                If cabMath.valFromString(areaInput(1)) <> -1 Then globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop = globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop + cabMath.valFromString(areaInput(1))
                ' Height follows the width's rules, including formula solving and the fixed
                ' fallback on failure.
                If cabMath.valFromString(areaInput(4)) <> -1 Then

                    If areaInput(4).StartsWith("=") Then

                        Dim formular As String = cabMath.replaceVarInString(areaInput(4), snapIDsub, snapID, 0)

                        Dim areaValue As Double = cabMath.solveEquation(formular)

                        If areaValue <> -9999.9999 Then

                            areaInput(4) = Replace(areaValue.ToString(), ",", ".")

                        Else

                            areaInput(4) = "1234"

                        End If

                    End If

                    ' A height from the spec always overwrites the fallback height taken from the
                    ' area.
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabParaHeightprop = cabMath.valFromString(areaInput(4))

                End If
                ' The Z offset is added to the area's Z, so "…/20/…" in the third field lifts the
                ' filling by 20 above the compartment floor.
                If cabMath.valFromString(areaInput(3)) <> -1 Then globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop = globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop + cabMath.valFromString(areaInput(3))


                ' Depth comes from the spec or, when that field is absent, from the area's depth,
                ' so this path always sets the depth before differencePanelBay is computed.
                If cabMath.valFromString(areaInput(6)) <> -1 Then

                    If areaInput(6).StartsWith("=") Then

                        Dim formular As String = cabMath.replaceVarInString(areaInput(6), snapIDsub, snapID, 0)

                        Dim areaValue As Double = cabMath.solveEquation(formular)

                        If areaValue <> -9999.9999 Then

                            areaInput(6) = Replace(areaValue.ToString(), ",", ".")

                        Else

                            areaInput(6) = "1234"

                        End If

                    End If

                    globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop = cabMath.valFromString(areaInput(6))

                Else

                    ' Without a spec depth, differencePanelBay below becomes 0.
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop = globalVars.cabParameterList(snapID).cabAreaList(snapIDsub).depthprop

                End If

                ' differencePanelBay is the part of the area's depth that the filling leaves free:
                ' area depth 560 and filling depth 300 give 260. It is only added when the spec
                ' gives a Y offset.
                Dim differencePanelBay As Double = globalVars.cabParameterList(snapID).cabAreaList(snapIDsub).depthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop

                ' With a Y offset, that offset and differencePanelBay are added to the Y set from
                ' the area. Example: area Y 0, filling depth 300 and Y text 0 give 300; an offset
                ' of 10 and a difference of 260 then give 570.
                If cabMath.valFromString(areaInput(5)) <> -1 Then
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop = globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop + cabMath.valFromString(areaInput(5)) + differencePanelBay
                Else
                    ' Without a Y offset, Y is rebuilt from the area alone, so the typed Y text
                    ' has no effect. Sub-areas numbered 10 or more (marked Hochschrank in the
                    ' code) add the filling's own depth; the others add the area's depth.
                    If globalVars.cabParameterList(snapID).cabAreaList(snapIDsub).idSubAreaprop >= 10 Then 'Hochschrank
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop = globalVars.cabParameterList(snapID).cabAreaList(snapIDsub).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop
                    Else
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop = globalVars.cabParameterList(snapID).cabAreaList(snapIDsub).posYprop + globalVars.cabParameterList(snapID).cabAreaList(snapIDsub).depthprop
                    End If

                End If

                ' The filling is now fully placed; returning here keeps the neighbour formulas
                ' from overwriting it.
                Exit Sub

            End If


        Else

            ' Neighbour path. A left or right link index above globalVars.maxCab is cleared in
            ' both elements, so it is not used as a list index later on.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapLeft(0) > globalVars.maxCab Then
                globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapLeft(0) = globalVars.invalidID
                globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapLeft(1) = globalVars.invalidID
            End If
            ' endCondition becomes 1 when a linked neighbour's end facing this cabinet equals
            ' corpusClosed (cabEndRightprop of the left one, cabEndLeftprop of the right one) and
            ' the link's type code is above 4. A value of 1 lets a left anchor on another wall
            ' stay the anchor further down.
            Dim endCondition As Integer = 0
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapLeft(0) >= 0 Then
                ' The right neighbour is only checked when the left one does not already set
                ' endCondition to 1.
                If globalVars.cabParameterList(globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapLeft(0)).cabEndRightprop = globalVars.corpusClosed And globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapLeft(1) > 4 Then
                    endCondition = 1
                Else
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapRight(0) >= 0 Then
                        ' A right link above maxCab calls clearSnappoints instead of reading that
                        ' entry, and endCondition stays 0.
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapRight(0) > globalVars.maxCab Then
                            clearSnappoints()
                        Else
                            If globalVars.cabParameterList(globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapRight(0)).cabEndLeftprop = globalVars.corpusClosed And globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapRight(1) > 4 Then
                                endCondition = 1
                            End If
                        End If
                    End If
                End If
            End If

            ' This reset runs after endCondition is evaluated, so it only affects the placement
            ' branches below.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapRight(0) > globalVars.maxCab Then
                globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapRight(0) = globalVars.invalidID
                globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapRight(1) = globalVars.invalidID
            End If



            ' If snapID is still out of range, there is no left-side anchor. The code tries the
            ' right neighbour, then the right top-back area link, then the right top-front area
            ' link.
            If snapID < 0 Or snapID > globalVars.cabParameterList.Count - 1 Then
                'dann versuchen in selbe wand aber rechts daneben einzuhängen 
                snapID = globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapRight(0)
                If snapID = globalVars.invalidID Then

                    snapID = globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapAreaRightTopBack(0)

                    ' The top-back area link is tested only when its host exists. For an area
                    ' index at either end of the host's area list (0 or below, or the last index
                    ' or beyond), the host's right end must be corpusClosed or higher, otherwise
                    ' the link is dropped. Area indices in the middle are accepted as they are.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapAreaRightTopBack(0) >= 0 AndAlso globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapAreaRightTopBack(0) < globalVars.cabParameterList.Count Then
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapAreaRightTopBack(1) >= globalVars.cabParameterList(globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapAreaRightTopBack(0)).cabAreaList.Count - 1 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapAreaRightTopBack(1) <= 0 Then
                            If globalVars.cabParameterList(globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapAreaRightTopBack(0)).cabEndRightprop >= globalVars.corpusClosed Then
                                'geschlossene seite
                            Else
                                snapID = globalVars.invalidID
                            End If
                        End If
                    End If

                End If

                ' This fallback is reached both when the right neighbour link is invalid and when
                ' the top-back area link was rejected just above.
                If snapID = globalVars.invalidID Then 'falls snap oben hinten ungültig, gucken ob oben vorne gültig ist -> ansonsten irgendwo anfügen

                    ' The top-front area link counts only when its host's left end is corpusClosed
                    ' or higher; otherwise snapID is cleared again.
                    snapID = globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapAreaRightTopFront(0)

                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapAreaRightTopFront(0) >= 0 AndAlso globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapAreaRightTopFront(0) < globalVars.cabParameterList.Count AndAlso globalVars.cabParameterList(globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapAreaRightTopFront(0)).cabEndLeftprop < globalVars.corpusClosed Then
                        snapID = globalVars.invalidID
                    End If

                End If

                ' There is no anchor on either side, so the method ends with the raw typed
                ' position.
                If snapID < 0 Then

                    Exit Sub

                End If

            ElseIf Not (globalVars.cabParameterList(globalVars.cabParameterActive).cabWall = globalVars.cabParameterList(snapID).cabWall) And endCondition = 0 Then 'origin wand

                ' The left anchor stands on another wall and no closed end was found (endCondition
                ' 0), so the right neighbour becomes the anchor. If there is none, both elements
                ' of the left link are cleared and the raw typed position remains.
                snapID = globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapRight(0)
                If snapID < 0 Then
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapLeft(0) = globalVars.invalidID
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapLeft(1) = globalVars.invalidID
                    Exit Sub
                End If

            ElseIf globalVars.cabParameterList(snapID).cabDetailTopRightprop = 4 Then

                ' A left anchor whose cabDetailTopRightprop is 4 is also replaced by the right
                ' neighbour, with the same clearing and exit when there is none.
                snapID = globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapRight(0)
                If snapID < 0 Then
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapLeft(0) = globalVars.invalidID
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapLeft(1) = globalVars.invalidID
                    Exit Sub
                End If

            End If


            ' This guards all indexed reads below: an anchor index at or past the end of the list
            ' ends the method.
            If globalVars.cabParameterList.Count <= snapID Then
                Exit Sub
            End If

            ' The anchor's width and depth are split along its angle in degrees: leftX/leftY
            ' follow the width, leftXDepth/leftYDepth follow the depth. At angle 0, width 600 and
            ' depth 560 give leftX 600, leftY 0, leftXDepth 0, leftYDepth 560. At angle 90 they
            ' give leftX about 0, leftY 600, leftXDepth 560, leftYDepth about 0.
            Dim leftX As Double = globalVars.cabParameterList(snapID).cabParaWidthprop * Math.Cos(globalVars.cabParameterList(snapID).cabPosAngle / 180 * Math.PI)
            ' Only leftY is rounded to three decimals, which turns floating-point residue such as
            ' 600 × sin(180°) ≈ 7e-14 into 0.
            Dim leftY As Double = Math.Round(globalVars.cabParameterList(snapID).cabParaWidthprop * Math.Sin(globalVars.cabParameterList(snapID).cabPosAngle / 180 * Math.PI), 3)
            Dim leftXDepth As Double = globalVars.cabParameterList(snapID).cabParaDepthprop * Math.Sin(globalVars.cabParameterList(snapID).cabPosAngle / 180 * Math.PI)

            Dim leftYDepth As Double = globalVars.cabParameterList(snapID).cabParaDepthprop * Math.Cos(globalVars.cabParameterList(snapID).cabPosAngle / 180 * Math.PI)

            'Neue Cabinett
            Dim rightXCab As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabParaWidthprop * Math.Cos(globalVars.cabParameterList(snapID).cabPosAngle / 180 * Math.PI)
            ' The new cabinet's width and depth are split along the anchor's angle, not its own,
            ' so it lines up with the anchor. At angle 0, rightXCab equals its width and
            ' rightYCabDepth its depth.
            Dim rightYCab As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabParaWidthprop * Math.Sin(globalVars.cabParameterList(snapID).cabPosAngle / 180 * Math.PI)

            Dim rightXCabDepth As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop * Math.Sin(globalVars.cabParameterList(snapID).cabPosAngle / 180 * Math.PI)
            Dim rightYCabDepth As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop * Math.Cos(globalVars.cabParameterList(snapID).cabPosAngle / 180 * Math.PI)


            'Neue Cabinett
            Dim countCab As Integer = globalVars.cabParameterActive
            ' countCab is the upper bound for the left anchor index. Normally only cabinets before
            ' the active one qualify, but with startPelraTo set any index up to maxCab does.
            If globalVars.startPelraTo Then
                countCab = globalVars.maxCab + 1
            End If

            ' Left-neighbour placement. The link must point into range, and its element 1 is the
            ' type code that picks a formula. Each formula adds the typed texts as offsets. The
            ' anchor values are read from snapID as resolved above, which can differ from the left
            ' link's index after the wall or detail checks.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapLeft(0) >= 0 _
                And globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapLeft(0) < countCab _
                And globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapLeft(1) <> globalVars.invalidID Then 'Neue Abfragen

                Dim OriginWandPos As String = ""

                If Not globalVars.cabParameterList(globalVars.cabParameterActive).cabWallOrigin Is Nothing Then
                    OriginWandPos = globalVars.cabParameterList(globalVars.cabParameterActive).cabWallOrigin.edgePosition
                End If

                ' Only an edgePosition that reads as 100 or more takes this branch. Here only type
                ' 3 changes the position (its Z); every other type keeps the raw typed values.
                If Val(OriginWandPos) >= 100 Then 'from corpus to wall

                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapLeft(1) = 3 Then
                        ' This aligns the tops: typed Z + anchor Z + anchor height − own height.
                        ' An anchor at Z 1400 with height 700 and a new height of 400 give 1700,
                        ' so both tops end at 2100.
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZText, ",", ".")) + globalVars.cabParameterList(snapID).cabPosZprop + globalVars.cabParameterList(snapID).cabParaHeightprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabParaHeightprop
                    End If

                Else

                    ' Type 1 places the new cabinet at the anchor's far end along its angle,
                    ' shifted by the difference of the two depth components, with the bottoms
                    ' aligned. Angle 0, anchor X 0 and Y 0, width 600, depths 560 and 320, typed
                    ' values 0: X = 600, Y = −(0 − 0 − 0 + 240) = −240.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapLeft(1) = 1 Then
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXText, ",", ".")) + globalVars.cabParameterList(snapID).cabPosXprop + leftX + (leftXDepth - rightXCabDepth)
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYText, ",", ".")) - globalVars.cabParameterList(snapID).cabPosYprop - leftY + (leftYDepth - rightYCabDepth)
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop = -1 * globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop
                        ' At angle 180 the Y from the formula above is dropped and Y takes the
                        ' anchor's Y. If the anchor has no left link of its own or is index 0, the
                        ' depth components are subtracted; at 180° these are −560 and −320 in the
                        ' example, so Y becomes anchor Y + 880. The typed Y has no effect in this
                        ' case.
                        If globalVars.cabParameterList(snapID).cabPosAngle = 180 Then
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop = globalVars.cabParameterList(snapID).cabPosYprop
                            If globalVars.cabParameterList(snapID).cabIDAttachedToSnapLeft(1) = globalVars.invalidID Or snapID = 0 Then globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop = globalVars.cabParameterList(snapID).cabPosYprop - (leftYDepth + rightYCabDepth)
                        End If
                        ' Z is typed Z plus the anchor's Z, which puts both bottoms at the same
                        ' height.
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZText, ",", ".")) + globalVars.cabParameterList(snapID).cabPosZprop

                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapLeft(1) = 2 _
                        Or globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapLeft(1) = 3 Then ' Bündigkeit vorne bzw. hinten
                        ' Types 2 and 3 set X next to the anchor: anchor X + anchor width, or
                        ' anchor X − anchor width when the anchor is at 180°. Y is the anchor's Y
                        ' minus the typed Y, with no depth correction.
                        If globalVars.cabParameterList(snapID).cabPosAngle = 180 Then
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXText, ",", ".")) + (globalVars.cabParameterList(snapID).cabPosXprop - globalVars.cabParameterList(snapID).cabParaWidthprop)
                        Else
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXText, ",", ".")) + (globalVars.cabParameterList(snapID).cabPosXprop + globalVars.cabParameterList(snapID).cabParaWidthprop)
                        End If
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYText, ",", ".")) * -1 + globalVars.cabParameterList(snapID).cabPosYprop
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZText, ",", ".")) + globalVars.cabParameterList(snapID).cabPosZprop

                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapLeft(1) = 3 Then
                            ' For type 3 the bottom-aligned Z just set is replaced by the
                            ' top-aligned formula.
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZText, ",", ".")) + globalVars.cabParameterList(snapID).cabPosZprop + globalVars.cabParameterList(snapID).cabParaHeightprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabParaHeightprop
                        End If

                    Else

                        ' Type 31 puts the new cabinet on top of the anchor, with both right edges
                        ' meeting at the anchor's far end. Anchor X 0, leftX 600 and own width 400
                        ' give X 200, and Z is anchor Z + anchor height. Here the typed Y is added
                        ' without the usual sign change.
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapLeft(1) = 31 Then
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXText, ",", ".")) + globalVars.cabParameterList(snapID).cabPosXprop + leftX - (globalVars.cabParameterList(globalVars.cabParameterActive).cabParaWidthprop)
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYText, ",", ".")) + globalVars.cabParameterList(snapID).cabPosYprop + leftY
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZText, ",", ".")) + globalVars.cabParameterList(snapID).cabPosZprop + globalVars.cabParameterList(snapID).cabParaHeightprop

                        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapLeft(1) = 4 Then
                            ' Type 4 puts X just past the anchor's width, sets Y by the depth
                            ' difference and then negates it, and aligns the tops.
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXText, ",", ".")) + (globalVars.cabParameterList(snapID).cabPosXprop + globalVars.cabParameterList(snapID).cabParaWidthprop)
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYText, ",", ".")) - globalVars.cabParameterList(snapID).cabPosYprop + globalVars.cabParameterList(snapID).cabParaDepthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop = -1 * globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZText, ",", ".")) + globalVars.cabParameterList(snapID).cabPosZprop + globalVars.cabParameterList(snapID).cabParaHeightprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabParaHeightprop

                        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapLeft(1) = 41 Then
                            ' Type 41 combines the X of type 31 (right edges meeting) with the Y
                            ' of type 4, and the cabinet sits on top of the anchor.
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXText, ",", ".")) + globalVars.cabParameterList(snapID).cabPosXprop + leftX - (globalVars.cabParameterList(globalVars.cabParameterActive).cabParaWidthprop)
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYText, ",", ".")) - globalVars.cabParameterList(snapID).cabPosYprop + globalVars.cabParameterList(snapID).cabParaDepthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop = -1 * globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZText, ",", ".")) + globalVars.cabParameterList(snapID).cabPosZprop + globalVars.cabParameterList(snapID).cabParaHeightprop

                        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapLeft(1) = 5 Then
                            ' Types 5 to 8 swap the axes: the new Y comes from the anchor's X plus
                            ' leftX, measured back from roomWidth, and the new X from the anchor's
                            ' Y plus cabEndRightLengthprop. Types 5 and 8 also subtract the
                            ' anchor's cabEndRightDepthprop and add the new cabinet's depth inside
                            ' the bracket. Types 5 and 6 align the bottoms; types 7 and 8 align
                            ' the tops.
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop = -(roomWidth - (Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYText, ",", ".")) + globalVars.cabParameterList(snapID).cabPosXprop + leftX - globalVars.cabParameterList(snapID).cabEndRightDepthprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop))
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXText, ",", ".")) + globalVars.cabParameterList(snapID).cabPosYprop + globalVars.cabParameterList(snapID).cabEndRightLengthprop
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZText, ",", ".")) + globalVars.cabParameterList(snapID).cabPosZprop

                        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapLeft(1) = 6 Then
                            ' Type 6 example: roomWidth 4000, anchor X 1000, leftX 600 and typed Y
                            ' 0 give Y = −(4000 − 1600) = −2400. Anchor Y 0 and
                            ' cabEndRightLengthprop 100 give X = 100.
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop = -(roomWidth - (Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYText, ",", ".")) + globalVars.cabParameterList(snapID).cabPosXprop + leftX))
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXText, ",", ".")) + globalVars.cabParameterList(snapID).cabPosYprop + globalVars.cabParameterList(snapID).cabEndRightLengthprop
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZText, ",", ".")) + globalVars.cabParameterList(snapID).cabPosZprop

                        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapLeft(1) = 7 Then
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop = -(roomWidth - (Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYText, ",", ".")) + globalVars.cabParameterList(snapID).cabPosXprop + leftX))
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXText, ",", ".")) + globalVars.cabParameterList(snapID).cabPosYprop + globalVars.cabParameterList(snapID).cabEndRightLengthprop
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZText, ",", ".")) + globalVars.cabParameterList(snapID).cabPosZprop + globalVars.cabParameterList(snapID).cabParaHeightprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabParaHeightprop

                        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapLeft(1) = 8 Then
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop = -(roomWidth - (Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYText, ",", ".")) + globalVars.cabParameterList(snapID).cabPosXprop + leftX - globalVars.cabParameterList(snapID).cabEndRightDepthprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop))
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXText, ",", ".")) + globalVars.cabParameterList(snapID).cabPosYprop + globalVars.cabParameterList(snapID).cabEndRightLengthprop
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZText, ",", ".")) + globalVars.cabParameterList(snapID).cabPosZprop + globalVars.cabParameterList(snapID).cabParaHeightprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabParaHeightprop

                        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapLeft(1) = 101 Then

                            ' Type 101 centres the new cabinet on the anchor's width and sets it
                            ' on top: anchor X 0, leftX 1200 and own width 400 give X 400. Here X
                            ' is offset by the typed Y text and Y by the typed X text, with no
                            ' sign change.
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYText, ",", ".")) + globalVars.cabParameterList(snapID).cabPosXprop + leftX / 2 - globalVars.cabParameterList(globalVars.cabParameterActive).cabParaWidthprop / 2
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXText, ",", ".")) + globalVars.cabParameterList(snapID).cabPosYprop + leftY
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZText, ",", ".")) + globalVars.cabParameterList(snapID).cabPosZprop + globalVars.cabParameterList(snapID).cabParaHeightprop

                        End If
                    End If
                End If
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapRight(0) >= 0 _
                And globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapRight(0) < globalVars.cabParameterActive Then
                ' Right-neighbour placement, reached only when the left link is not usable. The
                ' right link must point to an earlier cabinet, and type code 0 keeps the raw typed
                ' position. The anchor values again come from snapID as resolved above.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapRight(1) <> 0 Then
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapRight(1) = 1 Then
                        ' Type 1 mirrors the left type 1: the new cabinet ends where the anchor
                        ' starts. X = anchor X − own width component − depth difference; at angle
                        ' 0, anchor X 1000, width 400 and equal depths give X = 600.
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXText, ",", ".")) + globalVars.cabParameterList(snapID).cabPosXprop - rightXCab - (leftXDepth - rightXCabDepth)
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYText, ",", ".")) - globalVars.cabParameterList(snapID).cabPosYprop - rightYCab + (leftYDepth - rightYCabDepth)
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop = -1 * globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZText, ",", ".")) + globalVars.cabParameterList(snapID).cabPosZprop

                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapRight(1) = 2 Then
                        ' Type 2 puts X just before the anchor and sets Y to the anchor's Y plus
                        ' the typed Y with no sign change; the bottoms are aligned.
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXText, ",", ".")) + (globalVars.cabParameterList(snapID).cabPosXprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabParaWidthprop)
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYText, ",", ".")) + globalVars.cabParameterList(snapID).cabPosYprop
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZText, ",", ".")) + globalVars.cabParameterList(snapID).cabPosZprop

                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapRight(1) = 3 Then
                        ' Type 3 subtracts the new cabinet's width components from the anchor's X
                        ' and Y and aligns the tops.
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXText, ",", ".")) + globalVars.cabParameterList(snapID).cabPosXprop - rightXCab
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYText, ",", ".")) + globalVars.cabParameterList(snapID).cabPosYprop - rightYCab
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZText, ",", ".")) + globalVars.cabParameterList(snapID).cabPosZprop + globalVars.cabParameterList(snapID).cabParaHeightprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabParaHeightprop

                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapRight(1) = 31 Then
                        'Fehlerquelle 
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXText, ",", ".")) + globalVars.cabParameterList(snapID).cabPosXprop
                        ' Type 31 keeps the anchor's X, shifts Y by the Y component of the
                        ' cabinet's own width and sits on top of the anchor.
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYText, ",", ".")) + globalVars.cabParameterList(snapID).cabPosYprop - rightYCab
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZText, ",", ".")) + globalVars.cabParameterList(snapID).cabPosZprop + globalVars.cabParameterList(snapID).cabParaHeightprop

                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapRight(1) = 4 Then
                        ' Type 4 puts X just before the anchor, sets Y by the depth difference and
                        ' then negates it, and aligns the tops.
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXText, ",", ".")) + (globalVars.cabParameterList(snapID).cabPosXprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabParaWidthprop)
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYText, ",", ".")) - globalVars.cabParameterList(snapID).cabPosYprop + globalVars.cabParameterList(snapID).cabParaDepthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop = -1 * globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZText, ",", ".")) + globalVars.cabParameterList(snapID).cabPosZprop + globalVars.cabParameterList(snapID).cabParaHeightprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabParaHeightprop

                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapRight(1) = 41 Then
                        ' Type 41 uses the anchor's X and the Y of type 4, and places the cabinet
                        ' on top of the anchor.
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXText, ",", ".")) + globalVars.cabParameterList(snapID).cabPosXprop
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYText, ",", ".")) - globalVars.cabParameterList(snapID).cabPosYprop + globalVars.cabParameterList(snapID).cabParaDepthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop = -1 * globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZText, ",", ".")) + globalVars.cabParameterList(snapID).cabPosZprop + globalVars.cabParameterList(snapID).cabParaHeightprop

                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapRight(1) = 5 Then
                        ' Types 5 to 8 measure X back from roomDepth1: X = roomDepth1 − (typed X +
                        ' own width + the anchor's cabEndLeftLengthprop), and types 6 to 8 also
                        ' add the anchor's X inside the bracket. Type 5 takes Y from the anchor's
                        ' X, types 6 to 8 from its Y; types 5 and 7 also add cabEndLeftDepthprop
                        ' and subtract the cabinet's own depth.
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop = (roomDepth1 - (Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXText, ",", ".")) + (globalVars.cabParameterList(globalVars.cabParameterActive).cabParaWidthprop + globalVars.cabParameterList(snapID).cabEndLeftLengthprop)))
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYText, ",", ".")) + globalVars.cabParameterList(snapID).cabPosXprop + globalVars.cabParameterList(snapID).cabEndLeftDepthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop = -1 * globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZText, ",", ".")) + globalVars.cabParameterList(snapID).cabPosZprop

                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapRight(1) = 6 Then
                        ' Type 6 example: roomDepth1 3000, anchor X 500, own width 600, end length
                        ' 0 and typed 0 give X = 3000 − 1100 = 1900.
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop = (roomDepth1 - (Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXText, ",", ".")) + (globalVars.cabParameterList(snapID).cabPosXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabParaWidthprop + globalVars.cabParameterList(snapID).cabEndLeftLengthprop)))
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYText, ",", ".")) - globalVars.cabParameterList(snapID).cabPosYprop
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop = -1 * globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZText, ",", ".")) + globalVars.cabParameterList(snapID).cabPosZprop

                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapRight(1) = 7 Then
                        'fehlerquelle Tür5 an 7 durch Default
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop = (roomDepth1 - (Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXText, ",", ".")) + (globalVars.cabParameterList(snapID).cabPosXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabParaWidthprop + globalVars.cabParameterList(snapID).cabEndLeftLengthprop))) 'Neue Abfragen vorne frisch, hinten vom Default
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYText, ",", ".")) - globalVars.cabParameterList(snapID).cabPosYprop + globalVars.cabParameterList(snapID).cabEndLeftDepthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop = -1 * globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop
                        ' Types 7 and 8 align the tops with the anchor; types 5 and 6 keep the
                        ' bottoms level.
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZText, ",", ".")) + globalVars.cabParameterList(snapID).cabPosZprop + globalVars.cabParameterList(snapID).cabParaHeightprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabParaHeightprop

                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapRight(1) = 8 Then
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop = (roomDepth1 - (Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXText, ",", ".")) + (globalVars.cabParameterList(snapID).cabPosXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabParaWidthprop + globalVars.cabParameterList(snapID).cabEndLeftLengthprop)))
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYText, ",", ".")) - globalVars.cabParameterList(snapID).cabPosYprop
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop = -1 * globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZText, ",", ".")) + globalVars.cabParameterList(snapID).cabPosZprop + globalVars.cabParameterList(snapID).cabParaHeightprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabParaHeightprop

                    End If
                End If

            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapAreaLeftTopFront(0) >= 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapAreaLeftTopFront(0) < globalVars.cabParameterActive Then

                ' Left top-front area link. X is the compartment's X plus its width. Z puts the
                ' cabinet's top at the compartment's top, raised by the partType(1) thickness:
                ' area Z 100, height 700, own height 400 and thickness 19 give Z 419 before the
                ' typed offset.
                snapID = globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapAreaLeftTopFront(0)
                Dim snapIDsub As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapAreaLeftTopFront(1)

                globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXText, ",", ".")) + (globalVars.cabParameterList(snapID).cabAreaList(snapIDsub).posXprop + globalVars.cabParameterList(snapID).cabAreaList(snapIDsub).widthprop)
                globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYText, ",", ".")) - globalVars.cabParameterList(snapID).cabAreaList(snapIDsub).posYprop + globalVars.cabParameterList(snapID).cabParaDepthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop
                ' Y ends up as typed Y + area Y + own depth, without the sign change used in the
                ' neighbour formulas.
                globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYText, ",", ".")) + globalVars.cabParameterList(snapID).cabAreaList(snapIDsub).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop
                globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZText, ",", ".")) + globalVars.cabParameterList(snapID).cabAreaList(snapIDsub).posZprop + globalVars.cabParameterList(snapID).cabAreaList(snapIDsub).heightprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabParaHeightprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(1).partTypeThickness


            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapAreaLeftTopBack(0) >= 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapAreaLeftTopBack(0) < globalVars.cabParameterActive Then

                snapID = globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapAreaLeftTopBack(0)
                Dim snapIDsub As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapAreaLeftTopBack(1)

                ' Left top-back link: like top-front, but X also adds
                ' partType(8).partTypeThicknessGes.
                globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXText, ",", ".")) + (globalVars.cabParameterList(snapID).cabAreaList(snapIDsub).posXprop + globalVars.cabParameterList(snapID).cabAreaList(snapIDsub).widthprop) + globalVars.cabParameterList(globalVars.cabParameterActive).partType(8).partTypeThicknessGes
                globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYText, ",", ".")) - globalVars.cabParameterList(snapID).cabAreaList(snapIDsub).posYprop + globalVars.cabParameterList(snapID).cabParaDepthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop
                ' Y here is the typed Y plus the host cabinet's Y, not the area's Y.
                globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYText, ",", ".")) + globalVars.cabParameterList(snapID).cabPosYprop
                globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZText, ",", ".")) + globalVars.cabParameterList(snapID).cabAreaList(snapIDsub).posZprop + globalVars.cabParameterList(snapID).cabAreaList(snapIDsub).heightprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabParaHeightprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(1).partTypeThickness


            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapAreaRightTopFront(0) >= 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapAreaRightTopFront(0) < globalVars.cabParameterActive Then

                ' Right top-front link: the cabinet ends where the compartment starts, so X = area
                ' X − own width.
                snapID = globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapAreaRightTopFront(0)
                Dim snapIDsub As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapAreaRightTopFront(1)

                ' If the area lists left parts, the thickness of the first one in idLeftprop is
                ' also subtracted: area X 800, width 400 and thickness 19 give X 381. Further
                ' entries are not read.
                If globalVars.cabParameterList(snapID).cabAreaList(snapIDsub).idLeftprop.Count = 0 Then 'anpassen für multiple seitenverbinder

                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXText, ",", ".")) + (globalVars.cabParameterList(snapID).cabAreaList(snapIDsub).posXprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabParaWidthprop)

                Else

                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXText, ",", ".")) + (globalVars.cabParameterList(snapID).cabAreaList(snapIDsub).posXprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabParaWidthprop - globalVars.cabParameterList(snapID).cabPartList(globalVars.cabParameterList(snapID).cabAreaList(snapIDsub).idLeftprop(0)).partThickness)

                End If

                globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYText, ",", ".")) - globalVars.cabParameterList(snapID).cabAreaList(snapIDsub).posYprop + globalVars.cabParameterList(snapID).cabParaDepthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop
                ' Y and Z follow the left top-front rules: area Y plus own depth, and the top
                ' raised by the partType(1) thickness above the compartment.
                globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYText, ",", ".")) + globalVars.cabParameterList(snapID).cabAreaList(snapIDsub).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop
                globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZText, ",", ".")) + globalVars.cabParameterList(snapID).cabAreaList(snapIDsub).posZprop + globalVars.cabParameterList(snapID).cabAreaList(snapIDsub).heightprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabParaHeightprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(1).partTypeThickness


            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapAreaRightTopBack(0) >= 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapAreaRightTopBack(0) < globalVars.cabParameterActive Then

                ' Right top-back link: X as in the top-front case, with Y taken from the host
                ' cabinet's Y and the same top-aligned Z.
                snapID = globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapAreaRightTopBack(0)
                Dim snapIDsub As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapAreaRightTopBack(1)

                If globalVars.cabParameterList(snapID).cabAreaList(snapIDsub).idLeftprop.Count = 0 Then 'anpassen für multiple seitenverbinder

                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXText, ",", ".")) + (globalVars.cabParameterList(snapID).cabAreaList(snapIDsub).posXprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabParaWidthprop)

                Else

                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXText, ",", ".")) + (globalVars.cabParameterList(snapID).cabAreaList(snapIDsub).posXprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabParaWidthprop - globalVars.cabParameterList(snapID).cabPartList(globalVars.cabParameterList(snapID).cabAreaList(snapIDsub).idLeftprop(0)).partThickness)

                End If

                globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYText, ",", ".")) - globalVars.cabParameterList(snapID).cabAreaList(snapIDsub).posYprop + globalVars.cabParameterList(snapID).cabParaDepthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop
                globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYText, ",", ".")) + globalVars.cabParameterList(snapID).cabPosYprop
                globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZText, ",", ".")) + globalVars.cabParameterList(snapID).cabAreaList(snapIDsub).posZprop + globalVars.cabParameterList(snapID).cabAreaList(snapIDsub).heightprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabParaHeightprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(1).partTypeThickness

            End If

        End If


    End Sub


End Class
