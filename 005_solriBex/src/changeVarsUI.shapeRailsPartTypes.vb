' Setters the UI calls to write single values into the cabinet data in cabParameterList. Most
' write to the entry at cabParameterActive, and some write to an entry chosen by index. Area
' setters change one field of an area in cabAreaList, then call cabParameterBackup with position
' ids from the selected part's area and an areaIDString from the selected area. Size and position
' setters also copy the new value into one slot of the seven-slot, slash-separated cabPosXText,
' but only when checkVersionOK(202428) is true and both cabIDAttachedToSnapArea ids are above -1.
' They route that write through cabParameterList_cabPosXTextprop, which keeps the text in
' seven-slot form. Part-type setters change material, panel, veneer, surface and edge settings,
' and the two export flags are written for every cabinet from 0 to maxCab.
Partial Public Module changeVarsUI

    ''' <summary>
    ''' Writes msThroughBottom on area valVar1 of the active cabinet, then records a backup. The
    ''' backup takes column, row, sub-area and level from the area at entSelectedPD_partIDprop,
    ''' passes 0 as its fourth argument, and takes areaIDString from the area at
    ''' entSelectedPD_partAreaIDprop. The three indices are used independently, so each must be a
    ''' valid index into cabAreaList or the access fails.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_msThroughBottom(ByVal valVar1 As Integer, ByVal valVar2 As Boolean, ByVal entSelectedPD_partIDprop As Integer, ByVal entSelectedPD_partAreaIDprop As Integer)
        cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.msThroughBottom = valVar2
        ' The backup call comes after the write. Every area setter in this group repeats the same
        ' call, so any change to its arguments has to be made in each of them.
        Call cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub
    ''' <summary>
    ''' Same pattern as msThroughBottom: write on area valVar1, then the shared backup call.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_msThroughPlinth(ByVal valVar1 As Integer, ByVal valVar2 As Boolean, ByVal entSelectedPD_partIDprop As Integer, ByVal entSelectedPD_partAreaIDprop As Integer)
        cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.msThroughPlinth = valVar2
        Call cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub
    ''' <summary>
    ''' shapeID is an Integer and is stored without conversion.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_shapeID(ByVal valVar1 As Integer, ByVal valVar2 As Integer, ByVal entSelectedPD_partIDprop As Integer, ByVal entSelectedPD_partAreaIDprop As Integer)
        cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.shapeID = valVar2
        Call cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub
    ''' <summary>
    ''' The shape measures arrive as Double and are stored as Double, so unlike the rail setters
    ''' below, no rounding happens here.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_shapeDepth(ByVal valVar1 As Integer, ByVal valVar2 As Double, ByVal entSelectedPD_partIDprop As Integer, ByVal entSelectedPD_partAreaIDprop As Integer)
        cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.shapeDepth = valVar2
        Call cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub
    ''' <summary>
    ''' Same write-then-backup pattern for the left distance of the shape.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_shapeDistLeft(ByVal valVar1 As Integer, ByVal valVar2 As Double, ByVal entSelectedPD_partIDprop As Integer, ByVal entSelectedPD_partAreaIDprop As Integer)
        cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.shapeDistLeft = valVar2
        Call cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub
    ''' <summary>
    ''' Same write-then-backup pattern for the right distance of the shape.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_shapeDistRight(ByVal valVar1 As Integer, ByVal valVar2 As Double, ByVal entSelectedPD_partIDprop As Integer, ByVal entSelectedPD_partAreaIDprop As Integer)
        cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.shapeDistRight = valVar2
        Call cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub

    ''' <summary>
    ''' valVar2 arrives as Double but is stored through CInt, which rounds half to even: 2.5 becomes
    ''' 2, 3.5 becomes 4 and 2.6 becomes 3. A value outside the Integer range throws
    ''' OverflowException before the field or the backup is touched.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_RailFrontType(ByVal valVar1 As Integer, ByVal valVar2 As Double, ByVal entSelectedPD_partIDprop As Integer, ByVal entSelectedPD_partAreaIDprop As Integer)
        cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.railFrontType = CInt(valVar2)
        Call cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub
    ''' <summary>
    ''' The rail width is rounded the same way, so 18.4 is stored as 18 and 18.5 as 18.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_RailFrontWidth(ByVal valVar1 As Integer, ByVal valVar2 As Double, ByVal entSelectedPD_partIDprop As Integer, ByVal entSelectedPD_partAreaIDprop As Integer)
        cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.railFrontWidth = CInt(valVar2)
        Call cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub
    ''' <summary>
    ''' Same CInt rounding applies to the front rail distance before the backup call.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_RailFrontDist(ByVal valVar1 As Integer, ByVal valVar2 As Double, ByVal entSelectedPD_partIDprop As Integer, ByVal entSelectedPD_partAreaIDprop As Integer)
        cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.railFrontDist = CInt(valVar2)
        Call cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub

    ''' <summary>
    ''' The back rail setters mirror the front ones, with the same CInt rounding and the same backup
    ''' call.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_RailBackDist(ByVal valVar1 As Integer, ByVal valVar2 As Double, ByVal entSelectedPD_partIDprop As Integer, ByVal entSelectedPD_partAreaIDprop As Integer)
        cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.railBackDist = CInt(valVar2)
        Call cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_RailBackType(ByVal valVar1 As Integer, ByVal valVar2 As Double, ByVal entSelectedPD_partIDprop As Integer, ByVal entSelectedPD_partAreaIDprop As Integer)
        cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.railBackType = CInt(valVar2)
        Call cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_RailBackWidth(ByVal valVar1 As Integer, ByVal valVar2 As Double, ByVal entSelectedPD_partIDprop As Integer, ByVal entSelectedPD_partAreaIDprop As Integer)
        cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.railBackWidth = CInt(valVar2)
        Call cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub

    ''' <summary>
    ''' The detail corner setters write straight into the active cabinet with no backup call, unlike
    ''' the area setters above.
    ''' </summary>
    Public Sub cabParameterList_cabDetailTopRightprop(ByVal valVar As Integer)
        cabParameterList(cabParameterActive).cabDetailTopRightprop = valVar
    End Sub
    Public Sub cabParameterList_cabDetailTopLeftprop(ByVal valVar As Integer)
        cabParameterList(cabParameterActive).cabDetailTopLeftprop = valVar
    End Sub
    Public Sub cabParameterList_cabDetailBottomRightprop(ByVal valVar As Integer)
        cabParameterList(cabParameterActive).cabDetailBottomRightprop = valVar
    End Sub
    Public Sub cabParameterList_cabDetailBottomLeftprop(ByVal valVar As Integer)
        cabParameterList(cabParameterActive).cabDetailBottomLeftprop = valVar
    End Sub

    ''' <summary>
    ''' The row-of-holes settings are likewise written to the active cabinet only, with no backup.
    ''' </summary>
    Public Sub cabParameterList_cabRowOfHolesType(ByVal valVar As Integer)
        cabParameterList(cabParameterActive).cabRowOfHolesType = valVar
    End Sub
    Public Sub cabParameterList_cabRowOfHolesNoInGroup(ByVal valVar As Integer)
        cabParameterList(cabParameterActive).cabRowOfHolesNoInGroup = valVar
    End Sub

    ''' <summary>
    ''' Unlike most setters here, the target cabinet is chosen by valVar1, not cabParameterActive.
    ''' The width is stored first, and the copy into cabPosXText runs only when
    ''' checkVersionOK(202428) is true and both snap-area ids are above -1.
    ''' </summary>
    Public Sub cabParameterList_cabParaWidthprop(ByVal valVar1 As Integer, ByVal valVar As Double)
        cabParameterList(valVar1).cabParaWidthprop = valVar
        If checkVersionOK(202428) Then
            If cabParameterList(valVar1).cabIDAttachedToSnapArea(0) > -1 And cabParameterList(valVar1).cabIDAttachedToSnapArea(1) > -1 Then
                Dim AA As String()
                ' Slot 2 of the slash-separated text holds the width. For example,
                ' '100/100/600/0/720/0/560' with a width of 650 becomes '100/100/650/0/720/0/560'.
                AA = Split(cabParameterList(valVar1).cabPosXText, "/")
                ' Texts with fewer than seven slots are left as they are. The rebuilt string keeps
                ' only slots 0 to 6, so any eighth or later slot is dropped.
                If AA.Length >= 7 Then
                    AA(2) = (valVar).ToString
                    ' This goes through cabParameterList_cabPosXTextprop instead of assigning the
                    ' text directly. Because the rebuilt text has seven slots, that method stores
                    ' it exactly as passed.
                    Call cabParameterList_cabPosXTextprop(valVar1, AA(0) & "/" & AA(1) & "/" & AA(2) & "/" & AA(3) & "/" & AA(4) & "/" & AA(5) & "/" & AA(6))
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same flow as the width setter, but the height goes into slot 4 of cabPosXText.
    ''' </summary>
    Public Sub cabParameterList_cabParaHeightprop(ByVal valVar1 As Integer, ByVal valVar As Double)
        cabParameterList(valVar1).cabParaHeightprop = valVar
        If checkVersionOK(202428) Then
            If cabParameterList(valVar1).cabIDAttachedToSnapArea(0) > -1 And cabParameterList(valVar1).cabIDAttachedToSnapArea(1) > -1 Then
                Dim AA As String()
                AA = Split(cabParameterList(valVar1).cabPosXText, "/")
                If AA.Length >= 7 Then
                    AA(4) = (valVar).ToString
                    Call cabParameterList_cabPosXTextprop(valVar1, AA(0) & "/" & AA(1) & "/" & AA(2) & "/" & AA(3) & "/" & AA(4) & "/" & AA(5) & "/" & AA(6))
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same flow again, with the depth going into slot 6 of cabPosXText.
    ''' </summary>
    Public Sub cabParameterList_cabParaDepthprop(ByVal valVar1 As Integer, ByVal valVar As Double)
        cabParameterList(valVar1).cabParaDepthprop = valVar
        If checkVersionOK(202428) Then
            If cabParameterList(valVar1).cabIDAttachedToSnapArea(0) > -1 And cabParameterList(valVar1).cabIDAttachedToSnapArea(1) > -1 Then
                Dim AA As String()
                AA = Split(cabParameterList(valVar1).cabPosXText, "/")
                If AA.Length >= 7 Then
                    AA(6) = (valVar).ToString
                    Call cabParameterList_cabPosXTextprop(valVar1, AA(0) & "/" & AA(1) & "/" & AA(2) & "/" & AA(3) & "/" & AA(4) & "/" & AA(5) & "/" & AA(6))
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' The end depths are written to cabinet valVar1 and, unlike width, height and depth, are not
    ''' copied into cabPosXText.
    ''' </summary>
    Public Sub cabParameterList_cabEndLeftDepthprop(ByVal valVar1 As Integer, ByVal valVar As Double)
        cabParameterList(valVar1).cabEndLeftDepthprop = valVar
    End Sub
    Public Sub cabParameterList_cabEndRightDepthprop(ByVal valVar1 As Integer, ByVal valVar As Double)
        cabParameterList(valVar1).cabEndRightDepthprop = valVar
    End Sub
    ''' <summary>
    ''' The overlap setters write to the active cabinet only, with no backup and no position-text
    ''' update.
    ''' </summary>
    Public Sub cabParameterList_cabOverlapTopFront(ByVal valVar As Double)
        cabParameterList(cabParameterActive).cabOverlapTopFront = valVar
    End Sub
    Public Sub cabParameterList_cabOverlapBottomFront(ByVal valVar As Double)
        cabParameterList(cabParameterActive).cabOverlapBottomFront = valVar
    End Sub
    Public Sub cabParameterList_cabOverlapBottomLeft(ByVal valVar As Double)
        cabParameterList(cabParameterActive).cabOverlapBottomLeft = valVar
    End Sub
    Public Sub cabParameterList_cabOverlapBottomLeftLeft(ByVal valVar As Double)
        cabParameterList(cabParameterActive).cabOverlapBottomLeftLeft = valVar
    End Sub
    Public Sub cabParameterList_cabOverlapBottomRight(ByVal valVar As Double)
        cabParameterList(cabParameterActive).cabOverlapBottomRight = valVar
    End Sub
    Public Sub cabParameterList_cabOverlapBottomRightRight(ByVal valVar As Double)
        cabParameterList(cabParameterActive).cabOverlapBottomRightRight = valVar
    End Sub
    Public Sub cabParameterList_cabOverlapTopBack(ByVal valVar As Double)
        cabParameterList(cabParameterActive).cabOverlapTopBack = valVar
    End Sub
    Public Sub cabParameterList_cabOverlapBottomBack(ByVal valVar As Double)
        cabParameterList(cabParameterActive).cabOverlapBottomBack = valVar
    End Sub
    ''' <summary>
    ''' The end angle distances and end flags below follow the same direct-write pattern on the
    ''' active cabinet.
    ''' </summary>
    Public Sub cabParameterList_cabEndLeftAngleDistDepthLeftprop(ByVal valVAR As Double)
        cabParameterList(cabParameterActive).cabEndLeftAngleDistDepthLeftprop = valVAR
    End Sub
    Public Sub cabParameterList_cabEndLeftAngleDistWidthLeftprop(ByVal valVAR As Double)
        cabParameterList(cabParameterActive).cabEndLeftAngleDistWidthLeftprop = valVAR
    End Sub
    Public Sub cabParameterList_cabEndLeftLeftprop(ByVal valVAR As Integer)
        cabParameterList(cabParameterActive).cabEndLeftLeftprop = valVAR
    End Sub
    Public Sub cabParameterList_cabEndRightAngleDistDepthRightprop(ByVal valVAR As Double)
        cabParameterList(cabParameterActive).cabEndRightAngleDistDepthRightprop = valVAR
    End Sub
    Public Sub cabParameterList_cabEndRightAngleDistWidthRightprop(ByVal valVAR As Double)
        cabParameterList(cabParameterActive).cabEndRightAngleDistWidthRightprop = valVAR
    End Sub
    Public Sub cabParameterList_cabEndRightRightprop(ByVal valVAR As Integer)
        cabParameterList(cabParameterActive).cabEndRightRightprop = valVAR
    End Sub
    ''' <summary>
    ''' Stores a new X position text for cabinet valVar1 and keeps it in seven-slot form where
    ''' possible. valVARValueOnly and both split arrays are taken from the old text before it is
    ''' overwritten, so they describe the previous state, not the incoming one.
    ''' </summary>
    Public Sub cabParameterList_cabPosXTextprop(ByVal valVar1 As Integer, ByVal valVAR As String)
        Dim valVARValueOnly As String
        Dim PosXTextOldStr As String
        Dim PosXTextOldStrAA() As String
        Dim PosXTextNewStrAA() As String
        Dim newPosX As String
        ' The result of valFromString on the previous text is kept for slot 0 in case a seven-slot
        ' text has to be built from scratch further down.
        valVARValueOnly = CStr(valFromString(cabParameterList(valVar1).cabPosXText))
        PosXTextOldStrAA = Split(cabParameterList(valVar1).cabPosXText, "/")
        PosXTextNewStrAA = Split(valVAR, "/")

        cabParameterList(valVar1).cabPosXText = valVAR
        ' A new text that already has seven or more slots is kept exactly as given. The size and
        ' position setters in this module rely on this when they pass back a rebuilt seven-slot
        ' string.
        If PosXTextNewStrAA.Length >= 7 Then
            cabParameterList(valVar1).cabPosXText = cabParameterList(valVar1).cabPosXText
        Else
            ' When a short value arrives and the old text had seven slots, the value replaces slot
            ' 1 and the other six old slots are kept. For example, old '100/100/600/0/720/0/560'
            ' with '120' gives '100/120/600/0/720/0/560'. Slot 0 is not refreshed on this path.
            If PosXTextOldStrAA.Length >= 7 Then
                cabParameterList(valVar1).cabPosXText = PosXTextOldStrAA(0) & "/" & valVAR & "/" & PosXTextOldStrAA(2) & "/" & PosXTextOldStrAA(3) & "/" & PosXTextOldStrAA(4) & "/" & PosXTextOldStrAA(5) & "/" & PosXTextOldStrAA(6)
            Else
                ' Both the old and new texts are short here. Without the version check and
                ' attachment to a snap area, the plain value stored at the top stays as it is.
                If checkVersionOK(202428) Then
                    If cabParameterList(valVar1).cabIDAttachedToSnapArea(0) > -1 And cabParameterList(valVar1).cabIDAttachedToSnapArea(1) > -1 Then
                        If PosXTextOldStrAA.Length >= 7 Then
                            PosXTextOldStrAA(1) = CStr(valFromString(valVAR))
                            PosXTextOldStr = PosXTextOldStrAA(0) & "/" & PosXTextOldStrAA(1) & "/" & PosXTextOldStrAA(2) & "/" & PosXTextOldStrAA(3) & "/" & PosXTextOldStrAA(4) & "/" & PosXTextOldStrAA(5) & "/" & PosXTextOldStrAA(6)

                            Call cabParameterList_cabPosXTextprop(valVar1, PosXTextOldStr)
                        Else
                            ' Builds a fresh text with the previous value in slot 0, the new value
                            ' in slot 1, and -1 in slots 2 to 6. The recursive call then takes the
                            ' first branch because the string has at least seven slots, so the
                            ' recursion stops after one level.
                            newPosX = valVARValueOnly & "/" & valVAR & "/" & "-1/-1/-1/-1/-1"
                            Call cabParameterList_cabPosXTextprop(valVar1, newPosX)
                        End If
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Stores the Y text as given, then copies it into slot 5 of cabPosXText under the same version
    ''' and snap-area conditions as the size setters.
    ''' </summary>
    Public Sub cabParameterList_cabPosYTextprop(ByVal valVar1 As Integer, ByVal valVAR As String)
        Dim PosYTextOldStr As String
        Dim PosYTextOldStrAA() As String
        PosYTextOldStr = cabParameterList(valVar1).cabPosYText
        cabParameterList(valVar1).cabPosYText = valVAR
        If checkVersionOK(202428) Then
            If cabParameterList(valVar1).cabIDAttachedToSnapArea(0) > -1 And cabParameterList(valVar1).cabIDAttachedToSnapArea(1) > -1 Then
                ' The array is split from cabPosXText, not from cabPosYText, because the Y value
                ' is carried inside the X text's slots.
                PosYTextOldStrAA = Split(cabParameterList(valVar1).cabPosXText, "/")
                If PosYTextOldStrAA.Length >= 7 Then
                    PosYTextOldStrAA(5) = (valVAR).ToString
                    Call cabParameterList_cabPosXTextprop(valVar1, PosYTextOldStrAA(0) & "/" & PosYTextOldStrAA(1) & "/" & PosYTextOldStrAA(2) & "/" & PosYTextOldStrAA(3) & "/" & PosYTextOldStrAA(4) & "/" & PosYTextOldStrAA(5) & "/" & PosYTextOldStrAA(6))
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same flow as the Y setter: the Z text is stored as given and copied into slot 3 of
    ''' cabPosXText.
    ''' </summary>
    Public Sub cabParameterList_cabPosZTextprop(ByVal valVar1 As Integer, ByVal valVAR As String)
        Dim PosZTextOldStrAA() As String

        cabParameterList(valVar1).cabPosZText = valVAR
        If checkVersionOK(202428) Then
            If cabParameterList(valVar1).cabIDAttachedToSnapArea(0) > -1 And cabParameterList(valVar1).cabIDAttachedToSnapArea(1) > -1 Then
                PosZTextOldStrAA = Split(cabParameterList(valVar1).cabPosXText, "/")
                If PosZTextOldStrAA.Length >= 7 Then
                    PosZTextOldStrAA(3) = (valVAR).ToString
                    Call cabParameterList_cabPosXTextprop(valVar1, PosZTextOldStrAA(0) & "/" & PosZTextOldStrAA(1) & "/" & PosZTextOldStrAA(2) & "/" & PosZTextOldStrAA(3) & "/" & PosZTextOldStrAA(4) & "/" & PosZTextOldStrAA(5) & "/" & PosZTextOldStrAA(6))
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Applies the flag to part type valVar1 in every cabinet from 0 through maxCab inclusive, not
    ''' just the active one. Each cabParameterList entry in that range must therefore have a
    ''' partType at index valVar1.
    ''' </summary>
    Public Sub cabParameterList_partType_partTypeExportPartList(ByVal valVar1 As Integer, ByVal valVar2 As Boolean)
        For i As Integer = 0 To maxCab
            cabParameterList(i).partType(valVar1).partTypeExportPartlist = valVar2
        Next i
    End Sub

    ''' <summary>
    ''' The CNC export flag is spread across all cabinets the same way as the part-list flag.
    ''' </summary>
    Public Sub cabParameterList_partType_partTypeExportCNC(ByVal valVar1 As Integer, ByVal valVar2 As Boolean)
        For i As Integer = 0 To maxCab
            cabParameterList(i).partType(valVar1).partTypeExportCNC = valVar2
        Next i
    End Sub
    ''' <summary>
    ''' The part-type setters from here on touch only the active cabinet, so other cabinets keep
    ''' their own texture, material and panel values.
    ''' </summary>
    Public Sub cabParameterList_partType_partTypeTexture(ByVal valVar1 As Integer, ByVal valVar2 As String)
        cabParameterList(cabParameterActive).partType(valVar1).partTypeTexture = valVar2
    End Sub
    Public Sub cabParameterList_partType_partTypeMaterialName(ByVal valVar1 As Integer, ByVal valVar2 As String)
        cabParameterList(cabParameterActive).partType(valVar1).partTypeMaterialName = valVar2
    End Sub
    Public Sub cabParameterList_partType_partTypeRGB(ByVal valVar1 As Integer, ByVal valVar2 As Color)
        cabParameterList(cabParameterActive).partType(valVar1).partTypeRGB = valVar2
    End Sub
    ''' <summary>
    ''' Both thickness fields receive the same value, so partTypeThicknessGes starts equal to the
    ''' plain thickness after this call.
    ''' </summary>
    Public Sub cabParameterList_partType_partTypeThickness(ByVal valVar1 As Integer, ByVal valVar2 As Double)
        cabParameterList(cabParameterActive).partType(valVar1).partTypeThickness = valVar2
        cabParameterList(cabParameterActive).partType(valVar1).partTypeThicknessGes = valVar2
    End Sub
    Public Sub cabParameterList_partType_grainRotated(ByVal valVar1 As Integer, ByVal valVar2 As Boolean)
        cabParameterList(cabParameterActive).partType(valVar1).partTypeGrainRotated = valVar2
    End Sub
    Public Sub cabParameterList_partType_panelName(ByVal valVar1 As Integer, ByVal valVar2 As String)
        cabParameterList(cabParameterActive).partType(valVar1).partTypePanel.panelName = valVar2
    End Sub
    Public Sub cabParameterList_partType_panelRawLength(ByVal valVar1 As Integer, ByVal valVar2 As String)
        ' CDbl parses the text using the current culture. It throws InvalidCastException when the
        ' text is empty or not numeric, which leaves the field unchanged.
        cabParameterList(cabParameterActive).partType(valVar1).partTypePanel.panelRawLength = CDbl(valVar2)
    End Sub
    Public Sub cabParameterList_partType_panelRawWidth(ByVal valVar1 As Integer, ByVal valVar2 As String)
        ' Same parsing rules as the raw length apply to the raw width.
        cabParameterList(cabParameterActive).partType(valVar1).partTypePanel.panelRawWidth = CDbl(valVar2)
    End Sub
    ''' <summary>
    ''' Looks up the veneer by exact name. If several entries share the name, the first one in
    ''' cabVeneerList order supplies the thickness. If none matches, the thickness keeps its
    ''' previous value, but the name is still set.
    ''' </summary>
    Public Sub cabParameterList_partType_VeneerInsideName(ByVal valVar1 As Integer, ByVal valVar2 As String)
        Dim veneerListActiveLoc As List(Of Veneers)
        veneerListActiveLoc = (From p In cabVeneerList Where p.veneerName = valVar2).ToList

        If veneerListActiveLoc.Count > 0 Then
            cabParameterList(cabParameterActive).partType(valVar1).partTypeVeneerInside.veneerThickness = veneerListActiveLoc(0).veneerThickness
        End If

        ' The name is written whether or not a matching veneer was found, so name and thickness
        ' can come from different veneers.
        cabParameterList(cabParameterActive).partType(valVar1).partTypeVeneerInside.veneerName = valVar2
    End Sub
    ''' <summary>
    ''' Mirrors the inside veneer setter for the outside face, with the same first-match lookup and
    ''' no-match behaviour.
    ''' </summary>
    Public Sub cabParameterList_partType_VeneerOutsideName(ByVal valVar1 As Integer, ByVal valVar2 As String)
        Dim veneerListActiveLoc As List(Of Veneers)
        veneerListActiveLoc = (From p In cabVeneerList Where p.veneerName = valVar2).ToList

        If veneerListActiveLoc.Count > 0 Then
            cabParameterList(cabParameterActive).partType(valVar1).partTypeVeneerOutside.veneerThickness = veneerListActiveLoc(0).veneerThickness
        End If

        cabParameterList(cabParameterActive).partType(valVar1).partTypeVeneerOutside.veneerName = valVar2
    End Sub
    ''' <summary>
    ''' Surfaces follow the veneer pattern: an exact-name lookup in cabSurfaceList, thickness copied
    ''' only on a match, and the name always set.
    ''' </summary>
    Public Sub cabParameterList_partType_surfaceInsideName(ByVal valVar1 As Integer, ByVal valVar2 As String)
        Dim surfaceListActiveLoc As List(Of Surfaces)
        surfaceListActiveLoc = (From p In cabSurfaceList Where p.surfaceName = valVar2).ToList

        If surfaceListActiveLoc.Count > 0 Then
            cabParameterList(cabParameterActive).partType(valVar1).partTypeSurfaceInside.surfaceThickness = surfaceListActiveLoc(0).surfaceThickness
        End If

        cabParameterList(cabParameterActive).partType(valVar1).partTypeSurfaceInside.surfaceName = valVar2
    End Sub
    ''' <summary>
    ''' Mirrors the inside surface setter for the outside face.
    ''' </summary>
    Public Sub cabParameterList_partType_surfaceOutsideName(ByVal valVar1 As Integer, ByVal valVar2 As String)
        Dim surfaceListActiveLoc As List(Of Surfaces)
        surfaceListActiveLoc = (From p In cabSurfaceList Where p.surfaceName = valVar2).ToList

        If surfaceListActiveLoc.Count > 0 Then
            cabParameterList(cabParameterActive).partType(valVar1).partTypeSurfaceOutside.surfaceThickness = surfaceListActiveLoc(0).surfaceThickness
        End If

        cabParameterList(cabParameterActive).partType(valVar1).partTypeSurfaceOutside.surfaceName = valVar2
    End Sub
    ''' <summary>
    ''' Edge names are stored with no lookup, so no thickness or other edge data is copied from a
    ''' list.
    ''' </summary>
    Public Sub cabParameterList_partType_EdgeFrontName(ByVal valVar1 As Integer, ByVal valVar2 As String)
        cabParameterList(cabParameterActive).partType(valVar1).partTypeEdgeFront.edgeName = valVar2
    End Sub
    Public Sub cabParameterList_partType_EdgeBackName(ByVal valVar1 As Integer, ByVal valVar2 As String)
        cabParameterList(cabParameterActive).partType(valVar1).partTypeEdgeBack.edgeName = valVar2
    End Sub
    Public Sub cabParameterList_partType_EdgeLeftName(ByVal valVar1 As Integer, ByVal valVar2 As String)
        cabParameterList(cabParameterActive).partType(valVar1).partTypeEdgeLeft.edgeName = valVar2
    End Sub
    Public Sub cabParameterList_partType_EdgeRightName(ByVal valVar1 As Integer, ByVal valVar2 As String)
        cabParameterList(cabParameterActive).partType(valVar1).partTypeEdgeRight.edgeName = valVar2
    End Sub
    ''' <summary>
    ''' Edge textures are likewise plain string writes on the active cabinet's part type.
    ''' </summary>
    Public Sub cabParameterList_partType_EdgeFrontTexture(ByVal valVar1 As Integer, ByVal valVar2 As String)
        cabParameterList(cabParameterActive).partType(valVar1).partTypeEdgeFront.edgeTexture = valVar2
    End Sub
    Public Sub cabParameterList_partType_EdgeBackTexture(ByVal valVar1 As Integer, ByVal valVar2 As String)
        cabParameterList(cabParameterActive).partType(valVar1).partTypeEdgeBack.edgeTexture = valVar2
    End Sub
    Public Sub cabParameterList_partType_EdgeLeftTexture(ByVal valVar1 As Integer, ByVal valVar2 As String)
        cabParameterList(cabParameterActive).partType(valVar1).partTypeEdgeLeft.edgeTexture = valVar2
    End Sub

End Module
