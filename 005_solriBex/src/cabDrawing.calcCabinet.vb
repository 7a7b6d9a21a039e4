' Turns the active cabinet's outer size and its parameter entry into a tree of interior areas,
' then hands the result to drawCabinet. It first settles the plinth, trim, top and bottom heights
' and derives the main inner box. For end types 5 or 6 it also derives the boxes of the left and
' right corner regions, and it shifts every box by the cabinet position. The main box is
' registered as the first area and split level by level through the CalccabAreas* and
' CalccabInteriorAreas* routines, which grow cabParameterList(cabParameterActive).cabAreaList;
' noDividersprop selects each next level, and step1String keeps an area from being split
' vertically again. Front extents and gaps of the areas are then adjusted, corner areas for end
' type 5 are built the same way, and drawCabinet runs last.
Imports System.Reflection
Imports System.Math
Imports devDept.Eyeshot.Entities
Imports RestSharp.Extensions
Partial Module cabDrawing

    ''' <summary>
    ''' Works out the interior boxes of the active cabinet and then calls drawCabinet. It writes
    ''' globals and changes the active parameter entry: plinth height, top and bottom thickness
    ''' under startPelraTo, and default corner lengths. Corner areas are added only for end type 5,
    ''' while end types 5 and 6 both reshape the main area.
    ''' </summary>
    Public Sub calcCabinet(cabL As Double, cabH As Double, cabD As Double, msC As Integer, zbDivision As String,
                           hFirst As Boolean, slSZ As Double, slA As Double)

        ' i is the counter shared by every For loop below, including the ones in the corner-area
        ' sections.
        Dim i As Integer
        ' The global area counter is reset here and set to 1 just before the main area is
        ' registered.
        globalVars.idCAc = 0
        Dim startMiddles As Integer = 0
        ' These globals keep the outer size passed in by the caller, not the inner box computed
        ' further down.
        globalVars.cabHeight = cabH
        globalVars.cabWidth = cabL
        globalVars.cabDepth = cabD

        ' Val gives 0 for text that does not start with a number, so only text with a negative
        ' leading number becomes "0"; any other text reaches CalccabAreasMainVerticalsMiddle
        ' unchanged.
        If Val(zbDivision) < 0 Then
            zbDivision = "0"
        End If

        Dim cabPlinthHeightGes As Double
        ' cabPlinthHeightGes is the plinth height added under the inner bottom; it starts from the
        ' stored plinth height and is then corrected by plinth type.
        cabPlinthHeightGes = cabParameterList(cabParameterActive).cabPlinthHeight

        ' Type 0 without legs gives no plinth height. For type 4 with stored height 100 and
        ' partType(48) thickness 20, the result is 120 with legs and a passing version check, and
        ' 20 otherwise. Every other type keeps the stored height.
        If cabParameterList(cabParameterActive).cabPlinthType = 0 And Not cabParameterList(cabParameterActive).cabPlinthLegs Then
            cabPlinthHeightGes = 0
        ElseIf cabParameterList(cabParameterActive).cabPlinthType = 4 And cabParameterList(cabParameterActive).cabPlinthLegs And cabMath.checkVersionOK(202316) Then
            cabPlinthHeightGes = cabPlinthHeightGes + Val(cabParameterList(cabParameterActive).partType(48).partTypeThickness)
        ElseIf cabParameterList(cabParameterActive).cabPlinthType = 4 Then
            cabPlinthHeightGes = Val(cabParameterList(cabParameterActive).partType(48).partTypeThickness)
        End If

        ' With startBox set and a plinth type other than 0, each type writes a fixed height into
        ' the parameter entry, and that value then replaces whatever was derived above. For type 4
        ' this means the text box value alone, without the partType(48) thickness.
        If startBox And cabParameterList(cabParameterActive).cabPlinthType <> 0 Then
            If cabParameterList(cabParameterActive).cabPlinthType = 4 Then
                ' The control text is used only when it holds a number; otherwise the stored height stays.
                If IsNumeric(TelteDex2017.TextBoxItem128.Text) Then cabParameterList(cabParameterActive).cabPlinthHeight = CDbl(TelteDex2017.TextBoxItem128.Text)
            ElseIf cabParameterList(cabParameterActive).cabPlinthType = 5 Then
                cabParameterList(cabParameterActive).cabPlinthHeight = 131
            ElseIf cabParameterList(cabParameterActive).cabPlinthType = 7 Then
                cabParameterList(cabParameterActive).cabPlinthHeight = 131
            ElseIf cabParameterList(cabParameterActive).cabPlinthType = 6 Then
                cabParameterList(cabParameterActive).cabPlinthHeight = 124
            ElseIf cabParameterList(cabParameterActive).cabPlinthType = 8 Then
                cabParameterList(cabParameterActive).cabPlinthHeight = 117
            ElseIf cabParameterList(cabParameterActive).cabPlinthType = 100 Or cabParameterList(cabParameterActive).cabPlinthType = 200 Then
                'Abschubprofil
                cabParameterList(cabParameterActive).cabPlinthHeight = 128 + cabParameterList(cabParameterActive).partType(7).partTypeThicknessGes
            ElseIf cabParameterList(cabParameterActive).cabPlinthType = 600 Then
                'Abschubprofil Schubkasten
                cabParameterList(cabParameterActive).cabPlinthHeight = 124
                ' Type 600 gets 124, or 148 when cabKPaletteRutschbrett is set on the entry. Types
                ' 601, 610 and 611 follow the same pattern with their own pair of values.
                If cabParameterList(cabParameterActive).cabKPaletteRutschbrett Then cabParameterList(cabParameterActive).cabPlinthHeight = 148
            ElseIf cabParameterList(cabParameterActive).cabPlinthType = 101 Or cabParameterList(cabParameterActive).cabPlinthType = 201 Then
                'Palette
                cabParameterList(cabParameterActive).cabPlinthHeight = 114
            ElseIf cabParameterList(cabParameterActive).cabPlinthType = 601 Then
                'Feet Schubkasten
                cabParameterList(cabParameterActive).cabPlinthHeight = 117
                If cabParameterList(cabParameterActive).cabKPaletteRutschbrett Then cabParameterList(cabParameterActive).cabPlinthHeight = 134
            ElseIf cabParameterList(cabParameterActive).cabPlinthType = 110 Or cabParameterList(cabParameterActive).cabPlinthType = 210 Then
                cabParameterList(cabParameterActive).cabPlinthHeight = 128
            ElseIf cabParameterList(cabParameterActive).cabPlinthType = 610 Then
                'Abschubprofil Schubkasten
                cabParameterList(cabParameterActive).cabPlinthHeight = 124
                If cabParameterList(cabParameterActive).cabKPaletteRutschbrett Then cabParameterList(cabParameterActive).cabPlinthHeight = 148
            ElseIf cabParameterList(cabParameterActive).cabPlinthType = 111 Or cabParameterList(cabParameterActive).cabPlinthType = 211 Then
                'Palette
                cabParameterList(cabParameterActive).cabPlinthHeight = 114
            ElseIf cabParameterList(cabParameterActive).cabPlinthType = 611 Then
                'Feet Schubkasten
                cabParameterList(cabParameterActive).cabPlinthHeight = 117
                If cabParameterList(cabParameterActive).cabKPaletteRutschbrett Then cabParameterList(cabParameterActive).cabPlinthHeight = 134
            ElseIf cabParameterList(cabParameterActive).cabPlinthType = 1000 Or cabParameterList(cabParameterActive).cabPlinthType = 1002 Then
                ' The 1000-series types each start from a base height and add 19 or 38 when
                ' cabHUSAPaletteVerdoppeltBottom is set. For example, 1100 gives 146, or 165 with
                ' the doubled bottom.
                cabParameterList(cabParameterActive).cabPlinthHeight = 127
                If cabParameterList(cabParameterActive).cabHUSAPaletteVerdoppeltBottom Then _
                    cabParameterList(cabParameterActive).cabPlinthHeight = cabParameterList(cabParameterActive).cabPlinthHeight + 19
            ElseIf cabParameterList(cabParameterActive).cabPlinthType = 1100 Or cabParameterList(cabParameterActive).cabPlinthType = 1102 Then
                cabParameterList(cabParameterActive).cabPlinthHeight = 146
                If cabParameterList(cabParameterActive).cabHUSAPaletteVerdoppeltBottom Then _
                    cabParameterList(cabParameterActive).cabPlinthHeight = cabParameterList(cabParameterActive).cabPlinthHeight + 19
            ElseIf cabParameterList(cabParameterActive).cabPlinthType = 1200 Or cabParameterList(cabParameterActive).cabPlinthType = 1202 Then
                cabParameterList(cabParameterActive).cabPlinthHeight = 165
                If cabParameterList(cabParameterActive).cabHUSAPaletteVerdoppeltBottom Then _
                    cabParameterList(cabParameterActive).cabPlinthHeight = cabParameterList(cabParameterActive).cabPlinthHeight + 19
                ' This check runs after the doubled-bottom addition, so for 1200 or 1202 with both
                ' plinth offsets at 0 the height is 76 whether or not the bottom is doubled.
                If cabParameterList(cabParameterActive).cabPlinthOffsetLeft = 0 And cabParameterList(cabParameterActive).cabPlinthOffsetFront = 0 Then
                    cabParameterList(cabParameterActive).cabPlinthHeight = 76
                End If
            ElseIf cabParameterList(cabParameterActive).cabPlinthType = 1010 Or cabParameterList(cabParameterActive).cabPlinthType = 1011 Or
                    cabParameterList(cabParameterActive).cabPlinthType = 1012 Or cabParameterList(cabParameterActive).cabPlinthType = 1013 Then
                cabParameterList(cabParameterActive).cabPlinthHeight = 127
                If cabParameterList(cabParameterActive).cabHUSAPaletteVerdoppeltBottom Then
                    cabParameterList(cabParameterActive).cabPlinthHeight = cabParameterList(cabParameterActive).cabPlinthHeight + 19
                    ' For 1011 and 1013 with a doubled bottom both additions apply, giving 127 +
                    ' 19 + 38 = 184, while 1010 and 1012 stop at 146.
                    If cabParameterList(cabParameterActive).cabPlinthType = 1013 Or cabParameterList(cabParameterActive).cabPlinthType = 1011 Then _
                        cabParameterList(cabParameterActive).cabPlinthHeight = cabParameterList(cabParameterActive).cabPlinthHeight + 38
                End If
            ElseIf cabParameterList(cabParameterActive).cabPlinthType = 1001 Or cabParameterList(cabParameterActive).cabPlinthType = 1003 Then
                cabParameterList(cabParameterActive).cabPlinthHeight = 146
                If cabParameterList(cabParameterActive).cabHUSAPaletteVerdoppeltBottom Then _
                    cabParameterList(cabParameterActive).cabPlinthHeight = cabParameterList(cabParameterActive).cabPlinthHeight + 38
            ElseIf cabParameterList(cabParameterActive).cabPlinthType = 1110 Or cabParameterList(cabParameterActive).cabPlinthType = 1112 Then
                cabParameterList(cabParameterActive).cabPlinthHeight = 146
                If cabParameterList(cabParameterActive).cabHUSAPaletteVerdoppeltBottom Then _
                    cabParameterList(cabParameterActive).cabPlinthHeight = cabParameterList(cabParameterActive).cabPlinthHeight + 19
            ElseIf cabParameterList(cabParameterActive).cabPlinthType = 1101 Or cabParameterList(cabParameterActive).cabPlinthType = 1103 Then
                cabParameterList(cabParameterActive).cabPlinthHeight = 165
                If cabParameterList(cabParameterActive).cabHUSAPaletteVerdoppeltBottom Then _
                    cabParameterList(cabParameterActive).cabPlinthHeight = cabParameterList(cabParameterActive).cabPlinthHeight + 38
            ElseIf cabParameterList(cabParameterActive).cabPlinthType = 1111 Or cabParameterList(cabParameterActive).cabPlinthType = 1113 Then
                cabParameterList(cabParameterActive).cabPlinthHeight = 165
                If cabParameterList(cabParameterActive).cabHUSAPaletteVerdoppeltBottom Then _
                    cabParameterList(cabParameterActive).cabPlinthHeight = cabParameterList(cabParameterActive).cabPlinthHeight + 38
            ElseIf cabParameterList(cabParameterActive).cabPlinthType = 1210 Or cabParameterList(cabParameterActive).cabPlinthType = 1212 Then
                cabParameterList(cabParameterActive).cabPlinthHeight = 165
                If cabParameterList(cabParameterActive).cabHUSAPaletteVerdoppeltBottom Then _
                    cabParameterList(cabParameterActive).cabPlinthHeight = cabParameterList(cabParameterActive).cabPlinthHeight + 19
            ElseIf cabParameterList(cabParameterActive).cabPlinthType = 1201 Or cabParameterList(cabParameterActive).cabPlinthType = 1203 Then
                cabParameterList(cabParameterActive).cabPlinthHeight = 184
                If cabParameterList(cabParameterActive).cabHUSAPaletteVerdoppeltBottom Then _
                    cabParameterList(cabParameterActive).cabPlinthHeight = cabParameterList(cabParameterActive).cabPlinthHeight + 38
            ElseIf cabParameterList(cabParameterActive).cabPlinthType = 1211 Or cabParameterList(cabParameterActive).cabPlinthType = 1213 Then
                cabParameterList(cabParameterActive).cabPlinthHeight = 184
                If cabParameterList(cabParameterActive).cabHUSAPaletteVerdoppeltBottom Then _
                    cabParameterList(cabParameterActive).cabPlinthHeight = cabParameterList(cabParameterActive).cabPlinthHeight + 38
            Else
                ' Any plinth type not named in the chain above, for example 1 or 2, falls through
                ' to this height.
                cabParameterList(cabParameterActive).cabPlinthHeight = 143
            End If
            ' The value just written into the entry becomes the plinth height for all bounds
            ' below.
            cabPlinthHeightGes = cabParameterList(cabParameterActive).cabPlinthHeight
        End If

        Dim cabTrimTopHeightGes As Double
        cabTrimTopHeightGes = cabParameterList(cabParameterActive).cabTrimTopHeight
        ' Top trim type 0 removes the trim height and type 3 uses the partType(16) thickness. With
        ' either benchtop flag set, type 3 also adds the stored trim height, so thickness 20 and
        ' trim height 40 give 60. Other types keep the stored trim height.
        If cabParameterList(cabParameterActive).cabTrimTopType = 0 Then
            cabTrimTopHeightGes = 0
        ElseIf cabParameterList(cabParameterActive).cabTrimTopType = 3 Then
            cabTrimTopHeightGes = cabParameterList(cabParameterActive).partType(16).partTypeThickness
            If cabParameterList(cabParameterActive).cabDistBenchtop Or cabParameterList(cabParameterActive).cabFrameBenchtop Then _
                    cabTrimTopHeightGes = cabTrimTopHeightGes + cabParameterList(cabParameterActive).cabTrimTopHeight
        End If

        Dim cabTrimLeftHeightGes As Double
        cabTrimLeftHeightGes = cabParameterList(cabParameterActive).cabTrimLeftHeight
        ' Side trims follow the same rule as the top trim without the benchtop addition: type 0
        ' gives 0, type 3 uses the partType(49) thickness, and any other type keeps the stored
        ' height.
        If cabParameterList(cabParameterActive).cabTrimLeftType = 0 Then
            cabTrimLeftHeightGes = 0
        ElseIf cabParameterList(cabParameterActive).cabTrimLeftType = 3 Then
            cabTrimLeftHeightGes = cabParameterList(cabParameterActive).partType(49).partTypeThickness
        End If

        Dim cabTrimRightHeightGes As Double
        cabTrimRightHeightGes = cabParameterList(cabParameterActive).cabTrimRightHeight
        ' The right trim mirrors the left one, using partType(50).
        If cabParameterList(cabParameterActive).cabTrimRightType = 0 Then
            cabTrimRightHeightGes = 0
        ElseIf cabParameterList(cabParameterActive).cabTrimRightType = 3 Then
            cabTrimRightHeightGes = cabParameterList(cabParameterActive).partType(50).partTypeThickness
        End If

        DtR = 0
        '--> Kabinett --> Seitenteile Links und Rechts weg
        Dim cabLDeleted As Boolean = cabParameterList(cabParameterActive).leftDeleted And cabParameterList(cabParameterActive).cabEndLeftprop <> 5 'Seiten (Links, Rechts)
        Dim cabRDeleted As Boolean = cabParameterList(cabParameterActive).rightDeleted And cabParameterList(cabParameterActive).cabEndRightprop <> 5 'Seiten (Links, Rechts)
        ' cabTDeleted and cabBDeleted hold the top and bottom thicknesses that bound the inner
        ' box. They can be replaced below by the partType(28) thickness or by the startPelraTo
        ' handling.
        Dim cabTDeleted As Double = cabParameterList(cabParameterActive).partType(1).partTypeThickness  'Top
        Dim cabBDeleted As Double = cabParameterList(cabParameterActive).partType(2).partTypeThickness  'Bottom
        Dim cabRDist As Double = cabParameterList(cabParameterActive).cabDistanceBack 'Abstand Rückwand
        Dim cabRIn As Double
        ' The groove distance is read only when cabDetailBack is 1; otherwise cabRIn stays 0.
        If cabParameterList(cabParameterActive).cabDetailBack = 1 Then
            cabRIn = cabParameterList(cabParameterActive).cabBackGrooveDist  'Einstich Rückwand
        End If
        Dim cabLL As Double             'Position Links vorne Linke Seite
        Dim cabLR As Double             'Pos Links vorne Rechte Seite
        Dim cabLL2 As Double            'Breite
        Dim cabLR2 As Double            'Pos vorne
        Dim cabL2 As Double             'Pos hinten
        Dim cabL3 As Double             'Tiefe
        Dim cabBottomZ As Double        'Unterkante Innenraum
        Dim cabLL3 As Double            'Oberkante Innenraum
        Dim cabLR3 As Double            'Höhe Innenraum
        ' X bounds of the inner box lie between the side panels and trims. With cabL 600, both
        ' side thicknesses 19 and no trims, cabLL is 19, cabLR is 581 and the width cabLL2 is 562.
        cabLL = cabParameterList(cabParameterActive).partType(5).partTypeThickness + cabTrimLeftHeightGes
        cabLR = cabL - cabParameterList(cabParameterActive).partType(6).partTypeThickness - cabTrimRightHeightGes
        cabLL2 = cabLR - cabLL
        cabLR2 = 0
        ' Y grows toward the back: the front face sits at -cabD and the inner back at -(back
        ' thickness + back distance). With cabD 560, back thickness 8 and distance 20, cabL2 is
        ' -28 and the depth cabL3 is -28 - (-560) = 532.
        cabLR2 = -cabD
        cabL2 = 0 - cabParameterList(cabParameterActive).partType(9).partTypeThickness - cabParameterList(cabParameterActive).cabDistanceBack 'Rückwand Tiefe
        cabL3 = cabL2 - cabLR2

        ' The inner bottom sits on the bottom panel above the plinth; bottom 19 and plinth 100
        ' give 119.
        cabBottomZ = cabBDeleted + cabPlinthHeightGes
        '--> Prüfung nach Aufmaseinstellung
        If cabParameterList(cabParameterActive).cabDetailEdgeAutomatics = True And cabParameterList(cabParameterActive).cabPlinthType <> 1 _
            And cabParameterList(cabParameterActive).cabDetailBottomLeftprop = 1 And cabParameterList(cabParameterActive).cabDetailBottomRightprop = 1 Then
            Dim edgeSize As Double

            edgeSize = cabParameterList(cabParameterActive).partType(5).partTypeEdgeLeft.edgeThickness
            If cabParameterList(cabParameterActive).cabDistanceEdgeAutomatics > 0 Then
                edgeSize = cabParameterList(cabParameterActive).cabDistanceEdgeAutomatics
            End If
            cabBottomZ = cabBottomZ + edgeSize
        End If
        '<-- Prüfung nach Aufmaseinstellung

        Dim cabParameterGlobal As List(Of cabAreaParameter) = (From a As cabAreaParameter In cabAreaParameterBackupList
                        Where a.cabParameterActiveID = cabParameterActive And a.areaIDString = "1").ToList
        If cabParameterGlobal.Count > 0 Then
            If cabParameterGlobal(0).typeOfTop = 2 Then
                cabTDeleted = cabParameterList(cabParameterActive).partType(28).partTypeThickness
            End If
            If cabParameterGlobal(0).typeOfBottom = 2 Then
                cabBDeleted = cabParameterList(cabParameterActive).partType(28).partTypeThickness
                ' cabBottomZ is rebuilt from the new bottom thickness, which drops the edge
                ' allowance added earlier, so the same test adds it again.
                cabBottomZ = cabParameterList(cabParameterActive).partType(28).partTypeThickness + cabPlinthHeightGes
                '--> Prüfung nach Aufmaseinstellung
                If cabParameterList(cabParameterActive).cabDetailEdgeAutomatics = True And cabParameterList(cabParameterActive).cabPlinthType <> 1 _
                    And cabParameterList(cabParameterActive).cabDetailBottomLeftprop = 1 And cabParameterList(cabParameterActive).cabDetailBottomRightprop = 1 Then
                    Dim edgeSize As Double

                    edgeSize = cabParameterList(cabParameterActive).partType(5).partTypeEdgeLeft.edgeThickness
                    If cabParameterList(cabParameterActive).cabDistanceEdgeAutomatics > 0 Then
                        edgeSize = cabParameterList(cabParameterActive).cabDistanceEdgeAutomatics
                    End If
                    cabBottomZ = cabBottomZ + edgeSize
                End If
                '<-- Prüfung nach Aufmaseinstellung
            End If
        End If


        ' Under startPelraTo the top thickness stored in the entry is rewritten. It becomes 0 when
        ' the top is deleted and is otherwise restored from partTypeThicknessGes, unless the
        ' stored main-area settings have typeOfTop 0. Afterwards the local value and the entry
        ' agree.
        If startPelraTo = True And cabParameterList(cabParameterActive).topDeleted = True Then
            cabTDeleted = 0
            cabParameterList(cabParameterActive).partType(1).partTypeThickness = 0
        ElseIf startPelraTo = True And cabParameterList(cabParameterActive).topDeleted = False Then
            cabParameterList(cabParameterActive).partType(1).partTypeThickness = cabParameterList(cabParameterActive).partType(1).partTypeThicknessGes
            cabTDeleted = cabParameterList(cabParameterActive).partType(1).partTypeThickness
            If cabParameterGlobal.Count > 0 AndAlso cabParameterGlobal(0).typeOfTop = 0 Then
                cabTDeleted = 0
                cabParameterList(cabParameterActive).partType(1).partTypeThickness = 0
            End If
        End If
        ' cabBottomZ was built on cabBDeleted, the bottom thickness so far; each branch puts the
        ' thickness it sets in its place, as cabTDeleted does for the top.
        If startPelraTo = True And cabParameterList(cabParameterActive).bottomDeleted = True Then
            cabParameterList(cabParameterActive).partType(2).partTypeThickness = 0
            cabBottomZ = cabBottomZ - cabBDeleted
        ElseIf startPelraTo = True And cabParameterList(cabParameterActive).bottomDeleted = False Then
            cabParameterList(cabParameterActive).partType(2).partTypeThickness = cabParameterList(cabParameterActive).partType(2).partTypeThicknessGes
            ' For example, a bottom of 121 built on a thickness of 19, with partTypeThicknessGes
            ' 22, becomes 121 - 19 + 22 = 124. If the stored settings also have typeOfBottom 0, it
            ' then drops to 124 - 22 = 102.
            cabBottomZ = cabBottomZ - cabBDeleted + cabParameterList(cabParameterActive).partType(2).partTypeThickness
            cabBDeleted = cabParameterList(cabParameterActive).partType(2).partTypeThickness
            If cabParameterGlobal.Count > 0 AndAlso cabParameterGlobal(0).typeOfBottom = 0 Then
                cabParameterList(cabParameterActive).partType(2).partTypeThickness = 0
                cabBottomZ = cabBottomZ - cabBDeleted
            End If
        End If

        ' The inner top is the outer height minus the top thickness and the top trim, for example
        ' 720 - 19 - 0 = 701. The edge test here uses the top detail settings and, unlike the
        ' bottom test, has no plinth-type condition.
        cabLL3 = cabH - cabTDeleted - cabTrimTopHeightGes
        '--> Prüfung nach Aufmaseinstellung
        If cabParameterList(cabParameterActive).cabDetailEdgeAutomatics = True And cabParameterList(cabParameterActive).cabDetailTopLeftprop = 1 And cabParameterList(cabParameterActive).cabDetailTopRightprop = 1 Then
            Dim edgeSize As Double
            edgeSize = cabParameterList(cabParameterActive).partType(5).partTypeEdgeLeft.edgeThickness
            If cabParameterList(cabParameterActive).cabDistanceEdgeAutomatics > 0 Then
                edgeSize = cabParameterList(cabParameterActive).cabDistanceEdgeAutomatics
            End If
            cabLL3 = cabLL3 - edgeSize
        End If
        ' The inner height is measured between the two bounds computed above, for example 699 -
        ' 121 = 578 after a 2 mm allowance at each end.
        cabLR3 = cabLL3 - cabBottomZ
        '<-- Prüfung nach Aufmaseinstellung

        Dim infoL5_LL As Double             'Position X                            L5-Region
        ' The infoL5_* and infoL6_* values describe the left and right corner boxes. They are
        ' filled only for end types 5 or 6, stay 0 otherwise, and reach cabAreaListAdd only when
        ' the end type is 5.
        Dim infoL5_LL2 As Double            'Position Y                            L5-Region
        Dim infoL5_RB As Double             'Position Z                            L5-Region
        Dim infoL5_LR As Double             'Breite                                L5-Region
        Dim infoL5_LR2 As Double            'Tiefe                                 L5-Region
        Dim infoL5_LR3 As Double            'Höhe                                  L5-Region
        Dim infoL5_RT As Double
        Dim infoL6_LL As Double             'Position X                            L6-Region
        Dim infoL6_LL2 As Double            'Position Y                            L6-Region
        Dim infoL6_RB As Double             'Position Z                            L6-Region
        Dim infoL6_LR As Double             'Breite                                L6-Region
        Dim infoL6_LR2 As Double            'Tiefe                                 L6-Region
        Dim infoL6_LR3 As Double            'Höhe                                  L6-Region
        Dim infoL6_RT As Double

        'L5
        If cabParameterList(cabParameterActive).cabEndLeftprop = 5 Or cabParameterList(cabParameterActive).cabEndLeftprop = 6 Then
            'Linke Seite besteht noch die Seitenwand
            'L5 Linke Teil des Kabinetts

            Dim lengthL6 As Double                          'Länge L6 (Abstand Eckkabinett bis Ende Seitenwand) (L7-region)
            Dim cabWidthl5 As Double                        'Höhe bis Unterkante Top
            Dim backPosL5 As Double
            ' With end type 5 or 6 on the left, the main box starts after the corner distance
            ' instead of the trim, and its width shrinks to match. With side 19, corner distance
            ' 50 and cabLR 581, cabLL becomes 69 and cabLL2 becomes 562 - 50 = 512, which equals
            ' 581 - 69.
            cabLL = cabParameterList(cabParameterActive).partType(5).partTypeThickness + cabParameterList(cabParameterActive).cabCornerDistanceBack
            cabLL2 = cabLL2 - cabParameterList(cabParameterActive).cabCornerDistanceBack + cabTrimLeftHeightGes     ' Abstand Eckkabinett bis Ende Seitenwand
            ' In X, the left corner box runs from the back panel plus the back distance up to
            ' cabEndLeftDepthprop. For example, 8 + 20 = 28 and a depth of 400 give a width of
            ' 372.
            infoL5_LL = cabParameterList(cabParameterActive).partType(9).partTypeThickness + cabParameterList(cabParameterActive).cabDistanceBack
            backPosL5 = cabParameterList(cabParameterActive).cabEndLeftDepthprop
            Dim widthL3 As Double
            widthL3 = cabParameterList(cabParameterActive).partType(5).partTypeThickness
            Dim cabParameter As List(Of cabPartsParameter)
            ' If a stored left side part with this ID exists, its panel thickness replaces the
            ' partType(5) thickness in the Y start below; only the first match is used.
            cabParameter = (From a As cabPartsParameter In cabPartsBackupList
                Where a.partIDStr = "1_part" & partDividedStr & "_" & nameSeiteLinks & "XZ").ToList
            If cabParameter.Count > 0 Then
                widthL3 = cabParameter(0).partMaterialPanel.panelThickness
            End If

            ' Y start of the corner box: the end length taken off the origin, plus side thickness
            ' and trim. For example, a length of 600 with a 19 mm side gives -581.
            infoL5_LL2 = -1 * (cabParameterList(cabParameterActive).cabEndLeftLengthprop - 0) + widthL3 + cabTrimLeftHeightGes
            lengthL6 = -cabD

            'LengthL7-Region 
            If cabParameterList(cabParameterActive).cabEndLeftNoVerticalsprop > 0 And cabParameterList(cabParameterActive).cabEndLeftLengthCornerCabinet > cabD Then
                lengthL6 = -cabParameterList(cabParameterActive).cabEndLeftLengthCornerCabinet + cabParameterList(cabParameterActive).partType(8).partTypeThicknessGes
            ElseIf cabParameterList(cabParameterActive).cabEndLeftNoVerticalsprop = 1 And cabParameterList(cabParameterActive).cabEndLeftLengthCornerCabinet = 0 Then
                ' The default corner length of 900 is written into the entry, so it persists for
                ' later calls; this happens only for exactly one vertical. With more verticals and
                ' a length of 0, the Y end stays at -cabD.
                cabParameterList(cabParameterActive).cabEndLeftLengthCornerCabinet = 900
                lengthL6 = -cabParameterList(cabParameterActive).cabEndLeftLengthCornerCabinet + cabParameterList(cabParameterActive).partType(8).partTypeThicknessGes
            End If

            'L5Eckkabinett auf L6 Seite
            infoL5_RB = cabParameterList(cabParameterActive).partType(2).partTypeThickness + cabPlinthHeightGes
            ' This is the Z of the top's underside, from the stored top thickness, which the
            ' startPelraTo step may have set to 0.
            cabWidthl5 = cabH - cabParameterList(cabParameterActive).partType(1).partTypeThickness - cabTrimTopHeightGes

            ' Sizes are taken before the position shift, so the shift moves the box without
            ' resizing it. Depth can come out negative, for example -981 - (-581) = -400.
            infoL5_LR = backPosL5 - infoL5_LL
            infoL5_LR2 = lengthL6 - infoL5_LL2
            infoL5_LR3 = cabWidthl5 - infoL5_RB

            ' The start coordinates are shifted by the cabinet's position so the corner box sits
            ' in the same space as the main box.
            infoL5_LL = infoL5_LL + cabParameterList(cabParameterActive).cabPosXprop
            backPosL5 = backPosL5 + cabParameterList(cabParameterActive).cabPosXprop
            infoL5_LL2 = infoL5_LL2 + cabParameterList(cabParameterActive).cabPosYprop
            lengthL6 = lengthL6 + cabParameterList(cabParameterActive).cabPosYprop
            infoL5_RB = infoL5_RB + cabParameterList(cabParameterActive).cabPosZprop
            infoL5_RT = infoL5_RT + cabParameterList(cabParameterActive).cabPosZprop

        End If

        'L6
        If cabParameterList(cabParameterActive).cabEndRightprop = 5 Or cabParameterList(cabParameterActive).cabEndRightprop = 6 Then
            'Rechte Seite besteht noch die Seitenwand
            'L6 Rechte Teil des Kabinetts
            Dim lengthL7 As Double                  'Länge L7-region
            Dim backPosL6 As Double

            ' For a right corner the main width again loses the corner distance and gets the right
            ' trim back. cabLR moves to the outer width minus the back thickness and the back
            ' distance.
            cabLL2 = cabLL2 - cabParameterList(cabParameterActive).cabCornerDistanceBack + cabTrimRightHeightGes
            cabLR = cabL - (cabParameterList(cabParameterActive).partType(9).partTypeThickness + cabParameterList(cabParameterActive).cabDistanceBack) ' Abstand Eckkabinett bis Ende Seitenwand
            ' In X, the right corner box runs from cabParaWidthprop minus the right end depth to
            ' cabParaWidthprop minus the back thickness and back distance. For example, 1200, 400
            ' and 8 + 20 give 800 to 1172, a width of 372.
            infoL6_LL = cabParameterList(cabParameterActive).cabParaWidthprop - cabParameterList(cabParameterActive).cabEndRightDepthprop
            backPosL6 = cabParameterList(cabParameterActive).cabParaWidthprop - (cabParameterList(cabParameterActive).partType(9).partTypeThickness + cabParameterList(cabParameterActive).cabDistanceBack)

            Dim widthL3 As Double
            widthL3 = cabParameterList(cabParameterActive).partType(6).partTypeThickness
            Dim cabParameter As List(Of cabPartsParameter)
            ' A stored right side part, looked up the same way as the left one, overrides the
            ' partType(6) thickness.
            cabParameter = (From a As cabPartsParameter In cabPartsBackupList
                            Where a.partIDStr = "1_part" & partDividedStr & "_" & nameSeiteRechts & "XZ").ToList
            If cabParameter.Count > 0 Then
                widthL3 = cabParameter(0).partMaterialPanel.panelThickness
            End If

            'Punkte von der L7-region
            infoL6_LL2 = -1 * (cabParameterList(cabParameterActive).cabEndRightLengthprop - 0) + widthL3 + cabTrimRightHeightGes
            lengthL7 = -cabD

            'Länge L7-Region
            If cabParameterList(cabParameterActive).cabEndRightNoVerticalsprop > 0 And cabParameterList(cabParameterActive).cabEndRightLengthCornerCabinet > cabD Then
                lengthL7 = -cabParameterList(cabParameterActive).cabEndRightLengthCornerCabinet + cabParameterList(cabParameterActive).partType(8).partTypeThicknessGes
            ElseIf cabParameterList(cabParameterActive).cabEndRightNoVerticalsprop = 1 And cabParameterList(cabParameterActive).cabEndRightLengthCornerCabinet = 0 Then
                cabParameterList(cabParameterActive).cabEndRightLengthCornerCabinet = 900
                lengthL7 = -cabParameterList(cabParameterActive).cabEndRightLengthCornerCabinet + cabParameterList(cabParameterActive).partType(8).partTypeThicknessGes
            End If

            'Eckkabinett
            infoL6_RB = cabParameterList(cabParameterActive).partType(2).partTypeThickness + cabPlinthHeightGes
            Dim cabWidthl6 As Double = cabH - cabParameterList(cabParameterActive).partType(1).partTypeThickness - cabTrimTopHeightGes
            infoL6_LR = backPosL6 - infoL6_LL 'Korpusbreite bis Rückwand
            infoL6_LR2 = lengthL7 - infoL6_LL2
            infoL6_LR3 = cabWidthl6 - infoL6_RB 'Korpushöhe

            infoL6_LL = infoL6_LL + cabParameterList(cabParameterActive).cabPosXprop
            backPosL6 = backPosL6 + cabParameterList(cabParameterActive).cabPosXprop
            infoL6_LL2 = infoL6_LL2 + cabParameterList(cabParameterActive).cabPosYprop
            lengthL7 = lengthL7 + cabParameterList(cabParameterActive).cabPosYprop
            infoL6_RB = infoL6_RB + cabParameterList(cabParameterActive).cabPosZprop
            infoL6_RT = infoL6_RT + cabParameterList(cabParameterActive).cabPosZprop

        End If

        ' The main box is shifted by the cabinet position last, after the corner sections may have
        ' moved cabLL and cabLR; its sizes are not touched.
        cabLL = cabLL + cabParameterList(cabParameterActive).cabPosXprop
        cabLR = cabLR + cabParameterList(cabParameterActive).cabPosXprop
        cabLR2 = cabLR2 + cabParameterList(cabParameterActive).cabPosYprop
        cabL2 = cabL2 + cabParameterList(cabParameterActive).cabPosYprop
        cabBottomZ = cabBottomZ + cabParameterList(cabParameterActive).cabPosZprop
        cabLL3 = cabLL3 + cabParameterList(cabParameterActive).cabPosZprop
        startMiddles = 0

        idCAc = 1
        ' The main area is registered with msC as its vertical divider count, area string "1", and
        ' the position and size built above. Later steps read it as cabAreaList(0) when comparing
        ' edges.
        cabAreaListAdd(idCAc, 0, 0, msC, 0, True, True, cabLL, cabLR2, cabBottomZ, cabLL2, cabL3, cabLR3, 0, 0, 0, 0, 0, "1")

        ' step1String collects the IDs of areas already split vertically, each wrapped in
        ' semicolons. A Contains test on ";12;" therefore cannot match ID 112.
        Dim step1String As String = ";"
        ' mDMaj is the divider level being processed; the areas whose noDividersprop equals it are
        ' the next ones split.
        Dim mDMaj As Integer = 0
        ' layerMainCATeiler counts how many top-level areas were passed to the horizontal split.
        Dim layerMainCATeiler As Integer = 0
        Dim idCABasis As Integer
        Dim majorMDMaj As List(Of cabArea)
        Dim tmpList As List(Of cabArea)

        ' The elapsed whole seconds since timerstart0 are logged before the area work starts.
        addToTimeStr(DateDiff("S", timerstart0, Now).ToString & "  : Areas")
        'NOTE 1/1 Areas Unterteilung  
        'Unterteilung Vertikal in 2 Teile bei Mittelsegment und geteiltes Top
        If hFirst = True And startBox = False Then
            ' Horizontals first: the main area is split into rows across the whole width, then each
            ' row (or the main area, when there are no rows) into the columns.
            cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.noHDivider = cabParameterList(cabParameterActive).cabParaNoHDprop
            CalccabAreasMainHorizontalsMiddle(0, cabParameterList(cabParameterActive).cabParaNoHDprop)
            ' Rows are the areas directly under parent 0 at level 1. With no horizontal dividers
            ' there are none, so the main area itself is split into columns.
            tmpList = (From m As cabArea In cabParameterList(cabParameterActive).cabAreaList Where m.idParentCAprop = 0 And m.idLevelprop = 1).ToList
            If tmpList.Count = 0 Then tmpList.Add(cabParameterList(cabParameterActive).cabAreaList(0))
            For Each row As cabArea In tmpList
                CalccabAreasMainVerticals1Middle(row.idCAprop, msC)
            Next
            ' This jump skips the deeper levels and the interior areas, going straight to the
            ' front adjustment.
            GoTo Realendlabel
        End If

        ' This is reached only when hFirst is False or startBox is True. Otherwise the block above
        ' splits the middle and jumps on, but front adjustment and both corner areas still run.
        startMiddles = idCAc
        ' The middle area tracking is cleared before the main area is split by msC and zbDivision.
        cabParameterList(cabParameterActive).lastAreaIDMiddle = 0
        CalccabAreasMainVerticalsMiddle(startMiddles, msC, zbDivision)

        'NOTE 1/2 Vertikale Teilungen von Basis ID 1 aus des Mittelsegments
        If msC > 0 Then
            ' Areas marked with divider level 1 get their own vertical split, and their IDs go
            ' into step1String so later passes skip the vertical step for them.
            mDMaj = mDMaj + 1
            majorMDMaj = (From m As cabArea In cabParameterList(cabParameterActive).cabAreaList
                          Where m.noDividersprop = mDMaj).ToList
            If majorMDMaj.Count > 0 Then
                For i = 0 To majorMDMaj.Count - 1
                    CalccabAreasMainVerticals1Middle(majorMDMaj(i).idCAprop, majorMDMaj(i).cabAreaParameters.noVDivider)
                    step1String = step1String & ";" & majorMDMaj(i).idCAprop.ToString & ";"
                Next
                majorMDMaj = (From m As cabArea In cabParameterList(cabParameterActive).cabAreaList
                              Where m.noDividersprop = mDMaj).ToList
            End If
        Else
            ' With no vertical dividers, the main area takes the cabinet's horizontal divider
            ' count, so the loop below splits it into rows.
            cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.noHDivider = cabParameterList(cabParameterActive).cabParaNoHDprop
        End If

        ' Only top-level areas (parent 0, sub-area ID below 10) are split horizontally here: the
        ' main area when the cabinet has no vertical dividers, else each column by its own
        ' horizontal divider count. One level is counted if any split ran.
        For i = 0 To cabParameterList(cabParameterActive).cabAreaList.Count - 1
            'Areas: Horizontale Unterteilung der Haupt CA
            If cabParameterList(cabParameterActive).cabAreaList(i).idParentCAprop = 0 And
                        cabParameterList(cabParameterActive).cabAreaList(i).idSubAreaprop < 10 And (cabParameterList(cabParameterActive).cabParaNoVDprop = 0 Or cabParameterList(cabParameterActive).cabAreaList(i).idLevelprop = 1) Then
                startMiddles = cabParameterList(cabParameterActive).cabAreaList(i).idCAprop
                CalccabAreasMainHorizontalsMiddle(startMiddles, cabParameterList(cabParameterActive).cabAreaList(i).cabAreaParameters.noHDivider)
                layerMainCATeiler = layerMainCATeiler + 1
            End If
        Next
        ' One level is added when at least one top-level area went through the horizontal split.
        If layerMainCATeiler > 0 Then mDMaj = mDMaj + 1
        ' Without cabinet verticals the rows the main area was split into are divided by their own
        ' vertical divider count, as the columns above are by their own horizontal one.
        If cabParameterList(cabParameterActive).cabParaNoVDprop = 0 Then
            For Each row As cabArea In (From m As cabArea In cabParameterList(cabParameterActive).cabAreaList Where m.idParentCAprop = 0 And m.idLevelprop = 1 And m.idSubAreaprop < 10).ToList
                CalccabAreasMainVerticals1Middle(row.idCAprop, row.cabAreaParameters.noVDivider)
                step1String = step1String & ";" & row.idCAprop.ToString & ";"
            Next
        End If

        'NOTE 3 Unterteilung im Middle ab Unterteilung
        If drawingDepth > 0 Then

            ' And binds tighter than Or, so this runs either for a cabinet that has verticals, no
            ' top-level split, and more areas than msC + 2, or for a cabinet with horizontals and
            ' no verticals.
            If layerMainCATeiler = 0 And msC > 0 And cabParameterList(cabParameterActive).cabAreaList.Count > (msC + 2) Or
                            (cabParameterList(cabParameterActive).cabParaNoHDprop > 0 And cabParameterList(cabParameterActive).cabParaNoVDprop = 0) Then
                majorMDMaj = (From m As cabArea In cabParameterList(cabParameterActive).cabAreaList
                              Where m.noDividersprop = mDMaj).ToList
                Dim createDiv As Boolean = False
                ' For horizontals only, at level 1 with one top-level split, the rows were already
                ' divided above, so nothing is split here and createDiv stays False.
                If cabParameterList(cabParameterActive).cabParaNoHDprop > 0 And cabParameterList(cabParameterActive).cabParaNoVDprop = 0 And mDMaj = 1 And layerMainCATeiler = 1 Then
                Else
                    For i = 0 To majorMDMaj.Count - 1
                        CalccabAreasMainHorizontalsMiddle(majorMDMaj(i).idCAprop, majorMDMaj(i).cabAreaParameters.noHDivider)
                        If majorMDMaj(i).cabAreaParameters.noHDivider > 0 Then
                            createDiv = True
                        End If
                    Next
                End If
                ' A new level is counted only if one of the areas split here had horizontal
                ' dividers.
                If createDiv Then
                    mDMaj = mDMaj + 1
                End If
            End If

            'NOTE 3 Unterverteilungen von ersten vertikalen Unterteilung
            If cabParameterList(cabParameterActive).cabAreaList.Count >= 2 AndAlso (mDMaj = 1 And
                cabParameterList(cabParameterActive).cabParaNoVDprop = 0 And cabParameterList(cabParameterActive).cabAreaList(1).cabAreaParameters.noVDivider = 0) Then
                ' This step handles the areas whose parent ID is -1. Their vertical split is
                ' skipped if step1String already holds them, while their horizontal split always
                ' runs.
                majorMDMaj = (From m As cabArea In cabParameterList(cabParameterActive).cabAreaList Where m.idParentCAprop = (-1)).ToList
                Dim addDivider As Boolean = False
                If majorMDMaj.Count > 0 Then
                    For i = 0 To majorMDMaj.Count - 1
                        If step1String.Contains(";" & majorMDMaj(i).idCAprop.ToString & ";") = False Then
                            CalccabAreasMainVerticals1Middle(majorMDMaj(i).idCAprop, majorMDMaj(i).cabAreaParameters.noVDivider)
                        End If
                        CalccabAreasMainHorizontalsMiddle(majorMDMaj(i).idCAprop, majorMDMaj(i).cabAreaParameters.noHDivider)
                        step1String = step1String & ";" & majorMDMaj(i).idCAprop.ToString & ";"
                        ' Only top-level areas (sub-area ID below 10) that actually have dividers
                        ' count toward a new level.
                        If majorMDMaj(i).idSubAreaprop < 10 And (majorMDMaj(i).cabAreaParameters.noHDivider > 0 Or majorMDMaj(i).cabAreaParameters.noVDivider > 0) Then
                            addDivider = True
                        End If
                    Next
                End If
                If addDivider Then
                    mDMaj = mDMaj + 1
                End If
            End If

            'NOTE 4 Middle Alle Areas mit NoDivider -1 abarbeiten bei > 0 derseleben wert checken
            majorMDMaj = (From m As cabArea In cabParameterList(cabParameterActive).cabAreaList Where m.noDividersprop = (-2)).ToList
            Do While majorMDMaj.Count <> 0
                For i = 0 To majorMDMaj.Count - 1
                    If majorMDMaj(i).idSubAreaprop >= 10 Then
                        If step1String.Contains(";" & majorMDMaj(i).idCAprop.ToString & ";") = False Then
                            CalccabAreasMainVerticals1Middle(majorMDMaj(i).idCAprop, majorMDMaj(i).cabAreaParameters.noVDivider)
                            CalccabAreasMainHorizontalsMiddle(majorMDMaj(i).idCAprop, majorMDMaj(i).cabAreaParameters.noHDivider)
                        End If
                        step1String = step1String & ";" & majorMDMaj(i).idCAprop.ToString & ";"
                    Else
                        If step1String.Contains(";" & majorMDMaj(i).idCAprop.ToString & ";") = False Then
                            CalccabAreasMainVerticals1Middle(majorMDMaj(i).idCAprop, majorMDMaj(i).cabAreaParameters.noVDivider)
                        End If
                        CalccabAreasMainHorizontalsMiddle(majorMDMaj(i).idCAprop, majorMDMaj(i).cabAreaParameters.noHDivider)
                        step1String = step1String & ";" & majorMDMaj(i).idCAprop.ToString & ";"
                    End If
                Next
                mDMaj = mDMaj + 1
                majorMDMaj = (From m As cabArea In cabParameterList(cabParameterActive).cabAreaList Where m.noDividersprop = mDMaj).ToList
            Loop

            'NOTE Unterschrank Waschmaschine
            tmpList = (From m As cabArea In cabParameterList(cabParameterActive).cabAreaList
                       Where m.cabAreaParameters.noHDividerInterior > 0).ToList
            ' Areas with interior horizontal dividers get interior areas here. handledAreas
            ' records parents already divided as a whole, in the same semicolon-wrapped form as
            ' step1String.
            If tmpList.Count > 0 Then
                Dim handledAreas As String = ";"
                For i = 0 To tmpList.Count - 1
                    If i < tmpList.Count - 1 Then
                        ' When two neighbouring entries share divider level and parent and the
                        ' first has overlapVerticalBack below -100, the parent is divided instead
                        ' of the area, once per run of such entries.
                        If tmpList(i).noDividersprop = tmpList(i + 1).noDividersprop And tmpList(i).idParentCAprop = tmpList(i + 1).idParentCAprop And
                                tmpList(i).cabAreaParameters.overlapVerticalBack < -100 Then
                            If i > 0 Then
                                If tmpList(i - 1).idParentCAprop <> tmpList(i).idParentCAprop Then
                                    CalccabInteriorAreasMiddle(tmpList(i).idParentCAprop, tmpList(i).cabAreaParameters.noHDividerInterior)
                                    handledAreas = handledAreas & tmpList(i).idParentCAprop.ToString & ";"
                                End If
                            Else
                                CalccabInteriorAreasMiddle(tmpList(i).idParentCAprop, tmpList(i).cabAreaParameters.noHDividerInterior)
                                handledAreas = handledAreas & tmpList(i).idParentCAprop.ToString & ";"
                            End If
                        Else
                            ' An area whose parent was already divided as a whole is not divided
                            ' again on its own.
                            If handledAreas.Contains(";" & tmpList(i).idParentCAprop.ToString & ";") = False Then
                                CalccabInteriorAreasMiddle(tmpList(i).idCAprop, tmpList(i).cabAreaParameters.noHDividerInterior)
                            End If
                        End If
                    Else
                        If handledAreas.Contains(";" & tmpList(i).idParentCAprop.ToString & ";") = False Then
                            CalccabInteriorAreasMiddle(tmpList(i).idCAprop, tmpList(i).cabAreaParameters.noHDividerInterior)
                        End If
                    End If
                Next
            End If
            ' Leaf areas that have no interior area yet and no dividers of any kind get an empty
            ' interior division. Area ID 0 is included only when it is the only match.
            tmpList = (From m As cabArea In cabParameterList(cabParameterActive).cabAreaList
                       Where m.cabAreaParameters.cabIDCI = 0 And m.cabAreaParameters.noHDividerInterior = 0 _
                           And m.cabAreaParameters.noVDivider = 0 And m.cabAreaParameters.noHDivider = 0).ToList
            If tmpList.Count > 0 Then
                For i = 0 To tmpList.Count - 1
                    If tmpList(i).idCAprop <> 0 Or tmpList.Count = 1 Then
                        CalccabInteriorAreasMiddle(tmpList(i).idCAprop, tmpList(i).cabAreaParameters.noHDividerInterior)
                    End If
                Next
            End If
        End If

        Dim height As Double

