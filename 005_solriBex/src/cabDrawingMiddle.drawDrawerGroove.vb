' Cuts grooves into the four parts that surround one panel of a drawer, using that panel's
' axis-aligned box from the active cabinet. The routine reads the box of the part at idB. When the
' cabinet is turned by 90 or 270 degrees about Z, it remaps the four surrounding part ids. It then
' tests the left, right, idRW and front parts in that order for overlap with the box, and records
' a groove on each part that overlaps through changeVarsUI. The two side parts may also receive a
' second "rebate" entry sized from a CNC setting read from the INI file at globalVars.iniTelteDex.
Option Explicit On

Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports devDept.Graphics
Imports System.Math


Partial Module cabDrawingMiddle


    ''' <summary>
    ''' idSL, idSR, idRW, idF and idB must all be valid indices into the cabPartList of the cabinet
    ''' at globalVars.cabParameterActive, since every branch reads those parts directly.
    ''' </summary>
    Public Sub drawDrawerGroove(ByVal px As Double, ByVal lx As Double, ByVal py As Double, ByVal ly As Double, ByVal pz As Double, ByVal lz As Double, ByVal idSL As Integer, ByVal idSR As Integer, ByVal idRW As Integer, ByVal idF As Integer, ByVal idB As Integer)

        'Groove in drawerBack ?

        Dim grx1, gry1, grx2, gry2, grz1, grz2, grL, grH, grB As Double
        ' Box of part idB: the "1" values are its position and the "2" values add each length, so
        ' they are the low and high corners when the lengths are positive.
        Dim bkx1, bky1, bkz1, bkx2, bky2, bkz2 As Double
        bkx1 = globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabPartList.Item(idB).posXprop
        bky1 = globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabPartList.Item(idB).posYprop
        bkz1 = globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabPartList.Item(idB).posZprop
        bkx2 = globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabPartList.Item(idB).posXprop + globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabPartList.Item(idB).lengthXprop
        bky2 = globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabPartList.Item(idB).posYprop + globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabPartList.Item(idB).lengthYprop
        bkz2 = globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabPartList.Item(idB).posZprop + globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabPartList.Item(idB).lengthZprop

        Dim vecGrNx As vec3DTC
        ' Name given to each main groove; the extra side cuts are named "rebate" instead.
        Dim grpname As String = "groove"

        ' Effective target ids; without a matching rotation they keep the unrotated mapping.
        Dim idSLloc, idSRloc, idFloc, idRWloc As Integer
        idSLloc = idSL
        idSRloc = idSR
        idFloc = idF
        idRWloc = idRW

        ' The angle comparison is exact, so an angle stored as 89.999 keeps the unrotated mapping.
        If globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabAngleZprop = 90.0 Then
            ' At 90 degrees, idF is tested as the left side, idRW as the right side, idSR as the
            ' front and idSL in the idRW slot.
            idSLloc = idF
            idSRloc = idRW
            idFloc = idSR
            idRWloc = idSL
        ElseIf globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabAngleZprop = 270.0 Then
            ' At 270 degrees, idRW is tested as the left side, idF as the right side, idSL as the
            ' front and idSR in the idRW slot.
            idSLloc = idRW
            idSRloc = idF
            idFloc = idSL
            idRWloc = idSR
        End If


        'DrawerSide left

        grx1 = globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabPartList.Item(idSLloc).posXprop
        ' Only grx1, grx2 and grz1 enter the tests below; the groove's Y span and Z span come from
        ' the idB box.
        grx2 = globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabPartList.Item(idSLloc).posXprop + globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabPartList.Item(idSLloc).lengthXprop
        gry1 = globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabPartList.Item(idSLloc).posYprop
        gry2 = globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabPartList.Item(idSLloc).posYprop + globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabPartList.Item(idSLloc).lengthYprop
        grz1 = globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabPartList.Item(idSLloc).posZprop
        grz2 = globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabPartList.Item(idSLloc).posZprop
        grH = globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabPartList.Item(idSLloc).lengthZprop

        ' The part qualifies when its base is at or below the box base and the box starts left of
        ' the part's right face. For example, with the part at X 0..16 and bkx1 = 10, grL = 6.
        If grz1 <= bkz1 And bkx1 < grx2 Then
            vecGrNx = New vec3DTC(-1, 0, 0, "")
            grL = grx2 - bkx1
            ' At 270 degrees the depth is measured from the part's left face instead, so the same
            ' example gives 10. A part named nameDrawerboxBack keeps the right-face measure.
            If globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabAngleZprop = 270.0 Then
                grL = bkx1 - grx1
                If globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabPartList.Item(idSLloc).partName = cabConstants.nameDrawerboxBack Then
                    grL = grx2 - bkx1
                End If
            End If
            ' Height is the box's Z thickness and width is its Y extent. The groove line runs
            ' along Y at the part's right face, from bky1 at the box top to bky2 at the box
            ' bottom.
            grH = bkz2 - bkz1
            grB = bky2 - bky1
            changeVarsUI.cabParameterList_cabPartList_partGrooves_Add(globalVars.cabParameterActive, idSLloc, New cabParts.Groove(grx2, bky1, bkz2, grx2, bky2, bkz1, grL, grH, grB, grpname, vecGrNx))
            ' The setting is read again on every call, and Val then CInt turns it into a whole
            ' number.
            Dim neededDrawerSideThicknessDrawerBottom As Integer = CInt(Val(INI.Lesen("CNC", "NeededDrawerSideThickness", globalVars.iniTelteDex)))
            ' A setting of 0 or less disables the rebate. With thickness 16 and a setting of 12,
            ' the rebate is 4 deep and spans Z from the part's base grz1 up to the box top bkz2.
            If globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabPartList.Item(idSLloc).partThickness > neededDrawerSideThicknessDrawerBottom And neededDrawerSideThicknessDrawerBottom > 0 Then
                'increase groove size due to drawerBottom Thickness
                changeVarsUI.cabParameterList_cabPartList_partGrooves_Add(globalVars.cabParameterActive, idSLloc, New cabParts.Groove(grx2, bky1, bkz2, grx2, bky2, grz1, globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabPartList.Item(idSLloc).partThickness - neededDrawerSideThicknessDrawerBottom, bkz2 - grz1, grB, "rebate", vecGrNx))
            End If
        End If

        'DrawerSide right

        grx1 = globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabPartList.Item(idSRloc).posXprop
        grx2 = globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabPartList.Item(idSRloc).posXprop + globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabPartList.Item(idSRloc).lengthXprop
        gry1 = globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabPartList.Item(idSRloc).posYprop
        gry2 = globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabPartList.Item(idSRloc).posYprop + globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabPartList.Item(idSRloc).lengthYprop
        grz1 = globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabPartList.Item(idSRloc).posZprop
        grz2 = globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabPartList.Item(idSRloc).posZprop
        grH = globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabPartList.Item(idSRloc).lengthZprop
        ' Mirror of the left test: the box must end right of the part's left face grx1, and the
        ' normal points +X.
        If grz1 <= bkz1 And bkx2 > grx1 Then
            vecGrNx = New vec3DTC(1, 0, 0, "")
            ' Rounded to 2 decimals here, unlike the left depth. For example, a part at X 584..600
            ' with bkx2 = 590 gives 6.
            grL = Math.Round(bkx2 - grx1, 2)
            grH = bkz2 - bkz1
            grB = bky2 - bky1
            ' The groove line sits at the part's left face grx1, the face toward the box.
            changeVarsUI.cabParameterList_cabPartList_partGrooves_Add(globalVars.cabParameterActive, idSRloc, New cabParts.Groove(grx1, bky1, bkz2, grx1, bky2, bkz1, grL, grH, grB, grpname, vecGrNx))
            Dim neededDrawerSideThicknessDrawerBottom As Integer = CInt(Val(INI.Lesen("CNC", "NeededDrawerSideThickness", globalVars.iniTelteDex)))
            ' Same rebate rule as on the left side, applied to this part's thickness.
            If globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabPartList.Item(idSRloc).partThickness > neededDrawerSideThicknessDrawerBottom And neededDrawerSideThicknessDrawerBottom > 0 Then
                'increase groove size due to drawerBottom Thickness
                changeVarsUI.cabParameterList_cabPartList_partGrooves_Add(globalVars.cabParameterActive, idSRloc, New cabParts.Groove(grx1, bky1, bkz2, grx1, bky2, grz1, globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabPartList.Item(idSRloc).partThickness - neededDrawerSideThicknessDrawerBottom, bkz2 - grz1, grB, "rebate", vecGrNx))
            End If
        End If

        'drawerRevoWaste


        grx1 = globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabPartList.Item(idRWloc).posXprop
        grx2 = globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabPartList.Item(idRWloc).posXprop + globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabPartList.Item(idRWloc).lengthXprop
        gry1 = globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabPartList.Item(idRWloc).posYprop
        gry2 = globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabPartList.Item(idRWloc).posYprop + globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabPartList.Item(idRWloc).lengthYprop
        grz1 = globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabPartList.Item(idRWloc).posZprop
        grz2 = globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabPartList.Item(idRWloc).posZprop
        grH = globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabPartList.Item(idRWloc).lengthZprop

        ' The idRW part is tested along Y: the box must reach past the part's low Y face gry1. The
        ' normal points +Y, and the depth is bky2 - gry1.
        If grz1 <= bkz1 And bky2 > gry1 Then
            vecGrNx = New vec3DTC(0, 1, 0, "")
            grL = bky2 - gry1
            grH = bkz2 - bkz1
            ' Width is the X overlap of box and part. For example, a box at 10..590 and a part at
            ' 0..600 give a groove from X 10 to 590 with grB = 580. Ranges that do not overlap
            ' yield a width of zero or less, which is still recorded.
            Dim grx1max As Double = cabMath.maxWert(bkx1, grx1) 'aussen
            Dim grx2min As Double = cabMath.minWert(bkx2, grx2) 'aussen
            grB = grx2min - grx1max
            ' The groove line runs along X at the part's low Y face gry1.
            changeVarsUI.cabParameterList_cabPartList_partGrooves_Add(globalVars.cabParameterActive, idRWloc, New cabParts.Groove(grx1max, gry1, bkz2, grx2min, gry1, bkz1, grL, grH, grB, grpname, vecGrNx))
        End If

        'drawerfront

        grx1 = globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabPartList.Item(idFloc).posXprop
        grx2 = globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabPartList.Item(idFloc).posXprop + globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabPartList.Item(idFloc).lengthXprop
        gry1 = globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabPartList.Item(idFloc).posYprop
        gry2 = globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabPartList.Item(idFloc).posYprop + globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabPartList.Item(idFloc).lengthYprop
        grz1 = globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabPartList.Item(idFloc).posZprop
        grz2 = globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabPartList.Item(idFloc).posZprop
        grH = globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabPartList.Item(idFloc).lengthZprop

        ' Front mirror of the idRW test: the box must start before the part's high Y face gry2.
        ' For example, a part at Y 0..16 with bky1 = 10 gives grL = 6.
        If grz1 <= bkz1 And bky1 < gry2 Then
            vecGrNx = New vec3DTC(0, -1, 0, "")
            grL = gry2 - bky1
            grH = bkz2 - bkz1
            ' Same X-overlap width as for the idRW part.
            Dim grx1max As Double = cabMath.maxWert(bkx1, grx1) ' außen
            Dim grx2min As Double = cabMath.minWert(bkx2, grx2) 'außen
            grB = grx2min - grx1max
            ' The groove line runs along X at the part's high Y face gry2, and the normal points
            ' -Y.
            changeVarsUI.cabParameterList_cabPartList_partGrooves_Add(globalVars.cabParameterActive, idFloc, New cabParts.Groove(grx1max, gry2, bkz2, grx2min, gry2, bkz1, grL, grH, grB, grpname, vecGrNx))
        End If

    End Sub


End Module
