Imports System.IO
Imports solriBex.cabParts

''' <summary>
''' Writes the two machining programs for the current panel, reading geometry from
''' partDisplay.partCNC. On the bottom side X is mirrored as lengthXprop - x, and Y is kept.
''' </summary>
Module mpr


    Public Sub writeTop(outDato As String)

        ' FileMode.Create overwrites any existing file at this path.
        Dim fstr As New FileStream(outDato, FileMode.Create, FileAccess.Write)
        Dim s As New StreamWriter(fstr, System.Text.Encoding.Default)
        Try

        writeHeader(s)

        'This pices has a bottom contour: write it
        If UCase(INI.Lesen("CNC", "Format", iniTelteDex)) = "TRUE" Then
            writeContour(s, 0)
        End If

        'THIS CABINET COMES FROM BELOW - will be cut from above

        'Write all vertical holes
        For Each drilling In partDisplay.partCNC.partDrillings.OrderByDescending(Function(x) x.drillFace).ToList

            ' 1000 is vertical from the top and 1001 is vertical from below. Every other face is
            ' horizontal and, if enabled, is written into both files.
            If drilling.drillFace = 1000 Then
                'this drilling is vertical and open from top
                writeVDrilling(s, drilling, 0)
            ElseIf drilling.drillFace = 1001 Then
                'do nothing this is from below
            Else
                If partDisplay.CheckBoxX4.Checked = True Then
                    writeHDrilling(s, drilling, 0)
                End If

            End If

        Next




        'write the grooves
        s.WriteLine("")
        If partDisplay.CheckBoxX3.Checked = True Then
            For Each groove In partDisplay.partCNC.partGrooves
                ' Grooves with nonzero Z go to the top file, and Z=0 grooves go to the bottom
                ' file.
                If groove.groovePosZ <> 0 Then
                    writeGroove(s, groove, 0)
                End If
            Next
        End If


        'Close the file and the stream
        s.WriteLine("!")
        Finally
        ' Closing the writer flushes buffered text. If anything throws before this point, the file
        ' is still closed but left incomplete.
        s.Close()
        fstr.Close()
        End Try

    End Sub

    Public Sub writeBottom(outDatu As String)
        Dim fstr As New FileStream(outDatu, FileMode.Create, FileAccess.Write)
        Dim s As New StreamWriter(fstr, System.Text.Encoding.Default)
        Try

        writeHeader(s)

        'This pices has a bottom contour: write it
        If UCase(INI.Lesen("CNC", "Format", iniTelteDex)) = "TRUE" Then
            writeContour(s, 1)
        End If

        'THIS CABINET COMES FROM BELOW
        'write all vertical holes
        For Each drilling In partDisplay.partCNC.partDrillings.OrderByDescending(Function(x) x.drillFace).ToList
            If drilling.drillFace <> 1000 Then
                If drilling.drillFace = 1001 Then
                    writeVDrilling(s, drilling, 1)
                Else
                    If partDisplay.CheckBoxX4.Checked = True Then
                        writeHDrilling(s, drilling, 1)
                    End If
                End If
            End If

        Next

        'write the grooves
        s.WriteLine("")
        If partDisplay.CheckBoxX3.Checked = True Then
            For Each groove In partDisplay.partCNC.partGrooves
                ' A bottom groove is also skipped when its start X is at or beyond the panel
                ' length.
                If groove.groovePosZ = 0 And groove.groovePosX < partDisplay.partCNC.lengthXprop Then
                    writeGroove(s, groove, 1)
                End If
            Next
        End If

        'Close the file and the stream
        s.WriteLine("!")
        Finally
        s.Close()
        fstr.Close()
        End Try
    End Sub

    Public Sub writeHeader(w As StreamWriter)
        ' Val reads only a dot as the decimal sign and gives 0 for empty or non-numeric text.
        Dim tempoX As Double = Val(Replace(partDisplay.TextBoxX2.Text, ",", "."))
        Dim tempoY As Double = Val(Replace(partDisplay.TextBoxX3.Text, ",", "."))


        'WRITE THE HEADER SECTION PART 1
        w.WriteLine("[H")
        w.WriteLine("VERSION=""4.0""")
        w.WriteLine("OP=""2""")

        w.WriteLine("")
        w.WriteLine("<100 \WerkStck\")
        ' ToString follows the current culture, so commas are turned into dots for the machine
        ' format.
        w.WriteLine("LA=""" + Replace(partDisplay.partCNC.lengthXprop.ToString, ",", ".") + """")
        w.WriteLine("BR=""" + Replace(partDisplay.partCNC.lengthYprop.ToString, ",", ".") + """")
        w.WriteLine("DI=""" + Replace(partDisplay.partCNC.lengthZprop.ToString, ",", ".") + """")

        ' FNX and FNY are half of AX and AY. For example, AX=20 gives FNX=10.
        w.WriteLine("FNX=""" + Replace((tempoX / 2).ToString, ",", ".") + """")
        w.WriteLine("FNY=""" + Replace((tempoY / 2).ToString, ",", ".") + """")
        w.WriteLine("AX=""" + Replace(tempoX.ToString, ",", ".") + """")
        w.WriteLine("AY=""" + Replace(tempoY.ToString, ",", ".") + """")

        w.WriteLine("")


    End Sub
    Public Sub writeContour(w As StreamWriter, fromBelow As Integer)

        'WRITE THE CONTOUR LINES
        Dim xheight As Double
        Dim lastE As Integer

        w.WriteLine("]1")
        'write it all but the last segment

        For i = 0 To partDisplay.partCNC.partPolygonBottom.Count - 1

            w.WriteLine("")
            w.WriteLine("$E" + CStr(i))
            lastE = i
            xheight = partDisplay.partCNC.partPolygonBottom(i).x
            If fromBelow = 1 Then
                xheight = partDisplay.partCNC.lengthXprop - xheight
            End If

            ' When the first segment is a line, the contour starts at the midpoint of the first
            ' edge. For example, points (0,0) and (600,0) start it at X=300, Y=0. This needs at
            ' least two polygon points, because index 1 is always read.
            If i = 0 And partDisplay.partCNC.partPolygonBottom(1).type = 0 Then
                xheight = partDisplay.partCNC.partPolygonBottom(i).x + (partDisplay.partCNC.partPolygonBottom(i + 1).x - partDisplay.partCNC.partPolygonBottom(i).x) / 2
                If fromBelow = 1 Then
                    xheight = partDisplay.partCNC.lengthXprop - xheight
                End If
                w.WriteLine("KP")

                w.WriteLine("X=" + Replace(xheight.ToString, ",", "."))
                w.WriteLine("Y=" + Replace((partDisplay.partCNC.partPolygonBottom(i).y + (partDisplay.partCNC.partPolygonBottom(i + 1).y - partDisplay.partCNC.partPolygonBottom(i).y) / 2).ToString, ",", "."))
                w.WriteLine("Z=" + Replace(partDisplay.partCNC.partPolygonBottom(i).z.ToString, ",", "."))

            ElseIf i = 0 Then
                'this is the starting point, only puts the coordinate of the point and the point type
                w.WriteLine("KP")
                w.WriteLine("X=" + Replace(xheight.ToString, ",", "."))
                w.WriteLine("Y=" + Replace(partDisplay.partCNC.partPolygonBottom(i).y.ToString, ",", "."))

            ElseIf partDisplay.partCNC.partPolygonBottom(i).type = 1 Then
                'we are in an arc segment
                'the starting polygon point hold the arc type (sen of rotation)
                'its this point coordinates write them, also write the arc type
                'but the radious of the arc is in the following point
                i = i + 1
                xheight = partDisplay.partCNC.partPolygonBottom(i).x
                If fromBelow = 1 Then
                    xheight = partDisplay.partCNC.lengthXprop - partDisplay.partCNC.partPolygonBottom(i).x
                End If
                w.WriteLine("KA")
                w.WriteLine("X=" + Replace(xheight.ToString, ",", "."))
                w.WriteLine("Y=" + Replace(partDisplay.partCNC.partPolygonBottom(i).y.ToString, ",", "."))


                ' Mirroring X reverses the arc's sense of rotation, so the bottom side writes a
                ' different DS value.
                If fromBelow = 1 Then
                    w.WriteLine("DS=" + Replace((1 - partDisplay.partCNC.partPolygonBottom(i - 1).arctype).ToString, ",", "."))
                Else
                    w.WriteLine("DS=" + Replace(partDisplay.partCNC.partPolygonBottom(i - 1).arctype.ToString, ",", "."))
                End If

                w.WriteLine("R=" + Replace(partDisplay.partCNC.partPolygonBottom(i - 1).r.ToString, ",", "."))
            Else
                'all other cases keep writing points
                'here we will nevel end at the last one.
                'the last, which will be the same as the first, will be written at exit
                w.WriteLine("KL")
                w.WriteLine("X=" + Replace(xheight.ToString, ",", "."))
                w.WriteLine("Y=" + Replace(partDisplay.partCNC.partPolygonBottom(i).y.ToString, ",", "."))
            End If


        Next

        'handle last segment entry
        If partDisplay.partCNC.partPolygonBottom(1).type = 0 Then
            'we are in a line segment
            'type the first point in the segment at mid distance and the writen segment type
            'the compy point coordinates and also the segment type.
            xheight = partDisplay.partCNC.partPolygonBottom(0).x + (partDisplay.partCNC.partPolygonBottom(1).x - partDisplay.partCNC.partPolygonBottom(0).x) / 2

            If fromBelow = 1 Then
                xheight = partDisplay.partCNC.lengthXprop - xheight
            End If

            ' The closing element, numbered Count, goes back to the midpoint of the first edge, so
            ' the cut ends where it began. EE below refers to this number.
            w.WriteLine("$E" + CStr(partDisplay.partCNC.partPolygonBottom.Count))
            w.WriteLine("KL")
            w.WriteLine("X=" + Replace(xheight.ToString, ",", "."))
            w.WriteLine("Y=" + Replace((partDisplay.partCNC.partPolygonBottom(0).y + (partDisplay.partCNC.partPolygonBottom(1).y - partDisplay.partCNC.partPolygonBottom(0).y) / 2).ToString, ",", "."))
        End If



        'close de contour 
        w.WriteLine("")
        w.WriteLine("<105 \Konturfraesen\")
        w.WriteLine("EA=""1:0""")
        If partDisplay.partCNC.partPolygonBottom(1).type = 0 Then
            w.WriteLine("EE=""1:" + CStr(partDisplay.partCNC.partPolygonBottom.Count) + """")
        Else
            w.WriteLine("EE=""1:" + CStr(lastE) + """")
        End If

        w.WriteLine("MDA=""SEI""")
        w.WriteLine("MDE=""SEI_AB""")

        ' Mirroring reverses the direction of travel, so the compensation side is swapped to keep
        ' the cutter on the same side of the contour.
        If fromBelow = 1 Then
            w.WriteLine("RK=""WRKL""")
        Else
            w.WriteLine("RK=""WRKR""")
        End If

        w.WriteLine("EM=""0""")
        w.WriteLine("RI=""1""")
        ' The tool number is copied from the text box exactly as typed.
        w.WriteLine("TNO=""" + partDisplay.TextBoxX4.Text + """")
        w.WriteLine("")


    End Sub

    Public Sub writeVDrilling(w As StreamWriter, ph As Drilling, fromBelow As Integer)
        'write one vertical drilling line

        Dim tempoX As Double = ph.drillPosX
        Dim tempoRepX As Double = ph.drillRepeatDistX
        If fromBelow = 1 Then
            tempoX = partDisplay.partCNC.lengthXprop - ph.drillPosX
            ' The repeat distance is negated so the row runs back from the mirrored start. With
            ' length 600, X=100 and step 32, the holes go 500, 468, ...
            tempoRepX = -1 * ph.drillRepeatDistX
        End If


        w.WriteLine("<102 \BohrVert\")
        w.WriteLine("XA=""" + Replace(tempoX.ToString, ",", ".") + """")
        w.WriteLine("YA=""" + Replace(ph.drillPosY.ToString, ",", ".") + """")
        w.WriteLine("TI=""" + Replace(ph.drilldepth.ToString, ",", ".") + """")
        w.WriteLine("DU=""" + Replace(ph.drillDiameter.ToString, ",", ".") + """")

        'IF THIS IS A ROW OF HOLES WRITE THE RELATIVE INSTRUCTIONS
        If ph.drillPatternName = "RowOfHole" And ph.drillRepeatX > 0 Then
            w.WriteLine("AN=""" + Replace(ph.drillRepeatX.ToString, ",", ".") + """")
            w.WriteLine("AB=""" + Replace(tempoRepX.ToString, ",", ".") + """")
        End If

    End Sub

    Public Sub writeHDrilling(w As StreamWriter, ph As Drilling, fromBelow As Integer)
        'write one horizontal drilling line

        Dim tempoX As Double = ph.drillPosX
        If fromBelow = 1 Then
            tempoX = partDisplay.partCNC.lengthXprop - ph.drillPosX
        End If

        w.WriteLine("<103 \BohrHoriz\")
        w.WriteLine("XA=""" + Replace(tempoX.ToString, ",", ".") + """")
        w.WriteLine("YA=""" + Replace(ph.drillPosY.ToString, ",", ".") + """")
        w.WriteLine("ZA=""" + Replace(ph.drillPosZ.ToString, ",", ".") + """")
        w.WriteLine("TI=""" + Replace(ph.drilldepth.ToString, ",", ".") + """")
        w.WriteLine("DU=""" + Replace(ph.drillDiameter.ToString, ",", ".") + """")


        ' Mirroring X swaps faces 0 and 180. Faces 90 and 270 keep the same BM because Y is not
        ' mirrored. Any other face writes no BM.
        If fromBelow = 1 Then
            If ph.drillFace = 0 Then
                w.WriteLine("BM=""XM""")
            ElseIf ph.drillFace = 90 Then
                w.WriteLine("BM=""YP""")
            ElseIf ph.drillFace = 180 Then
                w.WriteLine("BM=""XP""")
            ElseIf ph.drillFace = 270 Then
                w.WriteLine("BM=""YM""")
            End If
        Else
            If ph.drillFace = 0 Then
                w.WriteLine("BM=""XP""")
            ElseIf ph.drillFace = 90 Then
                w.WriteLine("BM=""YP""")
            ElseIf ph.drillFace = 180 Then
                w.WriteLine("BM=""XM""")
            ElseIf ph.drillFace = 270 Then
                w.WriteLine("BM=""YM""")
            End If
        End If


    End Sub

    Public Sub writeGroove(w As StreamWriter, pg As Groove, fromBelow As Integer)
        'write one GROOVE

        Dim tempoX As Double = pg.groovePosX
        Dim tempoX1 As Double = pg.groovePosX1


        ' Start and end are swapped so XA stays below XE after mirroring. With length 600, a
        ' groove from 100 to 300 becomes 300 to 500.
        If fromBelow = 1 Then
            tempoX = partDisplay.partCNC.lengthXprop - pg.groovePosX1
            tempoX1 = partDisplay.partCNC.lengthXprop - pg.groovePosX
        End If

        w.WriteLine("<109 \Nuten\")
        w.WriteLine("XA=""" + Replace(tempoX.ToString, ",", ".") + """")
        w.WriteLine("YA=""" + Replace(pg.groovePosY.ToString, ",", ".") + """")
        w.WriteLine("XE=""" + Replace(tempoX1.ToString, ",", ".") + """")
        w.WriteLine("YE=""" + Replace(pg.groovePosY.ToString, ",", ".") + """")
        w.WriteLine("NB=""" + Replace(pg.grooveWidth.ToString, ",", ".") + """")
        w.WriteLine("TI=""" + Replace(pg.grooveDepth.ToString, ",", ".") + """")
        w.WriteLine("T_=""" + partDisplay.TextBoxX6.Text + """")

    End Sub

End Module
