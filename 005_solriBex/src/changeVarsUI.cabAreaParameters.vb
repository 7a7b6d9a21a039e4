' Writes values coming from the editor into the parameters of one area of the active cabinet, then
' records the new state through cabParameterBackup. Every setter takes the target area index first
' and the new value second, and reaches the area through the shared cabParameterList indexed by
' cabParameterActive. Most setters change one field, but the LED setters change several, and the
' list setters clear or append entries. The last two indices do not choose the edited area; they
' choose the area whose column, row, sub-area and level, and the area whose areaIDString, are
' passed to the backup. Setters that act on the last interior or last front depend on an earlier
' call having added one, so interiors must be added before they are adjusted.
Imports devDept.Eyeshot
Imports devDept.Geometry
Imports Newtonsoft
Imports RestSharp

Partial Public Module changeVarsUI

    ''' <summary>
    ''' Sets the area width. A negative area index turns the whole call into a no-op, so neither the
    ''' width nor the backup is written.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_areaWidth(ByVal valVar1 As Integer, ByVal valVar2 As Double, ByVal entSelectedPD_partIDprop As Integer, ByVal entSelectedPD_partAreaIDprop As Integer)
        If valVar1 >= 0 Then
            cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.areaWidth = valVar2

            ' Records a backup keyed on entSelectedPD_partIDprop. Column, row, sub-area and level
            ' are read from the area at that index, a literal 0 goes in the fourth position, and
            ' the ID string comes from the area at entSelectedPD_partAreaIDprop. Both of those
            ' indices must be valid in cabAreaList, even though the edited area is valVar1. Every
            ' setter in this module ends with this same call.
            cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
        End If
    End Sub

    ''' <summary>
    ''' Decodes one packed integer into five LED flags. The sign sets LEDPassing, and the magnitude
    ''' minus 10000 is read as four decimal digits for top, left, right and bottom. Example: -11010
    ''' sets LEDPassing to 1 and becomes 11010. Subtracting 10000 leaves 1010, which sets LEDtop and
    ''' leaves 10. That sets LEDright and leaves 0, so left and bottom stay 0.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_leds(ByVal valVar1 As Integer, ByVal valVar2 As Integer, ByVal entSelectedPD_partIDprop As Integer, ByVal entSelectedPD_partAreaIDprop As Integer)
        If valVar1 >= 0 Then
            ' A negative input means passing LEDs. The value is then made positive so the digit
            ' decoding below runs the same way for both signs.
            If valVar2 < 0 Then
                cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.LEDPassing = 1
                valVar2 = -1 * valVar2
            Else
                cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.LEDPassing = 0
            End If
            ' All four side flags are cleared first. A side that is absent from the new code is
            ' therefore switched off instead of keeping its previous state.
            cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.LEDtop = 0
            cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.LEDleft = 0
            cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.LEDright = 0
            cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.LEDbottom = 0
            ' Strips the leading 1 of the five-digit code. Any input below 10000 leaves a negative
            ' remainder, so all four side flags stay 0. For one flag per digit, the remainder may
            ' use only the digits 0 and 1. For example, 10200 leaves 200, which sets left, then
            ' right, then bottom as the excess carries down.
            valVar2 -= 10000
            ' Each test subtracts its own digit before the next test runs, so the comparisons with
            ' 999, 99 and 9 only see the lower digits that remain.
            If valVar2 > 999 Then
                cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.LEDtop = 1
                valVar2 = valVar2 - 1000
            End If
            If valVar2 > 99 Then
                cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.LEDleft = 1
                valVar2 = valVar2 - 100
            End If
            If valVar2 > 9 Then
                cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.LEDright = 1
                valVar2 = valVar2 - 10
            End If
            ' Any positive remainder left after the three subtractions sets the bottom flag.
            If valVar2 > 0 Then
                cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.LEDbottom = 1
            End If

            cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
        End If
    End Sub

    ''' <summary>
    ''' Sets the three LED distances together. All three are overwritten on every call, so the
    ''' caller must pass the current values of the ones it is not changing. A negative area index
    ''' skips the writes and the backup.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_leddist(ByVal valVar1 As Integer, ByVal valVar2 As Double, ByVal valVar3 As Double, ByVal valVar4 As Double, ByVal entSelectedPD_partIDprop As Integer, ByVal entSelectedPD_partAreaIDprop As Integer)
        If valVar1 >= 0 Then
            cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.LEDdist = valVar2
            cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.LEDdist1 = valVar3
            cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.LEDdist2 = valVar4
            cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
        End If
    End Sub

    ''' <summary>
    ''' Sets LED depth, behind the same non-negative area index guard as the width setters.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_leddepth(ByVal valVar1 As Integer, ByVal valVar2 As Double, ByVal entSelectedPD_partIDprop As Integer, ByVal entSelectedPD_partAreaIDprop As Integer)
        If valVar1 >= 0 Then
            cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.LEDdepth = valVar2
            cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
        End If
    End Sub

    ''' <summary>
    ''' Sets LED width; a negative area index makes the call do nothing.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_ledwidth(ByVal valVar1 As Integer, ByVal valVar2 As Double, ByVal entSelectedPD_partIDprop As Integer, ByVal entSelectedPD_partAreaIDprop As Integer)
        If valVar1 >= 0 Then
            cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.LEDwidth = valVar2
            cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
        End If
    End Sub

    ''' <summary>
    ''' Edits the interiors list using a sentinel value. A negative valVar2 empties the list, and
    ''' any other value appends one new interior built from that value. Rebuilding the list is
    ''' therefore one clear call followed by one add per interior, and the Last-based drawer setters
    ''' below then adjust the interior just added. There is no area index guard here, so valVar1
    ''' must be a valid index.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_interiors(ByVal valVar1 As Integer, ByVal valVar2 As Integer, ByVal entSelectedPD_partIDprop As Integer, ByVal entSelectedPD_partAreaIDprop As Integer)
        If valVar2 < 0 Then
            cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.interiors.Clear()
        Else
            cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.interiors.Add(New cabAreaParameter.interior(valVar2))
        End If

        cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub

    ''' <summary>
    ''' Same clear-or-append pattern for free patterns, with the empty string as the clear signal.
    ''' Any other text is passed to a new cncFreePattern, which is appended to the end of the list.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_freePatterns(ByVal valVar1 As Integer, ByVal valVar2 As String, ByVal entSelectedPD_partIDprop As Integer, ByVal entSelectedPD_partAreaIDprop As Integer)
        If valVar2 = "" Then
            cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.freePatterns.Clear()
        Else
            cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.freePatterns.Add(New cncFreePattern(valVar2))
        End If

        cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub


    ''' <summary>
    ''' Sets the drawer height of the most recently appended interior, so it must follow at least
    ''' one append by the interiors setter. With an empty list there is no last element, and the
    ''' call fails before reaching the backup.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_interiorsDrawerHeight(ByVal valVar1 As Integer, ByVal valVar2 As Double, ByVal entSelectedPD_partIDprop As Integer, ByVal entSelectedPD_partAreaIDprop As Integer)
        cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.interiors.Last.drawerHeight = valVar2

        cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub

    ''' <summary>
    ''' Last-interior form of the drawer depth setter. Depth arrives as an Integer here, while
    ''' drawer height above is a Double.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_interiorsDrawerDepth(ByVal valVar1 As Integer, ByVal valVar2 As Integer, ByVal entSelectedPD_partIDprop As Integer, ByVal entSelectedPD_partAreaIDprop As Integer)
        cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.interiors.Last.drawerDepth = valVar2

        cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub
    ''' <summary>
    ''' Overload that targets an interior by its position instead of the last one. idInterior must
    ''' lie within the interiors list of the edited area.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_interiorsDrawerDepth(ByVal valVar1 As Integer, ByVal valVar2 As Integer, ByVal entSelectedPD_partIDprop As Integer, ByVal entSelectedPD_partAreaIDprop As Integer, ByVal idInterior As Integer)
        cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.interiors.Item(idInterior).drawerDepth = valVar2

        cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub

    ''' <summary>
    ''' Indexed counterpart of the Last-based height setter; writes drawerHeight on the interior at
    ''' idInterior.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_interiors_ID_DrawerHeight(ByVal valVar1 As Integer, ByVal valVar2 As Double, ByVal entSelectedPD_partIDprop As Integer, ByVal entSelectedPD_partAreaIDprop As Integer, ByVal idInterior As Integer)
        cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.interiors.Item(idInterior).drawerHeight = valVar2
        cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub

    ''' <summary>
    ''' Writes drawerDepth on the interior at idInterior, which has the same effect as the
    ''' five-argument interiorsDrawerDepth overload.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_interiors_ID_DrawerDepth(ByVal valVar1 As Integer, ByVal valVar2 As Integer, ByVal entSelectedPD_partIDprop As Integer, ByVal entSelectedPD_partAreaIDprop As Integer, ByVal idInterior As Integer)
        cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.interiors.Item(idInterior).drawerDepth = valVar2
        cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub

    ''' <summary>
    ''' Stores valVar2 in noHDivider exactly as given, with no range check and no area index guard.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_noHDivider(ByVal valVar1 As Integer, ByVal valVar2 As Integer, ByVal entSelectedPD_partIDprop As Integer, ByVal entSelectedPD_partAreaIDprop As Integer)
        cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.noHDivider = valVar2

        cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub

    ''' <summary>
    ''' Stores noHDividerInterior and, when the version check passes, also refreshes strInterior.
    ''' When the check fails, strInterior keeps its previous value.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_noHDividerInterior(ByVal valVar1 As Integer, ByVal valVar2 As Integer, ByVal entSelectedPD_partIDprop As Integer, ByVal entSelectedPD_partAreaIDprop As Integer)
        cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.noHDividerInterior = valVar2

        ' Uses And rather than AndAlso, so checkVersionOK runs even when the shelf connection
        ' string is empty. It also runs a second time in the ElseIf whenever this first test is
        ' false. A non-empty cabConnectionAdjShelves copies the current text of
        ' TelteDex2017.ComboBoxItem7 into strInterior.
        If cabParameterList(cabParameterActive).cabConnectionAdjShelves <> "" And checkVersionOK(202133) Then
            cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.strInterior = TelteDex2017.ComboBoxItem7.Text
        ElseIf checkVersionOK(202133) Then
            ' With no shelf connection set, strInterior receives the string "-1".
            cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.strInterior = "-1"
        End If
        cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub

    ''' <summary>
    ''' Front vertical overlap, written directly to the area with no area index guard.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_overlapVerticalFront(ByVal valVar1 As Integer, ByVal valVar2 As Double, ByVal entSelectedPD_partIDprop As Integer, ByVal entSelectedPD_partAreaIDprop As Integer)
        cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.overlapVerticalFront = valVar2
        cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub

    ''' <summary>
    ''' Back counterpart of the front vertical overlap setter, with the same lack of an area index
    ''' guard.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_overlapVerticalBack(ByVal valVar1 As Integer, ByVal valVar2 As Double, ByVal entSelectedPD_partIDprop As Integer, ByVal entSelectedPD_partAreaIDprop As Integer)
        cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.overlapVerticalBack = valVar2
        cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub

    ''' <summary>
    ''' Sends the same value to one of two places depending on the current hotspot. When
    ''' hotspotSelected contains "i_i", the value becomes distTop of the interior at
    ''' entSelectedPD_partInteriorIDprop; otherwise it becomes the area's overlapFrontTop. The match
    ''' is a case-sensitive substring test, and the interior index is read only in the first branch.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_overlapFrontTop(ByVal valVar1 As Integer, ByVal valVar2 As Double, ByVal entSelectedPD_partIDprop As Integer, ByVal entSelectedPD_partAreaIDprop As Integer, ByVal entSelectedPD_partInteriorIDprop As Integer)
        If hotspotSelected.Contains("i_i") = True Then
            cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.interiors.Item(entSelectedPD_partInteriorIDprop).distTop = valVar2
        Else
            cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.overlapFrontTop = valVar2
        End If
        cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub

    ''' <summary>
    ''' Bottom counterpart of the top setter. An "i_i" hotspot sends the value to the selected
    ''' interior's distBottom, and anything else sends it to overlapFrontBottom.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_overlapFrontBottom(ByVal valVar1 As Integer, ByVal valVar2 As Double, ByVal entSelectedPD_partIDprop As Integer, ByVal entSelectedPD_partAreaIDprop As Integer, ByVal entSelectedPD_partInteriorIDprop As Integer)
        If hotspotSelected.Contains("i_i") = True Then
            cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.interiors.Item(entSelectedPD_partInteriorIDprop).distBottom = valVar2
        Else
            cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.overlapFrontBottom = valVar2
        End If
        cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub


    ''' <summary>
    ''' Right front overlap, stored on the area without any guard or conversion.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_overlapFrontRight(ByVal valVar1 As Integer, ByVal valVar2 As Double, ByVal entSelectedPD_partIDprop As Integer, ByVal entSelectedPD_partAreaIDprop As Integer)
        cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.overlapFrontRight = valVar2
        cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub

    ''' <summary>
    ''' Left front overlap, stored the same way as the right one.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_overlapFrontLeft(ByVal valVar1 As Integer, ByVal valVar2 As Double, ByVal entSelectedPD_partIDprop As Integer, ByVal entSelectedPD_partAreaIDprop As Integer)
        cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.overlapFrontLeft = valVar2
        cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub

    ''' <summary>
    ''' The only offset setter that checks for a negative area index; the two interior offset
    ''' setters below write unconditionally.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_offsetParts(ByVal valVar1 As Integer, ByVal valVar2 As Double, ByVal entSelectedPD_partIDprop As Integer, ByVal entSelectedPD_partAreaIDprop As Integer)
        If valVar1 >= 0 Then
            cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.offsetParts = valVar2
            cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
        End If
    End Sub
    ''' <summary>
    ''' Sets the interior offset; valVar1 must be a valid area index.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_offsetInterior(ByVal valVar1 As Integer, ByVal valVar2 As Double, ByVal entSelectedPD_partIDprop As Integer, ByVal entSelectedPD_partAreaIDprop As Integer)
        cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.offsetInterior = valVar2
        cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub
    ''' <summary>
    ''' Sets the offset used for interior drawers; valVar1 must be a valid area index.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_offsetInteriorDrawer(ByVal valVar1 As Integer, ByVal valVar2 As Double, ByVal entSelectedPD_partIDprop As Integer, ByVal entSelectedPD_partAreaIDprop As Integer)
        cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.offsetInteriorDrawer = valVar2
        cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub
    ''' <summary>
    ''' Sets the height ratio of the last front in the area. The fronts list must already hold at
    ''' least one entry, or there is no last element to change.
    ''' </summary>
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_fronts_Last_heightRatio(ByVal valVar1 As Integer, ByVal valVar2 As Double, ByVal entSelectedPD_partIDprop As Integer, ByVal entSelectedPD_partAreaIDprop As Integer)
        cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.fronts.Last.heightRatio = valVar2
        cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)
    End Sub

End Module