Realendlabel:
        'Zusätzliche Anpassung der Fronten
        If cabParameterList(cabParameterActive).cabHalfOnlay = False Then
            For Each a As cabArea In cabParameterList(cabParameterActive).cabAreaList
                If a.cabAreaParameters.usedFront = 0 And a.cabAreaParameters.fronts.Count > 0 AndAlso a.cabAreaParameters.fronts(0).typeID = 904 Then
                    'Vollauflage
                    a.cabAreaParameters.usedFront = 1
                End If
                If a.idCAprop > 0 And a.cabAreaParameters.usedFront = 1 Then
                    ' No area with the ID just below means this is the last area in that
                    ' direction. If its right edge stops short of the main area's right edge, the
                    ' front grows by the partType(8) thickness less half its full thickness: with
                    ' 19 and 19, by 9.5.
                    tmpList = (From m As cabArea In cabParameterList(cabParameterActive).cabAreaList
                                       Where m.idCAprop = a.idCAprop - 1).ToList
                    If tmpList.Count = 0 Then

                        If a.posXprop + a.widthprop < cabParameterList(cabParameterActive).cabAreaList(0).posXprop + cabParameterList(cabParameterActive).cabAreaList(0).widthprop Then
                            a.cabAreaParameters.FrontAreaXMaxOn = a.cabAreaParameters.FrontAreaXMaxOn - cabParameterList(cabParameterActive).partType(8).partTypeThicknessGes / 2 + _
                                cabParameterList(cabParameterActive).partType(8).partTypeThickness
                        End If
                        ' A cabDetailMS of 1 splits the inside gap in half; otherwise the
                        ' cabinet's right gap is used.
                        If cabParameterList(cabParameterActive).cabDetailMS = 1 Then
                            a.cabAreaParameters.gapRight = cabParameterList(cabParameterActive).cabGapInsideprop / 2
                        Else
                            a.cabAreaParameters.gapRight = cabParameterList(cabParameterActive).cabGapRightprop
                        End If
                    End If

                    ' The mirror test uses the ID just above. The front shrinks by the same amount
                    ' if the area starts right of the main area's left edge, and the left gap is
                    ' chosen the same way.
                    tmpList = (From m As cabArea In cabParameterList(cabParameterActive).cabAreaList
                               Where m.idCAprop = a.idCAprop + 1).ToList
                    If tmpList.Count = 0 Then
                        If a.posXprop > cabParameterList(cabParameterActive).cabAreaList(0).posXprop Then
                            a.cabAreaParameters.FrontAreaXMinOn = a.cabAreaParameters.FrontAreaXMinOn + cabParameterList(cabParameterActive).partType(8).partTypeThicknessGes / 2 - _
                                cabParameterList(cabParameterActive).partType(8).partTypeThickness
                        End If
                        If cabParameterList(cabParameterActive).cabDetailMS = 1 Then
                            a.cabAreaParameters.gapLeft = cabParameterList(cabParameterActive).cabGapInsideprop / 2
                        Else
                            a.cabAreaParameters.gapLeft = cabParameterList(cabParameterActive).cabGapLeftprop
                        End If
                    End If

                    ' With no sibling on the next level up, the area is the top one under its
                    ' parent. Its top is compared with the main top plus the parent's zDiffTop,
                    ' looked up by the parent ID as a list index, within 0.01 to absorb rounding.
                    tmpList = (From m As cabArea In cabParameterList(cabParameterActive).cabAreaList
                               Where m.idLevelprop = a.idLevelprop + 1 And m.idParentCAprop = a.idParentCAprop).ToList
                    If tmpList.Count = 0 Then
                        If Abs(a.posZprop + a.heightprop - (cabParameterList(cabParameterActive).cabAreaList(0).posZprop + cabParameterList(cabParameterActive).cabAreaList(0).heightprop + (cabParameterList(cabParameterActive).cabAreaList(a.idParentCAprop).cabAreaParameters.zDiffTop))) > 0.01 And
                            a.idParentCAprop > 0 Then
                            a.cabAreaParameters.FrontAreaZMaxOn = a.cabAreaParameters.FrontAreaZMaxOn - cabParameterList(cabParameterActive).partType(3).partTypeThicknessGes / 2 + _
                                cabParameterList(cabParameterActive).partType(3).partTypeThickness
                        ElseIf Abs(a.posZprop + a.heightprop - (cabParameterList(cabParameterActive).cabAreaList(0).posZprop + cabParameterList(cabParameterActive).cabAreaList(0).heightprop + (cabParameterList(cabParameterActive).cabAreaList(a.idParentCAprop).cabAreaParameters.zDiffTop))) > 0.01 And
                            a.idParentCAprop = 0 And cabParameterList(cabParameterActive).cabParaNoVDprop = 0 Then
                            a.cabAreaParameters.FrontAreaZMaxOn = a.cabAreaParameters.FrontAreaZMaxOn - cabParameterList(cabParameterActive).partType(3).partTypeThicknessGes / 2 + _
                                cabParameterList(cabParameterActive).partType(3).partTypeThickness
                        End If
                        ' Every cabDetailMS except 4 uses half the inside gap at the top; 4 uses
                        ' the cabinet's top gap.
                        If cabParameterList(cabParameterActive).cabDetailMS <> 4 Then
                            a.cabAreaParameters.gapTop = cabParameterList(cabParameterActive).cabGapInsideprop / 2
                        Else
                            a.cabAreaParameters.gapTop = cabParameterList(cabParameterActive).cabGapTopprop
                        End If
                        ' If the area's top minus the level-1 area's zDiffTop still lies above the
                        ' main top, the front is run up over the top panel and the outer top gap
                        ' is applied.
                        height = cabParameterList(cabParameterActive).cabAreaList(a.cabAreaParameters.cabIDLevel1).cabAreaParameters.zDiffTop
                        If (a.posZprop + a.heightprop) - height > cabParameterList(cabParameterActive).cabAreaList(0).posZprop + cabParameterList(cabParameterActive).cabAreaList(0).heightprop Then 'bei Levelunterschied obere Front nicht gleich die Höhe des Kabinetts
                            a.cabAreaParameters.FrontAreaZMaxOn = cabParameterList(cabParameterActive).cabAreaList(0).posZprop + cabParameterList(cabParameterActive).cabAreaList(0).heightprop + cabParameterList(cabParameterActive).partType(1).partTypeThickness
                            a.cabAreaParameters.gapTop = cabParameterList(cabParameterActive).cabGapTopprop
                        End If
                        ' A horizontal front overlap overrides the above: the front ends at the
                        ' area's own top with the full inside gap.
                        If a.cabAreaParameters.overlapHorizontalFront > 0 Then
                            a.cabAreaParameters.FrontAreaZMaxOn = a.posZprop + a.heightprop
                            a.cabAreaParameters.gapTop = cabParameterList(cabParameterActive).cabGapInsideprop
                        End If
                    End If

                    ' With no sibling on the level below, the area is the bottom one. At level 1
                    ' its front is extended by half the partType(3) full thickness less its
                    ' thickness, plus the parent's zDiffBottom; deeper levels drop by half the
                    ' bottom panel's full thickness.
                    tmpList = (From m As cabArea In cabParameterList(cabParameterActive).cabAreaList
                               Where m.idLevelprop = a.idLevelprop - 1 And m.idParentCAprop = a.idParentCAprop).ToList
                    If tmpList.Count = 0 Then
                        If a.posZprop > cabParameterList(cabParameterActive).cabAreaList(0).posZprop And a.cabAreaParameters.zDiffBottom = 0 And a.idLevelprop = 1 Then
                            a.cabAreaParameters.FrontAreaZMinOn = a.cabAreaParameters.FrontAreaZMinOn + _
                                cabParameterList(cabParameterActive).partType(3).partTypeThicknessGes / 2 - cabParameterList(cabParameterActive).partType(3).partTypeThickness _
                                    + (cabParameterList(cabParameterActive).cabAreaList(a.idParentCAprop).cabAreaParameters.zDiffBottom)
                        ElseIf a.posZprop > cabParameterList(cabParameterActive).cabAreaList(0).posZprop And a.cabAreaParameters.zDiffBottom = 0 And a.idLevelprop > 1 Then
                            a.cabAreaParameters.FrontAreaZMinOn = a.cabAreaParameters.FrontAreaZMinOn - _
                                   cabParameterList(cabParameterActive).partType(2).partTypeThicknessGes / 2
                        End If
                        If cabParameterList(cabParameterActive).cabDetailMS <> 4 Then
                            a.cabAreaParameters.gapBottom = cabParameterList(cabParameterActive).cabGapInsideprop / 2
                        Else
                            a.cabAreaParameters.gapBottom = cabParameterList(cabParameterActive).cabGapBottomprop
                        End If
                        ' The overlap flag is read from the list entry at index ID - 1. When it is
                        ' set, the front starts at the area's own bottom with the full inside gap.
                        If cabParameterList(cabParameterActive).cabAreaList(a.idCAprop - 1).cabAreaParameters.overlapHorizontalFront > 0 Then
                            a.cabAreaParameters.FrontAreaZMinOn = a.posZprop
                            a.cabAreaParameters.gapBottom = cabParameterList(cabParameterActive).cabGapInsideprop
                        End If
                    End If
                End If
            Next
        End If

        ' The left corner's divider counts are read from the entry; the horizontal count is passed
        ' on as text.
        Dim cabEndLeftNoVerticalsprop As Integer = cabParameterList(cabParameterActive).cabEndLeftNoVerticalsprop   'Anzahl vertikale Unterteiler
        Dim cabEndLeftNoHorizontalsprop As String = cabParameterList(cabParameterActive).cabEndLeftNoHorizontalsprop   'Anzahl der Division zwischen den Verikalen
        ' Only end type 5 builds corner areas; end type 6 affected only the main box above.
        ' automaticSubdivisionLeft runs before the left corner box is registered with an ID offset
        ' by 10000 and the area string "1a".
        If cabParameterList(cabParameterActive).cabEndLeftprop = 5 Then
            automaticSubdivisionLeft()
            cabAreaListAdd(10000 + idCAc, 0, 0, cabEndLeftNoVerticalsprop, 0, True, False, infoL5_LL, infoL5_LL2, infoL5_RB, infoL5_LR, infoL5_LR2, infoL5_LR3,
                                    0, 0, 1, 0, 0, "1a")
            mDMaj = 0
            Dim countL6Row As Integer = 0

            'NOTE 5L nur für L5L und für L9 only ab hier
            startMiddles = idCAc
            ' firstAreaIDLeft is the first left corner area. It is used both as the parent ID to
            ' match and as the list index where the scan below starts.
            cabParameterList(cabParameterActive).firstAreaIDLeft = idCAc
            CalccabAreasMainVerticalsLeft(startMiddles, cabEndLeftNoVerticalsprop, cabEndLeftNoHorizontalsprop)
            If cabEndLeftNoVerticalsprop > 0 Then
                mDMaj = mDMaj + 1
            End If

            'NOTE 5R
            If drawingDepth > 0 Then
                ' Each area directly under the left corner area gets its own horizontal split, and
                ' countL6Row records whether any of them had horizontal dividers.
                For i = cabParameterList(cabParameterActive).firstAreaIDLeft To cabParameterList(cabParameterActive).cabAreaList.Count - 1
                    If cabParameterList(cabParameterActive).cabAreaList(i).idParentCAprop = cabParameterList(cabParameterActive).firstAreaIDLeft Then
                        idCABasis = cabParameterList(cabParameterActive).cabAreaList(i).idCAprop
                        CalccabAreasMainHorizontalsLeft(idCABasis, cabParameterList(cabParameterActive).cabAreaList(i).cabAreaParameters.noHDivider)
                        If cabParameterList(cabParameterActive).cabAreaList(i).cabAreaParameters.noHDivider > 0 Then
                            countL6Row = 1
                        End If
                    End If
                Next
            End If
            ' lastAreaIDLeft is clamped to the last list index before use. If it is above 0, that
            ' area's back is flagged with backDelete.
            If cabParameterList(cabParameterActive).lastAreaIDLeft > (cabParameterList(cabParameterActive).cabAreaList.Count - 1) Then cabParameterList(cabParameterActive).lastAreaIDLeft = cabParameterList(cabParameterActive).cabAreaList.Count - 1
            If cabParameterList(cabParameterActive).lastAreaIDLeft > 0 Then
                cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).lastAreaIDLeft).cabAreaParameters.backDelete = True
            End If

            If countL6Row > 0 Then
                mDMaj = mDMaj + 1
            End If

            If drawingDepth > 0 Then
                'NOTE 3L Unterverteilungen von Basis idCA 1
                majorMDMaj = (From m As cabArea In cabParameterList(cabParameterActive).cabAreaList
                                Where m.noDividersprop = (-2)).ToList
                ' The same level walk as in the middle runs for the left corner, starting from
                ' noDividersprop -2; here both splits run with no step1String check.
                Do While majorMDMaj.Count <> 0
                    For i = 0 To majorMDMaj.Count - 1
                        CalccabAreasMainVerticalsLeft(majorMDMaj(i).idCAprop, majorMDMaj(i).cabAreaParameters.noVDivider, "")
                        CalccabAreasMainHorizontalsLeft(majorMDMaj(i).idCAprop, majorMDMaj(i).cabAreaParameters.noHDivider)
                    Next
                    mDMaj = mDMaj + 1
                    majorMDMaj = (From m As cabArea In cabParameterList(cabParameterActive).cabAreaList Where m.noDividersprop = mDMaj).ToList
                Loop

                ' Interior areas for the left corner are built in two steps: first areas with
                ' interior dividers, then leaf areas without dividers, with area ID 0 skipped
                ' unless it is the only match.
                tmpList = (From m As cabArea In cabParameterList(cabParameterActive).cabAreaList
                              Where m.cabAreaParameters.noHDividerInterior > 0).ToList
                If tmpList.Count > 0 Then
                    For i = 0 To tmpList.Count - 1
                        CalccabInteriorAreasLeft(tmpList(i).idCAprop, tmpList(i).cabAreaParameters.noHDividerInterior)
                    Next
                End If
                tmpList = (From m As cabArea In cabParameterList(cabParameterActive).cabAreaList
                              Where m.cabAreaParameters.cabIDCI = 0 And m.cabAreaParameters.noHDividerInterior = 0 _
                                  And m.cabAreaParameters.noVDivider = 0 And m.cabAreaParameters.noHDivider = 0).ToList
                If tmpList.Count > 0 Then
                    For i = 0 To tmpList.Count - 1
                        If tmpList(i).idCAprop <> 0 Or tmpList.Count = 1 Then
                            CalccabInteriorAreasLeft(tmpList(i).idCAprop, tmpList(i).cabAreaParameters.noHDividerInterior)
                        End If
                    Next
                End If
            End If
        End If

        'NOTE Rechte Seite L6R

        Dim cabNoVdR As Integer = cabParameterList(cabParameterActive).cabEndRightNoVerticalsprop    'Anzahl vertikale Unterteiler
        Dim cabNoHdR As String = cabParameterList(cabParameterActive).cabEndRightNoHorizontalsprop   'Anzahl der Division zwischen den Verikalen
        ' The right corner follows the left one: automaticSubdivisionRight runs before the box is
        ' registered with an ID offset by 20000 and the area string "1b".
        If cabParameterList(cabParameterActive).cabEndRightprop = 5 Then
            automaticSubdivisionRight()
            cabAreaListAdd(20000 + idCAc, 0, 0, cabNoVdR, 0, True, False, infoL6_LL, infoL6_LL2, infoL6_RB, infoL6_LR, infoL6_LR2, infoL6_LR3,
                                    0, 0, 2, 0, 0, "1b")
            mDMaj = 0
            Dim countL7Row As Integer = 0

            'NOTE 4R
            startMiddles = idCAc
            ' If a left corner area was also built, the first right area is taken one past idCAc
            ' instead of at idCAc.
            If cabParameterList(cabParameterActive).cabEndLeftprop = 5 Then startMiddles = idCAc + 1
            cabParameterList(cabParameterActive).firstAreaIDRight = startMiddles
            CalccabAreasMainVerticalsRight(startMiddles, cabNoVdR, cabNoHdR)
            If cabNoVdR > 0 Then
                mDMaj = mDMaj + 1
            End If

            If drawingDepth > 0 Then
                ' As on the left, each area directly under the first right area is split
                ' horizontally, and countL7Row records whether any had dividers.
                For i = cabParameterList(cabParameterActive).firstAreaIDRight To cabParameterList(cabParameterActive).cabAreaList.Count - 1
                    If cabParameterList(cabParameterActive).cabAreaList(i).idParentCAprop = cabParameterList(cabParameterActive).firstAreaIDRight Then
                        idCABasis = cabParameterList(cabParameterActive).cabAreaList(i).idCAprop
                        CalccabAreasMainHorizontalsRight(idCABasis, cabParameterList(cabParameterActive).cabAreaList(i).cabAreaParameters.noHDivider)
                        If cabParameterList(cabParameterActive).cabAreaList(i).cabAreaParameters.noHDivider > 0 Then
                            countL7Row = 1
                        End If
                    End If
                Next
            End If
            ' lastAreaIDRight is clamped to the last list index, and that area's back is flagged
            ' with backDelete when the index is above 0.
            If cabParameterList(cabParameterActive).lastAreaIDRight > (cabParameterList(cabParameterActive).cabAreaList.Count - 1) Then cabParameterList(cabParameterActive).lastAreaIDRight = cabParameterList(cabParameterActive).cabAreaList.Count - 1
            If cabParameterList(cabParameterActive).lastAreaIDRight > 0 Then _
                    cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).lastAreaIDRight).cabAreaParameters.backDelete = True

            'NOTE  2R
            If countL7Row > 0 Then
                mDMaj = mDMaj + 1
            End If

            If drawingDepth > 0 Then
                'NOTE 3R
                majorMDMaj = (From m As cabArea In cabParameterList(cabParameterActive).cabAreaList
                                Where m.noDividersprop = (-2)).ToList
                ' The right corner walks its divider levels from -2 upward, running both its
                ' vertical and horizontal split for every area found on a level.
                Do While majorMDMaj.Count <> 0
                    For i = 0 To majorMDMaj.Count - 1
                        CalccabAreasMainVerticalsRight(majorMDMaj(i).idCAprop, majorMDMaj(i).cabAreaParameters.noVDivider, "")
                        CalccabAreasMainHorizontalsRight(majorMDMaj(i).idCAprop, majorMDMaj(i).cabAreaParameters.noHDivider)
                    Next
                    mDMaj = mDMaj + 1
                    majorMDMaj = (From m As cabArea In cabParameterList(cabParameterActive).cabAreaList Where m.noDividersprop = mDMaj).ToList
                Loop

                tmpList = (From m As cabArea In cabParameterList(cabParameterActive).cabAreaList
                              Where m.cabAreaParameters.noHDividerInterior > 0).ToList
                ' The interior areas for the right corner are built with the same two steps and
                ' the same routine as for the left corner.
                If tmpList.Count > 0 Then
                    For i = 0 To tmpList.Count - 1
                        CalccabInteriorAreasLeft(tmpList(i).idCAprop, tmpList(i).cabAreaParameters.noHDividerInterior)
                    Next
                End If
                tmpList = (From m As cabArea In cabParameterList(cabParameterActive).cabAreaList
                              Where m.cabAreaParameters.cabIDCI = 0 And m.cabAreaParameters.noHDividerInterior = 0 _
                                  And m.cabAreaParameters.noVDivider = 0 And m.cabAreaParameters.noHDivider = 0).ToList
                ' Once the right corner's leaf areas are done, every area for the middle and both
                ' corners is in place for the final drawCabinet call.
                If tmpList.Count > 0 Then
                    For i = 0 To tmpList.Count - 1
                        If tmpList(i).idCAprop <> 0 Or tmpList.Count = 1 Then
                            CalccabInteriorAreasLeft(tmpList(i).idCAprop, tmpList(i).cabAreaParameters.noHDividerInterior)
                        End If
                    Next
                End If
            End If
        End If

        'NOTE 0 Hauptprozedur
        drawCabinet()

    End Sub

End Module
