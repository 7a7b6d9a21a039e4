' Encodes a part's machining features as a 32-character string of '0' and '1' flags, one per
' index. It may return early: an empty string while startPelraTo is set, or idTimerStr joined to
' partListArray(36) when slot 32 or 33 names an .MPR file and idTimerStr is longer than five
' characters. An INI setting can cut the result to the flag at index 6.
Imports System.Drawing.Imaging
Imports devDept.Geometry
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Translators
Imports devDept.Eyeshot.Control
Imports devDept.Graphics
Imports System.Security.Permissions
Imports System.Runtime.InteropServices
Imports Newtonsoft.Json
Imports RestSharp
Imports System.Xml.Serialization
Imports System.Security.AccessControl
Imports System.Media
Imports DevComponents.DotNetBar
Imports System.Net.NetworkInformation
Imports System.Security.Cryptography
Imports System.Net.Mail
Imports DevComponents.DotNetBar.Metro.Colors
Imports DevComponents.DotNetBar.Metro
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports ccNcadRemote
Imports Microsoft.Win32

Partial Public Class TelteDex2017
    Inherits DevComponents.DotNetBar.Metro.MetroForm


    Function generateHHOSBitmuster(ByVal cabPart As cabParts) As String
        If startPelraTo = True Then
            Return ""
        End If
        ' Slot 33 is tested only when slot 32 is set but its .MPR test fails, so a null slot 32
        ' skips both checks.
        If cabPart.partListArray(32) IsNot Nothing Then
            If cabPart.partListArray(32).ToUpper.Contains(".MPR") And idTimerStr.Length > 5 Then
                Return idTimerStr & "_" & cabPart.partListArray(36)
            ElseIf cabPart.partListArray(33) IsNot Nothing Then
                If cabPart.partListArray(33).ToUpper.Contains(".MPR") And idTimerStr.Length > 5 Then
                    Return idTimerStr & "_" & cabPart.partListArray(36)
                End If
            End If
        End If
        Dim bitMuster(31) As String
        Dim bitMusterString = ""

        ' Every index starts as '0'; indexes 11 to 31 are never set and stay '0'.
        For k = 0 To bitMuster.Length - 1
            bitMuster(k) = "0"
        Next
        If iniCNCFormat = "True" Then
            bitMuster(0) = "1"
        End If
        ' Indexes 1, 9 and 10 use the same groove test, so they always match.
        If cabPart.partGrooves.Count > 0 Then
            bitMuster(1) = "1"
        End If
        ' Exact equality: a diameter of 35.0 sets the flag, 34.99 does not.
        If cabPart.partDrillings.Where(Function(a) a.drillDiameter = 35.0).ToList.Count > 0 Then
            bitMuster(2) = "1"
        End If
        If cabPart.angleBackprop <> 0.0 Or cabPart.angleFrontprop <> 0.0 Or cabPart.angleLeftprop <> 0.0 Or cabPart.angleRightprop <> 0.0 Then
            bitMuster(3) = "1"
        End If
        ' The face threshold of 1000 splits Clamex drillings between index 4 (below) and index 5
        ' (1000 and up).
        If cabPart.partDrillings.Where(Function(a) a.drillPatternName.ToUpper.Contains("CLAMEX") And a.drillFace < 1000).ToList.Count > 0 Then
            bitMuster(4) = "1"
        End If
        If cabPart.partDrillings.Where(Function(a) a.drillPatternName.ToUpper.Contains("CLAMEX") And a.drillFace >= 1000).ToList.Count > 0 Then
            bitMuster(5) = "1"
        End If
        If cabPart.partDrillings.Where(Function(a) a.drillPatternName.ToUpper.Contains("CLAMEX") = False And a.drillPatternName.ToUpper.Contains("ROWOFHOLE") = False And a.drillFace < 1000).ToList.Count > 0 Then
            bitMuster(6) = "1"
        End If
        If cabPart.partNonRectangular = 1 Then
            bitMuster(7) = "1"
        End If
        If cabPart.partCutouts.Count > 0 Then
            bitMuster(8) = "1"
        End If
        If cabPart.partGrooves.Count > 0 Then
            bitMuster(9) = "1"
        End If
        If cabPart.partGrooves.Count > 0 Then
            bitMuster(10) = "1"
        End If

        bitMusterString = ""
        ' Example: grooves plus a 35.0 drilling with iniCNCFormat "True" gives 11100000011
        ' followed by 21 zeros.
        For k As Integer = 0 To 31
            bitMusterString = bitMusterString & bitMuster(k)
        Next

        ' When this is "1", the whole result becomes one character, "0" or "1".
        If INI.Lesen("Partlist", "BitmusterHDrillOnly", iniTelteDex) = "1" Then
            bitMusterString = bitMuster(6)
        End If

        Return bitMusterString
    End Function

End Class
