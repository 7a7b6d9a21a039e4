' Turns the hole pattern of a cover into drilling operations on the cabinet parts around it. The
' single routine first works out which left, right and front part of an area receive the holes. It
' then records the cover once as hardware through addHWtoPartList. Next it walks the cover's holes
' in order and adds one drilling per supported hole through
' cabParameterList_cabPartList_partDrillings_Add, on parts of the active entry of
' cabParameterList. doorHingePos picks the reference edge: value 1 measures hole X from a left
' reference, value 2 mirrors it from a right reference, and sub-areas with id 10 or more also get
' their Y offsets mirrored and shifted.
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports devDept.Geometry
Imports devDept.Graphics
Imports System.Windows.Forms
Imports devDept.Eyeshot.Control
Partial Module cabDrawingMiddle

    ''' <summary>
    ''' The reference positions share the coordinate frame of the parts' posXprop and posZprop. The
    ''' ...1 X pair finds the front part and serves holes with holeReferenceID 1. The ...2 X pair
    ''' serves holeReferenceID 0. doorHingePos must be 1 or 2 for any drilling to be added; any
    ''' other value still records the cover as hardware but drills nothing.
    ''' </summary>
    Public Sub drawBlindHolesMiddle(ByVal cabAreaIn As cabArea, ByVal createCover As cncCover, ByVal referencePosXL1 As Double, ByVal referencePosXR1 As Double, ByVal referencePosXL2 As Double, ByVal referencePosXR2 As Double, ByVal referencePosY1 As Double, ByVal referencePosZ1 As Double, ByVal doorHingePos As Integer)
        ' These are working copies. The X pair is reassigned per hole, and a hole whose
        ' holeReferenceID is neither 0 nor 1 keeps whatever pair the previous hole left, starting
        ' from the ...1 pair. Y and Z are never changed after this.
        Dim referencePosXL As Double = referencePosXL1
        Dim referencePosXR As Double = referencePosXR1
        Dim referencePosY As Double = referencePosY1
        Dim referencePosZ As Double = referencePosZ1

        ' drillFace is a face code passed with each drilling; it is set to 1000 or 1001 according
        ' to hinge side and hole direction in the branches below.
        Dim drillFace As Integer
        Dim idLeftPart As Integer
        Dim idRightPart As Integer
        Dim idFrontPart As Integer

        ' The routine needs at least one part on each of the three sides. If any of the three id
        ' lists is empty it ends without adding hardware or drillings.
        Dim kl95Error As Integer = 0
        If cabAreaIn.idLeftprop.Count = 0 Or cabAreaIn.idRightprop.Count = 0 Or cabAreaIn.idFrontprop.Count = 0 Then
            kl95Error = 1
        End If

        If kl95Error = 0 Then
            ' Defaults are the first id of each list. Only the front part is refined below, so
            ' X-direction holes always land on the first listed left or right part.
            idLeftPart = cabAreaIn.idLeftprop(0)
            idRightPart = cabAreaIn.idRightprop(0)
            idFrontPart = cabAreaIn.idFrontprop(0)

            If cabAreaIn.idFrontprop.Count >= 1 Then
                ' With hinge side 1 the front part is the one whose left edge lies within 0.01 of
                ' referencePosXL1 and whose Z extent strictly contains referencePosZ1. If several
                ' match, the last one in the list wins; if none match, the first listed front part
                ' stays.
                If doorHingePos = 1 Then
                    For Each index In cabAreaIn.idFrontprop
                        ' Example: a part at posX 100.005 with posZ 0 and lengthZ 700 matches
                        ' referencePosXL1 = 100 and referencePosZ1 = 350, while one with posZ 350
                        ' does not, because the lower bound is strict.
                        If Math.Abs(cabParameterList(cabParameterActive).cabPartList(index).posXprop - referencePosXL1) < 0.01 And cabParameterList(cabParameterActive).cabPartList(index).posZprop < referencePosZ1 And cabParameterList(cabParameterActive).cabPartList(index).posZprop + cabParameterList(cabParameterActive).cabPartList(index).lengthZprop > referencePosZ1 Then
                            idFrontPart = index
                        End If
                    Next
                ElseIf doorHingePos = 2 Then
                    For Each index In cabAreaIn.idFrontprop
                        ' Hinge side 2 tests the part's right edge, posX plus partWidth, against
                        ' referencePosXR1 with the same tolerance and Z rule; for example posX 400
                        ' and partWidth 396 match referencePosXR1 = 796.
                        If Math.Abs(cabParameterList(cabParameterActive).cabPartList(index).posXprop + cabParameterList(cabParameterActive).cabPartList(index).partWidth - referencePosXR1) < 0.01 And cabParameterList(cabParameterActive).cabPartList(index).posZprop < referencePosZ1 And cabParameterList(cabParameterActive).cabPartList(index).posZprop + cabParameterList(cabParameterActive).cabPartList(index).lengthZprop > referencePosZ1 Then
                            idFrontPart = index
                        End If
                    Next
                End If

                ' The cover is recorded once per call, whatever the number of holes drilled
                ' afterwards. Its description is passed for two arguments and an empty string for
                ' another.
                addHWtoPartList(createCover.coverName, createCover.coverPrice, createCover.coverDescription, createCover.coverDescription, "", False)


                ' cup counts every hole in coverHoles, including holes skipped for an unsupported
                ' direction. Drilling names therefore read coverName_0, coverName_1 and so on by
                ' the hole's position in the list.
                Dim cup As Integer = 0
                For Each hole In createCover.coverHoles
                    ' holeReferenceID 0 selects the second reference pair and 1 the first; only
                    ' the X values differ between the pairs.
                    If hole.holeReferenceID = 0 Then
                        referencePosXL = referencePosXL2
                        referencePosXR = referencePosXR2
                    ElseIf hole.holeReferenceID = 1 Then
                        referencePosXL = referencePosXL1
                        referencePosXR = referencePosXR1
                    End If

                    ' These are reset for each hole. For sub-areas with id 10 or more, multy = -1
                    ' flips the hole's Y offset, and cYmove shifts the reference by minus the
                    ' total thickness of part type 12. Example: referencePosY 50, holePosY 30 and
                    ' a thickness of 18 give Y = 50 - 18 - 30 = 2 instead of 80.
                    Dim multy As Integer = 1
                    Dim cYmove As Integer = 0
                    ' Hinge side 1 measures hole X rightwards from referencePosXL. Only directions
                    ' of exactly +1 or -1 on X or Y are handled; any other direction, such as one
                    ' along Z, adds no drilling.
                    If doorHingePos = 1 Then
                        If Math.Abs(hole.holeDirection.x) = 1 Then
                            If hole.holeDirection.x = 1 Then
                                ' A +X hole goes into the right part with face 1000, and its end
                                ' point lies depth units further along +X. Example: referencePosXL
                                ' 100, holePosX 20 and depth 12 give a drilling from X 120 to 132.
                                drillFace = 1000

                                If cabAreaIn.idSubAreaprop >= 10 Then
                                    multy = -1
                                    cYmove = -1 * cabParameterList(cabParameterActive).partType(12).partTypeThicknessGes
                                End If
                                cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idRightPart, New cabParts.Drilling(referencePosXL + hole.holePosX, _
                                                                                                                   referencePosY + cYmove + multy * hole.holePosY, _
                                                                                                                    referencePosZ + hole.holePosZ, _
                                                                                                                    referencePosXL + hole.holePosX + hole.holeDirection.x * hole.holeDepth, _
                                                                                                                    referencePosY + cYmove + multy * hole.holePosY, _
                                                                                                                    referencePosZ + hole.holePosZ, _
                                                                                                                    hole.holeDiameter, hole.holeDepth,
                                                                                                                    createCover.coverName & "_" & cup, _
                                                                                                                    drillFace))
                            ElseIf hole.holeDirection.x = -1 Then
                                ' A -X hole goes into the left part with face 1001. It starts at
                                ' the same point as the +X case and runs towards smaller X.
                                drillFace = 1001
                                If cabAreaIn.idSubAreaprop >= 10 Then
                                    multy = -1
                                    cYmove = -1 * cabParameterList(cabParameterActive).partType(12).partTypeThicknessGes
                                End If

                                cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idLeftPart, New cabParts.Drilling(referencePosXL + hole.holePosX, _
                                                                                                                   referencePosY + cYmove + multy * hole.holePosY, _
                                                                                                                    referencePosZ + hole.holePosZ, _
                                                                                                                    referencePosXL + hole.holePosX + hole.holeDirection.x * hole.holeDepth, _
                                                                                                                    referencePosY + cYmove + multy * hole.holePosY, _
                                                                                                                    referencePosZ + hole.holePosZ, _
                                                                                                                    hole.holeDiameter, hole.holeDepth,
                                                                                                                    createCover.coverName & "_" & cup, _
                                                                                                                    drillFace))
                            End If

                        ElseIf Math.Abs(hole.holeDirection.y) = 1 Then
                            ' +Y and -Y holes go into the front part chosen above, with face 1001
                            ' for +Y and 1000 for -Y.
                            If hole.holeDirection.y = 1 Then
                                drillFace = 1001
                                If cabAreaIn.idSubAreaprop >= 10 Then
                                    multy = -1
                                    cYmove = -1 * cabParameterList(cabParameterActive).partType(12).partTypeThicknessGes
                                End If
                                ' Only Y changes between start and end. The depth is also
                                ' multiplied by multy, so in mirrored sub-areas the drilling runs
                                ' opposite to hole.holeDirection.y.
                                cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idFrontPart, New cabParts.Drilling(referencePosXL + hole.holePosX, _
                                                                                                                   referencePosY + cYmove + multy * hole.holePosY, _
                                                                                                                    referencePosZ + hole.holePosZ, _
                                                                                                                    referencePosXL + hole.holePosX, _
                                                                                                                    referencePosY + cYmove + multy * hole.holePosY + multy * hole.holeDirection.y * hole.holeDepth, _
                                                                                                                    referencePosZ + hole.holePosZ, _
                                                                                                                    hole.holeDiameter, hole.holeDepth,
                                                                                                                    createCover.coverName & "_" & cup, _
                                                                                                                    drillFace))
                            ElseIf hole.holeDirection.y = -1 Then
                                drillFace = 1000
                                If cabAreaIn.idSubAreaprop >= 10 Then
                                    multy = -1
                                    cYmove = -1 * cabParameterList(cabParameterActive).partType(12).partTypeThicknessGes
                                End If
                                cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idFrontPart, New cabParts.Drilling(referencePosXL + hole.holePosX, _
                                                                                                                   referencePosY + cYmove + multy * hole.holePosY, _
                                                                                                                    referencePosZ + hole.holePosZ, _
                                                                                                                    referencePosXL + hole.holePosX, _
                                                                                                                    referencePosY + cYmove + multy * hole.holePosY + multy * hole.holeDirection.y * hole.holeDepth, _
                                                                                                                    referencePosZ + hole.holePosZ, _
                                                                                                                    hole.holeDiameter, hole.holeDepth,
                                                                                                                    createCover.coverName & "_" & cup, _
                                                                                                                    drillFace))
                            End If
                        End If
                    ElseIf doorHingePos = 2 Then
                        ' Hinge side 2 mirrors side 1 about referencePosXR: hole X is subtracted
                        ' from it and the X direction is inverted. A -X hole here is therefore the
                        ' counterpart of a +X hole on side 1 and goes to the right part with face
                        ' 1000.
                        If Math.Abs(hole.holeDirection.x) = 1 Then
                            If hole.holeDirection.x = -1 Then
                                drillFace = 1000

                                If cabAreaIn.idSubAreaprop >= 10 Then
                                    multy = -1
                                    cYmove = -1 * cabParameterList(cabParameterActive).partType(12).partTypeThicknessGes
                                End If
                                ' The end X subtracts direction times depth, so with direction -1
                                ' the drilling runs towards larger X. Example: referencePosXR 800,
                                ' holePosX 20 and depth 12 give X from 780 to 792.
                                cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idRightPart, New cabParts.Drilling(referencePosXR - hole.holePosX, _
                                                                                                                   referencePosY + cYmove + multy * hole.holePosY, _
                                                                                                                    referencePosZ + hole.holePosZ, _
                                                                                                                    referencePosXR - hole.holePosX - hole.holeDirection.x * hole.holeDepth, _
                                                                                                                    referencePosY + cYmove + multy * hole.holePosY, _
                                                                                                                    referencePosZ + hole.holePosZ, _
                                                                                                                    hole.holeDiameter, hole.holeDepth,
                                                                                                                    createCover.coverName & "_" & cup, _
                                                                                                                    drillFace))
                            ElseIf hole.holeDirection.x = 1 Then
                                ' A +X hole goes into the left part with face 1001 and ends depth
                                ' units towards smaller X.
                                drillFace = 1001
                                If cabAreaIn.idSubAreaprop >= 10 Then
                                    multy = -1
                                    cYmove = -1 * cabParameterList(cabParameterActive).partType(12).partTypeThicknessGes
                                End If
                                cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idLeftPart, New cabParts.Drilling(referencePosXR - hole.holePosX, _
                                                                                                                   referencePosY + cYmove + multy * hole.holePosY, _
                                                                                                                    referencePosZ + hole.holePosZ, _
                                                                                                                    referencePosXR - hole.holePosX - hole.holeDirection.x * hole.holeDepth, _
                                                                                                                    referencePosY + cYmove + multy * hole.holePosY, _
                                                                                                                    referencePosZ + hole.holePosZ, _
                                                                                                                    hole.holeDiameter, hole.holeDepth,
                                                                                                                    createCover.coverName & "_" & cup, _
                                                                                                                    drillFace))
                            End If

                        ElseIf Math.Abs(hole.holeDirection.y) = 1 Then
                            ' Hinge side does not mirror Y holes: +Y still gets face 1001 and -Y
                            ' face 1000 on the front part. Only the X start comes from
                            ' referencePosXR instead of referencePosXL.
                            If hole.holeDirection.y = 1 Then
                                drillFace = 1001
                                If cabAreaIn.idSubAreaprop >= 10 Then
                                    multy = -1
                                    cYmove = -1 * cabParameterList(cabParameterActive).partType(12).partTypeThicknessGes
                                End If
                                cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idFrontPart, New cabParts.Drilling(referencePosXR - hole.holePosX, _
                                                                                                                   referencePosY + cYmove + multy * hole.holePosY, _
                                                                                                                    referencePosZ + hole.holePosZ, _
                                                                                                                    referencePosXR - hole.holePosX, _
                                                                                                                    referencePosY + cYmove + multy * hole.holePosY + multy * hole.holeDirection.y * hole.holeDepth, _
                                                                                                                    referencePosZ + hole.holePosZ, _
                                                                                                                    hole.holeDiameter, hole.holeDepth,
                                                                                                                    createCover.coverName & "_" & cup, _
                                                                                                                    drillFace))
                            ElseIf hole.holeDirection.y = -1 Then
                                drillFace = 1000
                                If cabAreaIn.idSubAreaprop >= 10 Then
                                    multy = -1
                                    cYmove = -1 * cabParameterList(cabParameterActive).partType(12).partTypeThicknessGes
                                End If
                                ' The Y rule matches the hinge side 1 branches: the Y end is the
                                ' start plus multy times direction times depth, with X constant at
                                ' referencePosXR minus holePosX.
                                cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idFrontPart, New cabParts.Drilling(referencePosXR - hole.holePosX, _
                                                                                                                   referencePosY + cYmove + multy * hole.holePosY, _
                                                                                                                    referencePosZ + hole.holePosZ, _
                                                                                                                    referencePosXR - hole.holePosX, _
                                                                                                                    referencePosY + cYmove + multy * hole.holePosY + multy * hole.holeDirection.y * hole.holeDepth, _
                                                                                                                    referencePosZ + hole.holePosZ, _
                                                                                                                    hole.holeDiameter, hole.holeDepth,
                                                                                                                    createCover.coverName & "_" & cup, _
                                                                                                                    drillFace))
                            End If
                        End If
                    End If
                    ' cup is incremented for every hole, drilled or not, which keeps drilling
                    ' names tied to list positions.
                    cup = cup + 1
                Next
            End If
        End If
    End Sub

End Module
