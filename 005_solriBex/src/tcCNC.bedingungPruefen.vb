' Evaluates a list of textual comparison conditions and combines them with AND or OR into 1
' (passed) or 0 (not passed). Each condition is split at its operator, and in most branches both
' sides are evaluated through cabMath.solveEquation. The results are then compared numerically via
' Val, or as case-insensitive text when a side begins with a double quote. The operator tests run
' in a fixed order so that two-character operators are found before their one-character prefixes.
Option Strict Off
Option Explicit On

Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports devDept.Graphics
Imports Microsoft.Win32
Imports devDept.Geometry
Imports TelteDex.modList
Imports devDept.Eyeshot.Control
Imports devDept.Serialization
Imports System.Math
Imports Newtonsoft.Json
Imports RestSharp
Imports RestSharp.Serializers.Json
Imports DevComponents.DotNetBar

Partial Module tcCNC

    ''' <summary>
    ''' boolBedOr = 1 selects OR mode and any other value selects AND mode. A Nothing or empty
    ''' array, and an OR list in which no condition holds, both reach End Function and return the
    ''' Integer default 0.
    ''' </summary>
    Public Function bedingungPruefen(strBed() As String, boolBedOr As Integer) As Integer
        If strBed IsNot Nothing Then
            If strBed.Length > 0 Then

                Dim strBed1 As String, strBed2 As String
                Dim boolBedTemp As Integer

                ' Prüfe, ob Bedingungen erfüllt sind.
                For i As Integer = 0 To strBed.Length - 1

                    ' Reset for each condition so a result from the previous entry cannot carry
                    ' over. An entry with no recognized operator stays 0 and therefore fails.
                    boolBedTemp = 0

                    ' Einzelne Vergleichsbereiche zerlegen
                    If InStr(1, strBed(i), ">=", CompareMethod.Binary) > 0 Then
                        ' The left side ends before the first ">" and the right side starts after
                        ' the first "=". For example, "a+1>=5" gives "a+1" and "5". Testing ">="
                        ' before ">" keeps the "=" out of the right operand.
                        strBed1 = cabMath.solveEquation(Mid(strBed(i), 1, InStr(1, strBed(i), ">", CompareMethod.Binary) - 1))
                        strBed2 = cabMath.solveEquation(Mid(strBed(i), InStr(1, strBed(i), "=", CompareMethod.Binary) + 1))
                        ' Commas become dots because Val only reads "." as a decimal separator, so
                        ' "2,5" becomes 2.5. Text that Val cannot read as a number counts as 0.
                        If Val(Replace(strBed1, ",", ".")) >= Val(Replace(strBed2, ",", ".")) Then boolBedTemp = 1
                    ElseIf InStr(1, strBed(i), "<=", CompareMethod.Binary) > 0 Then
                        strBed1 = cabMath.solveEquation(Mid(strBed(i), 1, InStr(1, strBed(i), "<", CompareMethod.Binary) - 1))
                        strBed2 = cabMath.solveEquation(Mid(strBed(i), InStr(1, strBed(i), "=", CompareMethod.Binary) + 1))
                        If Val(Replace(strBed1, ",", ".")) <= Val(Replace(strBed2, ",", ".")) Then boolBedTemp = 1
                    ElseIf InStr(1, strBed(i), "<>", CompareMethod.Binary) > 0 Then
                        strBed1 = cabMath.solveEquation(Mid(strBed(i), 1, InStr(1, strBed(i), "<", CompareMethod.Binary) - 1))
                        strBed2 = cabMath.solveEquation(Mid(strBed(i), InStr(1, strBed(i), ">", CompareMethod.Binary) + 1))
                        ' A leading double quote on either side switches to case-insensitive text
                        ' comparison. Quotes are removed from both sides, and "=" characters from
                        ' the left side only.
                        If strBed1.TrimStart.StartsWith(Chr(34)) Or strBed2.TrimStart.StartsWith(Chr(34)) Then
                            ' Strings
                            strBed1 = Replace(strBed1.Trim, Chr(34), "")
                            strBed1 = Replace(strBed1.Trim, "=", "")

                            strBed2 = Replace(strBed2.Trim, Chr(34), "")
                            If strBed1.Trim.ToUpper <> strBed2.Trim.ToUpper Then boolBedTemp = 1
                        Else
                            If Val(Replace(strBed1, ",", ".")) <> Val(Replace(strBed2, ",", ".")) Then boolBedTemp = 1
                        End If
                    ElseIf InStr(1, strBed(i), "<", CompareMethod.Binary) > 0 Then
                        ' Reached only when neither "<=" nor "<>" is present, so the single "<" is
                        ' the operator.
                        strBed1 = cabMath.solveEquation(Mid(strBed(i), 1, InStr(1, strBed(i), "<", CompareMethod.Binary) - 1))
                        strBed2 = cabMath.solveEquation(Mid(strBed(i), InStr(1, strBed(i), "<", CompareMethod.Binary) + 1))
                        If Val(Replace(strBed1, ",", ".")) < Val(Replace(strBed2, ",", ".")) Then boolBedTemp = 1
                    ElseIf InStr(1, strBed(i), ">", CompareMethod.Binary) > 0 Then
                        strBed1 = cabMath.solveEquation(Mid(strBed(i), 1, InStr(1, strBed(i), ">", CompareMethod.Binary) - 1))
                        strBed2 = cabMath.solveEquation(Mid(strBed(i), InStr(1, strBed(i), ">", CompareMethod.Binary) + 1))
                        If Val(Replace(strBed1, ",", ".")) > Val(Replace(strBed2, ",", ".")) Then boolBedTemp = 1
                    ElseIf (InStr(1, strBed(i), "=" & Chr(34), CompareMethod.Binary) > 0 Or InStr(1, strBed(i), "= " & Chr(34), CompareMethod.Binary) > 0) And cabMath.checkVersionOK(202234) Then
                        ' Strings-Vergleich in der Syntax "=" = "Test" (ab März 2023), ansonsten Fehlermeldung aufgrund "=" Zeichen in Ausgabe des Strings. Abfrage "= ""ist Relikt, da vormalig Leerzeichen zwischen "=" und """ erlaubt waren, was nun nicht mehr möglich ist, da möglicher Sonderfall "=""" also als ="" gelesen wird, aber z.B. ="X" die Umsetzung erschwert.
                        strBed(i) = Replace(strBed(i), "= " & Chr(34), "=" & Chr(34))
                        ' strBed(i) has just been rewritten inside the caller's array. The split
                        ' happens at the first =" with the quote kept on the right side, so
                        ' X="abc" gives X and "abc". Unlike the other branches, these sides are
                        ' not passed through solveEquation.
                        strBed1 = Mid(strBed(i), 1, InStr(1, strBed(i), "=" & Chr(34), CompareMethod.Binary) - 1)
                        strBed2 = Mid(strBed(i), InStr(1, strBed(i), "=" & Chr(34), CompareMethod.Binary) + 1)
                        If strBed1.TrimStart.StartsWith(Chr(34)) Or strBed2.TrimStart.StartsWith(Chr(34)) Then
                            ' Strings
                            strBed1 = Replace(strBed1.Trim, Chr(34), "")
                            strBed1 = Replace(strBed1.Trim, "=", "")

                            strBed2 = Replace(strBed2.Trim, Chr(34), "")
                            ' Trimming and upper-casing make "Abc" and " ABC" compare equal.
                            If strBed1.Trim.ToUpper = strBed2.Trim.ToUpper Then boolBedTemp = 1
                        Else
                            If Val(Replace(strBed1, ",", ".")) = Val(Replace(strBed2, ",", ".")) Then boolBedTemp = 1
                        End If
                    ElseIf InStr(1, strBed(i), "=", CompareMethod.Binary) > 0 Then
                        ' Reached for an "=" that is not directly followed by a quote, or for any
                        ' "=" when checkVersionOK(202234) is false. The split happens at the first
                        ' "=", and both sides are evaluated.
                        strBed1 = cabMath.solveEquation(Mid(strBed(i), 1, InStr(1, strBed(i), "=", CompareMethod.Binary) - 1))
                        strBed2 = cabMath.solveEquation(Mid(strBed(i), InStr(1, strBed(i), "=", CompareMethod.Binary) + 1))
                        If strBed1.TrimStart.StartsWith(Chr(34)) Or strBed2.TrimStart.StartsWith(Chr(34)) Then
                            ' Strings
                            strBed1 = Replace(strBed1.Trim, Chr(34), "")
                            strBed1 = Replace(strBed1.Trim, "=", "")

                            strBed2 = Replace(strBed2.Trim, Chr(34), "")
                            If strBed1.Trim.ToUpper = strBed2.Trim.ToUpper Then boolBedTemp = 1
                        Else
                            ' Numeric equality uses the same comma-to-dot conversion as the other
                            ' numeric comparisons, so "1,0" and "1" compare equal.
                            If Val(Replace(strBed1, ",", ".")) = Val(Replace(strBed2, ",", ".")) Then boolBedTemp = 1
                        End If
                    End If

                    ' Bewertung: Bedingung unerfüllt bei UND-Abfrage: Return 0, erfüllt bei boolBedOr: Return 1
                    If boolBedTemp = 0 And boolBedOr <> 1 Then Return 0 ' Bei UND-Abfrage führt eine unerfüllte Bedingung zu NOT PASSED
                    If boolBedTemp = 1 And boolBedOr = 1 Then Return 1 ' Bei ODER-Abfrage reicht eine zutrifftende Bedingung für PASSED

                Next

                If boolBedOr <> 1 Then Return 1 ' Bei UND-Abfrage kann PASSED nur erfüllt werden, wenn alle Bedingungen erfüllt sind, bei ODER-Abfrage reicht eine Bedingung.

            End If
        End If

    End Function

End Module
