Partial Module tcCNC
    ''' <summary>
    ''' Fills one CNC template line for the current part. The shared eVar positions and sizes are
    ''' shifted, mirrored and rounded, every $NAME$ placeholder is substituted, and Eval expressions
    ''' in the substituted text are computed. Most eVar coordinates, pl, pb, zugabeL, zugabeB and
    ''' usePBNoEdge are then put back from snapshots, so each call starts from the same inputs.
    ''' eVar.pd, OffsetX, OffsetY, drillMode and the two-decimal rounding done at the start are not
    ''' put back. The counters tlfC, rowC and contourC stay advanced after the call.
    ''' </summary>
    Public Function replaceVar(ByVal inStrline As String) As String
        '###########################################################################################################
        'Start nice formated section with variables
        '###########################################################################################################
        Dim cutPartDrilling = True 'old true
        Dim inStr As String
        inStr = inStrline
        ' An empty line returns unchanged before anything else runs. No eVar value is rounded or
        ' touched, and neither tlfC nor rowC advances.
        If inStr = "" Then
            replaceVar = inStr
            Exit Function
        End If
        Dim inStrLongOut As String
        inStrLongOut = inStr
        'calc offset
        Dim offSetX As Double = 0
        Dim offSetY As Double = 0

        ' offSetX and offSetY are added to the coordinates just before substitution and subtracted
        ' again afterwards. Only the third branch gives them a value: with panelOffset "0" or "10"
        ' they become half the INI add-on. For example, INIAddLength "8,4" becomes 8.4 after the
        ' comma swap, which gives offSetX 4.2. In every other case both stay 0.
        If isFormatted And Not isFormattedBottom And workSide = 1 Then
            offSetX = 0
        ElseIf panelOffset = "0" And Not formatPart Then
            offSetX = 0
            offSetY = 0
        ElseIf panelOffset = "0" Or panelOffset = "10" Then
            offSetX = 0
            offSetX = Val(Replace(INIAddLength, ",", ".")) / 2
            offSetY = Val(Replace(INIAddWidth, ",", ".")) / 2
        End If
        ' In lines carrying an EA="1: or EE="1: attribute, every "1:" becomes "$KID$:". The $KID$
        ' substitution further down then fills in eVar.kid.
        If inStr.Contains("EA=""1:") Or inStr.Contains("EE=""1:") Then
            inStr = Replace(inStr, "1:", "$KID$:")
        End If
        inStrLongOut = inStr

        ' These values are rounded to two decimals and written back before the snapshots below are
        ' taken. So the rounding stays in eVar after the call. For example, "12,3456" becomes
        ' "12.35".
        If eVar.x IsNot Nothing Then eVar.x = Replace(Math.Round(cabMath.valFromString(eVar.x), 2).ToString, ",", ".")
        If eVar.y IsNot Nothing Then eVar.y = Replace(Math.Round(cabMath.valFromString(eVar.y), 2).ToString, ",", ".")
        If eVar.x0 IsNot Nothing Then eVar.x0 = Replace(Math.Round(cabMath.valFromString(eVar.x0), 2).ToString, ",", ".")
        If eVar.y0 IsNot Nothing Then eVar.y0 = Replace(Math.Round(cabMath.valFromString(eVar.y0), 2).ToString, ",", ".")
        If eVar.x1 IsNot Nothing Then eVar.x1 = Replace(Math.Round(cabMath.valFromString(eVar.x1), 2).ToString, ",", ".")
        If eVar.y1 IsNot Nothing Then eVar.y1 = Replace(Math.Round(cabMath.valFromString(eVar.y1), 2).ToString, ",", ".")
        If eVar.x2 IsNot Nothing Then eVar.x2 = Replace(Math.Round(cabMath.valFromString(eVar.x2), 2).ToString, ",", ".")
        If eVar.y2 IsNot Nothing Then eVar.y2 = Replace(Math.Round(cabMath.valFromString(eVar.y2), 2).ToString, ",", ".")
        If eVar.x3 IsNot Nothing Then eVar.x3 = Replace(Math.Round(cabMath.valFromString(eVar.x3), 2).ToString, ",", ".")
        If eVar.y3 IsNot Nothing Then eVar.y3 = Replace(Math.Round(cabMath.valFromString(eVar.y3), 2).ToString, ",", ".")
        If partCNCUse.rotateOnCNC = 1 And inStr.Contains("CreateFinished") And partCNCUse.partName = nameRW Then
            offSetX = offSetX
        End If
        ' Snapshots of the values this method changes. The block at the end writes them back, so
        ' the work offsets, mirrors and edge corrections here never build up across lines of the
        ' same operation.
        Dim orgPL = eVar.pl
        Dim orgPB = eVar.pb
        Dim orgX = eVar.x
        Dim orgx0 = eVar.x0
        Dim orgX1 = eVar.x1
        Dim orgX2 = eVar.x2
        Dim orgX3 = eVar.x3
        Dim orgMPX = eVar.mpx
        Dim orgMPxminus1 = eVar.mpxminus1
        Dim orgMPxplus1 = eVar.mpxplus1
        Dim orgY = eVar.y
        Dim orgY0 = eVar.y0
        Dim orgY1 = eVar.y1
        Dim orgY2 = eVar.y2
        Dim orgY3 = eVar.y3
        Dim orgMPY = eVar.mpy
        Dim orgZugabeL = eVar.zugabeL
        Dim orgZugabeB = eVar.zugabeB
        Dim orgmpyminus1 = eVar.mpyminus1
        Dim orgmpyplus1 = eVar.mpyplus1
        ' usePBNoEdge is shared outside this method and is overwritten in the NOEDGE section. It
        ' is saved here and restored at the end, so the value left by an earlier caller survives.
        Dim angleUsePBNoEdge = usePBNoEdge
        Dim OffsetXWork As Double = 0
        Dim OffsetYWork As Double = 0
        ' With the RathFront INI switch on, the value in partListArray(54) is reduced by 30 when
        ' it is above 40, the same mapping $MATTYP$ uses below. For example, 41 becomes 11. When
        ' the result is 11 and the part is unformatted or formatted in this file, both allowances
        ' shrink by 2. They are restored at the end.
        If INI.Lesen("CNC", "RathFront", iniTelteDex) = "1" Then
            Dim milli As Integer = 0

            If cabMath.valFromString(partCNCUse.partListArray(54)) > 40 Then
                milli = cabMath.valFromString(partCNCUse.partListArray(54)) - 30
            Else
                milli = cabMath.valFromString(partCNCUse.partListArray(54))
            End If
            If milli = 11 And (Not isFormatted Or isFormattedInThisFile) Then
                eVar.zugabeL = cabMath.valFromString(eVar.zugabeL) - 2
                eVar.zugabeB = cabMath.valFromString(eVar.zugabeB) - 2
            End If
        End If
        ' For formatted parts with millSameDist on, the work offsets are taken from the edge
        ' values in partListArray. Which columns are used depends on rotation, panel name and work
        ' side. Both are negated, so the coordinates move back by those amounts. For example,
        ' partListArray(7) "2" gives OffsetYWork -2, and y 100 becomes 98.
        If eVar.x IsNot Nothing And panelOffset = "1" And Not premillEdge And (Not isFormatted Or isFormattedInThisFile) And
            formatPart And INI.Lesen("CNC", "millSameDist", iniTelteDex) = "1" And BereichAktuell <> "" Then
            If partCNCUse.rotateOnCNC = 0 Then
                OffsetYWork = cabMath.valFromString(partCNCUse.partListArray(7))
                If workSide = 1 Then
                    OffsetXWork = cabMath.valFromString(partCNCUse.partListArray(10))
                Else
                    OffsetXWork = cabMath.valFromString(partCNCUse.partListArray(16))
                End If
            Else
                If partCNCUse.partName = nameBlendeUnten Then
                    OffsetYWork = cabMath.valFromString(partCNCUse.partListArray(7))
                    OffsetXWork = cabMath.valFromString(partCNCUse.partListArray(16))
                ElseIf partCNCUse.partName = nameBlendeOben Then
                    OffsetYWork = cabMath.valFromString(partCNCUse.partListArray(7))
                    OffsetXWork = cabMath.valFromString(partCNCUse.partListArray(16))
                Else
                    OffsetYWork = cabMath.valFromString(partCNCUse.partListArray(10))
                    OffsetXWork = cabMath.valFromString(partCNCUse.partListArray(7))
                End If
            End If
            OffsetYWork = -1 * OffsetYWork
            OffsetXWork = -1 * OffsetXWork
        ElseIf eVar.x IsNot Nothing And panelOffset = "1" And premillEdge And premillEdgeMM > 0 And Not isFormatted And formatPart And
            ((partCNCUse.partName = nameDrawerboxSideLeft Or partCNCUse.partName = nameDrawerboxSideRight)) Then

            ' Premilled drawer box sides start from zero offsets. The values that take effect come
            ' from the edge-free bottom polygon set just below: vertex 1 on work side 1 and vertex
            ' 0 otherwise. The Y offset falls back to the other vertex when the first choice gives
            ' a value below 10 (side 1) or below 0 (other side).
            OffsetYWork = 0
            OffsetXWork = 0

            If workSide = 1 Then
                If cabMath.valFromString(partCNCUse.partListArray(13)) > 0 Then
                    OffsetXWork = premillEdgeMM
                End If
                If cabMath.valFromString(partCNCUse.partListArray(10)) > 0 Then
                    OffsetYWork = premillEdgeMM
                End If

                OffsetXWork = 0 + partCNCUse.partPolygonNoEdgesBottom(1).x
                OffsetYWork = 0 - partCNCUse.partPolygonNoEdgesBottom(1).y

                If OffsetYWork < 10 Then
                    OffsetYWork = 0 - partCNCUse.partPolygonNoEdgesBottom(0).y
                End If
            Else
                If cabMath.valFromString(partCNCUse.partListArray(7)) > 0 Then
                    OffsetXWork = -premillEdgeMM
                End If
                If cabMath.valFromString(partCNCUse.partListArray(10)) > 0 Then
                    OffsetYWork = premillEdgeMM
                End If

                OffsetXWork = 0 - partCNCUse.partPolygonNoEdgesBottom(0).x
                OffsetYWork = 0 - partCNCUse.partPolygonNoEdgesBottom(0).y

                If OffsetYWork < 0 Then
                    OffsetYWork = 0 - partCNCUse.partPolygonNoEdgesBottom(1).y
                End If
            End If
        End If

        ' Each coordinate is recomputed from its snapshot plus the work offset, not from the
        ' current value. Calling this again can therefore never add the offset twice. The sums are
        ' stored back into eVar, so a decimal comma from the current culture can appear and is
        ' swapped for a point further down.
        If eVar.x IsNot Nothing Then
            eVar.x = cabMath.valFromString(orgX) + OffsetXWork
            eVar.x0 = cabMath.valFromString(orgx0) + OffsetXWork
            eVar.x1 = cabMath.valFromString(orgX1) + OffsetXWork
            eVar.x2 = cabMath.valFromString(orgX2) + OffsetXWork
            eVar.x3 = cabMath.valFromString(orgX3) + OffsetXWork
            eVar.mpx = cabMath.valFromString(orgMPX) + OffsetXWork
            eVar.mpxminus1 = cabMath.valFromString(orgMPxminus1) + OffsetXWork
            eVar.mpxplus1 = cabMath.valFromString(orgMPxplus1) + OffsetXWork
        End If
        If eVar.y IsNot Nothing Then
            eVar.y = cabMath.valFromString(orgY) + OffsetYWork
            eVar.y0 = cabMath.valFromString(orgY0) + OffsetYWork
            eVar.y1 = cabMath.valFromString(orgY1) + OffsetYWork
            eVar.y2 = cabMath.valFromString(orgY2) + OffsetYWork
            eVar.y3 = cabMath.valFromString(orgY3) + OffsetYWork
            eVar.mpy = cabMath.valFromString(orgMPY) + OffsetYWork
            eVar.mpyminus1 = cabMath.valFromString(orgmpyminus1) + OffsetYWork
            eVar.mpyplus1 = cabMath.valFromString(orgmpyplus1) + OffsetYWork
        End If
        ' For premilled, unformatted format parts, the sizes start from the raw dimensions in
        ' partListArray(46) and (47) minus the INI add-ons. For example, "810,5" minus "10" gives
        ' 800.5.
        If premillEdge And premillEdgeMM > 0 And Not isFormatted And formatPart Then
            eVar.pl = Val(Replace(partCNCUse.partListArray(46).ToString, ",", ".")) - Val(Replace(INIAddLength, ",", "."))
            eVar.pb = Val(Replace(partCNCUse.partListArray(47).ToString, ",", ".")) - Val(Replace(INIAddWidth, ",", "."))
            'eVar.pl sollte hier noch nicht _groesser gesetzt werden
            If partCNCUse.partGrainRotated Then
                ' With rotated grain, panelOffset "1" swaps the already reduced sizes. Other
                ' offsets take the raw dimensions crosswise, without subtracting the add-ons.
                If panelOffset = "1" Then
                    Dim temp2 = eVar.pl
                    eVar.pl = eVar.pb
                    eVar.pb = temp2
                Else
                    eVar.pl = Replace(partCNCUse.partListArray(47).ToString, ",", ".")
                    eVar.pb = Replace(partCNCUse.partListArray(46).ToString, ",", ".")
                End If
            End If
            ' Rotating to X swaps the sizes for all panels except the Blende panels. Drawer fronts
            ' get a plain swap in the ElseIf branch. If grain rotation has already swapped them,
            ' this second swap undoes it.
            If partCNCUse.rotateOnCNC = 1 And UCase(INIRotateToX) = "TRUE" And
                partCNCUse.partName <> nameBlendeUnten And partCNCUse.partName <> nameBlendeOben And Not (partCNCUse.partName = nameDrawerFront) Then
                If panelOffset = "1" Then
                    Dim temp2 = eVar.pl
                    eVar.pl = eVar.pb
                    eVar.pb = temp2
                Else
                    eVar.pl = Replace(partCNCUse.partListArray(47).ToString, ",", ".")
                    eVar.pb = Replace(partCNCUse.partListArray(46).ToString, ",", ".")
                End If
            ElseIf partCNCUse.rotateOnCNC = 1 And UCase(INIRotateToX) = "TRUE" And partCNCUse.partName = nameDrawerFront Then
                Dim temp2 = eVar.pl
                eVar.pl = eVar.pb
                eVar.pb = temp2
            End If
            ' panelOffset "2" recomputes both sizes from the raw dimensions and discards the swaps
            ' above. Only the rotate-to-X case takes them crosswise again, and the Blende panels
            ' are excluded from that.
            If panelOffset = "2" Then
                eVar.pl = Val(Replace(partCNCUse.partListArray(46).ToString, ",", ".")) - Val(Replace(INIAddLength, ",", "."))
                eVar.pb = Val(Replace(partCNCUse.partListArray(47).ToString, ",", ".")) - Val(Replace(INIAddWidth, ",", "."))
                If partCNCUse.rotateOnCNC = 1 And UCase(INIRotateToX) = "TRUE" And
                    partCNCUse.partName <> nameBlendeUnten And partCNCUse.partName <> nameBlendeOben Then
                    eVar.pl = Val(Replace(partCNCUse.partListArray(47).ToString, ",", ".")) - Val(Replace(INIAddLength, ",", "."))
                    eVar.pb = Val(Replace(partCNCUse.partListArray(46).ToString, ",", ".")) - Val(Replace(INIAddWidth, ",", "."))
                End If
            End If


        Else
            ' Otherwise the finished lengths of the part are the starting sizes. A Sockel thicker
            ' than its panel, and a Blende Unten in XYZ orientation, take length, width and depth
            ' from partListArray(2), (3) and (4) instead.
            eVar.pl = Replace(partCNCUse.lengthXprop.ToString, ",", ".")
            eVar.pb = Replace(partCNCUse.lengthYprop.ToString, ",", ".")
            If partCNCUse.lengthZprop > partCNCUse.partThickness And partCNCUse.partName = nameSockel Then
                eVar.pl = Replace(partCNCUse.partListArray(2).ToString, ",", ".")
                eVar.pb = Replace(partCNCUse.partListArray(3).ToString, ",", ".")
                eVar.pd = Replace(partCNCUse.partListArray(4).ToString, ",", ".")
            End If
            If partCNCUse.partName = nameBlendeUnten And partCNCUse.partOrientation = "XYZ" Then

                eVar.pl = Replace(partCNCUse.partListArray(2), ",", ".")
                eVar.pb = Replace(partCNCUse.partListArray(3), ",", ".")
            End If
            ' If width and depth already match partListArray(3) and (4) but the length differs,
            ' all three sizes are reloaded from the list. The first length comparison swaps commas
            ' for points, but the width and depth comparisons use the stored text as is.
            If partCNCUse.partListArray(3).ToString = eVar.pb And partCNCUse.partListArray(4).ToString = eVar.pd And
                    Replace(partCNCUse.partListArray(2).ToString, ",", ".") <> Replace(eVar.pl, ",", ".") Then
                eVar.pl = Replace(partCNCUse.partListArray(2).ToString, ",", ".")
                eVar.pb = Replace(partCNCUse.partListArray(3).ToString, ",", ".")
                eVar.pd = Replace(partCNCUse.partListArray(4).ToString, ",", ".")
            End If
            If panelOffset = "2" And Not premillEdge Then
                eVar.pl = Val(Replace(partCNCUse.partListArray(46).ToString, ",", ".")) - Val(Replace(INIAddLength, ",", "."))
                eVar.pb = Val(Replace(partCNCUse.partListArray(47).ToString, ",", ".")) - Val(Replace(INIAddWidth, ",", "."))
                If Not premillEdge And workSide >= 0 Then
                    ' This block applies to panelOffset "2" without premilling. The raw size minus
                    ' the add-on gets the two edge values of that axis added back. For example,
                    ' 810 minus 10, plus 1 and 1, gives pl 802. The rotate and grain branches
                    ' right after replace this with crosswise raw sizes, without the edge values.
                    eVar.pl = Val(Replace(partCNCUse.partListArray(46).ToString, ",", ".")) - Val(Replace(INIAddLength, ",", ".")) + cabMath.valFromString(partCNCUse.partListArray(10)) + cabMath.valFromString(partCNCUse.partListArray(16))
                    eVar.pb = Val(Replace(partCNCUse.partListArray(47).ToString, ",", ".")) - Val(Replace(INIAddWidth, ",", ".")) + cabMath.valFromString(partCNCUse.partListArray(7)) + cabMath.valFromString(partCNCUse.partListArray(13))
                End If
                If partCNCUse.rotateOnCNC = 1 And UCase(INIRotateToX) = "TRUE" And Not partCNCUse.partGrainRotated And
                    partCNCUse.partName <> nameBlendeUnten And partCNCUse.partName <> nameBlendeOben Then
                    eVar.pl = Val(Replace(partCNCUse.partListArray(47).ToString, ",", ".")) - Val(Replace(INIAddLength, ",", "."))
                    eVar.pb = Val(Replace(partCNCUse.partListArray(46).ToString, ",", ".")) - Val(Replace(INIAddWidth, ",", "."))
                ElseIf partCNCUse.rotateOnCNC = 0 And UCase(INIRotateToX) = "TRUE" And partCNCUse.partGrainRotated Then
                    eVar.pl = Val(Replace(partCNCUse.partListArray(47).ToString, ",", ".")) - Val(Replace(INIAddLength, ",", "."))
                    eVar.pb = Val(Replace(partCNCUse.partListArray(46).ToString, ",", ".")) - Val(Replace(INIAddWidth, ",", "."))
                End If
            End If
            ' For premilled parts milled from the bottom with CNC2NoEdges on, every edge value
            ' above 0 enlarges the size by premillEdgeMM minus that edge value. x or y moves by
            ' the same amount for one edge per axis. For example, premillEdgeMM 2 and an edge
            ' value of 0.5 add 1.5.
            If premillEdge And premillEdgeMM > 0 And isFormatted And Not isFormattedBottom And cncBottom And
                workSide >= 1 And INICNC2NoEdges = "True" Then
                ' When the part is rotated on the CNC, the edge columns that belong to length and
                ' width are exchanged compared with the unrotated branch.
                If partCNCUse.rotateOnCNC = 1 Then
                    If cabMath.valFromString(partCNCUse.partListArray(7)) > 0 Then
                        eVar.pl = cabMath.valFromString(eVar.pl) + (premillEdgeMM - cabMath.valFromString(partCNCUse.partListArray(7)))
                        eVar.x = cabMath.valFromString(eVar.x) + (premillEdgeMM - cabMath.valFromString(partCNCUse.partListArray(7)))
                    End If
                    If cabMath.valFromString(partCNCUse.partListArray(13)) > 0 Then
                        eVar.pl = cabMath.valFromString(eVar.pl) + (premillEdgeMM - cabMath.valFromString(partCNCUse.partListArray(13)))
                    End If
                    If cabMath.valFromString(partCNCUse.partListArray(16)) > 0 Then
                        eVar.pb = cabMath.valFromString(eVar.pb) + (premillEdgeMM - cabMath.valFromString(partCNCUse.partListArray(16)))
                        eVar.y = cabMath.valFromString(eVar.y) + (premillEdgeMM - cabMath.valFromString(partCNCUse.partListArray(16)))
                    End If
                    If cabMath.valFromString(partCNCUse.partListArray(10)) > 0 Then
                        eVar.pb = cabMath.valFromString(eVar.pb) + (premillEdgeMM - cabMath.valFromString(partCNCUse.partListArray(10)))
                    End If
                Else
                    If cabMath.valFromString(partCNCUse.partListArray(16)) > 0 Then
                        eVar.pl = cabMath.valFromString(eVar.pl) + (premillEdgeMM - cabMath.valFromString(partCNCUse.partListArray(16)))
                        eVar.x = cabMath.valFromString(eVar.x) + (premillEdgeMM - cabMath.valFromString(partCNCUse.partListArray(16)))
                    End If
                    If cabMath.valFromString(partCNCUse.partListArray(10)) > 0 Then
                        eVar.pl = cabMath.valFromString(eVar.pl) + (premillEdgeMM - cabMath.valFromString(partCNCUse.partListArray(10)))
                    End If
                    If cabMath.valFromString(partCNCUse.partListArray(7)) > 0 Then
                        eVar.pb = cabMath.valFromString(eVar.pb) + (premillEdgeMM - cabMath.valFromString(partCNCUse.partListArray(7)))
                        eVar.y = cabMath.valFromString(eVar.y) + (premillEdgeMM - cabMath.valFromString(partCNCUse.partListArray(7)))
                    End If
                    If cabMath.valFromString(partCNCUse.partListArray(13)) > 0 Then
                        eVar.pb = cabMath.valFromString(eVar.pb) + (premillEdgeMM - cabMath.valFromString(partCNCUse.partListArray(13)))
                    End If
                End If
            ElseIf Not premillEdge And formatPart And (Not isFormatted Or isFormattedInThisFile) And
                (panelOffset = "0" Or panelOffset = "1" Or panelOffset = "2") Then
                ' For non-premilled parts formatted in this file, the edge values are subtracted
                ' from the coordinates. In this rotated branch, x uses partListArray(13) on work
                ' side 1 or higher, and partListArray(7) otherwise unless panelOffset is "2". The
                ' y values use partListArray(10), and none of them change when panelOffset is "2".
                If partCNCUse.rotateOnCNC = 1 And partCNCUse.partName <> nameBlendeUnten And partCNCUse.partName <> nameBlendeOben Then

                    If eVar.x IsNot Nothing Then
                        If workSide >= 1 Then
                            eVar.x = cabMath.valFromString(eVar.x) - cabMath.valFromString(partCNCUse.partListArray(13))
                        ElseIf Not panelOffset = "2" Then
                            eVar.x = cabMath.valFromString(eVar.x) - cabMath.valFromString(partCNCUse.partListArray(7))
                        End If
                    End If
                    If eVar.x1 IsNot Nothing Then
                        If workSide >= 1 Then
                            eVar.x1 = cabMath.valFromString(eVar.x1) - cabMath.valFromString(partCNCUse.partListArray(13))
                        ElseIf Not panelOffset = "2" Then
                            eVar.x1 = cabMath.valFromString(eVar.x1) - cabMath.valFromString(partCNCUse.partListArray(7))
                        End If
                    End If
                    If eVar.x2 IsNot Nothing Then
                        If workSide >= 1 Then
                            eVar.x2 = cabMath.valFromString(eVar.x2) - cabMath.valFromString(partCNCUse.partListArray(13))
                        ElseIf Not panelOffset = "2" Then
                            eVar.x2 = cabMath.valFromString(eVar.x2) - cabMath.valFromString(partCNCUse.partListArray(7))
                        End If
                    End If
                    If eVar.x3 IsNot Nothing Then
                        If workSide >= 1 Then
                            eVar.x3 = cabMath.valFromString(eVar.x3) - cabMath.valFromString(partCNCUse.partListArray(13))
                        ElseIf Not panelOffset = "2" Then
                            eVar.x3 = cabMath.valFromString(eVar.x3) - cabMath.valFromString(partCNCUse.partListArray(7))
                        End If
                    End If
                    If eVar.y IsNot Nothing And Not panelOffset = "2" Then
                        ' A right door keeps its y when HingePosition is "1", panelOffset is "1"
                        ' and its left edge text contains the handle name.
                        If Not (partCNCUse.partName = nameDoorRight And INI.Lesen("CNC", "HingePosition", iniTelteDex) = "1" And
                            partCNCUse.edgeLeftprop.ToUpper.Contains(nameHandle.ToUpper) And panelOffset = "1") Then
                            eVar.y = cabMath.valFromString(eVar.y) - cabMath.valFromString(partCNCUse.partListArray(10))
                        End If
                    End If
                    If eVar.y1 IsNot Nothing And Not panelOffset = "2" Then
                        ' Pocket rectangle lines keep y1 untouched here, and also when the offsets
                        ' are added and removed further down.
                        If Not activeSuchStr.ToUpper.Contains("POCKETRECT") Then
                            eVar.y1 = cabMath.valFromString(eVar.y1) - cabMath.valFromString(partCNCUse.partListArray(10))
                        End If
                    End If
                    If eVar.y2 IsNot Nothing And Not panelOffset = "2" Then
                        eVar.y2 = cabMath.valFromString(eVar.y2) - cabMath.valFromString(partCNCUse.partListArray(10))
                    End If
                    If eVar.y3 IsNot Nothing And Not panelOffset = "2" Then
                        eVar.y3 = cabMath.valFromString(eVar.y3) - cabMath.valFromString(partCNCUse.partListArray(10))
                    End If
                Else
                    ' In the unrotated branch, x uses partListArray(10) on work side 1 or higher
                    ' unless the right edge holds the handle. It falls back to partListArray(16)
                    ' unless the left edge holds the handle. A right door with HingePosition "1"
                    ' keeps x, except in the handle-on-left case with panelOffset "1".
                    If Not panelOffset = "2" Then
                        If eVar.x IsNot Nothing Then
                            If workSide >= 1 And Not partCNCUse.edgeRightprop.ToUpper.Contains(nameHandle.ToUpper) Then
                                eVar.x = cabMath.valFromString(eVar.x) - cabMath.valFromString(partCNCUse.partListArray(10))
                            ElseIf Not partCNCUse.edgeLeftprop.ToUpper.Contains(nameHandle.ToUpper) Then
                                If Not (partCNCUse.partName = nameDoorRight And INI.Lesen("CNC", "HingePosition", iniTelteDex) = "1") Then
                                    eVar.x = cabMath.valFromString(eVar.x) - cabMath.valFromString(partCNCUse.partListArray(16))
                                Else
                                    eVar.x = eVar.x
                                End If
                            ElseIf partCNCUse.partName = nameDoorRight And INI.Lesen("CNC", "HingePosition", iniTelteDex) = "1" And
                                partCNCUse.edgeLeftprop.ToUpper.Contains(nameHandle.ToUpper) And panelOffset = "1" Then
                                eVar.x = cabMath.valFromString(eVar.x) - cabMath.valFromString(partCNCUse.partListArray(10))
                            End If
                        End If
                        If eVar.x0 IsNot Nothing Then
                            If workSide >= 1 And Not partCNCUse.edgeRightprop.ToUpper.Contains(nameHandle.ToUpper) Then
                                eVar.x0 = cabMath.valFromString(eVar.x0) - cabMath.valFromString(partCNCUse.partListArray(10))

                            ElseIf Not partCNCUse.edgeLeftprop.ToUpper.Contains(nameHandle.ToUpper) Then
                                eVar.x0 = cabMath.valFromString(eVar.x0) - cabMath.valFromString(partCNCUse.partListArray(16))

                            End If
                        End If
                        If eVar.x1 IsNot Nothing Then
                            If workSide >= 1 And Not partCNCUse.edgeRightprop.ToUpper.Contains(nameHandle.ToUpper) Then
                                eVar.x1 = cabMath.valFromString(eVar.x1) - cabMath.valFromString(partCNCUse.partListArray(10))

                            ElseIf Not partCNCUse.edgeLeftprop.ToUpper.Contains(nameHandle.ToUpper) Then
                                eVar.x1 = cabMath.valFromString(eVar.x1) - cabMath.valFromString(partCNCUse.partListArray(16))

                            End If
                        End If
                        If eVar.x2 IsNot Nothing Then
                            If workSide >= 1 And Not partCNCUse.edgeRightprop.ToUpper.Contains(nameHandle.ToUpper) Then
                                eVar.x2 = cabMath.valFromString(eVar.x2) - cabMath.valFromString(partCNCUse.partListArray(10))

                            ElseIf Not partCNCUse.edgeLeftprop.ToUpper.Contains(nameHandle.ToUpper) Then
                                eVar.x2 = cabMath.valFromString(eVar.x2) - cabMath.valFromString(partCNCUse.partListArray(16))

                            End If
                        End If
                        If eVar.x3 IsNot Nothing Then
                            If workSide >= 1 And Not partCNCUse.edgeRightprop.ToUpper.Contains(nameHandle.ToUpper) Then
                                eVar.x3 = cabMath.valFromString(eVar.x3) - cabMath.valFromString(partCNCUse.partListArray(10))

                            ElseIf Not partCNCUse.edgeLeftprop.ToUpper.Contains(nameHandle.ToUpper) Then
                                eVar.x3 = cabMath.valFromString(eVar.x3) - cabMath.valFromString(partCNCUse.partListArray(16))

                            End If
                        End If
                        If eVar.y IsNot Nothing Then
                            ' A y of exactly 0 gets the edge value added instead of subtracted.
                            ' For example, partListArray(7) "2" turns y 0 into 2 but y 50 into 48.
                            If cabMath.valFromString(eVar.y) = 0 Then
                                eVar.y = cabMath.valFromString(eVar.y) + cabMath.valFromString(partCNCUse.partListArray(7))

                            Else
                                eVar.y = cabMath.valFromString(eVar.y) - cabMath.valFromString(partCNCUse.partListArray(7))

                            End If
                        End If
                        If eVar.y1 IsNot Nothing Then
                            If Not activeSuchStr.ToUpper.Contains("POCKETRECT") Then
                                eVar.y1 = cabMath.valFromString(eVar.y1) - cabMath.valFromString(partCNCUse.partListArray(7))

                            End If
                        End If
                        If eVar.y2 IsNot Nothing Then
                            eVar.y2 = cabMath.valFromString(eVar.y2) - cabMath.valFromString(partCNCUse.partListArray(7))

                        End If
                        If eVar.y3 IsNot Nothing Then
                            eVar.y3 = cabMath.valFromString(eVar.y3) - cabMath.valFromString(partCNCUse.partListArray(7))

                        End If
                        If eVar.y0 IsNot Nothing Then
                            eVar.y0 = cabMath.valFromString(eVar.y0) - cabMath.valFromString(partCNCUse.partListArray(7))
                        End If
                    End If
                End If
            End If
        End If
        ' When the INI add-on text contains "/", each angled side adds iniAddLengthAngle or
        ' iniAddWidthAngle on top. For example, left and right both angled with an angle add-on of
        ' 5 enlarges pl by 10.
        If partCNCUse.angleLeftprop <> 0 And (Strings.InStr(INIAddLength, "/") <> 0) Then
            eVar.pl = cabMath.valFromString(eVar.pl) +
                    cabMath.valFromString(iniAddLengthAngle)

        End If
        If partCNCUse.angleRightprop <> 0 And (Strings.InStr(INIAddLength, "/") <> 0) Then
            eVar.pl = cabMath.valFromString(eVar.pl) +
                    cabMath.valFromString(iniAddLengthAngle)

        End If
        If partCNCUse.angleFrontprop <> 0 And (Strings.InStr(INIAddWidth, "/") <> 0) Then
            eVar.pb = cabMath.valFromString(eVar.pb) +
                cabMath.valFromString(iniAddWidthAngle)
        End If
        If partCNCUse.angleBackprop <> 0 And (Strings.InStr(INIAddWidth, "/") <> 0) Then
            eVar.pb = cabMath.valFromString(eVar.pb) +
                cabMath.valFromString(iniAddWidthAngle)
        End If
        ' pd comes from partListArray(4) for a Blende Unten in XYZ orientation or for parts
        ' thicker than their panel. Otherwise it is the part's Z length.
        If partCNCUse.partName = nameBlendeUnten And partCNCUse.partOrientation = "XYZ" Then

            eVar.pd = Replace(partCNCUse.partListArray(4), ",", ".")
        ElseIf partCNCUse.lengthZprop > partCNCUse.partThickness Then

            eVar.pd = Replace(partCNCUse.partListArray(4), ",", ".")
        Else
            eVar.pd = partCNCUse.lengthZprop
        End If
        Dim iniAddLengthWork = INIAddLength
        Dim iniAddWidthWork = INIAddWidth
        ' In VB, CInt(True) is -1, so this test means "not cncBottom". The left-angle add-on
        ' therefore counts only from the top and the right-angle add-on only from the bottom.
        If partCNCUse.angleLeftprop <> 0 And (Strings.InStr(INIAddLength, "/") <> 0) And CInt(cncBottom) = 0 Then
            iniAddLengthWork = iniAddLengthAngle
        End If
        If partCNCUse.angleRightprop <> 0 And (Strings.InStr(INIAddLength, "/") <> 0) And cncBottom Then
            iniAddLengthWork = iniAddLengthAngle
        End If
        If partCNCUse.angleFrontprop <> 0 And (Strings.InStr(INIAddWidth, "/") <> 0) Then
            iniAddWidthWork = iniAddWidthAngle
        End If
        ' $POffX$ and $POffY$ default to half the chosen add-on. They are 0 when the part is
        ' formatted elsewhere or is not a format part. With panelOffset "1", no premilling and
        ' millSameDist off, the edge value is also subtracted. For example, add-on 10 with
        ' partListArray(16) "1" gives 4.
        eVar.OffsetX = Val(Replace(iniAddLengthWork, ",", ".")) / 2
        eVar.OffsetY = Val(Replace(iniAddWidthWork, ",", ".")) / 2
        If (isFormatted And Not isFormattedInThisFile) Or
            Not formatPart Then
            eVar.OffsetX = 0
            eVar.OffsetY = 0
        ElseIf panelOffset = "1" And Not premillEdge And INI.Lesen("CNC", "millSameDist", iniTelteDex) <> "1" Then
            eVar.OffsetX = Replace(cabMath.valFromString(iniAddLengthWork) / 2 - cabMath.valFromString(partCNCUse.partListArray(16)), ",", ".")
            eVar.OffsetY = Replace(cabMath.valFromString(iniAddWidthWork) / 2 - cabMath.valFromString(partCNCUse.partListArray(7)), ",", ".")
        End If
        ' For a separate horizontal drilling file, drillMode becomes 100 plus the edge id, for
        ' example 103 for edge 3. Edges 1 and 3 use the width as the length for both the finished
        ' and the raw sizes.
        If hDrillSeparated = 1 And hDrillEdgeID > 0 Then
            eVar.drillMode = 100 + Val(hDrillEdgeID)
            If hDrillEdgeID = 1 Or hDrillEdgeID = 3 Then
                eVar.pl = eVar.pb
                eVar.plRohteil = eVar.pbRohteil
            End If
        End If
        ' Sizes are rounded to two decimals and every value written into the template gets a point
        ' as decimal separator. ToString follows the current culture and could produce "600,5".
        Dim myRounding As Integer = 2
        eVar.pl = Math.Round(cabMath.valFromString(eVar.pl), myRounding).ToString
        eVar.pb = Math.Round(cabMath.valFromString(eVar.pb), myRounding).ToString
        eVar.pd = Math.Round(cabMath.valFromString(eVar.pd), myRounding).ToString
        eVar.pl = Replace(eVar.pl, ",", ".")
        eVar.pb = Replace(eVar.pb, ",", ".")
        eVar.plRohteil = Replace(eVar.plRohteil, ",", ".")
        eVar.pbRohteil = Replace(eVar.pbRohteil, ",", ".")
        eVar.pd = Replace(eVar.pd, ",", ".")
        eVar.OffsetX = Replace(eVar.OffsetX, ",", ".")
        eVar.OffsetY = Replace(eVar.OffsetY, ",", ".")
        ' The panel offsets are added only for the substitution phase. The matching subtraction
        ' after the Eval step takes them off again, and pocket rectangle lines again leave x1 and
        ' y1 alone.
        eVar.x = cabMath.valFromString(eVar.x) + offSetX
        eVar.y = cabMath.valFromString(eVar.y) + offSetY
        If Not activeSuchStr.ToUpper.Contains("POCKETRECT") Then
            eVar.x1 = cabMath.valFromString(eVar.x1) + offSetX
            eVar.y1 = cabMath.valFromString(eVar.y1) + offSetY
        End If
        eVar.x2 = cabMath.valFromString(eVar.x2) + offSetX
        eVar.y2 = cabMath.valFromString(eVar.y2) + offSetY
        eVar.x3 = cabMath.valFromString(eVar.x3) + offSetX
        eVar.y3 = cabMath.valFromString(eVar.y3) + offSetY
        eVar.x0 = cabMath.valFromString(eVar.x0) + offSetX
        eVar.y0 = cabMath.valFromString(eVar.y0) + offSetY
        eVar.mpx = cabMath.valFromString(eVar.mpx) + offSetX
        eVar.mpy = cabMath.valFromString(eVar.mpy) + offSetY
        eVar.x = Replace(eVar.x, ",", ".")
        eVar.y = Replace(eVar.y, ",", ".")
        eVar.x1 = Replace(eVar.x1, ",", ".")
        eVar.y1 = Replace(eVar.y1, ",", ".")
        eVar.x2 = Replace(eVar.x2, ",", ".")
        eVar.y2 = Replace(eVar.y2, ",", ".")
        eVar.x3 = Replace(eVar.x3, ",", ".")
        eVar.y3 = Replace(eVar.y3, ",", ".")
        eVar.x0 = Replace(eVar.x0, ",", ".")
        eVar.y0 = Replace(eVar.y0, ",", ".")
        eVar.mpx = Replace(eVar.mpx, ",", ".")
        eVar.mpy = Replace(eVar.mpy, ",", ".")
        ' With INIRotate90 "11", horizontal drillings in their own file and work side 2, length
        ' and width are swapped before any placeholder is filled.
        If globalVars.INIRotate90 = "11" And workSide = 2 And INIHDrillInOwnFile = "True" Then
            Dim temp2 = eVar.pl
            eVar.pl = eVar.pb
            eVar.pb = temp2
        End If

        ' $PARTID$ is filled this early so the edge-table and Eval steps further down already see
        ' it. It is filled again with the same value later.
        inStr = Replace(inStr, "$PARTID$", partCNCUse.partListArray(36))

        inStr = Replace(inStr, "$HHBITMUSTER$", partCNCUse.partListArray(103))
        ' $HDRILL$ is the seventh character of partListArray(103), because Mid counts from 1. A
        ' shorter string yields an empty result.
        inStr = Replace(inStr, "$HDRILL$", Mid(partCNCUse.partListArray(103), 7, 1))
        Dim normalSet = False

        ' The sizes without edges are compared with the raw blank sizes. For rotated parts the
        ' edges stay included. If one pair is landscape and the other portrait, the blank sizes
        ' are swapped and normalSet records it, so the end of the method can swap them back. For
        ' example, 600x400 against 410x610 turns the blank into 610x410.
        Dim newPLRoh As Double = cabMath.valFromString(eVar.pl)
        Dim newPBRoh As Double = cabMath.valFromString(eVar.pb)

        If partCNCUse.rotateOnCNC = 0 Then
            newPLRoh = newPLRoh - cabMath.valFromString(partCNCUse.partListArray(10)) - cabMath.valFromString(partCNCUse.partListArray(16))
            newPBRoh = newPBRoh - cabMath.valFromString(partCNCUse.partListArray(7)) - cabMath.valFromString(partCNCUse.partListArray(13))
        End If

        If (newPLRoh < newPBRoh And cabMath.valFromString(eVar.plRohteil) > cabMath.valFromString(eVar.pbRohteil)) Or
           (newPLRoh > newPBRoh And cabMath.valFromString(eVar.plRohteil) < cabMath.valFromString(eVar.pbRohteil)) Then
            Dim temp = eVar.plRohteil
            eVar.plRohteil = eVar.pbRohteil
            eVar.pbRohteil = temp
            normalSet = True
        End If

        'Handle Rail

        If partCNCUse.partName = nameRail And partCNCUse.partPolygonBottom.Count < 3 Then
            'Do nothing
        ElseIf partCNCUse.partName = nameRail And partCNCUse.lengthXprop = valFromString(eVar.pl) Then
            'Do nothing
        ElseIf partCNCUse.partName = nameRail And partCNCUse.lengthXprop = partCNCUse.partPolygonBottom(2).x And
               Not partCNCUse.lengthXprop = valFromString(eVar.plRohteil) Then
            ' The first Rail test keeps the next ElseIf from reading partPolygonBottom(2) when the
            ' polygon has fewer than three vertices. When the X length equals vertex 2's x and
            ' differs from the blank length, the blank sizes are swapped and pl and pb take them
            ' over.
            Dim temp = eVar.plRohteil
            eVar.plRohteil = eVar.pbRohteil
            eVar.pbRohteil = temp
            eVar.pl = eVar.plRohteil
            eVar.pb = eVar.pbRohteil
            normalSet = Not normalSet
        End If

        ' $PLRT$ and $PBRT$ receive the possibly swapped blank sizes.
        inStr = Replace(inStr, "$PLRT$", eVar.plRohteil)
        inStr = Replace(inStr, "$PBRT$", eVar.pbRohteil)
        If inStr.Contains("NOEDGE$") And partCNCUse.partName.Contains("Tür") Then
            inStr = inStr
        End If
        ' tempPL starts as pl and, for separate horizontal drilling lines with NOEDGE
        ' placeholders, loses the two edge values of the drilled axis. Edges 1 and 3 use
        ' partListArray(7) and (13), the others (10) and (16). The $X$ mirror below uses tempPL.
        Dim tempPL As Double = cabMath.valFromString(eVar.pl)
        If hDrillSeparated = 1 And hDrillEdgeID > 0 And inStr.Contains("NOEDGE$") Then
            eVar.drillMode = 100 + Val(hDrillEdgeID)
            If hDrillEdgeID = 1 Or hDrillEdgeID = 3 Then
                tempPL = cabMath.valFromString(eVar.pl) - cabMath.valFromString(partCNCUse.partListArray(7)) - cabMath.valFromString(partCNCUse.partListArray(13))
                inStr = Replace(inStr, "$PLNOEDGE$", Replace(cabMath.valFromString(eVar.pl) - cabMath.valFromString(partCNCUse.partListArray(7)) - cabMath.valFromString(partCNCUse.partListArray(13)), ",", "."))
                If inStr.Contains("$PBNOEDGE$") Then
                    inStr = Replace(inStr, "$PBNOEDGE$", Replace(cabMath.valFromString(eVar.pb) - cabMath.valFromString(partCNCUse.partListArray(7)) - cabMath.valFromString(partCNCUse.partListArray(13)), ",", "."))
                End If

            Else
                tempPL = cabMath.valFromString(eVar.pl) - cabMath.valFromString(partCNCUse.partListArray(10)) - cabMath.valFromString(partCNCUse.partListArray(16))
                inStr = Replace(inStr, "$PLNOEDGE$", Replace(cabMath.valFromString(eVar.pl) - cabMath.valFromString(partCNCUse.partListArray(10)) - cabMath.valFromString(partCNCUse.partListArray(16)), ",", "."))
                If inStr.Contains("$PBNOEDGE$") Then
                    inStr = Replace(inStr, "$PBNOEDGE$", Replace(cabMath.valFromString(eVar.pb) - cabMath.valFromString(partCNCUse.partListArray(10)) - cabMath.valFromString(partCNCUse.partListArray(16)), ",", "."))
                End If
            End If
        End If
        ' $PLFINISHED$ and $PBFINISHED$ are the part's finished X and Y lengths, independent of
        ' all the size handling above.
        inStr = Replace(inStr, "$PLFINISHED$", Replace(partCNCUse.lengthXprop.ToString, ",", "."))
        inStr = Replace(inStr, "$PBFINISHED$", Replace(partCNCUse.lengthYprop.ToString, ",", "."))
        ' For unrotated parts, $PLNOEDGE$ is the length minus partListArray(10) and (16). With
        ' panelOffset "2" and no premilling, it starts from the finished length instead of pl.
        ' Rotated parts swap which edge columns are subtracted for each axis.
        If partCNCUse.rotateOnCNC = 0 Then
            If panelOffset = "2" And Not premillEdge Then
                inStr = Replace(inStr, "$PLNOEDGE$", Replace(cabMath.valFromString(partCNCUse.lengthXprop.ToString) - cabMath.valFromString(partCNCUse.partListArray(10)) - cabMath.valFromString(partCNCUse.partListArray(16)), ",", "."))
            Else
                inStr = Replace(inStr, "$PLNOEDGE$", Replace(cabMath.valFromString(eVar.pl) - cabMath.valFromString(partCNCUse.partListArray(10)) - cabMath.valFromString(partCNCUse.partListArray(16)), ",", "."))
            End If

            ' usePBNoEdge is the width without the two edge values of that axis. It feeds the Y
            ' mirroring further down as well as $PBNOEDGE$.
            If inStr.Contains("$PBNOEDGE$") Or cutPartDrilling = True Then
                If panelOffset = "2" And Not premillEdge Then
                    usePBNoEdge = cabMath.valFromString(partCNCUse.lengthYprop.ToString) - cabMath.valFromString(partCNCUse.partListArray(7)) - cabMath.valFromString(partCNCUse.partListArray(13))
                Else
                    usePBNoEdge = cabMath.valFromString(eVar.pb) - cabMath.valFromString(partCNCUse.partListArray(7)) - cabMath.valFromString(partCNCUse.partListArray(13))
                End If
                'apply minimum 10mm
                If cabMath.valFromString(partCNCUse.partListArray(13)) > 10 And
                    partCNCUse.partListArray(12).Contains(nameHandle) Then
                    ' An edge thicker than 10 whose description contains the handle name is not
                    ' subtracted. For example, pb 600 with edge values 1 and 12, the 12 being a
                    ' handle edge, gives 599 instead of 587.
                    usePBNoEdge = cabMath.valFromString(eVar.pb) - cabMath.valFromString(partCNCUse.partListArray(7))
                ElseIf cabMath.valFromString(partCNCUse.partListArray(7)) > 10 And
                    partCNCUse.partListArray(6).Contains(nameHandle) Then
                    usePBNoEdge = cabMath.valFromString(eVar.pb) - cabMath.valFromString(partCNCUse.partListArray(13))
                End If
                inStr = Replace(inStr, "$PBNOEDGE$", Replace(usePBNoEdge.ToString, ",", "."))
            End If

        Else
            If panelOffset = "2" And Not premillEdge Then
                inStr = Replace(inStr, "$PLNOEDGE$", Replace(cabMath.valFromString(partCNCUse.lengthXprop.ToString) - cabMath.valFromString(partCNCUse.partListArray(10)) - cabMath.valFromString(partCNCUse.partListArray(16)), ",", "."))
            Else
                inStr = Replace(inStr, "$PLNOEDGE$", Replace(cabMath.valFromString(eVar.pl) - cabMath.valFromString(partCNCUse.partListArray(7)) - cabMath.valFromString(partCNCUse.partListArray(13)), ",", "."))
            End If
            If inStr.Contains("$PBNOEDGE$") Or cutPartDrilling = True Then
                If panelOffset = "2" And Not premillEdge Then
                    usePBNoEdge = cabMath.valFromString(partCNCUse.lengthYprop.ToString) - cabMath.valFromString(partCNCUse.partListArray(10)) - cabMath.valFromString(partCNCUse.partListArray(16))
                Else
                    usePBNoEdge = cabMath.valFromString(eVar.pb) - cabMath.valFromString(partCNCUse.partListArray(10)) - cabMath.valFromString(partCNCUse.partListArray(16))
                End If
                'apply minimum 10mm
                If cabMath.valFromString(partCNCUse.partListArray(16)) > 10 And
                    partCNCUse.partListArray(15).Contains(nameHandle) Then
                    usePBNoEdge = cabMath.valFromString(eVar.pb) - cabMath.valFromString(partCNCUse.partListArray(10))
                ElseIf cabMath.valFromString(partCNCUse.partListArray(10)) > 10 And
                    partCNCUse.partListArray(9).Contains(nameHandle) Then
                    usePBNoEdge = cabMath.valFromString(eVar.pb) - cabMath.valFromString(partCNCUse.partListArray(16))
                End If
                inStr = Replace(inStr, "$PBNOEDGE$", Replace(usePBNoEdge.ToString, ",", "."))
                inStr = Replace(inStr, "$PBNOEDGE$", Replace((cabMath.valFromString(eVar.pb) - cabMath.valFromString(partCNCUse.partListArray(10)) - cabMath.valFromString(partCNCUse.partListArray(16))).ToString, ",", "."))
            End If
        End If

        ' With Y mirroring on, unformatted parts without CNC2NoEdges, and premilled format parts
        ' with 0 mm premill, mirror against the full width pb instead.
        If Not formatPart And INICNC2NoEdges <> "True" And YMirror = "1" Then
            usePBNoEdge = cabMath.valFromString(eVar.pb)

        ElseIf premillEdge And premillEdgeMM = 0 And formatPart And
               YMirror = "1" Then
            usePBNoEdge = cabMath.valFromString(eVar.pb)
        End If

        ' The final sizes and offsets go into the template. They are already rounded and use
        ' points as decimal separators.
        inStr = Replace(inStr, "$PL$", eVar.pl)
        inStr = Replace(inStr, "$PB$", eVar.pb)
        inStr = Replace(inStr, "$PD$", eVar.pd)
        inStr = Replace(inStr, "$POffX$", eVar.OffsetX)
        inStr = Replace(inStr, "$POffY$", eVar.OffsetY)
        ' For separate horizontal drillings with Y mirroring, $Z$ is measured from the other face:
        ' pd minus z. For example, 19 minus 5 gives 14.
        If YMirror = "1" And eVar.z <> "" And hDrillSeparated = 1 And hDrillEdgeID > 0 And Strings.InStr(1, inStr, "$Z$") > 0 Then
            inStr = Replace(inStr, "$Z$", Replace(cabMath.valFromString(eVar.pd) - cabMath.valFromString(eVar.z), ",", "."))
        Else
            inStr = Replace(inStr, "$Z$", eVar.z)
        End If
        inStr = Replace(inStr, "$T$", eVar.t)

        inStr = Replace(inStr, "$WZG$", eVar.wzg)

        ' $X0$ is filled before the X mirror below, so it always receives the unmirrored x0.
        inStr = Replace(inStr, "$X0$", eVar.x0)
        ' With XMirror "1", all X positions are reflected against the raw blank length. For
        ' example, plRohteil 810 and x 32 give 778.
        If XMirror = "1" And eVar.x IsNot Nothing And eVar.plRohteil IsNot Nothing Then
            eVar.x = cabMath.valFromString(eVar.plRohteil) - cabMath.valFromString(eVar.x)
            eVar.x0 = cabMath.valFromString(eVar.plRohteil) - cabMath.valFromString(eVar.x0)
            eVar.x1 = cabMath.valFromString(eVar.plRohteil) - cabMath.valFromString(eVar.x1)
            eVar.x2 = cabMath.valFromString(eVar.plRohteil) - cabMath.valFromString(eVar.x2)
            eVar.x3 = cabMath.valFromString(eVar.plRohteil) - cabMath.valFromString(eVar.x3)
            eVar.mpx = cabMath.valFromString(eVar.plRohteil) - cabMath.valFromString(eVar.mpx)
            eVar.mpxminus1 = cabMath.valFromString(eVar.plRohteil) - cabMath.valFromString(eVar.mpxminus1)
            eVar.mpxplus1 = cabMath.valFromString(eVar.plRohteil) - cabMath.valFromString(eVar.mpxplus1)
        End If
        ' With CNCAllInOne 2 on work side 1, both axes are reflected against pl and pb, and the
        ' row spacing abstandLR flips sign. Hole-left/right and start-drillings-left/right lines
        ' are left out.
        If globalVars.CNCAllInOne = 2 And workSide = 1 And Not activeSuchStr.ToUpper.Contains("HOLELEFT") And Not activeSuchStr.ToUpper.Contains("HOLERIGHT") And
            Not activeSuchStr.ToUpper.Contains("STARTDRILLINGS_LEFT") And Not activeSuchStr.ToUpper.Contains("STARTDRILLINGS_RIGHT") Then
            If eVar.x IsNot Nothing And eVar.pl IsNot Nothing Then
                eVar.x = cabMath.valFromString(eVar.pl) - cabMath.valFromString(eVar.x)
                eVar.x0 = cabMath.valFromString(eVar.pl) - cabMath.valFromString(eVar.x0)
                eVar.x1 = cabMath.valFromString(eVar.pl) - cabMath.valFromString(eVar.x1)
                eVar.x2 = cabMath.valFromString(eVar.pl) - cabMath.valFromString(eVar.x2)
                eVar.x3 = cabMath.valFromString(eVar.pl) - cabMath.valFromString(eVar.x3)
                eVar.mpx = cabMath.valFromString(eVar.pl) - cabMath.valFromString(eVar.mpx)
                eVar.mpxminus1 = cabMath.valFromString(eVar.pl) - cabMath.valFromString(eVar.mpxminus1)
                eVar.mpxplus1 = cabMath.valFromString(eVar.pl) - cabMath.valFromString(eVar.mpxplus1)
                If eVar.abstandLR IsNot Nothing Then
                    eVar.abstandLR = cabMath.valFromString(eVar.abstandLR) * -1
                End If
            End If
            If eVar.y IsNot Nothing And eVar.pb IsNot Nothing Then
                eVar.y = cabMath.valFromString(eVar.pb) - cabMath.valFromString(eVar.y)
                eVar.y0 = cabMath.valFromString(eVar.pb) - cabMath.valFromString(eVar.y0)
                eVar.y1 = cabMath.valFromString(eVar.pb) - cabMath.valFromString(eVar.y1)
                eVar.y2 = cabMath.valFromString(eVar.pb) - cabMath.valFromString(eVar.y2)
                eVar.y3 = cabMath.valFromString(eVar.pb) - cabMath.valFromString(eVar.y3)
                eVar.mpy = cabMath.valFromString(eVar.pb) - cabMath.valFromString(eVar.mpy)
                eVar.mpyminus1 = cabMath.valFromString(eVar.pb) - cabMath.valFromString(eVar.mpyminus1)
                eVar.mpyplus1 = cabMath.valFromString(eVar.pb) - cabMath.valFromString(eVar.mpyplus1)
            End If
        End If

        ' The mirrors above store doubles again, so the decimal point is restored before the
        ' values go into the template.
        eVar.x = Replace(eVar.x, ",", ".")
        eVar.y = Replace(eVar.y, ",", ".")
        eVar.x1 = Replace(eVar.x1, ",", ".")
        eVar.y1 = Replace(eVar.y1, ",", ".")
        eVar.x2 = Replace(eVar.x2, ",", ".")
        eVar.y2 = Replace(eVar.y2, ",", ".")
        eVar.x3 = Replace(eVar.x3, ",", ".")
        eVar.y3 = Replace(eVar.y3, ",", ".")
        eVar.x0 = Replace(eVar.x0, ",", ".")
        eVar.y0 = Replace(eVar.y0, ",", ".")
        eVar.mpx = Replace(eVar.mpx, ",", ".")
        eVar.mpy = Replace(eVar.mpy, ",", ".")
        ' Y mirroring of $Y0$, skipped inside PocketRect areas. For example, usePBNoEdge 580,
        ' offSetY 5 and y0 37 (which already includes the 5) give 580 + 10 - 37 = 553, the
        ' mirrored raw position plus the offset once. Without usePBNoEdge, it mirrors against pb.
        If YMirror = "1" And eVar.y0 <> "" And Strings.InStr(1, BereichAktuell, "<PocketRect") = 0 And Strings.InStr(1, inStr, "$Y0$") > 0 Then
            If Strings.InStr(1, BereichAktuell, "<HoleV") > 0 Then
                If usePBNoEdge > 0 Then
                    inStr = Replace(inStr, "$Y0$", Replace(usePBNoEdge + 2 * offSetY - Val(Replace(eVar.y0, ",", ".")), ",", "."))
                Else
                    inStr = Replace(inStr, "$Y0$", Replace(Val(Replace(eVar.pb, ",", ".")) - Val(Replace(eVar.y0, ",", ".")), ",", "."))
                End If
            Else
                ' Outside HoleV areas the value is copied into eVar.y before mirroring. The $Y1$,
                ' $Y3$ and $Y2$ blocks do the same, and eVar.y is restored at the end.
                eVar.y = eVar.y0
                If usePBNoEdge > 0 Then
                    inStr = Replace(inStr, "$Y0$", Replace(usePBNoEdge + 2 * offSetY - Val(Replace(eVar.y, ",", ".")), ",", "."))
                Else
                    inStr = Replace(inStr, "$Y0$", Replace(Val(Replace(eVar.pb, ",", ".")) - Val(Replace(eVar.y, ",", ".")), ",", "."))
                End If
            End If
        Else
            inStr = Replace(inStr, "$Y0$", eVar.y0)
        End If

        inStr = Replace(inStr, "$X1$", eVar.x1)
        If YMirror = "1" And eVar.y1 <> "" And Strings.InStr(1, BereichAktuell, "<PocketRect") = 0 And Strings.InStr(1, inStr, "$Y1$") > 0 Then
            If Strings.InStr(1, BereichAktuell, "<HoleV") > 0 Then
                If usePBNoEdge > 0 Then
                    inStr = Replace(inStr, "$Y1$", Replace(usePBNoEdge + 2 * offSetY - Val(Replace(eVar.y1, ",", ".")), ",", "."))
                Else
                    inStr = Replace(inStr, "$Y1$", Replace(Val(Replace(eVar.pb, ",", ".")) - Val(Replace(eVar.y1, ",", ".")), ",", "."))
                End If
            Else
                eVar.y = eVar.y1
                If usePBNoEdge > 0 Then
                    inStr = Replace(inStr, "$Y1$", Replace(usePBNoEdge + 2 * offSetY - Val(Replace(eVar.y, ",", ".")), ",", "."))
                Else
                    inStr = Replace(inStr, "$Y1$", Replace(Val(Replace(eVar.pb, ",", ".")) - Val(Replace(eVar.y, ",", ".")), ",", "."))
                End If
            End If
        ElseIf inStr.Contains("$Y1$-10") Then
            inStr = Replace(inStr, "$Y1$", eVar.y1)
        Else
            inStr = Replace(inStr, "$Y1$", eVar.y1)
        End If

        inStr = Replace(inStr, "$X3$", eVar.x3)
        If YMirror = "1" And eVar.y3 <> "" And Strings.InStr(1, BereichAktuell, "<PocketRect") = 0 And Strings.InStr(1, inStr, "$Y3$") > 0 Then
            If Strings.InStr(1, BereichAktuell, "<HoleV") > 0 Then
                If usePBNoEdge > 0 Then
                    inStr = Replace(inStr, "$Y3$", Replace(usePBNoEdge + 2 * offSetY - Val(Replace(eVar.y3, ",", ".")), ",", "."))
                Else
                    inStr = Replace(inStr, "$Y3$", Replace(Val(Replace(eVar.pb, ",", ".")) - Val(Replace(eVar.y3, ",", ".")), ",", "."))
                End If
            Else
                eVar.y = eVar.y3
                If usePBNoEdge > 0 Then
                    inStr = Replace(inStr, "$Y3$", Replace(usePBNoEdge + 2 * offSetY - Val(Replace(eVar.y, ",", ".")), ",", "."))
                Else
                    inStr = Replace(inStr, "$Y3$", Replace(Val(Replace(eVar.pb, ",", ".")) - Val(Replace(eVar.y, ",", ".")), ",", "."))
                End If
            End If
        Else
            inStr = Replace(inStr, "$Y3$", eVar.y3)
        End If

        inStr = Replace(inStr, "$Z0$", eVar.z1)
        inStr = Replace(inStr, "$Z1$", eVar.z1)
        inStr = Replace(inStr, "$X2$", eVar.x2)
        ' $Y2$ mirrors like $Y0$, $Y1$ and $Y3$. Unlike them, it does not skip PocketRect areas.
        If YMirror = "1" And eVar.y2 <> "" And Strings.InStr(1, inStr, "$Y2$") > 0 Then
            If Strings.InStr(1, BereichAktuell, "<HoleV") > 0 Then
                If usePBNoEdge > 0 Then
                    inStr = Replace(inStr, "$Y2$", Replace(usePBNoEdge + 2 * offSetY - Val(Replace(eVar.y2, ",", ".")), ",", "."))
                Else
                    inStr = Replace(inStr, "$Y2$", Replace(Val(Replace(eVar.pb, ",", ".")) - Val(Replace(eVar.y2, ",", ".")), ",", "."))
                End If
            Else
                eVar.y = eVar.y2
                If usePBNoEdge > 0 Then
                    inStr = Replace(inStr, "$Y2$", Replace(usePBNoEdge + 2 * offSetY - Val(Replace(eVar.y, ",", ".")), ",", "."))
                Else
                    inStr = Replace(inStr, "$Y2$", Replace(Val(Replace(eVar.pb, ",", ".")) - Val(Replace(eVar.y, ",", ".")), ",", "."))
                End If
            End If
        ElseIf inStr.Contains("$Y2$+10") Then
            inStr = Replace(inStr, "$Y2$", eVar.y2)
        Else
            inStr = Replace(inStr, "$Y2$", eVar.y2)
        End If
        inStr = Replace(inStr, "$Z2$", eVar.z2)
        inStr = Replace(inStr, "$Z3$", eVar.z2)
        If inStr IsNot Nothing Then
            ' For separate horizontal drillings, $X$ is mirrored against tempPL plus twice the
            ' offset. For example, tempPL 400, offSetX 5 and x 37 give 373. For edge 3 this
            ' happens only when the line holds $X$.
            If hDrillSeparated = 1 And hDrillEdgeID = 22345678 Then
                inStr = Replace(inStr, "$X$", Replace(CStr(tempPL + 2 * offSetX - Val(Replace(eVar.x, ",", "."))), ",", "."))
            ElseIf hDrillSeparated = 1 And hDrillEdgeID = 3 And inStr.Contains("$X$") Then
                inStr = Replace(inStr, "$X$", Replace(CStr(tempPL + 2 * offSetX - Val(Replace(eVar.x, ",", "."))), ",", "."))
            Else
                inStr = Replace(inStr, "$X$", eVar.x)
            End If
        End If

        ' $Y$ is mirrored like $Y0$. Separate horizontal drillings on edges 2 and 3 keep y
        ' unmirrored. Without usePBNoEdge the mirror uses pb.
        If YMirror = "1" And eVar.y <> "" And Strings.InStr(1, inStr, "$Y$") > 0 Then
            If usePBNoEdge > 0 Then
                If hDrillSeparated = 1 And hDrillEdgeID = 2 Then
                    inStr = Replace(inStr, "$Y$", Replace(eVar.y, ",", "."))
                ElseIf hDrillSeparated = 1 And hDrillEdgeID = 3 And inStr.Contains("$Y$") Then
                    inStr = Replace(inStr, "$Y$", Replace(eVar.y, ",", "."))
                Else
                    inStr = Replace(inStr, "$Y$", Replace(CStr(usePBNoEdge + 2 * offSetY - Val(Replace(eVar.y, ",", "."))), ",", "."))
                End If

            Else
                inStr = Replace(inStr, "$Y$", Replace(Val(Replace(eVar.pb, ",", ".")) - Val(Replace(eVar.y, ",", ".")), ",", "."))
            End If
        Else
            inStr = Replace(inStr, "$Y$", eVar.y)
        End If


        inStr = Replace(inStr, "$R$", eVar.r)
        inStr = Replace(inStr, "$DIA$", eVar.diameter)
        If Strings.InStr(1, inStr, "$CRX$") > 0 Then
            inStr = Replace(inStr, "$CRX$", eVar.mpx)
        End If
        If YMirror = "1" And eVar.mpy <> "" And Strings.InStr(1, inStr, "$CRY$") > 0 Then
            eVar.y = eVar.mpy
            If usePBNoEdge > 0 Then
                inStr = Replace(inStr, "$CRY$", Replace(usePBNoEdge + 2 * offSetY - Val(Replace(eVar.y, ",", ".")), ",", "."))
            Else
                inStr = Replace(inStr, "$CRY$", Replace(Val(Replace(eVar.pb, ",", ".")) - Val(Replace(eVar.y, ",", ".")), ",", "."))
            End If

            inStr = Replace(inStr, "$CRY$", Replace(Val(Replace(eVar.pb, ",", ".")) - Val(Replace(eVar.y, ",", ".")), ",", "."))
        Else
            inStr = Replace(inStr, "$CRY$", eVar.mpy)
        End If
        inStr = Replace(inStr, "$AngleStart$", eVar.angleStart)
        inStr = Replace(inStr, "$AngleEnd$", eVar.angleEnd)
        ' $AngleArc$ is the end angle minus the start angle. For example, 30 and 120 give 90, and
        ' a negative result stays negative.
        inStr = Replace(inStr, "$AngleArc$", Replace(cabMath.valFromString(eVar.angleEnd) - cabMath.valFromString(eVar.angleStart), ",", "."))
        inStr = Replace(inStr, "$CLAMEXWV$", Replace(eVar.ClamexWinkelV.ToString, ",", "."))
        If Strings.InStr(1, inStr, "$COSCLAMEXWV$") > 0 Then
            ' The cosine and sine of the Clamex angle are rounded to two decimals. For a cabinet
            ' with Z angle 90, the cosine is made positive and the sine negated. For example, 60
            ' degrees gives 0.5 and -0.87.
            If globalVars.cabParameterList(partCNCUse.partCabinetActive).cabAngleZprop = 90 Then
                inStr = Replace(inStr, "$COSCLAMEXWV$", Replace(Math.Abs(-1 * Math.Round(Math.Cos(calcDegToRad(Val(Replace(eVar.ClamexWinkelV.ToString, ",", ".")))), 2)), ",", "."))
            Else
                inStr = Replace(inStr, "$COSCLAMEXWV$", Replace(Math.Round(Math.Cos(calcDegToRad(Val(Replace(eVar.ClamexWinkelV.ToString, ",", ".")))), 2), ",", "."))
            End If

        End If
        If Strings.InStr(1, inStr, "$SINCLAMEXWV$") > 0 Then
            If globalVars.cabParameterList(partCNCUse.partCabinetActive).cabAngleZprop = 90 Then
                inStr = Replace(inStr, "$SINCLAMEXWV$", Replace(-1 * Math.Round(Math.Sin(calcDegToRad(Val(Replace(eVar.ClamexWinkelV.ToString, ",", ".")))), 2), ",", "."))
            Else
                inStr = Replace(inStr, "$SINCLAMEXWV$", Replace(Math.Round(Math.Sin(calcDegToRad(Val(Replace(eVar.ClamexWinkelV.ToString, ",", ".")))), 2), ",", "."))
            End If
        End If
        inStr = Replace(inStr, "$CLAMEXDRILL$", eVar.nza)
        If Strings.InStr(1, inStr, "$CLAMEXZA$") > 0 Then
            inStr = Replace(inStr, "$CLAMEXZA$", Replace(eVar.ClamexZPosAngle.ToString, ",", "."))
        End If
        inStr = Replace(inStr, "$NL$", eVar.nl)
        inStr = Replace(inStr, "$NB$", eVar.nb)
        inStr = Replace(inStr, "$ID$", eVar.id)
        ' A line that is exactly "KIDadd1" only advances contourC and comes back empty. The
        ' substitutions after it run on the empty string.
        If inStr = "KIDadd1" Then
            contourC = contourC + 1
            inStr = ""
        End If
        inStr = Replace(inStr, "$KID$", eVar.kid)
        inStr = Replace(inStr, "$NID$", eVar.nid)
        inStr = Replace(inStr, "$SAWI$", eVar.nwinkel)
        inStr = Replace(inStr, "$SAWIA$", eVar.nwinkelalpha)
        inStr = Replace(inStr, "$SZA$", eVar.nza)
        inStr = Replace(inStr, "$LRAN$", eVar.anzahlLR)
        inStr = Replace(inStr, "$LRAB$", eVar.abstandLR)
        inStr = Replace(inStr, "$LRX$", eVar.richtungX)
        inStr = Replace(inStr, "$LRY$", eVar.richtungY)
        inStr = Replace(inStr, "$TAWI$", eVar.TascheWinkel)
        inStr = Replace(inStr, "$TAWIZ$", eVar.TascheWinkelZ)
        inStr = Replace(inStr, "$HBWIZ$", eVar.HBWinkelZ)
        inStr = Replace(inStr, "$PAPL$", eVar.Papl)
        inStr = Replace(inStr, "$AF$", eVar.vAF)
        inStr = Replace(inStr, "$XPLUS1$", eVar.xplus1)
        inStr = Replace(inStr, "$YPLUS1$", eVar.yplus1)
        inStr = Replace(inStr, "$ZPLUS1$", eVar.zplus1)
        inStr = Replace(inStr, "$RPLUS1$", eVar.rplus1)
        inStr = Replace(inStr, "$CRXPLUS1$", eVar.mpxplus1)
        inStr = Replace(inStr, "$CRYPLUS1$", eVar.mpyplus1)
        inStr = Replace(inStr, "$XMINUS1$", eVar.xminus1)
        inStr = Replace(inStr, "$YMINUS1$", eVar.yminus1)
        inStr = Replace(inStr, "$ZMINUS1$", eVar.zminus1)
        inStr = Replace(inStr, "$RMINUS1$", eVar.rminus1)
        inStr = Replace(inStr, "$CRXMINUS1$", eVar.mpxminus1)
        inStr = Replace(inStr, "$CRYMINUS1$", eVar.mpyminus1)
        inStr = Replace(inStr, "$DRILLMODE$", eVar.drillMode)
        inStr = Replace(inStr, "$KCL$", eVar.closeContour)
        If INICNC2NoEdges.ToUpper = "TRUE" Then
            inStr = Replace(inStr, "$CNC2NoEdges$", "1")
        Else
            inStr = Replace(inStr, "$CNC2NoEdges$", "0")
        End If
        If Strings.InStr(inStr, "$KORR$") > 0 Then
            ' $KORR$ is looked up in wzgKorr by the numeric value of WKZkorr. If there is no
            ' entry, or WKZkorr is Nothing, the raw WKZkorr text is used.
            If wzgKorr(cabMath.valFromString(eVar.WKZkorr)) <> "" And eVar.WKZkorr <> Nothing Then
                inStr = Replace(inStr, "$KORR$", wzgKorr(cabMath.valFromString(eVar.WKZkorr)))
            Else
                inStr = Replace(inStr, "$KORR$", eVar.WKZkorr)
            End If

        End If
        If Strings.InStr(inStr, "if $NAME$") > 0 Then
            inStr = Replace(inStr, "TÃ¼re", "Türe")
        End If
        inStr = Replace(inStr, "$DATUM$", boxDatum)
        inStr = Replace(inStr, "$AUFTRAG$", globalVars.boxAuftrag)
        inStr = Replace(inStr, "$ARTIKEL$", boxArtikel)
        inStr = Replace(inStr, "$CUSTOMER$", partCNCUse.partListArray(97))
        inStr = Replace(inStr, "$PROJECTINFO$", partCNCUse.partListArray(98))
        inStr = Replace(inStr, "$ORDER$", partCNCUse.partListArray(95))
        inStr = Replace(inStr, "$COMMISSION$", partCNCUse.partListArray(99))
        inStr = Replace(inStr, "$CABNAME$", partCNCUse.partListArray(53))
        inStr = Replace(inStr, "$CABID$", cabMath.valFromString(partCNCUse.partListArray(36)))
        inStr = Replace(inStr, "$ANZAHL$", partCNCUse.partListArray(0))
        inStr = Replace(inStr, "$IMAGENAME$", eVar.edgeF)
        inStr = Replace(inStr, "$NAME$", partCNCUse.partListArray(1))
        inStr = Replace(inStr, "$PARTID$", partCNCUse.partListArray(36))
        inStr = Replace(inStr, "$IDHOMAG$", idTimerStr & "_" & partCNCUse.partListArray(36))
        inStr = Replace(inStr, "$MAT$", partCNCUse.partListArray(5))
        ' The same mapping as the RathFront check: values above 40 minus 30, for example 42 gives
        ' 12. Without the pro version, $MATTYP$ is always "2".
        If isProVersion Then
            If cabMath.valFromString(partCNCUse.partListArray(54)) > 40 Then
                inStr = Replace(inStr, "$MATTYP$", (cabMath.valFromString(partCNCUse.partListArray(54)) - 30).ToString)
            Else
                inStr = Replace(inStr, "$MATTYP$", partCNCUse.partListArray(54))
            End If
        Else
            inStr = Replace(inStr, "$MATTYP$", "2")
        End If


        inStr = Replace(inStr, "$MATROT$", partCNCUse.partListArray(56))

        ' $MATGRAIN$ is 0 unless partListArray(61) is "1". For front blends and drawer fronts with
        ' GrainNesting "1", it is 2 when the grain is not rotated and 1 when it is.
        If (partCNCUse.partListArray(1) = nameFrontBlende Or partCNCUse.partListArray(1) = nameDrawerFront) And INI.Lesen("CNC", "GrainNesting", iniTelteDex) = "1" Then
            If partCNCUse.partListArray(61) = "1" And Not partCNCUse.partGrainRotated Then
                inStr = Replace(inStr, "$MATGRAIN$", "2")
            ElseIf partCNCUse.partListArray(61) = "1" And partCNCUse.partGrainRotated Then
                inStr = Replace(inStr, "$MATGRAIN$", "1")
            Else
                inStr = Replace(inStr, "$MATGRAIN$", "0")
            End If
        Else
            If partCNCUse.partListArray(61) = "1" And Not partCNCUse.partGrainRotated Then
                ' In VB, And binds tighter than Or. The test reads rotateOnCNC = 0 Or (rotateOnCNC
                ' = 1 And Blende Oben), and those cases keep the grain direction while other
                ' rotated parts get it exchanged.
                If partCNCUse.rotateOnCNC = 0 Or partCNCUse.rotateOnCNC = 1 And partCNCUse.partListArray(1) = nameBlendeOben Then
                    inStr = Replace(inStr, "$MATGRAIN$", "1")
                Else
                    inStr = Replace(inStr, "$MATGRAIN$", "2")
                End If
            ElseIf partCNCUse.partListArray(61) = "1" And partCNCUse.partGrainRotated Then
                If partCNCUse.rotateOnCNC = 0 Or partCNCUse.rotateOnCNC = 1 And partCNCUse.partListArray(1) = nameBlendeOben Then
                    inStr = Replace(inStr, "$MATGRAIN$", "2")
                Else
                    inStr = Replace(inStr, "$MATGRAIN$", "1")
                End If
            Else
                inStr = Replace(inStr, "$MATGRAIN$", "0")
            End If
        End If
        If cabParameterList(cabParameterActive).cabTrimFlushToFront Then
            inStr = Replace(inStr, "$TRIMFF$", "1")
            inStr = Replace(inStr, "$TRIMFFMM$", cabParameterList(cabParameterActive).cabTrimFlushToFrontOverlap)
        Else
            inStr = Replace(inStr, "$TRIMFF$", "0")
            inStr = Replace(inStr, "$TRIMFFMM$", "0")
        End If
        inStr = Replace(inStr, "$MATGRAIN$", partCNCUse.partListArray(61))
        If partCNCUse.rotateOnCNC = 0 Then
            If workSide = 1 Then
                inStr = Replace(inStr, "$KV$", partCNCUse.partListArray(6))
                inStr = Replace(inStr, "$KH$", partCNCUse.partListArray(12))
                inStr = Replace(inStr, "$KL$", partCNCUse.partListArray(9))
                inStr = Replace(inStr, "$KR$", partCNCUse.partListArray(15))
                inStr = Replace(inStr, "$KVD$", Replace(partCNCUse.partListArray(7), ",", "."))
                inStr = Replace(inStr, "$KHD$", Replace(partCNCUse.partListArray(13), ",", "."))
                inStr = Replace(inStr, "$KLD$", Replace(partCNCUse.partListArray(10), ",", "."))
                inStr = Replace(inStr, "$KRD$", Replace(partCNCUse.partListArray(16), ",", "."))

                If Not (partCNCUse.partGrainRotated) And INI.Lesen("CNC", "GrainNesting", iniTelteDex) = "2" Then
                    inStr = Replace(inStr, "$KVDG2$", Replace(partCNCUse.partListArray(16), ",", "."))
                    inStr = Replace(inStr, "$KHDG2$", Replace(partCNCUse.partListArray(10), ",", "."))
                    inStr = Replace(inStr, "$KLDG2$", Replace(partCNCUse.partListArray(7), ",", "."))
                    inStr = Replace(inStr, "$KRDG2$", Replace(partCNCUse.partListArray(13), ",", "."))
                Else
                    inStr = Replace(inStr, "$KVDG2$", Replace(partCNCUse.partListArray(7), ",", "."))
                    inStr = Replace(inStr, "$KHDG2$", Replace(partCNCUse.partListArray(13), ",", "."))
                    inStr = Replace(inStr, "$KLDG2$", Replace(partCNCUse.partListArray(10), ",", "."))
                    inStr = Replace(inStr, "$KRDG2$", Replace(partCNCUse.partListArray(16), ",", "."))
                End If

                inStr = Replace(inStr, "$KVI$", partCNCUse.partListArray(8))
                inStr = Replace(inStr, "$KHI$", partCNCUse.partListArray(14))
                inStr = Replace(inStr, "$KLI$", partCNCUse.partListArray(11))
                inStr = Replace(inStr, "$KRI$", partCNCUse.partListArray(17))
            Else
                inStr = Replace(inStr, "$KV$", partCNCUse.partListArray(6))
                inStr = Replace(inStr, "$KH$", partCNCUse.partListArray(12))
                inStr = Replace(inStr, "$KL$", partCNCUse.partListArray(15))
                inStr = Replace(inStr, "$KR$", partCNCUse.partListArray(9))
                inStr = Replace(inStr, "$KVD$", Replace(partCNCUse.partListArray(7), ",", "."))
                inStr = Replace(inStr, "$KHD$", Replace(partCNCUse.partListArray(13), ",", "."))
                inStr = Replace(inStr, "$KLD$", Replace(partCNCUse.partListArray(16), ",", "."))
                inStr = Replace(inStr, "$KRD$", Replace(partCNCUse.partListArray(10), ",", "."))
                If Not (partCNCUse.partGrainRotated) And INI.Lesen("CNC", "GrainNesting", iniTelteDex) = "2" Then
                    inStr = Replace(inStr, "$KVDG2$", Replace(partCNCUse.partListArray(10), ",", "."))
                    inStr = Replace(inStr, "$KHDG2$", Replace(partCNCUse.partListArray(16), ",", "."))
                    inStr = Replace(inStr, "$KLDG2$", Replace(partCNCUse.partListArray(7), ",", "."))
                    inStr = Replace(inStr, "$KRDG2$", Replace(partCNCUse.partListArray(13), ",", "."))
                Else
                    inStr = Replace(inStr, "$KVDG2$", Replace(partCNCUse.partListArray(7), ",", "."))
                    inStr = Replace(inStr, "$KHDG2$", Replace(partCNCUse.partListArray(13), ",", "."))
                    inStr = Replace(inStr, "$KLDG2$", Replace(partCNCUse.partListArray(16), ",", "."))
                    inStr = Replace(inStr, "$KRDG2$", Replace(partCNCUse.partListArray(10), ",", "."))
                End If

                inStr = Replace(inStr, "$KVI$", partCNCUse.partListArray(8))
                inStr = Replace(inStr, "$KHI$", partCNCUse.partListArray(14))
                inStr = Replace(inStr, "$KLI$", partCNCUse.partListArray(17))
                inStr = Replace(inStr, "$KRI$", partCNCUse.partListArray(11))
            End If
        ElseIf partCNCUse.partName = nameBlendeUnten Then
            inStr = Replace(inStr, "$KV$", partCNCUse.partListArray(6))
            inStr = Replace(inStr, "$KH$", partCNCUse.partListArray(12))
            inStr = Replace(inStr, "$KL$", partCNCUse.partListArray(15))
            inStr = Replace(inStr, "$KR$", partCNCUse.partListArray(9))
            inStr = Replace(inStr, "$KVD$", Replace(partCNCUse.partListArray(7), ",", "."))
            inStr = Replace(inStr, "$KHD$", Replace(partCNCUse.partListArray(13), ",", "."))
            inStr = Replace(inStr, "$KLD$", Replace(partCNCUse.partListArray(16), ",", "."))
            inStr = Replace(inStr, "$KRD$", Replace(partCNCUse.partListArray(10), ",", "."))
            If Not (partCNCUse.partGrainRotated) And INI.Lesen("CNC", "GrainNesting", iniTelteDex) = "2" Then
                inStr = Replace(inStr, "$KVDG2$", Replace(partCNCUse.partListArray(10), ",", "."))
                inStr = Replace(inStr, "$KHDG2$", Replace(partCNCUse.partListArray(16), ",", "."))
                inStr = Replace(inStr, "$KLDG2$", Replace(partCNCUse.partListArray(7), ",", "."))
                inStr = Replace(inStr, "$KRDG2$", Replace(partCNCUse.partListArray(13), ",", "."))
            Else
                inStr = Replace(inStr, "$KVDG2$", Replace(partCNCUse.partListArray(7), ",", "."))
                inStr = Replace(inStr, "$KHDG2$", Replace(partCNCUse.partListArray(13), ",", "."))
                inStr = Replace(inStr, "$KLDG2$", Replace(partCNCUse.partListArray(16), ",", "."))
                inStr = Replace(inStr, "$KRDG2$", Replace(partCNCUse.partListArray(10), ",", "."))
            End If

            inStr = Replace(inStr, "$KVI$", partCNCUse.partListArray(8))
            inStr = Replace(inStr, "$KHI$", partCNCUse.partListArray(14))
            inStr = Replace(inStr, "$KLI$", partCNCUse.partListArray(17))
            inStr = Replace(inStr, "$KRI$", partCNCUse.partListArray(11))
        ElseIf partCNCUse.partName = nameBlendeOben Then
            inStr = Replace(inStr, "$KV$", partCNCUse.partListArray(6))
            inStr = Replace(inStr, "$KH$", partCNCUse.partListArray(12))
            inStr = Replace(inStr, "$KL$", partCNCUse.partListArray(15))
            inStr = Replace(inStr, "$KR$", partCNCUse.partListArray(9))
            inStr = Replace(inStr, "$KVD$", Replace(partCNCUse.partListArray(7), ",", "."))
            inStr = Replace(inStr, "$KHD$", Replace(partCNCUse.partListArray(13), ",", "."))
            inStr = Replace(inStr, "$KLD$", Replace(partCNCUse.partListArray(16), ",", "."))
            inStr = Replace(inStr, "$KRD$", Replace(partCNCUse.partListArray(10), ",", "."))
            If Not (partCNCUse.partGrainRotated) And INI.Lesen("CNC", "GrainNesting", iniTelteDex) = "2" Then
                inStr = Replace(inStr, "$KVDG2$", Replace(partCNCUse.partListArray(10), ",", "."))
                inStr = Replace(inStr, "$KHDG2$", Replace(partCNCUse.partListArray(16), ",", "."))
                inStr = Replace(inStr, "$KLDG2$", Replace(partCNCUse.partListArray(7), ",", "."))
                inStr = Replace(inStr, "$KRDG2$", Replace(partCNCUse.partListArray(13), ",", "."))
            Else
                inStr = Replace(inStr, "$KVDG2$", Replace(partCNCUse.partListArray(7), ",", "."))
                inStr = Replace(inStr, "$KHDG2$", Replace(partCNCUse.partListArray(13), ",", "."))
                inStr = Replace(inStr, "$KLDG2$", Replace(partCNCUse.partListArray(16), ",", "."))
                inStr = Replace(inStr, "$KRDG2$", Replace(partCNCUse.partListArray(10), ",", "."))
            End If

            inStr = Replace(inStr, "$KVI$", partCNCUse.partListArray(8))
            inStr = Replace(inStr, "$KHI$", partCNCUse.partListArray(14))
            inStr = Replace(inStr, "$KLI$", partCNCUse.partListArray(17))
            inStr = Replace(inStr, "$KRI$", partCNCUse.partListArray(11))
        Else
            ' Parts rotated on the CNC, other than the Blende panels, map the triples turned by a
            ' quarter. Front takes 9/10/11, back 15/16/17, left 12/13/14 and right 6/7/8 on work
            ' side 1. On the other side left and right are exchanged.
            If workSide = 1 Then
                inStr = Replace(inStr, "$KV$", partCNCUse.partListArray(9))
                inStr = Replace(inStr, "$KH$", partCNCUse.partListArray(15))
                inStr = Replace(inStr, "$KL$", partCNCUse.partListArray(12))
                inStr = Replace(inStr, "$KR$", partCNCUse.partListArray(6))
                inStr = Replace(inStr, "$KVD$", Replace(partCNCUse.partListArray(10), ",", "."))
                inStr = Replace(inStr, "$KHD$", Replace(partCNCUse.partListArray(16), ",", "."))
                inStr = Replace(inStr, "$KLD$", Replace(partCNCUse.partListArray(13), ",", "."))
                inStr = Replace(inStr, "$KRD$", Replace(partCNCUse.partListArray(7), ",", "."))

                If Not (partCNCUse.partGrainRotated) And INI.Lesen("CNC", "GrainNesting", iniTelteDex) = "2" Then
                    inStr = Replace(inStr, "$KVDG2$", Replace(partCNCUse.partListArray(13), ",", "."))
                    inStr = Replace(inStr, "$KHDG2$", Replace(partCNCUse.partListArray(7), ",", "."))
                    inStr = Replace(inStr, "$KLDG2$", Replace(partCNCUse.partListArray(10), ",", "."))
                    inStr = Replace(inStr, "$KRDG2$", Replace(partCNCUse.partListArray(16), ",", "."))
                Else
                    inStr = Replace(inStr, "$KVDG2$", Replace(partCNCUse.partListArray(10), ",", "."))
                    inStr = Replace(inStr, "$KHDG2$", Replace(partCNCUse.partListArray(16), ",", "."))
                    inStr = Replace(inStr, "$KLDG2$", Replace(partCNCUse.partListArray(13), ",", "."))
                    inStr = Replace(inStr, "$KRDG2$", Replace(partCNCUse.partListArray(7), ",", "."))
                End If

                inStr = Replace(inStr, "$KVI$", partCNCUse.partListArray(11))
                inStr = Replace(inStr, "$KHI$", partCNCUse.partListArray(17))
                inStr = Replace(inStr, "$KLI$", partCNCUse.partListArray(14))
                inStr = Replace(inStr, "$KRI$", partCNCUse.partListArray(8))
            Else
                inStr = Replace(inStr, "$KV$", partCNCUse.partListArray(9))
                inStr = Replace(inStr, "$KH$", partCNCUse.partListArray(15))
                inStr = Replace(inStr, "$KL$", partCNCUse.partListArray(6))
                inStr = Replace(inStr, "$KR$", partCNCUse.partListArray(12))
                inStr = Replace(inStr, "$KVD$", Replace(partCNCUse.partListArray(10), ",", "."))
                inStr = Replace(inStr, "$KHD$", Replace(partCNCUse.partListArray(16), ",", "."))
                inStr = Replace(inStr, "$KLD$", Replace(partCNCUse.partListArray(7), ",", "."))
                inStr = Replace(inStr, "$KRD$", Replace(partCNCUse.partListArray(13), ",", "."))

                If Not (partCNCUse.partGrainRotated) And INI.Lesen("CNC", "GrainNesting", iniTelteDex) = "2" Then
                    inStr = Replace(inStr, "$KVDG2$", Replace(partCNCUse.partListArray(7), ",", "."))
                    inStr = Replace(inStr, "$KHDG2$", Replace(partCNCUse.partListArray(13), ",", "."))
                    inStr = Replace(inStr, "$KLDG2$", Replace(partCNCUse.partListArray(10), ",", "."))
                    inStr = Replace(inStr, "$KRDG2$", Replace(partCNCUse.partListArray(16), ",", "."))
                Else
                    inStr = Replace(inStr, "$KVDG2$", Replace(partCNCUse.partListArray(10), ",", "."))
                    inStr = Replace(inStr, "$KHDG2$", Replace(partCNCUse.partListArray(16), ",", "."))
                    inStr = Replace(inStr, "$KLDG2$", Replace(partCNCUse.partListArray(7), ",", "."))
                    inStr = Replace(inStr, "$KRDG2$", Replace(partCNCUse.partListArray(13), ",", "."))
                End If

                inStr = Replace(inStr, "$KVI$", partCNCUse.partListArray(11))
                inStr = Replace(inStr, "$KHI$", partCNCUse.partListArray(17))
                inStr = Replace(inStr, "$KLI$", partCNCUse.partListArray(8))
                inStr = Replace(inStr, "$KRI$", partCNCUse.partListArray(14))
            End If

        End If
        ' With INIRotate180 "11", or "1" inside mitre or Hole areas, left and right angles swap
        ' places. In either case, a cabinet with Z angle 90 also swaps the front and back angles.
        ' Front and back are rounded to two decimals.
        If INIRotate180 = "11" Or
            (BereichAktuell.StartsWith("<mitre") And INIRotate180 = "1") Or
            (BereichAktuell.StartsWith("<Hole") And INIRotate180 = "1") Then
            If cabParameterList(partCNCUse.partCabinetActive).cabAngleZprop = 90 Then
                inStr = Replace(inStr, "$WR$", Replace(partCNCUse.angleLeftprop.ToString, ",", "."))
                inStr = Replace(inStr, "$WL$", Replace(partCNCUse.angleRightprop.ToString, ",", "."))
                inStr = Replace(inStr, "$WV$", Replace(Math.Round(partCNCUse.angleBackprop, 2).ToString, ",", "."))
                inStr = Replace(inStr, "$WH$", Replace(Math.Round(partCNCUse.angleFrontprop, 2).ToString, ",", "."))
            Else
                inStr = Replace(inStr, "$WR$", Replace(partCNCUse.angleLeftprop.ToString, ",", "."))
                inStr = Replace(inStr, "$WL$", Replace(partCNCUse.angleRightprop.ToString, ",", "."))
                inStr = Replace(inStr, "$WH$", Replace(Math.Round(partCNCUse.angleFrontprop, 2).ToString, ",", "."))
                inStr = Replace(inStr, "$WV$", Replace(Math.Round(partCNCUse.angleBackprop, 2).ToString, ",", "."))
            End If

        Else
            If cabParameterList(partCNCUse.partCabinetActive).cabAngleZprop = 90 Then
                inStr = Replace(inStr, "$WL$", Replace(partCNCUse.angleLeftprop.ToString, ",", "."))
                inStr = Replace(inStr, "$WR$", Replace(partCNCUse.angleRightprop.ToString, ",", "."))
                inStr = Replace(inStr, "$WH$", Replace(Math.Round(partCNCUse.angleBackprop, 2).ToString, ",", "."))
                inStr = Replace(inStr, "$WV$", Replace(Math.Round(partCNCUse.angleFrontprop, 2).ToString, ",", "."))
            Else
                inStr = Replace(inStr, "$WL$", Replace(partCNCUse.angleLeftprop.ToString, ",", "."))
                inStr = Replace(inStr, "$WR$", Replace(partCNCUse.angleRightprop.ToString, ",", "."))
                inStr = Replace(inStr, "$WV$", Replace(Math.Round(partCNCUse.angleFrontprop, 2).ToString, ",", "."))
                inStr = Replace(inStr, "$WH$", Replace(Math.Round(partCNCUse.angleBackprop, 2).ToString, ",", "."))
            End If
        End If
        If Strings.InStr(inStr, "$WLX2$") > 0 Then
            inStr = inStr
        End If
        ' The angle X and Y positions come from the shared alx1 to aby2 values and get a point as
        ' decimal separator.
        inStr = Replace(inStr, "$WLX1$", Replace(alx1, ",", "."))
        inStr = Replace(inStr, "$WLX2$", Replace(alx2, ",", "."))
        inStr = Replace(inStr, "$WRX1$", Replace(arx1, ",", "."))
        inStr = Replace(inStr, "$WRX2$", Replace(arx2, ",", "."))
        inStr = Replace(inStr, "$WVY1$", Replace(afy1, ",", "."))
        inStr = Replace(inStr, "$WVY2$", Replace(afy2, ",", "."))
        inStr = Replace(inStr, "$WHY1$", Replace(aby1, ",", "."))
        inStr = Replace(inStr, "$WHY2$", Replace(aby2, ",", "."))

        ' $CNCBOTTOM$ is the current work side number.
        inStr = Replace(inStr, "$CNCBOTTOM$", workSide)
        inStr = Replace(inStr, "$CNCBOTTOMANGULAR$", workSideAngular)

        ' Orientation codes: XY gives 1, YZ gives 2, XZ gives 3, and anything else, XYZ included,
        ' gives 0.
        If partCNCUse.partOrientation = "YZ" Then
            inStr = Replace(inStr, "$ORIENTATION$", "2")
        ElseIf partCNCUse.partOrientation = "XZ" Then
            inStr = Replace(inStr, "$ORIENTATION$", "3")
        ElseIf partCNCUse.partOrientation = "XY" Then
            inStr = Replace(inStr, "$ORIENTATION$", "1")
        Else
            inStr = Replace(inStr, "$ORIENTATION$", "0")
        End If
        inStr = Replace(inStr, "$NONRECT$", partCNCUse.partNonRectangular)
        ' $LPlus$ and $BPlus$ show the allowances, including any RathFront reduction, or 0 when
        ' they are Nothing.
        If eVar.zugabeL IsNot Nothing Then
            inStr = Replace(inStr, "$LPlus$", cabMath.valFromString(Replace(eVar.zugabeL.ToString, ",", ".")))
        Else
            inStr = Replace(inStr, "$LPlus$", "0")
        End If
        If eVar.zugabeB IsNot Nothing Then
            inStr = Replace(inStr, "$BPlus$", cabMath.valFromString(Replace(eVar.zugabeB.ToString, ",", ".")))
        Else
            inStr = Replace(inStr, "$BPlus$", "0")
        End If
        inStr = Replace(inStr, "$AF6000$", "")
        inStr = Replace(inStr, "$NOCHNICHTDA$", "")

        inStr = Replace(inStr, "$WorkArea$", LWork)
        inStr = Replace(inStr, "$WorkArea1$", LWork1)
        inStr = Replace(inStr, "$WorkArea2$", LWork2)
        inStr = Replace(inStr, "$RotateToX$", partCNCUse.rotateOnCNC)
        inStr = Replace(inStr, "$EdgeX-$", partCNCUse.partListArray(15))
        inStr = Replace(inStr, "$EdgeX+$", partCNCUse.partListArray(9))
        inStr = Replace(inStr, "$EdgeY-$", partCNCUse.partListArray(6))
        inStr = Replace(inStr, "$EdgeY+$", partCNCUse.partListArray(12))
        inStr = Replace(inStr, "$TDiameter$", TDiameter)


        inStr = Replace(inStr, "$EMPTY$", " ")
        inStr = Replace(inStr, "$COUNT1$", tlfC)                        ' einen Zaehler .....
        ' $COUNT1$ shows tlfC without changing it. $COUNT$ uses the current value and then
        ' advances, so with tlfC at 1 the line gets "1" and the next counting line gets "2".
        If Strings.InStr(1, inStr, "$COUNT$") <> 0 Then
            inStr = Replace(inStr, "$COUNT$", tlfC)                   ' holen beim ersten Aufruf eine 1 ....
            tlfC = tlfC + 1                                            ' nach Abgabe wieder hochsetzen
        End If
        If Not premillEdge Then  'prüfen
            inStr = Replace(inStr, "$PREMILL$", "0")
        Else
            inStr = Replace(inStr, "$PREMILL$", "1")
        End If
        inStr = Replace(inStr, "$cncName$", cncName)
        inStr = Replace(inStr, "$cncNameoe$", cncNameOhneExt)
        inStr = Replace(inStr, "$cncNumber$", cncNextNumber)
        ' $CNCFILE1$ is only replaced for a Mittelseite on work side 1. Otherwise the placeholder
        ' stays in the line.
        If workSide = 1 And partCNCUse.partName = nameMittelSeite Then
            inStr = Replace(inStr, "$CNCFILE1$", partCNCUse.partListArray(33))
        End If
        ' $CNCFILETOPANDBOTTOM$ is 1 only when both file entries in partListArray(32) and (33) are
        ' filled and differ.
        If partCNCUse.partListArray(33) <> "" And partCNCUse.partListArray(32) <> "" And
            partCNCUse.partListArray(32) <> partCNCUse.partListArray(33) Then
            inStr = Replace(inStr, "$CNCFILETOPANDBOTTOM$", "1")
        Else
            inStr = Replace(inStr, "$CNCFILETOPANDBOTTOM$", "0")
        End If
        If isFormatted And Not isFormattedInThisFile Then
            inStr = Replace(inStr, "$ISFORMATTED$", "1")
        Else
            inStr = Replace(inStr, "$ISFORMATTED$", "0")
        End If
        inStr = Replace(inStr, "$Comment106$", partCNCUse.partListArray(106))
        inStr = Replace(inStr, "$ISFRONT$", partIsFront)
        inStr = Replace(inStr, "$AngleHorizontal$", partCNCUse.rotateXprop)
        inStr = Replace(inStr, "$cnc1FilenameOnly$", partCNCUse.partListArray(70))
        inStr = Replace(inStr, "$cnc2FilenameOnly$", partCNCUse.partListArray(71))
        inStr = Replace(inStr, "$cnc3FilenameOnly$", partCNCUse.partListArray(72))
        ' In the first two branches only the matching placeholder is replaced. The other
        ' corner-side placeholder stays in the line.
        If partCNCUse.partName = nameSeiteLinks And partCNCUse.partOrientation = "XZ" Then
            inStr = Replace(inStr, "$CornerCabSideLeft$", "1")
        ElseIf partCNCUse.partName = nameSeiteRechts And partCNCUse.partOrientation = "XZ" Then
            inStr = Replace(inStr, "$CornerCabSideRight$", "1")
        Else
            inStr = Replace(inStr, "$CornerCabSideLeft$", "0")
            inStr = Replace(inStr, "$CornerCabSideRight$", "0")
        End If
        If inStr IsNot Nothing Then
            If inStr.Contains("$LIFTPART$") Then
                Dim liftPartState As Integer = 0
                ' Format parts, and non-rectangular parts with cutouts-only formatting, always get
                ' $LIFTPART$ 1. Otherwise any cutout with depth 1, or at least as deep as the
                ' panel, sets it.
                If formatPart Or (Not formatPart And INIFormatCutoutsOnly = "True" And partCNCUse.partNonRectangular = 1) Then
                    liftPartState = 1
                Else
                    For Each cutter In partCNCUse.partCutouts
                        If cutter.cutoutDepth = 1 Or
                            cutter.cutoutDepth >= partCNCUse.partThickness Then
                            liftPartState = 1
                        End If
                    Next
                    Dim minDiameterUsePocket = Val(INIUsePocketFromDiameter)
                    For Each drilling In partCNCUse.partDrillings
                        Dim check = True
                        Dim checkDiameter = drilling.drillDiameter
                        ' Both sides are wrapped in semicolons so only whole entries match. For
                        ' example, list "5;8;35" with diameter 8 finds ";8;", while 3 does not
                        ' match inside ";35;". Diameters in that list never lift the part.
                        If (";" & INIdrillDiameterOnCNC & ";").Contains(";" & checkDiameter & ";") Then
                            check = False
                        End If
                        ' Only drillings at least INIUsePocketFromDiameter wide count, and only if
                        ' that setting is above 0. They lift the part when their depth is 1 or at
                        ' least the panel thickness.
                        If drilling.drillDiameter >= minDiameterUsePocket And minDiameterUsePocket > 0 And check Then
                            If drilling.drilldepth = 1 Or
                                drilling.drilldepth >= partCNCUse.partThickness Then
                                liftPartState = 1
                            End If
                        End If
                    Next
                End If
                inStr = replaceStrUCase(inStr, "$LIFTPART$", liftPartState.ToString)
            End If
        End If
        If inStr IsNot Nothing Then
            ' rowC advances before use and is padded to three digits. For example, 7 becomes "007"
            ' and 42 becomes "042". Four or more digits stay as they are.
            If inStr.Contains("$rowC$") Then
                rowC = rowC + 1
                Dim rowNew As String = "000"
                If Len(rowC.ToString) = 1 Then
                    rowNew = "00" & rowC.ToString
                ElseIf Len(rowC.ToString) = 2 Then
                    rowNew = "0" & rowC.ToString
                ElseIf Len(rowC.ToString) = 3 Then
                    rowNew = rowC.ToString
                Else
                    rowNew = rowC.ToString
                End If
                inStr = Replace(inStr, "$rowC$", rowNew)
            End If
        End If
        inStr = Replace(inStr, "$OffsetINIX$", Replace(Val(Replace(INIAddLength, ",", ".")) / 2, ",", "."))
        inStr = Replace(inStr, "$OffsetINIY$", Replace(Val(Replace(INIAddWidth, ",", ".")) / 2, ",", "."))
        inStr = Replace(inStr, "$OffsetRebate$", Replace(INIOffsetRebate, ",", "."))
        If INIFormatCutoutsOnly = "True" Then
            inStr = Replace(inStr, "$FormatCutOutsOnly$", "1")
        Else
            inStr = Replace(inStr, "$FormatCutOutsOnly$", "0")
        End If



        If partCNCUse.partName = nameRW Then
            Dim Ml1 As Double = 0, MT1 As Double = 0, MB1 As Double = 0
            Dim Ml2 As Double = 0, MT2 As Double = 0, MB2 As Double = 0
            Dim Ml3 As Double = 0, MT3 As Double = 0, MB3 As Double = 0
            Dim Ml4 As Double = 0, MT4 As Double = 0, MB4 As Double = 0
            If inStr IsNot Nothing Then
                ' Each rebate value is split on "/". For example, "8/19" gives 1 and 8, "19/8"
                ' gives 2 and 8, and "19/10/8" gives 3 and 10. An empty entry gives 2 and 0. Slots
                ' 1 to 4 read partListArray(69), (67), (66) and (68).
                Dim rwVal() As String = Split(partCNCUse.partListArray(69), "/")
                If inStr.Contains("$NT1$") Or inStr.Contains("$NM1$") Then
                    If Val(rwVal.First) < Val(rwVal.Last) Then
                        Ml1 = 1
                        MT1 = Val(rwVal.First)
                    Else
                        If rwVal.Length > 2 Then
                            Ml1 = 3
                            MT1 = Val(rwVal(1))
                        Else
                            Ml1 = 2
                            MT1 = Val(rwVal.Last)
                        End If
                    End If
                End If
                ' $NB1$ takes the last entry, or the first when the last equals the $NT1$ value.
                ' For example, "8/19" gives 19 and "19/8" gives 19. When $NT1$ is not in the line,
                ' MT1 stays 0 for this comparison.
                If inStr.Contains("$NB1$") Then
                    MB1 = Val(rwVal.Last)
                    If MB1 = MT1 Then
                        MB1 = Val(rwVal.First)
                    End If
                End If
                Dim rwVal2() As String = Split(partCNCUse.partListArray(67), "/")
                If inStr.Contains("$NT2$") Or inStr.Contains("$NM2$") Then
                    If Val(rwVal2.First) < Val(rwVal2.Last) Then
                        Ml2 = 1
                        MT2 = Val(rwVal2.First)
                    Else
                        If rwVal2.Length > 2 Then
                            Ml2 = 3
                            MT2 = Val(rwVal2(1))
                        Else
                            Ml2 = 2
                            MT2 = Val(rwVal2.Last)
                        End If
                    End If
                End If
                If inStr.Contains("$NB2$") Then
                    MB2 = Val(rwVal2.Last)
                    If MB2 = MT2 Then
                        MB2 = Val(rwVal2.First)
                    End If
                End If
                Dim rwVal3() As String = Split(partCNCUse.partListArray(66), "/")
                If inStr.Contains("$NT3$") Or inStr.Contains("$NM3$") Then
                    If Val(rwVal3.First) < Val(rwVal3.Last) Then
                        Ml3 = 1
                        MT3 = Val(rwVal3.First)
                    Else
                        If rwVal3.Length > 2 Then
                            Ml3 = 3
                            MT3 = Val(rwVal3(1))
                        Else
                            Ml3 = 2
                            MT3 = Val(rwVal3.Last)
                        End If
                    End If
                End If
                If inStr.Contains("$NB3$") Then
                    MB3 = Val(rwVal3.Last)
                    If MB3 = MT3 Then
                        MB3 = Val(rwVal3.First)
                    End If
                End If
                Dim rwVal4() As String = Split(partCNCUse.partListArray(68), "/")
                If inStr.Contains("$NT4$") Or inStr.Contains("$NM4$") Then
                    If Val(rwVal4.First) < Val(rwVal4.Last) Then
                        Ml4 = 1
                        MT4 = Val(rwVal4.First)
                    Else
                        If rwVal4.Length > 2 Then
                            Ml4 = 3
                            MT4 = Val(rwVal4(1))
                        Else
                            Ml4 = 2
                            MT4 = Val(rwVal4.Last)
                        End If
                    End If
                End If
                If inStr.Contains("$NB4$") Then
                    MB4 = Val(rwVal4.Last)
                    If MB4 = MT4 Then
                        MB4 = Val(rwVal4.First)
                    End If
                End If
            End If

            inStr = Replace(inStr, "$NT1$", Replace(MT1, ",", "."))
            inStr = Replace(inStr, "$NT2$", Replace(MT2, ",", "."))
            inStr = Replace(inStr, "$NT3$", Replace(MT3, ",", "."))
            inStr = Replace(inStr, "$NT4$", Replace(MT4, ",", "."))
            inStr = Replace(inStr, "$NB1$", Replace(MB1, ",", "."))
            inStr = Replace(inStr, "$NB2$", Replace(MB2, ",", "."))
            inStr = Replace(inStr, "$NB3$", Replace(MB3, ",", "."))
            inStr = Replace(inStr, "$NB4$", Replace(MB4, ",", "."))
            inStr = Replace(inStr, "$NM1$", Ml1)
            inStr = Replace(inStr, "$NM2$", Ml2)
            inStr = Replace(inStr, "$NM3$", Ml3)
            inStr = Replace(inStr, "$NM4$", Ml4)
            inStr = Replace(inStr, "$rebateDepth$", Replace(eVar.backRebateDepth, ",", "."))
            inStr = Replace(inStr, "$rebateWidthFront$", Replace(eVar.backRebateWidthFront, ",", "."))
            inStr = Replace(inStr, "$rebateWidthRight$", Replace(eVar.backRebateWidthRight, ",", "."))
            inStr = Replace(inStr, "$rebateWidthBack$", Replace(eVar.backRebateWidthBack, ",", "."))
            inStr = Replace(inStr, "$rebateWidthLeft$", Replace(eVar.backRebateWidthLeft, ",", "."))
        Else
            ' Parts other than the rebate panel clear all the $NT$, $NB$ and $NM$ placeholders to
            ' 0.
            inStr = Replace(inStr, "$NT1$", 0)
            inStr = Replace(inStr, "$NT2$", 0)
            inStr = Replace(inStr, "$NT3$", 0)
            inStr = Replace(inStr, "$NT4$", 0)
            inStr = Replace(inStr, "$NB1$", 0)
            inStr = Replace(inStr, "$NB2$", 0)
            inStr = Replace(inStr, "$NB3$", 0)
            inStr = Replace(inStr, "$NB4$", 0)
            inStr = Replace(inStr, "$NM1$", 0)
            inStr = Replace(inStr, "$NM2$", 0)
            inStr = Replace(inStr, "$NM3$", 0)
            inStr = Replace(inStr, "$NM4$", 0)
        End If
        If Strings.InStr(1, inStr, "$Bulge$") > 0 Then
            inStr = inStr
            Dim Bulge As String = ""
            ' The angles are converted to radians. The bulge is the tangent of a quarter of the
            ' swept angle, as in polyline arc segments. For example, 0 to 90 degrees gives
            ' tan(π/8) ≈ 0.4142.
            Dim tab1 As Double = cabMath.valFromString(eVar.angleEnd) / 180 * Math.PI
            Dim tab2 As Double = cabMath.valFromString(eVar.angleStart) / 180 * Math.PI
            Try
                ' If the angle values cannot be turned into a bulge, it is left empty instead of
                ' stopping the export.
                Bulge = Math.Abs(Math.Tan((tab1 - tab2) / 4)).ToString
                If Math.Abs(tab1 - tab2) > Math.PI And eVar.DS < 2 Then
                    Bulge = Math.Abs(Math.Tan(((2 * Math.PI - Math.Abs(tab1 - tab2)) / 4))).ToString
                End If
            Catch ex As Exception
                Bulge = ""
            End Try
            If tab1 - tab2 > Math.PI And cabMath.valFromString(eVar.DS) < 2 Then
                Bulge = Bulge
                If cabMath.valFromString(eVar.DS) = 1 And tab2 < tab1 Then
                    eVar.WI = 2 * Math.PI + tab2
                    eVar.WI = Replace(eVar.WI, ",", ".")
                    tab2 = cabMath.valFromString(eVar.WI)
                    Bulge = Math.Abs(Math.Tan((tab2 - tab1) / 4)).ToString
                Else
                    eVar.WO = tab1 - 2 * Math.PI
                    eVar.WO = Replace(eVar.WO, ",", ".")
                    tab1 = cabMath.valFromString(eVar.WO)
                    Bulge = Math.Abs(Math.Tan((tab1 - tab2) / 4)).ToString
                End If
            End If
            ' ArcCW areas make a nonzero bulge negative and ArcCCW areas make it positive. A bulge
            ' of 0 keeps its sign.
            If Strings.InStr(1, BereichAktuell, "<ArcCW") > 0 And cabMath.valFromString(Bulge) <> 0 Then
                Bulge = "-" & Math.Abs(Val(Replace(Bulge, ",", ".")))
            ElseIf Strings.InStr(1, BereichAktuell, "<ArcCCW") > 0 And cabMath.valFromString(Bulge) <> 0 Then
                Bulge = Math.Abs(Val(Replace(Bulge, ",", ".")))
            End If
            inStr = Replace(inStr, "$Bulge$", Replace(Bulge, ",", "."))
        End If

        ' $TODAY$ is built from day, month and year joined by points, without zero padding.
        inStr = Replace(inStr, "$TODAY$", Now.Day & "." & Now.Month & "." & Now.Year)
        inStr = Replace(inStr, "$CAMID$", CAMIDcnc)
        inStr = Replace(inStr, "$KL_AUF$", "<")
        inStr = Replace(inStr, "$KL_ZU$", ">")
        ' Names and values of user variables are matched by index from 0 to 100, so both arrays
        ' must have at least 101 slots. Empty name slots are skipped.
        If Strings.InStr(inStr, "$VAR#") > 0 Then
            For c As Integer = 0 To 100
                If varsName(c) IsNot Nothing Then
                    Dim varSearch As String = "$VAR#" & varsName(c) & "$"
                    If Strings.InStr(inStr, varSearch) > 0 Then
                        inStr = Replace(inStr, varSearch, varsWert(c))
                    End If
                End If
            Next
        End If
        ' From here on, inStrLongOut is the result. The Eval steps read their expressions from
        ' inStr but write into this copy.
        inStrLongOut = inStr

        'Fertig replace Variable
        'Nun evaluation
        If Strings.InStr(inStr, "Eval[") > 0 Then
            ' Only the first matching Eval form is processed for a line. For example, "A Eval[2*3]
            ' B" splits into "A " and "2*3] B". The text up to "]" is solved, giving 6, and
            ' "Eval[2*3]" becomes "6".
            Dim eValues() As String = Split(inStr, "Eval[")
            Dim eValuesRest As String = ""
            Dim c As Integer
            For c = 1 To UBound(eValues)
                Dim eThisValue As String
                ' Each piece is cut at its first "]", so brackets inside the expression end it
                ' early.
                eValuesRest = Left(eValues(c), Strings.InStr(eValues(c), "]") - 1)
                eThisValue = solveEquation(eValuesRest).ToString
                eThisValue = Val(Replace(eThisValue, ",", "."))
                inStrLongOut = Replace(inStrLongOut, "Eval[" & eValuesRest & "]", Replace(eThisValue, ",", "."))
            Next
        ElseIf Strings.InStr(inStr, "EvalInt[") > 0 Then
            Dim eValues() As String = Split(inStr, "EvalInt[")
            Dim eValuesRest As String = ""
            Dim c As Integer
            For c = 1 To UBound(eValues)
                Dim eThisValue As String
                eValuesRest = Left(eValues(c), Strings.InStr(eValues(c), "]") - 1)
                ' EvalInt[ drops the fraction with Int, which rounds down. For example, 7.8 gives
                ' 7 and -2.5 gives -3.
                Dim e1 As Integer = Int(solveEquation(eValuesRest))
                eThisValue = Val(Replace(e1.ToString, ",", "."))
                inStrLongOut = Replace(inStrLongOut, "EvalInt[" & eValuesRest & "]", Replace(eThisValue, ",", "."))
            Next
        ElseIf Strings.InStr(inStr, "EvalInt(") > 0 Then
            Dim eValues() As String = Split(inStr, "EvalInt(")
            Dim eValuesRest As String = ""
            Dim c As Integer
            For c = 1 To UBound(eValues)
                Dim eThisValue As String
                eValuesRest = Left(eValues(c), Strings.InStr(eValues(c), ")") - 1)
                ' The parenthesis form ends at the first ")", so an expression containing
                ' parentheses itself is cut short.
                eThisValue = Val(Replace(CInt(Int(solveEquation(eValuesRest))).ToString, ",", "."))
                inStrLongOut = Replace(inStrLongOut, "EvalInt(" & eValuesRest & ")", Replace(eThisValue, ",", "."))
            Next
        Else
            Dim eValues() As String = Split(inStr, "Eval(")
            Dim eValuesRest As String = ""
            Dim c As Integer
            For c = 1 To UBound(eValues)
                Dim eThisValue As String
                eValuesRest = Left(eValues(c), Strings.InStr(eValues(c), ")") - 1)
                eThisValue = Val(Replace(solveEquation(eValuesRest).ToString, ",", "."))
                inStrLongOut = Replace(inStrLongOut, "Eval(" & eValuesRest & ")", Replace(eThisValue, ",", "."))
            Next

        End If
        ' With INIRotate180 "1", a double minus is removed, so "X=--5" becomes "X=5". Lines
        ' containing "!--" are left as they are.
        If INIRotate180 = "1" Then
            If Strings.InStr(inStrLongOut, "--") > 0 And Strings.InStr(inStrLongOut, "!--") = 0 Then
                inStrLongOut = Replace(inStrLongOut, "--", "")
            End If

        End If
        ' The panel offsets added before substitution are taken off the coordinates again, with
        ' the same exception for pocket rectangle y1 and x1.
        eVar.x = cabMath.valFromString(eVar.x) - offSetX
        eVar.y = cabMath.valFromString(eVar.y) - offSetY
        If Not activeSuchStr.ToUpper.Contains("POCKETRECT") Then
            eVar.x1 = cabMath.valFromString(eVar.x1) - offSetX
            eVar.y1 = cabMath.valFromString(eVar.y1) - offSetY
        End If
        eVar.x2 = cabMath.valFromString(eVar.x2) - offSetX
        eVar.y2 = cabMath.valFromString(eVar.y2) - offSetY
        eVar.x3 = cabMath.valFromString(eVar.x3) - offSetX
        eVar.y3 = cabMath.valFromString(eVar.y3) - offSetY
        eVar.x0 = cabMath.valFromString(eVar.x0) - offSetX
        eVar.y0 = cabMath.valFromString(eVar.y0) - offSetY
        eVar.mpx = cabMath.valFromString(eVar.mpx) - offSetX
        eVar.mpy = cabMath.valFromString(eVar.mpy) - offSetY
        eVar.x = Replace(eVar.x, ",", ".")
        eVar.y = Replace(eVar.y, ",", ".")
        eVar.x1 = Replace(eVar.x1, ",", ".")
        eVar.y1 = Replace(eVar.y1, ",", ".")
        eVar.x2 = Replace(eVar.x2, ",", ".")
        eVar.y2 = Replace(eVar.y2, ",", ".")
        eVar.x3 = Replace(eVar.x3, ",", ".")
        eVar.y3 = Replace(eVar.y3, ",", ".")
        eVar.x0 = Replace(eVar.x0, ",", ".")
        eVar.y0 = Replace(eVar.y0, ",", ".")
        eVar.mpx = Replace(eVar.mpx, ",", ".")
        eVar.mpy = Replace(eVar.mpy, ",", ".")

        ' These conditions are the same as those of the premill and formatting adjustments above.
        ' Those adjustments are applied here in the opposite direction, using the same edge
        ' columns.
        If premillEdge And premillEdgeMM > 0 And isFormatted And Not isFormattedBottom And cncBottom And
                workSide >= 1 And INICNC2NoEdges = "True" Then
            If cabMath.valFromString(partCNCUse.partListArray(16)) > 0 Then
                eVar.x = Replace(cabMath.valFromString(eVar.x) - (premillEdgeMM - cabMath.valFromString(partCNCUse.partListArray(16))), ",", ".")
            End If
            If cabMath.valFromString(partCNCUse.partListArray(7)) > 0 Then
                eVar.y = Replace(cabMath.valFromString(eVar.y) - (premillEdgeMM - cabMath.valFromString(partCNCUse.partListArray(7))), ",", ".")
            End If
        ElseIf Not premillEdge And formatPart And (Not isFormatted Or isFormattedInThisFile) And panelOffset = "0" Then
            If eVar.x IsNot Nothing Then
                If workSide >= 1 Then
                    eVar.x = cabMath.valFromString(eVar.x) + cabMath.valFromString(partCNCUse.partListArray(10))
                Else
                    eVar.x = cabMath.valFromString(eVar.x) + cabMath.valFromString(partCNCUse.partListArray(16))
                End If
            End If
            If eVar.y IsNot Nothing Then
                eVar.y = cabMath.valFromString(eVar.y) + cabMath.valFromString(partCNCUse.partListArray(7))
            End If
            If eVar.y1 IsNot Nothing Then
                If Not activeSuchStr.ToUpper.Contains("POCKETRECT") Then
                    eVar.y1 = cabMath.valFromString(eVar.y1) + cabMath.valFromString(partCNCUse.partListArray(7))
                End If
            End If
            If eVar.y2 IsNot Nothing Then
                eVar.y2 = cabMath.valFromString(eVar.y2) + cabMath.valFromString(partCNCUse.partListArray(7))
            End If
            If eVar.y3 IsNot Nothing Then
                eVar.y3 = cabMath.valFromString(eVar.y3) + cabMath.valFromString(partCNCUse.partListArray(7))
            End If
        End If
        ' A blank swap made for this line is undone, so the next call starts from the original
        ' orientation.
        If normalSet = True Then
            Dim tempRoh = eVar.plRohteil
            eVar.plRohteil = eVar.pbRohteil
            eVar.pbRohteil = tempRoh
        End If
        ' All snapshot values are written back. This removes the work offsets, the edge
        ' corrections, the mirrors and the copies of y0 to y3 and mpy into eVar.y.
        eVar.x = orgX
        eVar.x0 = orgx0
        eVar.x1 = orgX1
        eVar.x2 = orgX2
        eVar.x3 = orgX3
        eVar.mpx = orgMPX
        eVar.mpxminus1 = orgMPxminus1
        eVar.mpxplus1 = orgMPxplus1
        eVar.y = orgY
        eVar.y0 = orgY0
        eVar.y1 = orgY1
        eVar.y2 = orgY2
        eVar.y3 = orgY3
        eVar.mpy = orgMPY
        eVar.zugabeL = orgZugabeL
        eVar.zugabeB = orgZugabeB
        eVar.mpyminus1 = orgmpyminus1
        eVar.mpyplus1 = orgmpyplus1
        ' The shared usePBNoEdge gets back the value it had on entry.
        usePBNoEdge = angleUsePBNoEdge
        eVar.pl = orgPL
        eVar.pb = orgPB
        ' The result is the substituted and evaluated line.
        replaceVar = inStrLongOut
    End Function
End Module
