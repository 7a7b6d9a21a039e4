' Appends a connection area to the active cabinet's list in the shared cabParameterList. From the
' area's start and end coordinates it then works out which axis and sign its length and its width
' run along, and stores each as a short string such as "X", "Y-" or "" on the area. Part 1 of the
' area is looked up in the active cabinet and part 2 in the cabinet given by cab2ID, so both
' cabinet indices and both part IDs must be valid. The two directions together decide which of
' partListArray slots 62 to 65 on part 1 receive its start and end offsets from part 2 along the
' length axis. A last step may then move the stored area's start Y by part 2's thickness, after
' all classification is done.
Imports devDept.Eyeshot
Imports devDept.Graphics
Imports devDept.Geometry
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports System.Xml.Serialization
Imports System.Drawing.Printing
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators

Partial Public Module changeVarsUI


    ''' <summary>
    ''' Callers pass the area already filled with start points PS*, end points PE*, length, width
    ''' and both part IDs. Every path below assigns both direction strings, so any values they held
    ''' before are replaced.
    ''' </summary>
    Public Sub cabParameterList_cabConnectionAreas_AddCab2ID(ByVal cabParameterActiveIN As Integer, ByVal valVar As connectionAreas, ByVal cab2ID As Integer)
        ' When the Design/ConnectSnapOnly INI entry reads "1", the area is not stored and no part
        ' slots change; the setting is read again on every call.
        If INI.Lesen("Design", "ConnectSnapOnly", iniTelteDex) = "1" Then
            Exit Sub
        End If

        If valVar.connectionAreaPSX = 400 Then
            valVar.connectionAreaPSX = valVar.connectionAreaPSX
        End If
        ' The area is appended first and then read back as the last element, so every later step
        ' works on the entry just added.
        cabParameterList(cabParameterActiveIN).cabConnectionAreas.Add(valVar)
        Dim cabAreaLast As connectionAreas = cabParameterList(cabParameterActiveIN).cabConnectionAreas(cabParameterList(cabParameterActiveIN).cabConnectionAreas.Count - 1)
        ' Length direction: the first axis whose extent PE minus PS equals the length within 0.01
        ' wins, tested in the order X, Y, Z. For example, PSX 100, PEX 700 and length 600 give a
        ' difference of 0 and so "X".
        If Math.Abs(cabAreaLast.connectionAreaPEX - cabAreaLast.connectionAreaPSX - cabAreaLast.connectionAreaLength) < 0.01 Then
            ' With a positive length, a match means PE lies above PS, so the minus branch is
            ' reached only for a length of about zero or below. A zero-length area with equal X
            ' coordinates therefore becomes "X-" before Y or Z are tried.
            If cabAreaLast.connectionAreaPEX > cabAreaLast.connectionAreaPSX Then
                cabAreaLast.connectionAreaLengthDirection = "X"
                ' Forces "X-" for a rising X extent when the active cabinet's cabEndLeftprop is 5
                ' and part 2's parent area in cab2 has idSubAreaprop 1. VB's And evaluates both
                ' operands, so the cabAreaList lookup through part 2's idParentAreaprop runs on
                ' every X match, and that index must be valid even when cabEndLeftprop is not 5.
                If cabParameterList(cabParameterActiveIN).cabEndLeftprop = 5 And cabParameterList(cab2ID).cabAreaList(cabParameterList(cab2ID).cabPartList(cabAreaLast.connectionAreaPartID2).idParentAreaprop).idSubAreaprop = 1 Then
                    cabAreaLast.connectionAreaLengthDirection = "X-"
                End If
            Else
                cabAreaLast.connectionAreaLengthDirection = "X-"
            End If
        ElseIf Math.Abs(cabAreaLast.connectionAreaPEY - cabAreaLast.connectionAreaPSY - cabAreaLast.connectionAreaLength) < 0.01 Then
            If cabAreaLast.connectionAreaPEY > cabAreaLast.connectionAreaPSY Then
                cabAreaLast.connectionAreaLengthDirection = "Y"
            Else
                cabAreaLast.connectionAreaLengthDirection = "Y-"
            End If
        ElseIf Math.Abs(cabAreaLast.connectionAreaPEZ - cabAreaLast.connectionAreaPSZ - cabAreaLast.connectionAreaLength) < 0.01 Then
            If cabAreaLast.connectionAreaPEZ > cabAreaLast.connectionAreaPSZ Then
                cabAreaLast.connectionAreaLengthDirection = "Z"
            Else
                cabAreaLast.connectionAreaLengthDirection = "Z-"
            End If
        Else
            ' No axis extent equals the length within tolerance, so the empty string is stored. It
            ' also keeps every slot write below from running.
            cabAreaLast.connectionAreaLengthDirection = ""
        End If

        ' This is the thickness difference between the two parts. Part 1 is read from
        ' cabParameterActiveIN and part 2 from cab2ID.
        Dim areaThickness As Double = Math.Abs(cabParameterList(cab2ID).cabPartList(valVar.connectionAreaPartID2).partThickness - cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partThickness)
        'RW-PU  
        If Math.Abs(cabAreaLast.connectionAreaPEX - cabAreaLast.connectionAreaPSX - cabAreaLast.connectionAreaWidth) < 0.01 And cabAreaLast.connectionAreaLengthDirection <> "X" Then
            ' Width direction: an X or Y match is skipped when the length already runs along plain
            ' "X" or "Y", so an area as wide as it is long takes its width from a later test. A
            ' length of "X-" or "Y-" does not block the match.
            cabAreaLast.connectionAreaWidthDirection = "X"
        ElseIf Math.Abs(cabAreaLast.connectionAreaPEY - cabAreaLast.connectionAreaPSY - cabAreaLast.connectionAreaWidth) < 0.01 And cabAreaLast.connectionAreaLengthDirection <> "Y" Then
            cabAreaLast.connectionAreaWidthDirection = "Y"
        ElseIf (Math.Abs(cabAreaLast.connectionAreaPEZ - cabAreaLast.connectionAreaPSZ - cabAreaLast.connectionAreaWidth) < 0.01) Then
            ' The Z tests do not check the length direction, and they loosen in stages: first
            ' exact within 0.01, then widened by the thickness difference, then with both Z
            ' coordinates rounded to one decimal.
            cabAreaLast.connectionAreaWidthDirection = "Z"
        ElseIf Math.Abs(cabAreaLast.connectionAreaPEZ - cabAreaLast.connectionAreaPSZ - cabAreaLast.connectionAreaWidth) < 0.01 + areaThickness Then
            ' Example: part thicknesses of 19 and 16 give areaThickness 3, so a Z extent of 17
            ' against a width of 19 (a difference of 2) still counts as Z.
            cabAreaLast.connectionAreaWidthDirection = "Z"
        ElseIf Math.Abs(Math.Round(cabAreaLast.connectionAreaPEZ, 1) - Math.Round(cabAreaLast.connectionAreaPSZ, 1) - cabAreaLast.connectionAreaWidth) < 0.01 Then
            ' Catches coordinates that differ only by small noise. With equal thicknesses, PEZ
            ' 19.04 and PSZ 0.0 fail the tests above, but they round to 19.0 and 0.0 and so match
            ' a width of 19.
            cabAreaLast.connectionAreaWidthDirection = "Z"
        ElseIf Math.Abs(cabParameterList(cabParameterActiveIN).cabPartList(cabAreaLast.connectionAreaPartID1).partThickness / Math.Cos(calcDegToRad(cabParameterList(cabParameterActiveIN).cabPartList(cabAreaLast.connectionAreaPartID1).angleRightprop)) - cabAreaLast.connectionAreaWidth) < 0.01 Then
            ' The width equals part 1's thickness measured across its right-edge angle, that is,
            ' thickness divided by the cosine of angleRightprop taken in degrees. For thickness 19
            ' and angle 60 that is 19 / 0.5 = 38, so a width of 38 matches.
            cabAreaLast.connectionAreaWidthDirection = "X"
            ' The angled match is taken as Z instead when the area has no X extent or when the
            ' length already runs along plain X.
            If cabAreaLast.connectionAreaPEX - cabAreaLast.connectionAreaPSX = 0 Or cabAreaLast.connectionAreaLengthDirection = "X" Then
                cabAreaLast.connectionAreaWidthDirection = "Z"
            End If
        ElseIf cabAreaLast.connectionAreaPEX - cabAreaLast.connectionAreaPSX = 0 And cabParameterList(cabParameterActiveIN).cabPartList(cabAreaLast.connectionAreaPartID1).angleRightprop <> 0 And cabParameterList(cabParameterActiveIN).cabPartList(cabAreaLast.connectionAreaPartID1).partType = 1 Then
            'URW PU
            cabAreaLast.connectionAreaWidthDirection = "Z"
        Else
            ' No width axis was found, and the empty string means none of the slot writes below
            ' apply.
            cabAreaLast.connectionAreaWidthDirection = ""
        End If

        ' Slots 62 to 65 of part 1 receive two offsets along the length axis: part 1's start
        ' position minus part 2's, and part 1's end (position plus length) minus part 2's. Whether
        ' the pair 62/64 or 63/65 is used depends on whether part 1's position on a per-case axis
        ' equals the area's start on that axis. "Y" and "Y-" lengths are treated alike through
        ' StartsWith, and any combination not listed, such as a Z length, writes nothing.
        If cabAreaLast.connectionAreaLengthDirection.StartsWith("Y") And cabAreaLast.connectionAreaWidthDirection.StartsWith("X") Then
            ' Example along Y: part 1 at posY 0 with lengthY 600 and part 2 at posY 20 with
            ' lengthY 560 give a start offset of -20 and an end offset of 600 - 580 = 20. With
            ' part 1's posZ equal to PSZ, these go to slots 62 and 64.
            If Math.Abs(cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).posZprop - cabAreaLast.connectionAreaPSZ) < 0.01 Then
                cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partListArray(62) = cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).posYprop - cabParameterList(cab2ID).cabPartList(valVar.connectionAreaPartID2).posYprop
            Else
                cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partListArray(63) = cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).posYprop - cabParameterList(cab2ID).cabPartList(valVar.connectionAreaPartID2).posYprop
            End If

            If Math.Abs(cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).posZprop - cabAreaLast.connectionAreaPSZ) < 0.01 Then
                cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partListArray(64) = cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).posYprop + cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).lengthYprop - (cabParameterList(cab2ID).cabPartList(valVar.connectionAreaPartID2).posYprop + cabParameterList(cab2ID).cabPartList(valVar.connectionAreaPartID2).lengthYprop)
            Else
                cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partListArray(65) = cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).posYprop + cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).lengthYprop - (cabParameterList(cab2ID).cabPartList(valVar.connectionAreaPartID2).posYprop + cabParameterList(cab2ID).cabPartList(valVar.connectionAreaPartID2).lengthYprop)
            End If
        ElseIf cabAreaLast.connectionAreaLengthDirection.StartsWith("Y") And cabAreaLast.connectionAreaWidthDirection.StartsWith("Z") Then
            ' These are the same Y offsets as above, but with a Z width the slot pair is chosen by
            ' comparing part 1's posX with the area's PSX.
            If Math.Abs(cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).posXprop - cabAreaLast.connectionAreaPSX) < 0.01 Then
                cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partListArray(62) = cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).posYprop - cabParameterList(cab2ID).cabPartList(valVar.connectionAreaPartID2).posYprop
            Else
                cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partListArray(63) = cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).posYprop - cabParameterList(cab2ID).cabPartList(valVar.connectionAreaPartID2).posYprop
            End If

            If Math.Abs(cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).posXprop - cabAreaLast.connectionAreaPSX) < 0.01 Then
                cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partListArray(64) = cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).posYprop + cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).lengthYprop - (cabParameterList(cab2ID).cabPartList(valVar.connectionAreaPartID2).posYprop + cabParameterList(cab2ID).cabPartList(valVar.connectionAreaPartID2).lengthYprop)
            Else
                cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partListArray(65) = cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).posYprop + cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).lengthYprop - (cabParameterList(cab2ID).cabPartList(valVar.connectionAreaPartID2).posYprop + cabParameterList(cab2ID).cabPartList(valVar.connectionAreaPartID2).lengthYprop)
            End If
        ElseIf cabAreaLast.connectionAreaLengthDirection = "X" And cabAreaLast.connectionAreaWidthDirection.StartsWith("Z") Then
            ' Only an exact "X" length reaches here. The offsets are taken along X, and part 1's
            ' posZ compared with PSZ chooses the slot pair.
            If Math.Abs(cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).posZprop - cabAreaLast.connectionAreaPSZ) < 0.01 Then
                cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partListArray(62) = cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).posXprop - cabParameterList(cab2ID).cabPartList(valVar.connectionAreaPartID2).posXprop
            Else
                cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partListArray(63) = cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).posXprop - cabParameterList(cab2ID).cabPartList(valVar.connectionAreaPartID2).posXprop
            End If

            If Math.Abs(cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).posZprop - cabAreaLast.connectionAreaPSZ) < 0.01 Then
                cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partListArray(64) = cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).posXprop + cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).lengthXprop - (cabParameterList(cab2ID).cabPartList(valVar.connectionAreaPartID2).posXprop + cabParameterList(cab2ID).cabPartList(valVar.connectionAreaPartID2).lengthXprop)
            Else
                cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partListArray(65) = cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).posXprop + cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).lengthXprop - (cabParameterList(cab2ID).cabPartList(valVar.connectionAreaPartID2).posXprop + cabParameterList(cab2ID).cabPartList(valVar.connectionAreaPartID2).lengthXprop)
            End If
        ElseIf cabAreaLast.connectionAreaLengthDirection = "X-" And cabAreaLast.connectionAreaWidthDirection.StartsWith("Z") Then
            'turn!!!!!!!!
            If Math.Abs(cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).posZprop - cabAreaLast.connectionAreaPSZ) < 0.01 Then
                ' For "X-" the roles swap: the start offset lands in 64 or 65 and the end offset
                ' in 62 or 63. With the example numbers laid along X, slot 64 gets -20 and slot 62
                ' gets 20.
                cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partListArray(64) = cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).posXprop - cabParameterList(cab2ID).cabPartList(valVar.connectionAreaPartID2).posXprop
            Else
                cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partListArray(65) = cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).posXprop - cabParameterList(cab2ID).cabPartList(valVar.connectionAreaPartID2).posXprop
            End If
            If Math.Abs(cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).posZprop - cabAreaLast.connectionAreaPSZ) < 0.01 Then
                cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partListArray(62) = cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).posXprop + cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).lengthXprop - (cabParameterList(cab2ID).cabPartList(valVar.connectionAreaPartID2).posXprop + cabParameterList(cab2ID).cabPartList(valVar.connectionAreaPartID2).lengthXprop)
            Else
                cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partListArray(63) = cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).posXprop + cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).lengthXprop - (cabParameterList(cab2ID).cabPartList(valVar.connectionAreaPartID2).posXprop + cabParameterList(cab2ID).cabPartList(valVar.connectionAreaPartID2).lengthXprop)
            End If
        End If

        ' This runs after classification and the slot writes, so a start Y shifted here is not
        ' reflected in the directions or offsets already stored. It applies only when part 2's
        ' left, right and front angles are all 45 in magnitude and part 1 is not named nameRW. A
        ' PSY of 100 with a part 2 thickness of 19 becomes 119, written through the list's last
        ' index rather than through cabAreaLast.
        If Math.Abs(cabParameterList(cab2ID).cabPartList(valVar.connectionAreaPartID2).angleLeftprop) = 45 And Math.Abs(cabParameterList(cab2ID).cabPartList(valVar.connectionAreaPartID2).angleRightprop) = 45 _
     And Math.Abs(cabParameterList(cab2ID).cabPartList(valVar.connectionAreaPartID2).angleFrontprop) = 45 _
     And cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partName <> nameRW Then
            '=> Gehrung wenn kein spacer

            cabParameterList(cabParameterActiveIN).cabConnectionAreas(cabParameterList(cabParameterActiveIN).cabConnectionAreas.Count - 1).connectionAreaPSY = cabParameterList(cabParameterActiveIN).cabConnectionAreas(cabParameterList(cabParameterActiveIN).cabConnectionAreas.Count - 1).connectionAreaPSY + cabParameterList(cab2ID).cabPartList(valVar.connectionAreaPartID2).partThickness

        End If
        If cabParameterList(cabParameterActiveIN).cabConnectionAreas.Count = 3 Then

            cabParameterActiveIN = cabParameterActiveIN
        End If
    End Sub


End Module
