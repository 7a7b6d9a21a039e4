' Computes the price of one part from the positional entries of globalVars.cabPricingList, and
' writes each surcharge into the part's partListArray as text of the form "amount (price x
' quantity)". calcPricePart starts from a flat base price and adds perimeter and area charges,
' angled cuts, edges, drillings, grooves, double-sided machining and shape surcharges. It then
' applies percentage entries to the parts price and the hardware price. The hardware price comes
' in through slot 22, and a final branch on partType, entries 16 and 17 and slot 55 decides which
' of these sums is returned. Besides changing the part, each call changes shared counters in
' globalVars.priceDV and reads settings through INI.Lesen and the active parameter set.
Imports System.Runtime.InteropServices
Imports devDept.Eyeshot
Imports devDept.Graphics
Imports devDept.Geometry
Imports netDxf
Imports netDxf.Header
Imports netDxf.Tables
Imports netDxf.Blocks
Imports netDxf.Entities
Imports ccRemote.Utility.License
Imports Devcomponents.Dotnetbar
Imports System.Drawing.Imaging


Partial Public Class TelteDex2017

    Inherits DevComponents.DotNetBar.Metro.MetroForm
    ''' <summary>
    ''' Returns the rounded price of cabPart and, as a side effect, rewrites many partListArray
    ''' slots. Every price is read from globalVars.cabPricingList by position, so the meaning of
    ''' each index depends on that list's order. Slot 22 must already hold the hardware price when
    ''' the call starts.
    ''' </summary>
    Private Function calcPricePart(cabPart As cabParts) As Double

        Dim preisTeile As Double
        ' In these modes slots 22 and 23 become "---". Val of that text is 0, so the hardware
        ' price read next starts at zero.
        If globalVars.startPelraTo = False And (globalVars.goOnly Or globalVars.noPrint Or globalVars.noOPT) And globalVars.isPointsVersion = False Then
            cabPart.partListArray(23) = "---"
            cabPart.partListArray(22) = "---"
        End If
        preisTeile = 0
        ' Val reads only the leading number and accepts only a period as decimal point, so commas
        ' are turned into periods first. "12,50" gives 12.5, while empty text gives 0.
        Dim preisHardware As Double = Val(Replace(cabPart.partListArray(22), ",", "."))
        Dim kundenAufschlag As Double = Val(INI.Lesen("PelraTo", "CustomerAdd", globalVars.iniTelteDex))

        ' These slots are reset because several are later updated as Val(old slot) + amount.
        ' Without the reset, a second call on the same part would stack its surcharges onto the
        ' previous result.
        cabPart.partListArray(75) = "0"
        cabPart.partListArray(76) = "0"
        cabPart.partListArray(77) = "0"
        cabPart.partListArray(78) = "0"
        cabPart.partListArray(79) = "0"
        cabPart.partListArray(80) = "0"
        cabPart.partListArray(81) = "0"
        cabPart.partListArray(82) = "0"
        cabPart.partListArray(83) = "0"
        cabPart.partListArray(84) = "0"
        cabPart.partListArray(85) = "0"
        cabPart.partListArray(86) = "0"
        cabPart.partListArray(87) = "0"
        cabPart.partListArray(88) = "0"
        cabPart.partListArray(89) = "0"
        cabPart.partListArray(90) = "0"
        cabPart.partListArray(96) = "0"
        cabPart.partListArray(108) = "0"
        cabPart.partListArray(109) = "0"
        cabPart.partListArray(110) = "0"


        ' Slot 120 holds two amounts joined by a slash, the same shape as the string built in the
        ' startPelraTo half-hole step.
        cabPart.partListArray(120) = "0/0"

        ' Entry 0 is a flat base price, charged once per part.
        preisTeile = Val(Replace(globalVars.cabPricingList(0).pricePrice, ",", "."))
        cabPart.partListArray(76) = " (" & globalVars.cabPricingList(0).pricePrice & "x1)"

        ' With 18 or fewer entries only the perimeter charge applies: entry 10 times (2*partLength
        ' + 2*partWidth)/1000. Example: a 600 by 400 part gives 2, and an entry 10 of "1,5" adds
        ' 3, recorded as "3 (1,5x2)". Because & binds looser than +, the sum is computed before
        ' the text is appended.
        If globalVars.cabPricingList.Count <= 18 Then
            'Basisfläche
            cabPart.partListArray(86) = Val(Replace(cabPart.partListArray(86), ",", ".")) +
             2 * cabPart.partLength / 1000 * Val(Replace(globalVars.cabPricingList(10).pricePrice, ",", ".")) +
             2 * cabPart.partWidth / 1000 * Val(Replace(globalVars.cabPricingList(10).pricePrice, ",", ".")) &
             " (" & globalVars.cabPricingList(10).pricePrice & "x" & (2 * cabPart.partLength / 1000 + 2 * cabPart.partWidth / 1000) & ")"
            preisTeile = preisTeile + 2 * cabPart.partLength / 1000 * Val(Replace(globalVars.cabPricingList(10).pricePrice, ",", ".")) +
             2 * cabPart.partWidth / 1000 * Val(Replace(globalVars.cabPricingList(10).pricePrice, ",", "."))
        Else
            ' A positive entry 18 adds area pricing on top of the perimeter charge.
            If cabMath.valFromString(globalVars.cabPricingList(18).pricePrice) > 0 Then
                cabPart.partListArray(86) = Val(Replace(cabPart.partListArray(86), ",", ".")) +
                         2 * cabPart.partLength / 1000 * Val(Replace(globalVars.cabPricingList(10).pricePrice, ",", ".")) +
                         2 * cabPart.partWidth / 1000 * Val(Replace(globalVars.cabPricingList(10).pricePrice, ",", ".")) &
                         " (" & globalVars.cabPricingList(10).pricePrice & "x" & (2 * cabPart.partLength / 1000 + 2 * cabPart.partWidth / 1000) & ")"
                ' When slot 55 is "3", the perimeter amount is still shown in slot 86 but is not
                ' added to the price.
                If cabPart.partListArray(55) <> "3" Then
                    preisTeile = preisTeile + 2 * cabPart.partLength / 1000 * Val(Replace(globalVars.cabPricingList(10).pricePrice, ",", ".")) +
                        2 * cabPart.partWidth / 1000 * Val(Replace(globalVars.cabPricingList(10).pricePrice, ",", "."))
                End If
                Dim einzelboden As Boolean = False
                If cabPart.partPolygonBottom IsNot Nothing Then
                    ' einzelboden needs a bottom polygon with more than five points and one of the
                    ' four bottom part names. A Nothing polygon leaves it False.
                    If cabPart.partPolygonBottom.Count > 5 And (cabPart.partName = cabConstants.nameBodenOben Or cabPart.partName = cabConstants.nameBodenUnten Or cabPart.partName = cabConstants.nameZwischenBoden Or cabPart.partName = cabConstants.nameFachBoden) Then
                        einzelboden = True
                    End If

                End If

                ' The area charge is partWidth/1000 * partLength/1000 times entry 18. For example,
                ' 600 by 400 gives 0.24 times entry 18. It is likewise left out of the price when
                ' slot 55 is "3".
                cabPart.partListArray(108) = Val(Replace(cabPart.partListArray(108), ",", ".")) +
                       cabPart.partWidth / 1000 * cabPart.partLength / 1000 * Val(Replace(globalVars.cabPricingList(18).pricePrice, ",", ".")) &
                       " (" & globalVars.cabPricingList(18).pricePrice & "x" & (cabPart.partWidth / 1000 * cabPart.partLength / 1000) & ")"

                If cabPart.partListArray(55) <> "3" Then
                    preisTeile = preisTeile +
                        cabPart.partWidth / 1000 * cabPart.partLength / 1000 * Val(Replace(globalVars.cabPricingList(18).pricePrice, ",", "."))

                End If
                ' For an einzelboden part, entry 19 is added once when its parent area index is 0
                ' or 1 and the left end setting of the active parameter set is 6. Otherwise it is
                ' added when the index is 0 or cabParaNoVDprop + 1 and the right end setting is 6.
                ' The ElseIf limits a part that matches both sides to one charge.
                If einzelboden And cabPart.idParentAreaprop <= 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftprop = 6 Then
                    cabPart.partListArray(109) = Val(Replace(cabPart.partListArray(109), ",", ".")) + Val(Replace(globalVars.cabPricingList(19).pricePrice, ",", ".")) & " (" & globalVars.cabPricingList(19).pricePrice & "x" & (1) & ")"
                    preisTeile = preisTeile + Val(Replace(globalVars.cabPricingList(19).pricePrice, ",", "."))
                ElseIf einzelboden And (cabPart.idParentAreaprop = 0 Or cabPart.idParentAreaprop = globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoVDprop + 1) And globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightprop = 6 Then
                    cabPart.partListArray(109) = Val(Replace(cabPart.partListArray(109), ",", ".")) + Val(Replace(globalVars.cabPricingList(19).pricePrice, ",", ".")) & " (" & globalVars.cabPricingList(19).pricePrice & "x" & (1) & ")"
                    preisTeile = preisTeile + Val(Replace(globalVars.cabPricingList(19).pricePrice, ",", "."))
                End If
                ' The same test for end setting 5 charges entry 20 into slot 110. It is
                ' independent of the block above, so a part with index 0, left end 6 and right end
                ' 5 pays both entries 19 and 20.
                If einzelboden And cabPart.idParentAreaprop <= 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftprop = 5 Then
                    cabPart.partListArray(110) = Val(Replace(cabPart.partListArray(110), ",", ".")) + Val(Replace(globalVars.cabPricingList(20).pricePrice, ",", ".")) & " (" & globalVars.cabPricingList(20).pricePrice & "x" & (1) & ")"
                    preisTeile = preisTeile + Val(Replace(globalVars.cabPricingList(20).pricePrice, ",", "."))
                ElseIf einzelboden And (cabPart.idParentAreaprop = 0 Or cabPart.idParentAreaprop = globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoVDprop + 1) And globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightprop = 5 Then
                    cabPart.partListArray(110) = Val(Replace(cabPart.partListArray(110), ",", ".")) + Val(Replace(globalVars.cabPricingList(20).pricePrice, ",", ".")) & " (" & globalVars.cabPricingList(20).pricePrice & "x" & (1) & ")"
                    preisTeile = preisTeile + Val(Replace(globalVars.cabPricingList(20).pricePrice, ",", "."))
                End If
            Else
                ' This branch is reached with more than 18 entries but a non-positive entry 18.
                ' The perimeter charge is applied as in the short list, and slot 55 does not
                ' exempt it here.
                If cabMath.valFromString(globalVars.cabPricingList(18).pricePrice) <= 0 Then

                    'Basisfläche
                    cabPart.partListArray(86) = Val(Replace(cabPart.partListArray(86), ",", ".")) +
                2 * cabPart.partLength / 1000 * Val(Replace(globalVars.cabPricingList(10).pricePrice, ",", ".")) +
                2 * cabPart.partWidth / 1000 * Val(Replace(globalVars.cabPricingList(10).pricePrice, ",", ".")) &
                " (" & globalVars.cabPricingList(10).pricePrice & "x" & (2 * cabPart.partLength / 1000 + 2 * cabPart.partWidth / 1000) & ")"
                    preisTeile = preisTeile + 2 * cabPart.partLength / 1000 * Val(Replace(globalVars.cabPricingList(10).pricePrice, ",", ".")) +
                2 * cabPart.partWidth / 1000 * Val(Replace(globalVars.cabPricingList(10).pricePrice, ",", "."))
                End If
            End If

        End If
        If cabPart.partName = cabConstants.nameFrontBlende Then
            preisTeile = preisTeile
        End If

        'Aufpreise Sonderkanten
        Dim anzAngle As Integer = 0
        Dim anzAngleRed As Integer = 0
        ' Math.Abs makes -45 and 45 both count as reduced cuts, while any other nonzero angle
        ' counts as a normal cut. Each of the four sides counts at most once.
        If cabPart.angleBackprop <> 0 Then
            If Math.Abs(cabPart.angleBackprop) <> 45 Then
                anzAngle += 1
            Else
                anzAngleRed += 1
            End If
        End If
        If cabPart.angleFrontprop <> 0 Then
            If Math.Abs(cabPart.angleFrontprop) <> 45 Then
                anzAngle += 1
            Else
                anzAngleRed += 1
            End If
        End If
        If cabPart.angleLeftprop <> 0 Then
            If Math.Abs(cabPart.angleLeftprop) <> 45 Then
                anzAngle += 1
            Else
                anzAngleRed += 1
            End If
        End If

        If cabPart.angleRightprop <> 0 Then
            If Math.Abs(cabPart.angleRightprop) <> 45 Then
                anzAngle += 1
            Else
                anzAngleRed += 1
            End If
        End If
        ' With startPelraTo the 45 degree cuts are priced at entry 19 and the others at entry 2.
        ' Example: one 30 degree and two 45 degree cuts give 1 x entry 2 plus 2 x entry 19;
        ' without startPelraTo all three go at entry 2.
        If globalVars.startPelraTo Then
            ' If a conversion in this block throws, the exception is ignored: no angle amount is
            ' added, and slots 78 and 109 keep their earlier text. Slot 109 is assigned here, not
            ' accumulated, so afterwards it shows only the angle amount, while any earlier entry
            ' 19 charge stays in preisTeile.
            Try

                preisTeile = preisTeile + anzAngle * CDbl(globalVars.cabPricingList(2).pricePrice) + anzAngleRed * globalVars.cabPricingList(19).pricePrice
                cabPart.partListArray(78) = (anzAngle * CDbl(globalVars.cabPricingList(2).pricePrice)) & " (" & globalVars.cabPricingList(2).pricePrice & "x" & anzAngle & ")"
                cabPart.partListArray(109) = (anzAngleRed * CDbl(globalVars.cabPricingList(19).pricePrice)) & " (" & globalVars.cabPricingList(19).pricePrice & "x" & anzAngleRed & ")"
            Catch ex As Exception

            End Try
        Else
            ' Without startPelraTo, the 45 degree cuts join the normal count and all cuts are
            ' charged at entry 2.
            anzAngle = anzAngle + anzAngleRed
            preisTeile = preisTeile + anzAngle * CDbl(globalVars.cabPricingList(2).pricePrice)
            cabPart.partListArray(78) = (anzAngle * CDbl(globalVars.cabPricingList(2).pricePrice)) & " (" & globalVars.cabPricingList(2).pricePrice & "x" & (anzAngle) & ")"
        End If

        'Aufpreise Mixkanten
        Dim preisVE As Double = Val(globalVars.iniAddLengthEdge)
        ' kante2 counts edged sides, and kante2L sums their lengths plus the preisVE allowance,
        ' each divided by 1000. Front and back use partLength; right and left use partWidth and
        ' also need slot 9 or slot 15 to be non-empty. Example: a 600 by 400 part with preisVE 20
        ' and front, back and right edges gives kante2 = 3 and kante2L = 0.62 + 0.62 + 0.42 =
        ' 1.66.
        Dim kante2 As Double = 0
        Dim kante2L As Double = 0
        If cabPart.edgeFrontprop IsNot Nothing Then
            If cabPart.edgeFrontprop <> "" Then
                kante2 = kante2 + 1
                kante2L = kante2L + (cabPart.partLength + preisVE) / 1000
            End If
        End If
        If cabPart.edgeBackprop IsNot Nothing Then
            If cabPart.edgeBackprop <> "" Then
                kante2 = kante2 + 1
                kante2L = kante2L + (cabPart.partLength + preisVE) / 1000
            End If
        End If
        If cabPart.edgeRightprop IsNot Nothing Then
            If cabPart.edgeRightprop <> "" And cabPart.partListArray(9) <> "" Then
                kante2 = kante2 + 1
                kante2L = kante2L + (cabPart.partWidth + preisVE) / 1000
            End If
        End If
        If cabPart.edgeLeftprop IsNot Nothing Then
            If cabPart.edgeLeftprop <> "" And cabPart.partListArray(15) <> "" Then
                kante2 = kante2 + 1
                kante2L = kante2L + (cabPart.partWidth + preisVE) / 1000
            End If
        End If

        ' Edges are charged twice: once per edge from entry 6, and once per summed length from
        ' entry 11.
        preisTeile = preisTeile + kante2 * Val(Replace(globalVars.cabPricingList(6).pricePrice, ",", "."))
        cabPart.partListArray(82) = (kante2 * Val(Replace(globalVars.cabPricingList(6).pricePrice, ",", "."))) & " (" & globalVars.cabPricingList(6).pricePrice & "x" & kante2 & ")"
        preisTeile = preisTeile + kante2L * Val(Replace(globalVars.cabPricingList(11).pricePrice, ",", "."))
        cabPart.partListArray(87) = (kante2L * Val(Replace(globalVars.cabPricingList(11).pricePrice, ",", "."))) & " (" & globalVars.cabPricingList(11).pricePrice & "x" & (kante2L) & ")"

        'Aufpreise Bohrungen
        Dim anzDrillFront As Integer = 0
        Dim anzDrillBack As Integer = 0
        Dim anzDrillDV As Integer = 0
        Dim anzDrillRef As Integer = 0
        Dim anzLocatingHole As Integer = 0

        ' A drilling repeated more than once adds its repeat count to anzDrillDV; any other
        ' drilling adds one to anzDrillRef. Example: a row repeated 4 times plus a single hole
        ' gives 4 and 1.
        For Each doppelDrilling As cabParts.Drilling In cabPart.partDrillings
            If doppelDrilling.drillRepeatZ > 1 Then
                anzDrillDV = anzDrillDV + doppelDrilling.drillRepeatZ
            Else
                anzDrillRef += 1
            End If
            ' Face codes 1000 and 1001 only set flags, so many drillings on one face still count
            ' once. The groove loop sets the same flags, and both flags together trigger the entry
            ' 3 charge below.
            If doppelDrilling.drillFace = 1000 Then
                anzDrillFront = 1
            ElseIf doppelDrilling.drillFace = 1001 Then
                anzDrillBack = 1
            End If
            ' UCase makes the pattern name match case-insensitive. A drilling counts as a locating
            ' hole only when its diameter is strictly greater than diaVerticalClamexHole, whatever
            ' its pattern or type.
            If (UCase(doppelDrilling.drillPatternName).Contains("CLAMEX") Or UCase(doppelDrilling.drillPatternName).Contains("TENSO") Or UCase(doppelDrilling.drillPatternName).Contains("BISCO") Or doppelDrilling.drillType = 1 Or doppelDrilling.drillType = 2) And doppelDrilling.drillDiameter > globalVars.diaVerticalClamexHole Then
                anzLocatingHole += 1
            End If

        Next


        ' Each count is multiplied by its entry, converted with CDbl: repeated holes by entry 7,
        ' single holes by entry 8 and locating holes by entry 15.
        preisTeile = preisTeile + anzDrillDV * CDbl(globalVars.cabPricingList(7).pricePrice)
        cabPart.partListArray(83) = (anzDrillDV * CDbl(globalVars.cabPricingList(7).pricePrice)) & " (" & globalVars.cabPricingList(7).pricePrice & "x" & anzDrillDV & ")"
        preisTeile = preisTeile + anzDrillRef * CDbl(globalVars.cabPricingList(8).pricePrice)
        cabPart.partListArray(84) = (anzDrillRef * CDbl(globalVars.cabPricingList(8).pricePrice)) & " (" & globalVars.cabPricingList(8).pricePrice & "x" & anzDrillRef & ")"
        preisTeile = preisTeile + anzLocatingHole * CDbl(globalVars.cabPricingList(15).pricePrice)
        cabPart.partListArray(75) = (anzLocatingHole * CDbl(globalVars.cabPricingList(15).pricePrice)) & " (" & globalVars.cabPricingList(15).pricePrice & "x" & anzLocatingHole & ")"

        'Aufpreise Nuten
        Dim anzGroove As Integer = 0
        Dim grooveLength As Double = 0
        ' Each groove adds one to anzGroove and grooveLength/1000 to the length shown in slot 85.
        ' The priced length, however, is the larger of the two coordinate spans in the plane
        ' chosen by partOrientation, divided by 1000. Example: an XY part with spans 500 and 8
        ' adds 0.5 times entry 9. An orientation outside the six listed adds no length charge.
        For Each intGroove As cabParts.Groove In cabPart.partGrooves
            anzGroove += 1
            grooveLength += (intGroove.grooveLength) / 1000
            If cabPart.partOrientation = "XY" Or cabPart.partOrientation = "YX" Then
                preisTeile = preisTeile + globalVars.cabPricingList(9).pricePrice * cabMath.maxWert(Math.Abs(intGroove.groovePosY1 - intGroove.groovePosY), Math.Abs(intGroove.groovePosX1 - intGroove.groovePosX)) / 1000
            ElseIf cabPart.partOrientation = "XZ" Or cabPart.partOrientation = "ZX" Then
                preisTeile = preisTeile + globalVars.cabPricingList(9).pricePrice * cabMath.maxWert(Math.Abs(intGroove.groovePosY1 - intGroove.groovePosY), Math.Abs(intGroove.groovePosZ1 - intGroove.groovePosZ)) / 1000
            ElseIf cabPart.partOrientation = "YZ" Or cabPart.partOrientation = "ZY" Then
                preisTeile = preisTeile + globalVars.cabPricingList(9).pricePrice * cabMath.maxWert(Math.Abs(intGroove.groovePosX1 - intGroove.groovePosX), Math.Abs(intGroove.groovePosZ1 - intGroove.groovePosZ)) / 1000
            End If
            ' A groove direction z of 1 sets the back flag and -1 sets the front flag, feeding the
            ' same double-sided test as the drillings.
            If intGroove.grooveDirection.z = 1 Then
                anzDrillBack = 1
            ElseIf intGroove.grooveDirection.z = -1 Then
                anzDrillFront = 1
            End If
        Next
        ' Slot 85 shows the summed grooveLength times entry 9, so it can differ from the
        ' span-based amount added in the loop.
        preisTeile = preisTeile + anzGroove * CDbl(globalVars.cabPricingList(1).pricePrice)
        cabPart.partListArray(77) = (anzGroove * CDbl(globalVars.cabPricingList(1).pricePrice)) & " (" & globalVars.cabPricingList(1).pricePrice & "x" & anzGroove & ")"
        cabPart.partListArray(85) = (grooveLength * globalVars.cabPricingList(9).pricePrice) & " (" & globalVars.cabPricingList(9).pricePrice & "x" & grooveLength & ")"

        ' This changes shared state: each call with partType below 990 adds one to the active
        ' set's dv_platte_stk_eben counter, so pricing the same part twice counts it twice.
        If cabPart.partType < 990 Then
            globalVars.priceDV(globalVars.cabParameterActive).dv_platte_stk_eben.valueDV = globalVars.priceDV(globalVars.cabParameterActive).dv_platte_stk_eben.valueDV + 1
        End If


        ' If both faces are machined, or slot 49 is already "1", entry 3 is added once and
        ' dv_mittelseite_stk is incremented. Slot 49 is then set to "1", so a later call on this
        ' part charges entry 3 again even without the flags.
        If cabPart.partListArray(49) = "1" Or (anzDrillFront = 1 And anzDrillBack = 1) Then
            preisTeile = preisTeile + globalVars.cabPricingList(3).pricePrice
            cabPart.partListArray(79) = (1 * globalVars.cabPricingList(3).pricePrice) & " (" & globalVars.cabPricingList(3).pricePrice & "x1)"
            globalVars.priceDV(globalVars.cabParameterActive).dv_mittelseite_stk.valueDV = globalVars.priceDV(globalVars.cabParameterActive).dv_mittelseite_stk.valueDV + 1
            cabPart.partListArray(49) = "1"
        Else
            preisTeile = preisTeile + 0
            cabPart.partListArray(79) = (0 * globalVars.cabPricingList(3).pricePrice) & " (" & globalVars.cabPricingList(3).pricePrice & "x0)"
        End If
        If cabPart.partPolygonBottom IsNot Nothing Then
            ' A startPelraTo part whose slot 1 equals nameRW and whose bottom polygon has exactly
            ' 9 points gets no shape surcharge.
            If Not (globalVars.startPelraTo And cabPart.partListArray(1) = cabConstants.nameRW And cabPart.partPolygonBottom.Count = 9) Then
                ' A shaped part (more than five polygon points, or partNonRectangular = 1) pays
                ' entry 4 into slot 80 when it has a front edge, and entry 5 into slot 81
                ' otherwise. VB's = treats a Nothing edgeFrontprop like "", so such a part takes
                ' the entry 5 path.
                If (cabPart.partPolygonBottom.Count > 5 Or cabPart.partNonRectangular = 1) And cabPart.edgeFrontprop <> "" Then
                    preisTeile = preisTeile + globalVars.cabPricingList(4).pricePrice
                    cabPart.partListArray(80) = Val(Replace(cabPart.partListArray(80), ",", ".")) + globalVars.cabPricingList(4).pricePrice & " (" & globalVars.cabPricingList(4).pricePrice & "x1)"
                ElseIf (cabPart.partPolygonBottom.Count > 5 Or cabPart.partNonRectangular = 1) And cabPart.edgeFrontprop = "" Then
                    preisTeile = preisTeile + globalVars.cabPricingList(5).pricePrice
                    cabPart.partListArray(81) = Val(Replace(cabPart.partListArray(81), ",", ".")) + globalVars.cabPricingList(5).pricePrice & " (" & globalVars.cabPricingList(5).pricePrice & "x1)"
                End If
            End If
        End If

        'Aufpreise Prozent1 (Werkstoffe)
        cabPart.partListArray(88) =
            Val(Replace(cabPart.partListArray(88), ",", ".")) +
            preisTeile * (0 / 100 + globalVars.cabPricingList(12).pricePrice / 100) &
            " (" & globalVars.cabPricingList(12).pricePrice & "x" & preisTeile & ")"


        'Preis Fremdzukauf / Arbeitsstunden / Hardware
        preisTeile = preisTeile + preisTeile * (0 / 100 + globalVars.cabPricingList(12).pricePrice / 100)
        ' At this point preisTeile already includes the entry 12 percentage shown in slot 88. For
        ' example, 50 with entry 12 at 10 gives slot 88 "5 (10x50)" and preisTeile 55. Slot 89
        ' shows the entry 13 percentage of the hardware price.
        cabPart.partListArray(89) =
            Val(Replace(cabPart.partListArray(89), ",", ".")) +
            preisHardware * (0 / 100 + globalVars.cabPricingList(13).pricePrice / 100) &
            " (" & globalVars.cabPricingList(13).pricePrice & "x" & preisHardware & ")"

        Dim pricePart As Double

        ' The hardware percentage is applied for every partType except 998, unless
        ' iniGeneralCostHW is "1". For 998, slot 89 is rewritten further down anyway.
        If cabPart.partType <> 998 Or globalVars.iniGeneralCostHW = "1" Then
            preisHardware = preisHardware + preisHardware * (0 / 100 + globalVars.cabPricingList(13).pricePrice / 100)
        End If

        'Aufschlagpreis Blendstifte
        Dim halfHoles As Integer = 0
        ' With startPelraTo, every bottom polygon point whose r is greater than 0 counts as a half
        ' hole.
        If globalVars.startPelraTo And cabPart.partPolygonBottom IsNot Nothing Then
            For i = 0 To cabPart.partPolygonBottom.Count - 1
                If cabPart.partPolygonBottom(i).r > 0 Then
                    halfHoles += 1
                End If
            Next
            ' The count guard covers the reads of entries 21 and 22. Entry 21 is a flat amount,
            ' and entry 22 is charged per half hole times (partWidth + partLength)/1000. Example:
            ' 2 half holes on a 400 by 600 part with entry 22 at 3 give 3*2*1 = 6. Both amounts go
            ' into the hardware price, slot 120 shows them as "flat/variable", and the entry 4
            ' amount is taken off preisTeile.
            If halfHoles > 0 And globalVars.cabPricingList.Count > 22 Then

                Dim Blendstift As Double = globalVars.cabPricingList(21).pricePrice
                Dim Blendstift2 As Double = globalVars.cabPricingList(22).pricePrice * halfHoles * ((cabPart.partWidth + cabPart.partLength) / 1000)
                cabPart.partListArray(120) = Blendstift.ToString & "/" & Blendstift2.ToString
                preisHardware = preisHardware + Blendstift + Blendstift2
                preisTeile -= globalVars.cabPricingList(4).pricePrice
            End If
        End If

        'Preis Zubehör AufpreisFormat
        cabPart.partListArray(90) =
            Val(Replace(cabPart.partListArray(90), ",", ".")) +
            (preisTeile + preisHardware) * (0 / 100 + globalVars.cabPricingList(14).pricePrice / 100) &
            " (" & globalVars.cabPricingList(14).pricePrice & "x" & (preisTeile + preisHardware) & ")"

        ' Slot 23 keeps the parts price rounded to two places. Slot 96 adds the hardware price and
        ' the value cabMath.valFromString returns for slot 90, which holds the entry 14 percentage
        ' of parts plus hardware.
        cabPart.partListArray(23) = Math.Round(preisTeile, 2).ToString
        cabPart.partListArray(96) = Math.Round(preisTeile + preisHardware + cabMath.valFromString(cabPart.partListArray(90)), 2).ToString

        ' Only parts with partType below 990 copy their remark into slot 106.
        If cabPart.partType < 990 Then
            cabPart.partListArray(106) = cabPart.partRemark
        End If

        ' With the ClothesRailOff setting, a partType 18 part is zeroed in its price slots and in
        ' both local prices. If the active set has a positive panelPricePerUnit for that type,
        ' slot 96 becomes partWidth/1000 times that value; for example, 800 and 12.5 give 10.
        If INI.Lesen("Partlist", "ClothesRailOff", globalVars.iniTelteDex) = "1" And cabPart.partType = 18 Then
            preisTeile = 0
            preisHardware = 0
            cabPart.partListArray(88) = "0"
            cabPart.partListArray(89) = "0"
            cabPart.partListArray(90) = "0"
            cabPart.partListArray(96) = "0"
            cabPart.partListArray(23) = "0"
            cabPart.partListArray(22) = "0"
            If globalVars.cabParameterList(globalVars.cabParameterActive).partType(18).partTypePanel.panelPricePerUnit > 0 Then
                cabPart.partListArray(96) = cabPart.partWidth / 1000 * globalVars.cabParameterList(globalVars.cabParameterActive).partType(18).partTypePanel.panelPricePerUnit
            End If

        End If
        ' A positive entry 16 or 17 switches the result to the hardware-based formula below. Lists
        ' with 17 or fewer entries keep the default.
        Dim getOSNCbitmuster As Boolean = True
        If globalVars.cabPricingList.Count > 17 Then
            If globalVars.cabPricingList(16).pricePrice > 0 Or globalVars.cabPricingList(17).pricePrice > 0 Then
                getOSNCbitmuster = False
            End If

        End If

        ' The final formula is chosen in order, and the first match wins. partType 998 is priced
        ' from hardware alone: slots 89 and 90 both get the entry 14 percentage of the hardware
        ' price, and slots 22 and 23 both get the hardware price.
        If cabPart.partType = 998 Then
            cabPart.partListArray(88) = "0"
            cabPart.partListArray(89) = Math.Round(preisHardware * (0 / 100 + globalVars.cabPricingList(14).pricePrice / 100), 2).ToString
            cabPart.partListArray(90) = Math.Round(preisHardware * (0 / 100 + globalVars.cabPricingList(14).pricePrice / 100), 2).ToString
            cabPart.partListArray(96) = Math.Round(preisHardware + cabMath.valFromString(cabPart.partListArray(90)), 2).ToString
            cabPart.partListArray(23) = Math.Round(preisHardware, 2).ToString
            cabPart.partListArray(22) = Math.Round(preisHardware, 2).ToString
            pricePart = Math.Round(preisHardware + cabMath.valFromString(cabPart.partListArray(90)), 2)
        ElseIf Not getOSNCbitmuster Then
            ' Here the returned price is the hardware price plus its entry 16 percentage.
            ' preisTeile is left out, although slot 96 still holds the total built above.
            cabPart.partListArray(103) = generateHHOSBitmuster(cabPart)
            pricePart = Math.Round((preisHardware + preisHardware * (globalVars.cabPricingList(16).pricePrice / 100)), 2)
        ElseIf (cabPart.partListArray(55) = "3" Or cabPart.partListArray(55) = "4") And globalVars.startPelraTo Then
            preisTeile = 0
            preisHardware = Val(Replace(cabPart.partListArray(22), ",", "."))
            preisHardware = preisHardware + preisHardware * (0 / 100 + globalVars.cabPricingList(13).pricePrice / 100)
            Dim sektorprice As Double = (preisTeile + preisHardware) * (1 + globalVars.cabPricingList(14).pricePrice / 100)
            cabPart.partListArray(90) = sektorprice & " (" & globalVars.cabPricingList(14).pricePrice & "x" & (preisTeile + preisHardware) & ")"
            pricePart = Math.Round(sektorprice, 2)
        Else

            ' By default, slot 103 gets the result of generateHHOSBitmuster, and the price is
            ' parts plus hardware plus the slot 90 surcharge. This matches slot 96 unless the
            ' ClothesRailOff step rewrote it. The 998 branch and the slot 55 branch leave slot 103
            ' unchanged.
            cabPart.partListArray(103) = generateHHOSBitmuster(cabPart)
            pricePart = Math.Round(preisTeile + preisHardware + cabMath.valFromString(cabPart.partListArray(90)), 2)
        End If

        ' Callers should take the price from this value, since in the non-default branches it need
        ' not equal slot 96.
        Return pricePart

    End Function

End Class
