Imports devDept.Eyeshot
Imports devDept.Graphics
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry

Partial Module cabDrawingLeft

    ''' <summary>
    ''' Splits area idCAParentc into msC+1 columns side by side along Y, each pair separated by a
    ''' vertical of thickness thicknessVA. Nothing is added when msC is 0. Sizes come from entries
    ''' in cabAreaParameterBackupList matched by areaIDString "&lt;parent&gt;_&lt;n&gt;", with n
    ''' starting at 1.
    ''' </summary>
    Public Sub CalccabAreasMainVerticalsLeft(idCAParentc As Integer, msC As Integer, zbDivision As String)
        Dim caIDString As String             'Temp variable for areaIDString
        Dim colWidthTempV As Double          'temp var for column width (vertical mullions)
        Dim idColumnc As Integer             'temp var for the id of the current column 
        Dim idLevelc As Integer              'temp var for the id of the current level
        Dim vpXPOffset As Double             'variable for the column positions x direction
        Dim vpXP As Double                   'temp variable for positions of verticals
        Dim posXc As Double                  'temp variable for x value of the area to be drawn
        Dim posYc As Double                  'temp variable for y value of the area to be drawn
        Dim posZc As Double                  'temp variable for z value of the area to be drawn
        Dim heightC As Double                'temp variable for dimension height of the columns
        Dim depthC As Double                 'temp variable for the end of the area in y direction
        Dim widthC As Double                 'temp variable for dimension width of the columns
        Dim lastColumn As Boolean = False    'temp variable for last column (right) 
        Dim firstColumn As Boolean = True    'temp variable for first column (left) 
        Dim offsetBackA As Double            'temp variable for rear offset
        Dim headHeight As Double = 0         'head height verticals
        Dim headHeightSum As Double = 0         'head height verticals

        caIDString = cabParameterList(cabParameterActive).
                cabAreaList(idCAParentc).cabAreaParameters.areaIDString

        If msC <> 0 Then
            Dim areaDivisionsList As String() = Split(zbDivision, ";")

            posXc = cabParameterList(cabParameterActive).
                cabAreaList(idCAParentc).
                posXprop 'x-Position of the area to be divided

            vpXP = cabParameterList(cabParameterActive).
                cabAreaList(idCAParentc).posXprop +
                cabParameterList(cabParameterActive).cabAreaList(idCAParentc).
                widthprop - posXc 'calculate width for column!

            posYc = cabParameterList(cabParameterActive).
               cabAreaList(idCAParentc).posYprop 'calculate height for column!

            depthC = cabParameterList(cabParameterActive).
               cabAreaList(idCAParentc).posYprop + cabParameterList(cabParameterActive).
               cabAreaList(idCAParentc).depthprop
            widthC = depthC - posYc 'calculate width for column!

            posZc = cabParameterList(cabParameterActive).
                cabAreaList(idCAParentc).posZprop   'height
            heightC = cabParameterList(cabParameterActive).
                cabAreaList(idCAParentc).posZprop + cabParameterList(cabParameterActive).
                cabAreaList(idCAParentc).heightprop - posZc

            idLevelc = cabParameterList(cabParameterActive).
                cabAreaList(idCAParentc).idLevelprop + 1

            headHeightSum = 0

            For idColumnc = 0 To msC

                If idLevelc = 1 Then
                    ' At level 1 the lookup key is built from the parent, the same key the areas
                    ' are created with below.
                    caIDString = cabParameterList(cabParameterActive).
                        cabAreaList(idCAParentc).cabAreaParameters.areaIDString & "_" & idColumnc + 1
                Else
                    caIDString = cabParameterList(cabParameterActive).
                        cabAreaList(idCAParentc).cabAreaParameters.areaIDString & "_" & idColumnc + 1

                End If

                Dim divisionListAA As List(Of cabAreaParameter)
                divisionListAA = (From cA In cabAreaParameterBackupList Where cA.areaIDString = caIDString).ToList()
                If divisionListAA.Count = 0 Then
                    headHeightSum += 1
                Else

                    ' Sizing rule per column: a missing entry or 0 counts as one equal share, a
                    ' value above 10 is a fixed size added to headHeight, and a value up to 10 is
                    ' a share weight, so 0.5 gives half a share. headHeightSum ends as the total
                    ' of shares.
                    If divisionListAA(0).areaWidth = 0 Then
                        headHeightSum += 1
                    ElseIf divisionListAA(0).areaWidth > 10 Then
                        headHeight += divisionListAA(0).areaWidth
                    Else
                        headHeightSum += divisionListAA(0).areaWidth
                    End If
                End If
            Next

            offsetBackA = cabParameterList(cabParameterActive).
                cabAreaList(idCAParentc).cabAreaParameters.offsetBack
            vpXP -= offsetBackA
            posXc = posXc
            vpXP -= cabParameterList(cabParameterActive).
                cabAreaList(idCAParentc).cabAreaParameters.offsetParts

            ' With no rear offset and automatic edges on, the parts offset must reach minOffset:
            ' the front edge thickness of partType(3), or cabDistanceEdgeAutomatics when that is
            ' above 0.
            If offsetBackA = 0 And cabParameterList(cabParameterActive).cabDetailEdgeAutomatics = True Then

                Dim minOffset As Double = cabParameterList(cabParameterActive).
                                    partType(3).partTypeEdgeFront.edgeThickness
                If cabParameterList(cabParameterActive).cabDistanceEdgeAutomatics > 0 Then
                    minOffset = cabParameterList(cabParameterActive).cabDistanceEdgeAutomatics
                End If
                If cabParameterList(cabParameterActive).
                    cabAreaList(idCAParentc).cabAreaParameters.offsetParts < minOffset Then
                    ' posXc moves by the shortfall and vpXP grows by the same amount, so posXc +
                    ' vpXP, the right end of the columns, stays where it was.
                    posXc = posXc + cabParameterList(cabParameterActive).
                        cabAreaList(idCAParentc).cabAreaParameters.offsetParts - minOffset
                    vpXP = vpXP - cabParameterList(cabParameterActive).
                        cabAreaList(idCAParentc).cabAreaParameters.offsetParts + minOffset
                End If

            End If

            vpXPOffset = vpXP
            lastColumn = False
            firstColumn = True

            Dim yPosTempC As Double = posYc        'y position for area
            Dim thicknessVA As Double = cabParameterList(cabParameterActive).partType(8).partTypeThickness
            ' cabDetailMS 2 builds the vertical from two parts, partType 29 and 30; any other
            ' value keeps partType(8).
            If cabParameterList(cabParameterActive).cabDetailMS = 1 Then
                thicknessVA = cabParameterList(cabParameterActive).partType(8).partTypeThickness
            ElseIf cabParameterList(cabParameterActive).cabDetailMS = 2 Then
                thicknessVA = cabParameterList(cabParameterActive).partType(29).partTypeThickness +
                    cabParameterList(cabParameterActive).partType(30).partTypeThickness
            End If

            For idColumnc = 0 To msC

                caIDString = cabParameterList(cabParameterActive).
                    cabAreaList(idCAParentc).cabAreaParameters.areaIDString & "_" & idColumnc + 1

                ' idCAc is the shared running id. It is raised before each add, so every new area
                ' takes the next id.
                idCAc += 1 'increase idAC

                'calculate width of the column -> all equal
                widthC = (depthC - posYc - msC * thicknessVA) / (msC + 1)
                ' Free space is the Y extent minus msC verticals and all fixed sizes, divided by
                ' the share total. Example: extent 600, msC 2, thickness 19, one fixed column of
                ' 200 and two default ones gives (600 - 38 - 200) / 2 = 181 each, and 181 + 181 +
                ' 200 + 38 = 600.
                widthC = (depthC - posYc - msC * thicknessVA - headHeight) / headHeightSum

                Dim divisionListA As List(Of cabAreaParameter)
                divisionListA = (From cA In cabAreaParameterBackupList Where cA.areaIDString = caIDString).ToList()
                If divisionListA.Count = 0 Then
                Else
                    If divisionListA(0).areaWidth = 0 Then
                    ElseIf divisionListA(0).areaWidth > 10 Then
                        widthC = divisionListA(0).areaWidth
                    Else
                        widthC = divisionListA(0).areaWidth * widthC
                    End If
                End If


                If divisionListA.Count > 0 Then

                    offsetBackA = divisionListA(0).offsetBack
                    ' Per-column rear offset: a negative value is added to the common X extent
                    ' plus cabDistanceBack, a positive value is taken as the X extent itself, and
                    ' zero keeps vpXPOffset. vpXP is reset for every column, so one column's
                    ' offset never carries to the next.
                    If offsetBackA < 0 Then
                        vpXP = vpXPOffset +
                            cabParameterList(cabParameterActive).cabDistanceBack +
                            offsetBackA
                    ElseIf offsetBackA > 0 Then
                        vpXP = offsetBackA
                    Else
                        vpXP = vpXPOffset
                    End If

                Else

                    vpXP = vpXPOffset

                End If

                ' lastAreaIDLeft is set only at level 1. DrawcabAreasLeft uses it to leave out the
                ' inset panel and most arrows of that area.
                If (idColumnc = msC) Then
                    If idLevelc = 1 Then
                        cabParameterList(cabParameterActive).lastAreaIDLeft = idCAc
                    End If
                    lastColumn = True          'We're at the last column of the row
                End If

                ' Columns run along Y, so widthC goes in the slot where the row routine passes
                ' depthC, and vpXP fills the X extent.
                cabAreaListAdd(idCAc, idCAParentc, idLevelc, 0, 1, firstColumn, lastColumn, posXc, yPosTempC, posZc, vpXP, widthC, heightC, idColumnc + 1, 0, 1, 0, 0, caIDString)
                ' The next column starts after this one plus one vertical thickness.
                yPosTempC = yPosTempC + thicknessVA + widthC
                firstColumn = False
            Next

        End If

    End Sub

    ''' <summary>
    ''' Splits the parent into msC+1 rows stacked upward in Z, separated by horizontals of
    ''' partType(3) thickness. areaHeight follows the column rule: missing or 0 is one share, above
    ''' 10 is fixed, anything else is a weight.
    ''' </summary>
    Public Sub CalccabAreasMainHorizontalsLeft(idCAParentc As Integer, msC As Integer)
        Dim caIDString As String 'Temp variable for areaIDString

        Dim idColumnc As Integer            'temp var for the id of the current column
        Dim idRowc As Integer             'temp var for the id of the current row
        Dim idLevelc As Integer             'temp var for the id of the current level
        Dim posXc As Double                 'temp variable for x value of the area to be drawn
        Dim posYc As Double                 'temp variable for y value of the area to be drawn
        Dim posZc As Double                 'temp variable for z value of the area to be drawn
        Dim posZEndC As Double              'temp variable for the upper end of the area
        Dim heightC As Double               'temp variable for dimension height of the rows
        Dim depthC As Double                'temp variable for dimension depth of the rows
        Dim widthC As Double               'temp variable for dimension width of the rows
        Dim firstRow As Boolean = True     'temp variable for first row
        Dim lastRow As Boolean = False     'temp variable for last row
        Dim zPosV As Double             'temp var for the vertical Position of the upmost horizontal
        Dim deepIDColumn As Integer        'temp var for the deepID of the parent cabinet
        Dim heightCDiale As Double = 0     'temp var for the diale height
        Dim heightCFixed As Double = 0     'temp var for the sum of the fixed heights

        caIDString = cabParameterList(cabParameterActive).cabAreaList(idCAParentc).
                cabAreaParameters.areaIDString

        If msC <> 0 Then
            idColumnc = cabParameterList(cabParameterActive). _
                cabAreaList(idCAParentc).idColumnprop       'currentColumn
            deepIDColumn = cabParameterList(cabParameterActive).
               cabAreaList(idCAParentc).cabAreaParameters.deepIDColumn
            posXc = cabParameterList(cabParameterActive).
               cabAreaList(idCAParentc).posXprop           'calculate width for row!
            widthC = cabParameterList(cabParameterActive).
               cabAreaList(idCAParentc).posXprop + cabParameterList(cabParameterActive).
               cabAreaList(idCAParentc).widthprop - posXc

            posYc = cabParameterList(cabParameterActive).
               cabAreaList(idCAParentc).posYprop          'calculate height for Column!
            depthC = cabParameterList(cabParameterActive).
               cabAreaList(idCAParentc).posYprop + cabParameterList(cabParameterActive).
               cabAreaList(idCAParentc).depthprop - posYc

            posZc = cabParameterList(cabParameterActive).
                cabAreaList(idCAParentc).posZprop   'height
            posZEndC = cabParameterList(cabParameterActive).
                cabAreaList(idCAParentc).posZprop + cabParameterList(cabParameterActive).
                cabAreaList(idCAParentc).heightprop
            heightC = posZEndC - posZc

            idLevelc = cabParameterList(cabParameterActive).
                cabAreaList(idCAParentc).idLevelprop + 1

            zPosV = posZc

            For idRowc = 0 To msC

                caIDString = cabParameterList(cabParameterActive).
                cabAreaList(idCAParentc).cabAreaParameters.areaIDString & "_" & idRowc + 1

                Dim divisionListAA As List(Of cabAreaParameter)
                divisionListAA = (From cA In cabAreaParameterBackupList Where cA.areaIDString = caIDString).ToList()
                If divisionListAA.Count = 0 Then
                    heightCDiale += 1
                Else

                    If divisionListAA(0).areaHeight = 0 Then
                        heightCDiale += 1
                    ElseIf divisionListAA(0).areaHeight > 10 Then
                        heightCFixed += divisionListAA(0).areaHeight
                    Else
                        heightCDiale += divisionListAA(0).areaHeight
                    End If
                End If
            Next
            lastRow = False             'reset lastrow
            firstRow = True            'first horizontal element
            ' zPosVTemp keeps the width without slant, so each row adds its offset to this base
            ' and the offsets do not build up.
            Dim zPosVTemp As Double = widthC

            For idRowc = 0 To msC

                caIDString = cabParameterList(cabParameterActive).
                cabAreaList(idCAParentc).cabAreaParameters.areaIDString & "_" & idRowc + 1
                idCAc += 1                  'increase idAC

                heightC = (posZEndC - posZc - msC * cabParameterList(cabParameterActive).
                    partType(3).partTypeThickness) / (msC + 1)
                ' Example: parent height 800, msC 1, thickness 19, no fixed rows, weights 1 and
                ' 0.5 give (800 - 19) / 1.5 = 520.67, so the rows are 520.67 and 260.33.
                heightC = (posZEndC - posZc - msC * cabParameterList(cabParameterActive).
                    partType(3).partTypeThickness - heightCFixed) / heightCDiale

                Dim divisionListA As List(Of cabAreaParameter)
                divisionListA = (From cA In cabAreaParameterBackupList Where cA.areaIDString = caIDString).ToList()
                If divisionListA.Count = 0 Then
                Else
                    If divisionListA(0).areaHeight = 0 Then
                    ElseIf divisionListA(0).areaHeight > 10 Then
                        heightC = divisionListA(0).areaHeight
                    Else
                        heightC = divisionListA(0).areaHeight * heightC
                    End If
                End If


                If idRowc = msC Then
                    lastRow = True          'We're at the last row
                End If

                ' The slanted top applies only when yDiffTopFront is set, differs from yDiffFront,
                ' and its negation is less than the parent depth.
                If (cabParameterList(cabParameterActive).
                    cabAreaList(idCAParentc).cabAreaParameters.yDiffTopFront <> 0 And
                    cabParameterList(cabParameterActive).
                       cabAreaList(idCAParentc).cabAreaParameters.yDiffFront <>
                       cabParameterList(cabParameterActive).
                       cabAreaList(idCAParentc).cabAreaParameters.yDiffTopFront _
                       And
                       -cabParameterList(cabParameterActive).
                       cabAreaList(idCAParentc).cabAreaParameters.yDiffTopFront <
                       cabParameterList(cabParameterActive).
                       cabAreaList(idCAParentc).depthprop) Then

                    ' The X extent grows linearly with the height of this row's top above the
                    ' parent bottom. Example: yDiffTopFront 100, parent height 1000 and a row top
                    ' 400 above the bottom give deltaTopDiff = 40.
                    Dim deltaTopDiff As Double = (cabParameterList(cabParameterActive).
                       cabAreaList(idCAParentc).cabAreaParameters.yDiffTopFront) *
                       (heightC + zPosV - cabParameterList(cabParameterActive).
                       cabAreaList(idCAParentc).posZprop) /
                       cabParameterList(cabParameterActive).
                       cabAreaList(idCAParentc).heightprop

                    widthC = zPosVTemp + deltaTopDiff

                End If

                cabAreaListAdd(idCAc, idCAParentc, idLevelc, 0, 2, firstRow, lastRow, posXc, posYc, zPosV, widthC, depthC, heightC, idColumnc, idRowc + 1, 1, 0, 0, caIDString)
                zPosV = zPosV + cabParameterList(cabParameterActive).partType(3).partTypeThickness + heightC
                firstRow = False

            Next

        End If

    End Sub

    ''' <summary>
    ''' Splits the parent into msC+1 inner compartments stacked in Z, with ids like
    ''' "&lt;parent&gt;_1i". idLevelp is the parent's own level, not one more.
    ''' </summary>
    Public Sub CalccabInteriorAreasLeft(idCAParentc As Integer, msC As Integer)
        Dim idCAParent As Integer = idCAParentc

        Dim caIDString As String = cabParameterList(cabParameterActive).cabAreaList(idCAParent).
                cabAreaParameters.areaIDString

        Dim idCAItemp As Integer         'temp var for the id of the interior area -> start at 0
        Dim idColumnp As Integer                 'temp var for the id of the column !!!
        Dim idRowp As Integer                 'temp var for the id of the row !!!
        Dim idLevelp As Integer                  'temp var for the current level
        Dim posXp As Double                      'temp variable for x value of the area to be drawn
        Dim posYp As Double                      'temp variable for y value of the area to be drawn
        Dim posZp As Double                      'temp variable for z value of the area to be drawn
        Dim heightC As Double                    'temp variable for the upper end of the area
        Dim depthC As Double                     'temp variable for dimension depth of the areas
        Dim widthC As Double                     'temp variable for dimension height of the areas
        Dim firstRow As Boolean = True           'temp variable for first row above subareas
        Dim firstColumn As Boolean = True        'temp variable for first area
        Dim lastRow As Boolean = False           'temp variable for last row
        Dim lastColumn As Boolean = False        'temp variable for last area

        Dim deltaTopDiff As Double = 0

        Dim posXR As Double                   'temp variable for the width of the area to be drawn
        Dim offsetBackI As Double             'temp variable for the rear offset of the area
        Dim vpZ As New List(Of Double)           'variable for the thicknesses of all shelves
        Dim vpZT As Double                       'temp variable for positions of shelves
        Dim shelfOffset As Double = 0
        Dim heightNew As Double = 0
        Dim heightNewSum As Double = 0

        Dim divisionListA As List(Of cabAreaParameter)

        idColumnp = cabParameterList(cabParameterActive).cabAreaList(idCAParent).
                idColumnprop
        idRowp = cabParameterList(cabParameterActive).cabAreaList(idCAParent).
                idRowprop
        posXp = cabParameterList(cabParameterActive).cabAreaList(idCAParent).
                   posXprop

        posXR = cabParameterList(cabParameterActive).cabAreaList(idCAParent).
                    posXprop + cabParameterList(cabParameterActive).
                    cabAreaList(idCAParent).widthprop - posXp
        posYp = cabParameterList(cabParameterActive).cabAreaList(idCAParent).
                   posYprop

        depthC = cabParameterList(cabParameterActive).
               cabAreaList(idCAParent).posYprop + cabParameterList(cabParameterActive).
               cabAreaList(idCAParent).depthprop - posYp 'calculate depth for the areas!

        posZp = cabParameterList(cabParameterActive).cabAreaList(idCAParent).
                   posZprop   'height
        heightC = cabParameterList(cabParameterActive).
               cabAreaList(idCAParent).posZprop + cabParameterList(cabParameterActive).
               cabAreaList(idCAParent).heightprop

        widthC = heightC - posZp
        idLevelp = cabParameterList(cabParameterActive).cabAreaList(idCAParent).
                   idLevelprop
        vpZT = posZp
        Dim thickness1C As Double

        For idCAItemp = 0 To msC
            caIDString = cabParameterList(cabParameterActive).
                    cabAreaList(idCAParent).cabAreaParameters.areaIDString & "_" & idCAItemp + 1 & "i"
            Dim partFachBodenName As String = caIDString & "_part_" & nameFachBoden

            Dim partFach = (From c In cabPartsBackupList Where c.
                    partIDStr = partFachBodenName).ToList()

            ' Shelf thickness per compartment: if a stored shelf part has both surface materials
            ' set, it is the sum of panel, both veneers and both surfaces; otherwise it is the
            ' partType(4) thickness.
            If partFach.Count = 0 Then
                vpZ.Add(cabParameterList(cabParameterActive).
                    partType(4).partTypeThickness)
            Else
                If partFach(0).partMaterialSurfaceInside IsNot Nothing And partFach(0).
                        partMaterialSurfaceOutside IsNot Nothing Then
                    vpZ.Add(partFach(0).
                        partMaterialPanel.panelThickness +
                        partFach(0).partMaterialVeneerInside.veneerThickness +
                        partFach(0).partMaterialVeneerOutside.veneerThickness +
                        partFach(0).partMaterialSurfaceInside.surfaceThickness +
                        partFach(0).partMaterialSurfaceOutside.surfaceThickness)
                Else
                    vpZ.Add(cabParameterList(cabParameterActive).
                        partType(4).partTypeThickness)
                End If
            End If
            ' shelfOffset adds one thickness per compartment, msC+1 in total.
            shelfOffset += vpZ.Last

            Dim divisionListA1 = (From cA In cabAreaParameterBackupList Where cA.areaIDString = caIDString).ToList()

            If divisionListA1.Count = 0 Then
                heightNewSum += 1
            Else
                If divisionListA1(0).areaHeight = 0 Then
                    heightNewSum += 1
                ElseIf divisionListA1(0).areaHeight > cabParameterList(cabParameterActive).
                                                cabAreaList(idCAParent).heightprop Then
                    heightNewSum += 1
                    divisionListA1(0).areaHeight = 1
                ElseIf divisionListA1(0).areaHeight > 10 Then
                    heightNew += divisionListA1(0).areaHeight
                Else
                    heightNewSum += divisionListA1(0).areaHeight
                End If
            End If
        Next
        firstRow = True             'reset Row first
        firstColumn = True          'reste Column first
        lastColumn = False          'reset lastrow 
        Dim xPosCI As Double = posXp        'temp variable x-position
        Dim yPosCI As Double = posYp        'temp variable y-position
        Dim widthCI As Double = posXR        'temp variable width

        ' A single compartment has no shelf, so nothing is taken off its height.
        If msC = 0 Then
            shelfOffset = 0
        End If
        For idCAItemp = 0 To msC
            caIDString = cabParameterList(cabParameterActive).
                    cabAreaList(idCAParent).cabAreaParameters.areaIDString & "_" & idCAItemp + 1 & "i"
            idCAc += 1  'increase idAC

            widthC = (heightC - posZp - shelfOffset) / (msC + 1)
            widthC = (heightC - posZp - shelfOffset - heightNew) / heightNewSum

            divisionListA = (From cA In cabAreaParameterBackupList Where cA.areaIDString = caIDString).ToList()
            If divisionListA.Count = 0 Then
            Else
                If divisionListA(0).areaHeight = 0 Then
                    widthC = 1 * widthC
                ElseIf divisionListA(0).areaHeight > 10 Then
                    widthC = divisionListA(0).areaHeight
                ElseIf divisionListA(0).areaHeight <= 10 Then
                    widthC = divisionListA(0).areaHeight * widthC
                End If
            End If
            If divisionListA.Count > 0 Then
                offsetBackI = divisionListA(0).offsetBack
                ' A compartment's rear offset is added to the parent's X extent.
                posXR = widthCI + offsetBackI
            Else
                posXR = widthCI
            End If
            If (idCAItemp = msC) Then               'last column
                lastColumn = True          'We're at the last column of the row
            End If
            If (cabParameterList(cabParameterActive).
                cabAreaList(idCAParent).cabAreaParameters.yDiffTopFront <> 0 And
                cabParameterList(cabParameterActive).
                   cabAreaList(idCAParent).cabAreaParameters.yDiffFront <>
                   cabParameterList(cabParameterActive).
                   cabAreaList(idCAParent).cabAreaParameters.yDiffTopFront _
                   And
                   -cabParameterList(cabParameterActive).
                   cabAreaList(idCAParent).cabAreaParameters.yDiffTopFront <
                   cabParameterList(cabParameterActive).
                   cabAreaList(idCAParent).depthprop) Then

                ' Here the slant uses yDiffTopFront - yDiffFront. The compartment moves in X by
                ' deltaTopDiff and its X extent shrinks by the same amount, so posXp + posXR stays
                ' xPosCI + widthCI.
                deltaTopDiff = (cabParameterList(cabParameterActive).
                   cabAreaList(idCAParent).cabAreaParameters.yDiffTopFront - cabParameterList(cabParameterActive).
                   cabAreaList(idCAParent).cabAreaParameters.yDiffFront) *
                   (widthC + vpZT - cabParameterList(cabParameterActive).
                   cabAreaList(idCAParent).posZprop) /
                   cabParameterList(cabParameterActive).
                   cabAreaList(idCAParent).heightprop

                posXp = xPosCI + deltaTopDiff

                posXR = widthCI - deltaTopDiff

            End If

            cabInteriorAreaListAdd(idCAItemp + 1, idCAc, idCAParent, idLevelp, 0, 2, firstColumn, lastColumn, posXp, posYp, vpZT, posXR, depthC, widthC, idColumnp, idRowp, 1, caIDString)
            vpZT = vpZT + vpZ(idCAItemp) + widthC
            firstColumn = False
        Next

    End Sub

    ''' <summary>
    ''' Draws the parts of the left end, then each area from firstAreaIDLeft to the end of
    ''' cabAreaList, then the plinth under the area at firstAreaIDLeft.
    ''' </summary>
    Public Sub DrawcabAreasLeft()

        Dim edgeDistance As Double = 50
        Dim idColumnc As Integer 'temp var for the id of the column !!!
        Dim idRowc As Integer    'temp var for the id of the row !!!
        Dim lastAreaIDLeft As Integer
        Dim firstAreaIDLeft As Integer

        drawPartsOfCabinetLeft()

        lastAreaIDLeft = cabParameterList(cabParameterActive).lastAreaIDLeft
        If (cabParameterList(cabParameterActive).lastAreaIDLeft) = 0 Then
            firstAreaIDLeft = cabParameterList(cabParameterActive).firstAreaIDLeft
        End If

        For i As Integer = cabParameterList(cabParameterActive).firstAreaIDLeft To cabParameterList(cabParameterActive).
                   cabAreaList.Count - 1

            Dim caIDStringClassL As String
            Dim drawingCAc As cabArea = cabParameterList(cabParameterActive).cabAreaList(i)
            ' Locals declared inside a VB loop without an initializer are not reset on each pass.
            ' When the insets below are skipped, the previous area's values are used, including in
            ' the drawPanel of the idLevelprop = drawingDepth branch.
            Dim spacialHeight As Double,
                 spacialDepth As Double

            If drawingCAc.cabAreaParameters.cabIDCI > 0 Then
                caIDStringClassL = "CI"
            Else
                caIDStringClassL = "CA"
            End If

            'Last areathe simple way: last area has the code string from above 
            Dim lastAreaMod As Boolean = False
            ' lastAreaMod marks the lastAreaIDLeft area when it is last in the list or the next
            ' area is not sub-area 1. Such an area gets no inset panel.
            If drawingCAc.idCAprop = cabParameterList(cabParameterActive).lastAreaIDLeft Then
                If drawingCAc.idCAprop < cabParameterList(cabParameterActive).cabAreaList.Count - 1 Then
                    If cabParameterList(cabParameterActive).cabAreaList(i + 1).idSubAreaprop <> 1 Then
                        lastAreaMod = True
                    End If
                Else
                    lastAreaMod = True
                End If
            End If

            If drawingCAc.idSubAreaprop = 1 AndAlso lastAreaMod = False Then   'only for interior areas -> this does not work for ci relations 
                If drawingCAc.idParentCAprop = cabParameterList(cabParameterActive).lastAreaIDLeft And
                         cabParameterList(cabParameterActive).lastAreaIDLeft <> 0 Then
                    'nothing to do!
                    spacialDepth = spacialDepth
                ElseIf drawingDepth >= 1 * 100 Then
                    'last area in cabinet row
                    If drawingCAc.idLevelprop > 0 Then
                        ' The inset is edgeDistance (50) on each side, or a third of the size when
                        ' that is 150 or less, so at least a middle third remains. Example: height
                        ' 120 gives 40 below, 40 above and 40 drawn.
                        If drawingCAc.heightprop > edgeDistance * 3 Then
                            spacialDepth = edgeDistance
                        Else
                            spacialDepth = drawingCAc.heightprop / 3
                        End If
                    End If
                    If drawingCAc.idLevelprop > 0 Then
                        If drawingCAc.depthprop > edgeDistance * 3 Then
                            spacialHeight = edgeDistance
                        Else
                            spacialHeight = drawingCAc.depthprop / 3
                        End If
                    End If

                    ' The X extent grows by 5 for each level of nesting.
                    drawPanel(drawingCAc.posXprop, drawingCAc.posYprop + spacialHeight, drawingCAc.posZprop + spacialDepth, drawingCAc.widthprop + drawingCAc.idLevelprop * 5, drawingCAc.depthprop - spacialHeight - spacialHeight, drawingCAc.heightprop - spacialDepth - spacialDepth, drawingCAc.idCAprop, caIDStringClassL, "", 0, 0, drawingCAc.idParentCAprop, 0, 0, 0, 0)
                    ' idPart takes the index of the entity drawPanel just added: in cabPartList
                    ' when drawLast is set, else in the viewport entity list. It must be read
                    ' directly after drawPanel.
                    If drawLast = True Then
                        drawingCAc.idPart = cabPartList.Count - 1
                    Else
                        drawingCAc.idPart = TelteDex2017.Model1.Entities.Count - 1
                    End If
                    ' CI areas get the panel but no area cube.
                    If caIDStringClassL <> "CI" Then
                        DrawAreaCubeLeft(drawingCAc, spacialHeight, spacialDepth)
                    End If
                ElseIf drawingCAc.idLevelprop = drawingDepth Then
                    drawPanel(drawingCAc.posXprop, drawingCAc.posYprop, drawingCAc.posZprop + spacialDepth, drawingCAc.widthprop, drawingCAc.depthprop, drawingCAc.heightprop - spacialDepth - spacialDepth, 0, "CA", "", 0, 0, drawingCAc.idParentCAprop, 0, 0, 0, 0)
                End If
            End If

            If drawingCAc.idSubAreaprop = 1 Then
                drawPartsInCabinetLeft(drawingCAc)
            End If

            If drawingCAc.idLevelprop = 1 And drawingCAc.idSubAreaprop = 1 Then
                'draw Arrows for dimensioning left Outside
                Dim angLeftMultI As Double = -1 * ((cabParameterList(cabParameterActive).cabEndLeftAngleprop - 90) / 180) * Math.PI
                If cabParameterList(cabParameterActive).cabEndLeftAngleprop = 0 Then
                    angLeftMultI = 0
                End If

                ' The lastAreaIDLeft area gets only the PosY arrow. Arrow names are idCAprop plus
                ' a suffix, so each area's arrows have their own names.
                If drawingCAc.idCAprop <> cabParameterList(cabParameterActive).lastAreaIDLeft Then
                    ' The height arrow sits above the area top by the partType(1) thickness.
                    drawArrowTC(New Point3D(drawingCAc.posXprop + drawingCAc.widthprop / 2, drawingCAc.posYprop +
                       drawingCAc.depthprop / 2, drawingCAc.posZprop + drawingCAc.heightprop + cabParameterList(cabParameterActive).partType(1).partTypeThickness), 50, 30, 50, 70, New Vector3D(0, 0, 1), drawingCAc.idCAprop & "ArrowAreaHeight", angLeftMultI)
                    drawArrowTC(New Point3D(drawingCAc.posXprop + drawingCAc.widthprop / 2, drawingCAc.posYprop +
                       drawingCAc.depthprop / 2, drawingCAc.posZprop), 50, 30, 50, 70, New Vector3D(0, 0, 1), drawingCAc.idCAprop & "ArrowAreaPosZ", angLeftMultI)
                End If
                drawArrowTC(New Point3D(drawingCAc.posXprop + drawingCAc.widthprop, drawingCAc.posYprop +
                       drawingCAc.depthprop / 2, drawingCAc.posZprop), 50, 30, 50, 70, New Vector3D(1, 0, 0), drawingCAc.idCAprop & "ArrowAreaPosY", angLeftMultI)
                If drawingCAc.idCAprop <> cabParameterList(cabParameterActive).lastAreaIDLeft Then
                    ' Shifted by yDiffTopFront in X so the arrow sits at the front of the slanted
                    ' top.
                    drawArrowTC(New Point3D(drawingCAc.posXprop + drawingCAc.widthprop + drawingCAc.cabAreaParameters.yDiffTopFront, drawingCAc.posYprop +
                       drawingCAc.depthprop / 2, drawingCAc.posZprop + drawingCAc.heightprop), 50, 30, 50, 70, New Vector3D(1, 0, 0), drawingCAc.idCAprop & "ArrowAreaTopDepth", angLeftMultI)
                End If
            End If
        Next

        drawcabPlinthLeft(cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).firstAreaIDLeft))
    End Sub


End Module      'End cabinet
