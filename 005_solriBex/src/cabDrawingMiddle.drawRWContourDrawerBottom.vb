' Computes the drawer-bottom corner contour entries for the active cabinet's part list. It takes
' one overlap value, using the interior variant when interiorType is 22, and can derive saw
' run-out lengths from the configured saw diameter. It builds four "overlap/length" strings in
' module-level fields and writes them into slots 66–69 of the part at idDrawerBottom. Drawer type
' 1 fills all four corners, type 3 fills only the bottom two, and any other type leaves all four
' empty.
Option Explicit On
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports devDept.Eyeshot


Partial Module cabDrawingMiddle


#Region "PartList"

    ' #################################################################################################
    ' ##################################### DRAWER ####################################################
    ' #################################################################################################

    Private Sub drawRWContourDrawerBottom(useDrawertype As Integer, idDrawerBottom As Integer, interiorType As Integer)
        '65-RWContour, 66-RWBottomLeft, 67-RWBottomRight, 68-RWTopLeft, 69-RWTopRight
        Dim rwCabDrawerBottom As Double = cabParameterList(cabParameterActive).cabDrawerOverlapBottom
        Dim lwCabDrawerBottom As Double = cabParameterList(cabParameterActive).cabDrawerOverlapBottom
        Dim rwCabDrawerTop As Double = cabParameterList(cabParameterActive).cabDrawerOverlapBottom
        Dim lwCabDrawerTop As Double = cabParameterList(cabParameterActive).cabDrawerOverlapBottom

        If interiorType = 22 Then
            rwCabDrawerBottom = cabParameterList(cabParameterActive).cabDrawerOverlapBottomInterior
            lwCabDrawerBottom = cabParameterList(cabParameterActive).cabDrawerOverlapBottomInterior
            rwCabDrawerTop = cabParameterList(cabParameterActive).cabDrawerOverlapBottomInterior
            lwCabDrawerTop = cabParameterList(cabParameterActive).cabDrawerOverlapBottomInterior
        End If

        ' Val returns 0 for a missing or non-numeric INI entry, and the next check treats that the
        ' same as a switched-off corner contour.
        Dim sawDiameter As Double = Val(INI.Lesen("CNC", "DiameterSaw", iniTelteDex))
        Dim sa As Double = 0
        Dim sb As Double = 0
        ' With no saw diameter or the corner-contour setting off, sa and sb stay 0, so every
        ' corner string ends in "/0" and type 3 writes no bottom corners.
        If sawDiameter = 0 Or iniCornerContourBack <> "True" Then
            sawDiameter = 0
        Else
            ' Chord half-length where a saw of this diameter cuts to the overlap depth, sqrt(r² -
            ' (r - t)²) with r = D / 2; e.g. D = 100, t = 10 gives sqrt(900) = 30. Abs keeps the root real
            ' when t is negative or above D.
            sb = Math.Sqrt(Math.Abs((sawDiameter / 2) * (sawDiameter / 2) - (sawDiameter / 2 - rwCabDrawerTop) * (sawDiameter / 2 - rwCabDrawerTop)))
            sa = Math.Sqrt(Math.Abs((sawDiameter / 2) * (sawDiameter / 2) - (sawDiameter / 2 - lwCabDrawerTop) * (sawDiameter / 2 - lwCabDrawerTop)))

            ' A negative overlap gives D² − D² = 0, so the length becomes 0 instead of the chord
            ' from the formula above.
            If lwCabDrawerTop < 0 Then sa = Math.Sqrt(Math.Abs(sawDiameter * sawDiameter - sawDiameter * sawDiameter))
            If rwCabDrawerTop < 0 Then sb = Math.Sqrt(Math.Abs(sawDiameter * sawDiameter - sawDiameter * sawDiameter))
        End If
        ' The fields are cleared first, so an index outside the part list leaves them empty
        ' instead of holding a previous call's values.
        rwBottomLeft = ""
        rwTopLeft = ""
        rwBottomRight = ""
        rwTopRight = ""
        If (cabParameterList(cabParameterActive).cabPartList.Count > idDrawerBottom) Then

            ' For type 1, an overlap of 10 and D = 100 give sa = sb = 30, so all four slots get
            ' "10/30". The bottom corners use sa and the top corners use sb.
            If useDrawertype = 1 Then
                rwBottomLeft = rwCabDrawerBottom & "/" & sa
                rwBottomRight = lwCabDrawerBottom & "/" & sa
                rwTopLeft = rwCabDrawerBottom & "/" & sb
                rwTopRight = lwCabDrawerBottom & "/" & sb
            End If
            If useDrawertype = 3 Then
                ' Type 3 writes a bottom corner only when both the overlap and the length are
                ' positive, so a disabled saw (sa = 0) empties both.
                If rwCabDrawerBottom > 0 And sa > 0 Then
                    rwBottomLeft = rwCabDrawerBottom & "/" & sa
                Else
                    rwBottomLeft = ""
                End If

                If lwCabDrawerBottom > 0 And sa > 0 Then
                    rwBottomRight = lwCabDrawerBottom & "/" & sa
                Else
                    rwBottomRight = ""
                End If

                rwTopLeft = ""
                rwTopRight = ""
            End If

            ' Each slot is overwritten on every call, so a drawer type other than 1 or 3 clears
            ' any earlier corner entries.
            cabParameterList(cabParameterActive).cabPartList(idDrawerBottom).partListArray(66) = rwBottomLeft
            cabParameterList(cabParameterActive).cabPartList(idDrawerBottom).partListArray(67) = rwBottomRight
            cabParameterList(cabParameterActive).cabPartList(idDrawerBottom).partListArray(68) = rwTopLeft
            cabParameterList(cabParameterActive).cabPartList(idDrawerBottom).partListArray(69) = rwTopRight

        End If
    End Sub
#End Region 'PartList

End Module
