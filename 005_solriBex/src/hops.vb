' Writes two CNC program text files for the part held in partDisplay.partCNC: writeTop for the
' upper side and writeBottom for the side machined after the part is turned. Each one opens its
' file and calls writeHeader for the shared header and raw-part block. It then optionally writes
' the outer contour, followed by drilling and groove calls chosen by drill face, groove Z and two
' check boxes. In the bottom file every X coordinate is mirrored as lengthXprop minus X, while Y
' and Z stay unchanged. Every number has its decimal comma replaced by a dot so the output does
' not depend on the current culture.
Imports System.Math
Imports System.IO

Imports Newtonsoft.Json
Imports System.Text
Imports System.Net.Http.Headers
Imports System.Net.Http
Imports DevComponents

Module hops
    ''' <summary>
    ''' Builds the top-side program, and FileMode.Create overwrites any existing file at outDato.
    ''' Drillings with face 1000 are written here as vertical holes and face 1001 is left to
    ''' writeBottom. Any other face is written as a horizontal drilling only when CheckBoxX4 is
    ''' checked.
    ''' </summary>
    Sub writeTop(ByVal outDato As String)
        ' definierung des Stream's
        Dim s = New FileStream(outDato, FileMode.Create, FileAccess.Write)
        ' The writer wraps the stream and is closed first at the end, so buffered text is flushed
        ' before the FileStream itself is closed.
        Dim u As New StreamWriter(s, System.Text.Encoding.Default)
        ' schreiben von Inhalten...
        writeHeader(u)

        ' The contour is written only when the setting reads TRUE in any letter case, and passing
        ' 0 keeps the X coordinates unmirrored.
        If UCase(INI.Lesen("CNC", "Format", iniTelteDex)) = "TRUE" Then writeContour(u, 0) 'Außenkontur

        u.WriteLine("WZB (501,_VE,_V,_VA,_SD,_ANF)") ' Dialog für Bohrköpfe
        ' bohrungen einfügen
        For Each cabDrilling In partDisplay.partCNC.partDrillings.OrderByDescending(Function(x) x.drillFace).ToList
            ' Sorting by descending face puts 1001 and 1000 ahead of the horizontal faces 270,
            ' 180, 90 and 0, so the vertical holes come right after the WZB line and the side
            ' holes follow.
            If cabDrilling.drillFace = 1000 Then ' vertikale Bohrungen von oben bearbeiten
                writeVDrilling(u, cabDrilling, 0)
            ElseIf cabDrilling.drillFace = 1001 Then 'Tuchi skip
            ElseIf partDisplay.CheckBoxX4.Checked Then
                writeHDrilling(u, cabDrilling, 0)
            End If
        Next

        u.WriteLine("")

        If partDisplay.CheckBoxX3.Checked Then
            For Each cabGroove In partDisplay.partCNC.partGrooves
                ' Grooves with a nonzero Z go into this file and those with Z equal to 0 go to
                ' writeBottom, so with CheckBoxX3 checked each groove lands in exactly one of the
                ' two files.
                If cabGroove.groovePosZ <> 0 Then
                    writeGroove(u, cabGroove, 0)
                End If
            Next
        End If

        ' schliessen des Stream's
        u.Close() : s.Close()
    End Sub
    ''' <summary>
    ''' Counterpart of writeTop for the turned part: every call passes fromBelow 1 so X is mirrored,
    ''' and only face 1001 drillings are written as vertical holes.
    ''' </summary>
    Sub writeBottom(ByVal outDatu As String)
        ' definierung des Stream's
        Dim s = New FileStream(outDatu, FileMode.Create, FileAccess.Write)
        Dim u As New StreamWriter(s, System.Text.Encoding.Default)
        ' schreiben von Inhalten...
        writeHeader(u)

        ' kontur, bohrungen und nuten auf Tisch
        If UCase(INI.Lesen("CNC", "Format", iniTelteDex)) = "TRUE" Then writeContour(u, 1)

        u.WriteLine("WZB (501,_VE,_V,_VA,_SD,_ANF)") ' Dialog für Bohrköpfe

        ' bohrungen einfügen
        For Each cabDrilling In partDisplay.partCNC.partDrillings.OrderByDescending(Function(x) x.drillFace).ToList
            ' Face 1000 holes were already written by writeTop, so this branch writes nothing.
            If cabDrilling.drillFace = 1000 Then ' vertikale bearbeitet
            ElseIf cabDrilling.drillFace = 1001 Then ' vertikale Bohrungen von unten bearbeiten
                writeVDrilling(u, cabDrilling, 1)
            Else
                If partDisplay.CheckBoxX4.Checked Then writeHDrilling(u, cabDrilling, 1) ' horizontale bearbeiten
            End If
        Next
        u.WriteLine("")

        If partDisplay.CheckBoxX3.Checked Then
            For Each cabGroove In partDisplay.partCNC.partGrooves
                If cabGroove.groovePosZ = 0 Then
                    writeGroove(u, cabGroove, 1)
                End If
            Next
        End If

        ' schließen des Stream's
        u.Close() : s.Close()
    End Sub

    ''' <summary>
    ''' Writes the header used by both files. The two allowance text boxes may hold a decimal comma,
    ''' which is replaced first because Val only reads a dot: "20,5" becomes 20.5 and ;DX= is then
    ''' written as 10.25.
    ''' </summary>
    Sub writeHeader(ByVal w As StreamWriter)
        '"Teil"
        Dim podL As Double = Val(Replace(partDisplay.TextBoxX2.Text, ",", "."))
        Dim podB As Double = Val(Replace(partDisplay.TextBoxX3.Text, ",", "."))

        w.WriteLine(";BILD=LEER.WMF")
        w.WriteLine(";INFO=LEER")
        w.WriteLine(";WZGV=DIREKT_DEMO")
        w.WriteLine(";MASCHINE=DIREKT_DEMO")
        w.WriteLine(";NCNAME=" & partDisplay.partCNC.partName)
        w.WriteLine(";DX=" & Replace((podL / 2).ToString, ",", "."))               'A2 3870
        w.WriteLine(";DY=" & Replace((podB / 2).ToString, ",", "."))                         'B2 2680
        w.WriteLine(";DZ=0")
        w.WriteLine(";DIALOGDLL=Dialoge.DLL")
        w.WriteLine(";DIALOGPROC=StandardFormAnzeigen")
        ' These lines and the CALL Rohteil3dg block use the part's own lengths, while the ;DX/;DY
        ' lines and the _Zugabe values carry half of the text box entries.
        w.WriteLine("DX := " & Replace(partDisplay.partCNC.lengthXprop.ToString, ",", ".") & ";*VAR*Dimension X")
        w.WriteLine("DY := " & Replace(partDisplay.partCNC.lengthYprop.ToString, ",", ".") & ";*VAR*Dimension Y")
        w.WriteLine("DZ := " & Replace(partDisplay.partCNC.lengthZprop.ToString, ",", ".") & ";*VAR*Dimension Z")
        w.WriteLine("VARS")
        w.WriteLine("_lx := " & Replace(partDisplay.partCNC.lengthXprop.ToString, ",", ".") & ";Länge")
        w.WriteLine("_ly := " & Replace(partDisplay.partCNC.lengthYprop.ToString, ",", ".") & ";Breite")
        w.WriteLine("_lz := " & Replace(partDisplay.partCNC.lengthZprop.ToString, ",", ".") & ";Dicke")
        w.WriteLine("_ZugabeL := " & Replace((podL / 2).ToString, ",", ".") & ";Zugabemass Länge")
        w.WriteLine("_ZugabeB := " & Replace((podB / 2).ToString, ",", ".") & ";Zugabemass Breite")
        w.WriteLine("START")
        w.WriteLine(";CNC Daten für : " & partDisplay.partCNC.partName)

        ' in der .ohps zu jedem Teil sollte ein '... 2 - DIREKT' nach dem Head-Block stehen, 
        ' insbesondere bei homag speziell nach der kontur. wenn es fehlt kommt es bei R3-Optionen zu Kollisionen!

        ' rohteil
        w.WriteLine("CALL Rohteil3dg (VAL L:=" & Replace(partDisplay.partCNC.lengthXprop.ToString, ",", ".") & ",B:=" & Replace(partDisplay.partCNC.lengthYprop.ToString, ",", ".") & ",D:=" & Replace(partDisplay.partCNC.lengthZprop.ToString, ",", ".") & ")")

    End Sub
    ''' <summary>
    ''' Walks partPolygonBottom in order and emits one command per point: a KB3dg start when point 1
    ''' is of type 0, KG01 for a straight point and KG03 for an arc. Index 1 is read
    ''' unconditionally, so the list needs at least two points.
    ''' </summary>
    Sub writeContour(ByVal w As StreamWriter, fromBelow As Integer)
        Dim pointX As Double
        ' neu aufgebaut wegen drehung gegen uhrzeigersinn... bei bodenseits geht es im Uhrzeigersinn
        For i As Integer = 0 To partDisplay.partCNC.partPolygonBottom.Count - 1
            pointX = partDisplay.partCNC.partPolygonBottom(i).x
            'drehung gegen uhrzeigersinn bei Ansicht hinter Maschine
            If fromBelow = 1 Then pointX = partDisplay.partCNC.lengthXprop - pointX

            ' When point 1 is straight, point 0 serves as the start position, and the closing KG01
            ' after the loop returns to it.
            If i = 0 And partDisplay.partCNC.partPolygonBottom(1).type = 0 Then
                pointX = partDisplay.partCNC.partPolygonBottom(i).x
                'drehung gegen uhrzeigersinn bei Ansicht hinter Maschine
                If fromBelow = 1 Then pointX = partDisplay.partCNC.lengthXprop - pointX

                w.WriteLine("CALL KB3dg ( VAL X:=" & Replace(pointX.ToString, ",", ".") & ",Y:=" & Replace(partDisplay.partCNC.partPolygonBottom(i).y.ToString, ",", ".") & ",Z:=" & Replace(partDisplay.partCNC.partPolygonBottom(i).z.ToString, ",", ".") & ")")
            Else
                ' A type 1 point is not written itself; instead the loop counter is advanced, so
                ' the following point becomes the KG03 end point and is not visited again as its
                ' own segment.
                If partDisplay.partCNC.partPolygonBottom(i).type = 1 Then
                    i = i + 1
                    pointX = partDisplay.partCNC.partPolygonBottom(i).x
                    'drehung Uhrzeigersinn bei Ansicht innen an Maschine
                    If fromBelow = 1 Then pointX = partDisplay.partCNC.lengthXprop - partDisplay.partCNC.partPolygonBottom(i).x
                    ' drehung da gegen uhrzeigersinn...
                    w.WriteLine("KG03 (''," & Replace(pointX.ToString, ",", ".") & "," & Replace(partDisplay.partCNC.partPolygonBottom(i).y.ToString, ",", ".") & "," & Replace(partDisplay.partCNC.partPolygonBottom(i).z.ToString, ",", ".") & ",'')")
                Else
                    w.WriteLine("KG01 (''," & Replace(pointX.ToString, ",", ".") & "," & Replace(partDisplay.partCNC.partPolygonBottom(i).y.ToString, ",", ".") & "," & Replace(partDisplay.partCNC.partPolygonBottom(i).z.ToString, ",", ".") & ",'')")
                End If
            End If
        Next
        ' Closes the contour back to point 0, and only in the case where the loop began with
        ' KB3dg.
        If partDisplay.partCNC.partPolygonBottom(1).type = 0 Then
            pointX = partDisplay.partCNC.partPolygonBottom(0).x
            'drehung gegen uhrzeigersinn bei Ansicht hinter Maschine
            If fromBelow = 1 Then pointX = partDisplay.partCNC.lengthXprop - pointX
            w.WriteLine("KG01 (''," & Replace(pointX.ToString, ",", ".") & "," & Replace(partDisplay.partCNC.partPolygonBottom(0).y.ToString, ",", ".") & "," & Replace(partDisplay.partCNC.partPolygonBottom(0).z.ToString, ",", ".") & ",'')")
        End If

    End Sub
    ''' <summary>
    ''' Writes one vertical hole with its depth forced negative through -Abs, so a depth of 12 or
    ''' -12 both give TIEFE:=-12.
    ''' </summary>
    Sub writeVDrilling(ByVal w As StreamWriter, ByVal ph As cabParts.Drilling, fromBelow As Integer)
        ' drehen bei innenansicht
        Dim Xdrehung As Double = ph.drillPosX
        ' positionsangabe änderung hinter maschine 180° gewendet...
        If fromBelow = 1 Then Xdrehung = partDisplay.partCNC.lengthXprop - Xdrehung

        'drehung Uhrzeigersinn bei Ansicht innen Maschine

        w.WriteLine("CALL Bohrung3dg ( VAL X:=" & Replace(Xdrehung.ToString, ",", ".") & ",Y:=" & Replace(ph.drillPosY.ToString, ",", ".") & ",Z:=" & Replace(ph.drillPosZ.ToString, ",", ".") & ",D:=" & Replace(ph.drillDiameter.ToString, ",", ".") & ",TIEFE:=" & Replace((-1 * Abs(ph.drilldepth)).ToString, ",", ".") & ")")
        If (ph.drillPatternName = "RowOfHole" And ph.drillRepeatX > 0) Then
        End If
    End Sub
    ''' <summary>
    ''' Writes one horizontal hole with a SEITE number picked by drillFace; faces other than 0, 90,
    ''' 180 and 270 produce no line.
    ''' </summary>
    Sub writeHDrilling(ByVal w As StreamWriter, ByVal ph As cabParts.Drilling, fromBelow As Integer)
        ' Tischseits gedreht, drehung bei innenansicht
        Dim Xdrehung As Double = ph.drillPosX
        ' positionsangabe änderung hinter maschine 180° gewendet...
        If fromBelow = 1 Then Xdrehung = partDisplay.partCNC.lengthXprop - Xdrehung

        If fromBelow = 0 Then
            'drehung Uhrzeigersinn bei Ansicht innen Maschine

            If ph.drillFace = 0 Then
                w.WriteLine("CALL HorzB3dg ( VAL X:=" & Replace(Xdrehung.ToString, ",", ".") & ",Y:=" & Replace(ph.drillPosY.ToString, ",", ".") & ",Z:=" & Replace(ph.drillPosZ.ToString, ",", ".") & ",D:=" & Replace(ph.drillDiameter.ToString, ",", ".") & ",TIEFE:=" & Replace((-1 * Abs(ph.drilldepth)).ToString, ",", ".") & ",SEITE:=2)")
            ElseIf ph.drillFace = 90 Then
                w.WriteLine("CALL HorzB3dg ( VAL X:=" & Replace(Xdrehung.ToString, ",", ".") & ",Y:=" & Replace(ph.drillPosY.ToString, ",", ".") & ",Z:=" & Replace(ph.drillPosZ.ToString, ",", ".") & ",D:=" & Replace(ph.drillDiameter.ToString, ",", ".") & ",TIEFE:=" & Replace((-1 * Abs(ph.drilldepth)).ToString, ",", ".") & ",SEITE:=3)")
            ElseIf ph.drillFace = 180 Then
                w.WriteLine("CALL HorzB3dg ( VAL X:=" & Replace(Xdrehung.ToString, ",", ".") & ",Y:=" & Replace(ph.drillPosY.ToString, ",", ".") & ",Z:=" & Replace(ph.drillPosZ.ToString, ",", ".") & ",D:=" & Replace(ph.drillDiameter.ToString, ",", ".") & ",TIEFE:=" & Replace((-1 * Abs(ph.drilldepth)).ToString, ",", ".") & ",SEITE:=4)")
            ElseIf ph.drillFace = 270 Then
                w.WriteLine("CALL HorzB3dg ( VAL X:=" & Replace(Xdrehung.ToString, ",", ".") & ",Y:=" & Replace(ph.drillPosY.ToString, ",", ".") & ",Z:=" & Replace(ph.drillPosZ.ToString, ",", ".") & ",D:=" & Replace(ph.drillDiameter.ToString, ",", ".") & ",TIEFE:=" & Replace((-1 * Abs(ph.drilldepth)).ToString, ",", ".") & ",SEITE:=5)")
            End If
        Else
            ' On the mirrored side, faces 0 and 180 swap their SEITE numbers (4 and 2 instead of 2
            ' and 4) to match the X mirroring, while 90 and 270 keep 3 and 5.
            If ph.drillFace = 0 Then
                w.WriteLine("CALL HorzB3dg ( VAL X:=" & Replace(Xdrehung.ToString, ",", ".") & ",Y:=" & Replace(ph.drillPosY.ToString, ",", ".") & ",Z:=" & Replace(ph.drillPosZ.ToString, ",", ".") & ",D:=" & Replace(ph.drillDiameter.ToString, ",", ".") & ",TIEFE:=" & Replace((-1 * Abs(ph.drilldepth)).ToString, ",", ".") & ",SEITE:=4)")
            ElseIf ph.drillFace = 90 Then
                w.WriteLine("CALL HorzB3dg ( VAL X:=" & Replace(Xdrehung.ToString, ",", ".") & ",Y:=" & Replace(ph.drillPosY.ToString, ",", ".") & ",Z:=" & Replace(ph.drillPosZ.ToString, ",", ".") & ",D:=" & Replace(ph.drillDiameter.ToString, ",", ".") & ",TIEFE:=" & Replace((-1 * Abs(ph.drilldepth)).ToString, ",", ".") & ",SEITE:=3)")
            ElseIf ph.drillFace = 180 Then
                w.WriteLine("CALL HorzB3dg ( VAL X:=" & Replace(Xdrehung.ToString, ",", ".") & ",Y:=" & Replace(ph.drillPosY.ToString, ",", ".") & ",Z:=" & Replace(ph.drillPosZ.ToString, ",", ".") & ",D:=" & Replace(ph.drillDiameter.ToString, ",", ".") & ",TIEFE:=" & Replace((-1 * Abs(ph.drilldepth)).ToString, ",", ".") & ",SEITE:=2)")
            ElseIf ph.drillFace = 270 Then
                w.WriteLine("CALL HorzB3dg ( VAL X:=" & Replace(Xdrehung.ToString, ",", ".") & ",Y:=" & Replace(ph.drillPosY.ToString, ",", ".") & ",Z:=" & Replace(ph.drillPosZ.ToString, ",", ".") & ",D:=" & Replace(ph.drillDiameter.ToString, ",", ".") & ",TIEFE:=" & Replace((-1 * Abs(ph.drilldepth)).ToString, ",", ".") & ",SEITE:=5)")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Writes one groove from start X to end X at the middle of its Y range, so Y 100 and Y1 108
    ''' give nuty 104. When mirrored, both X ends are mirrored, so with lengthXprop 800 a groove
    ''' from 100 to 500 is written from 700 to 300.
    ''' </summary>
    Sub writeGroove(ByVal w As StreamWriter, ByVal pg As cabParts.Groove, fromBelow As Integer)
        ' Tischseits gedreht
        Dim Xdrehung As Double = pg.groovePosX
        Dim X2drehung As Double = pg.groovePosX1
        ' positionsangabe änderung hinter maschine 180° gewendet...
        If fromBelow = 1 Then
            Xdrehung = partDisplay.partCNC.lengthXprop - Xdrehung
            X2drehung = partDisplay.partCNC.lengthXprop - X2drehung
            'drehung Uhrzeigersinn bei Ansicht innen Maschine
        End If

        ' Nutdialog
        w.WriteLine("CALL nut3dg ( VAL nutsx:=" & Replace(Xdrehung.ToString, ",", ".") & ",nutex:=" & Replace(X2drehung.ToString, ",", ".") & ",nuty:=" & Replace((pg.groovePosY + (pg.groovePosY1 - pg.groovePosY) / 2).ToString, ",", ".") & ",nutz:=" & Replace(pg.grooveDepth.ToString, ",", ".") & ",nutd:=" & Replace(pg.grooveWidth.ToString, ",", ".") & ")")
    End Sub
End Module
