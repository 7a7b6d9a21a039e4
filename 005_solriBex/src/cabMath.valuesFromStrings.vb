Imports System.Globalization

Partial Module cabMath

    ''' <summary>
    ''' True when the licensed software version (valSVVersion, year and week such as 202438) reaches
    ''' the version a feature came with.
    ''' </summary>
    Public Function checkVersionOK(versionNo As Double) As Boolean
        Return globalVars.valSVVersion >= versionNo
    End Function

    ''' <summary>
    ''' Reads a number from text with a dot or a comma as decimal separator, like Val. Nothing gives 0.
    ''' </summary>
    Public Function valFromString(valStr As Object) As Double
        If valStr Is Nothing OrElse IsDBNull(valStr) Then Return 0
        Return Val(Replace(Trim(CStr(valStr)), ",", "."))
    End Function

    ''' <summary>
    ''' The number in the text rounded to noDecimals places and written with a dot.
    ''' </summary>
    Public Function valFromStringAsString(valStr As Object, noDecimals As Integer) As String
        Return Math.Round(valFromString(valStr), noDecimals).ToString(CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Fills the variables of a formula: $LX$, $LY$, $LZ$ with width, depth and height of the area
    ''' idCA of cabinet cabID, $PLX$, $PLY$, $PLZ$ with the lengths of part partID of that cabinet.
    ''' Numbers are written with a dot, the rest of the text stays as it is.
    ''' </summary>
    Public Function replaceVarInString(inStr As String, idCA As Integer, cabID As Integer, Optional partID As Integer = -1) As String
        If inStr Is Nothing OrElse Not inStr.Contains("$") Then Return inStr
        If cabID < 0 Or cabID >= globalVars.cabParameterList.Count Then Return inStr
        Dim cab As cabParameter = globalVars.cabParameterList(cabID)
        Dim outStr As String = inStr
        Dim area As cabArea = cab.cabAreaList.Find(Function(a) a.idCAprop = idCA)
        If area IsNot Nothing Then
            outStr = Replace(outStr, "$LX$", numStr(area.widthprop), 1, -1, CompareMethod.Text)
            outStr = Replace(outStr, "$LY$", numStr(area.depthprop), 1, -1, CompareMethod.Text)
            outStr = Replace(outStr, "$LZ$", numStr(area.heightprop), 1, -1, CompareMethod.Text)
        End If
        If partID >= 0 And partID < cab.cabPartList.Count Then
            Dim part As cabParts = cab.cabPartList(partID)
            outStr = Replace(outStr, "$PLX$", numStr(part.lengthXprop), 1, -1, CompareMethod.Text)
            outStr = Replace(outStr, "$PLY$", numStr(part.lengthYprop), 1, -1, CompareMethod.Text)
            outStr = Replace(outStr, "$PLZ$", numStr(part.lengthZprop), 1, -1, CompareMethod.Text)
        End If
        Return outStr
    End Function

    Private Function numStr(v As Double) As String
        Return v.ToString(CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Keeps letters, digits, "_" and "-" so the text can serve as a layer or file name.
    ''' </summary>
    Public Function removeSpecialCharacters(inStr As String) As String
        If inStr Is Nothing Then Return ""
        Dim sb As New System.Text.StringBuilder
        For Each c As Char In inStr
            If Char.IsLetterOrDigit(c) Or c = "_"c Or c = "-"c Then sb.Append(c)
        Next
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Millimetres to inch text for dimensions, e.g. "25.4" gives 1".
    ''' </summary>
    Public Function convertMMToInch(mmStr As String) As String
        Return Math.Round(valFromString(mmStr) / 25.4, 3).ToString(CultureInfo.InvariantCulture) & """"
    End Function

    ''' <summary>
    ''' Inch text (the " sign may follow) to millimetres written with a dot.
    ''' </summary>
    Public Function convertInchToMM(inchStr As String) As String
        If inchStr Is Nothing OrElse inchStr.Trim = "" Then Return inchStr
        Return Math.Round(valFromString(Replace(inchStr, """", "")) * 25.4, 4).ToString(CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Turns a vertex of the active cabinet about the cabinet's Z angle, around the cabinet origin,
    ''' into its place along the wall.
    ''' </summary>
    Public Function rotateVertexToMiddleWall(vertexIn As vec3DTC) As vec3DTC
        Dim cab As cabParameter = globalVars.cabParameterList(globalVars.cabParameterActive)
        Return rotateVertexZ(vertexIn, cab.cabAngleZprop, New vec3DTC(0, 0, 0))
    End Function

    ''' <summary>
    ''' Connection areas whose start lies within this distance (the inner gap of the active cabinet)
    ''' of an existing one count as the same place (changeVarsUI.cabParameterList_cabConnectionAreas_Add).
    ''' </summary>
    Public Function calcWidthTolerance() As Double
        Return Math.Max(globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop, 0)
    End Function

End Module
