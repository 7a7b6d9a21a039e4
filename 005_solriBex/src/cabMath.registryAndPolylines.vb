' Helpers shared across the cabinet module: string settings stored under one registry subkey in
' both the current-user and local-machine hives, plane geometry on vec3DTC points, packing files
' into a System.IO.Packaging archive, finding which neighbouring part of the active cabinet a
' drill hole lands in, and evaluating formula strings. The geometry covers the circle centre
' through three points, the angle of a point around a centre, a winding test, and vertex rotation
' of closed polylines. The rotation helpers keep a polyline closed by rewriting its last vertex as
' a copy of its new first one. Most failures are swallowed or become sentinel numbers.
Imports System.IO
Imports System.IO.Compression
Imports System.Data

Partial Module cabMath
#Region "readRegistry"
    ''' <summary>
    ''' Merges the two hives, and the current-user value wins unless it is Nothing. Both reads run
    ''' before the comparison, so a missing value is seeded with expectedString in each hive that
    ''' can be opened, even when the other hive already holds a value.
    ''' </summary>
    Public Function readRegistry(keyName As String, Optional expectedString As String = "") As String

        Dim objectStringLocalUser As String = readRegistryCurrentUser(keyName:=keyName, expectedString:=expectedString)
        Dim objectStringLocalMachine As String = readRegistryLocalMachine(keyName:=keyName, expectedString:=expectedString)

        ' Equal values, including both being Nothing, take the first branch. VB string equality
        ' also treats Nothing and "" as equal, so that pair returns the user's Nothing.
        If objectStringLocalUser = objectStringLocalMachine Then
            Return objectStringLocalUser
        ElseIf objectStringLocalUser Is Nothing Then
            Return objectStringLocalMachine
        Else
            Return objectStringLocalUser
        End If

    End Function

    ''' <summary>
    ''' Writes the same string to both hives. Each write fails silently on its own, so one hive can
    ''' end up updated while the other is not, for example when the local-machine key cannot be
    ''' opened for writing.
    ''' </summary>
    Public Sub writeRegistry(keyName As String, writeString As String)

        writeRegistryCurrentUser(keyName:=keyName, writeString:=writeString)
        writeRegistryLocalMachine(keyName:=keyName, writeString:=writeString)

    End Sub

    ''' <summary>
    ''' Returns Nothing whenever anything in the Try throws. That includes the subkey being absent,
    ''' because OpenSubKey then returns Nothing and GetValue is called on it.
    ''' </summary>
    Public Function readRegistryCurrentUser(keyName As String, expectedString As String) As String
        Try
            Using regKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\TelteDex20XX", True)
                ' "Nixi" marks a missing value. On that first read expectedString is stored and
                ' returned.
                Dim objectString As String = regKey.GetValue(keyName, "Nixi")
                ' A stored value that is literally "Nixi" cannot be told apart from a missing one,
                ' so it is overwritten with expectedString.
                If objectString = "Nixi" Then
                    regKey.CreateSubKey(keyName)
                    ' The value is written into the opened subkey itself under the name keyName,
                    ' next to the created subkey of that name.
                    regKey.SetValue(keyName, expectedString)
                    objectString = expectedString
                End If
                Return objectString
            End Using
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Unlike the read, the passed string is stored whether or not a value already exists. Errors
    ''' are ignored and nothing is reported back.
    ''' </summary>
    Public Sub writeRegistryCurrentUser(keyName As String, writeString As String)
        Try
            Dim objectString As String
            Using regKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\TelteDex20XX", True)
                objectString = regKey.GetValue(keyName, "Nixi")
                If objectString = "Nixi" Then
                    regKey.CreateSubKey(keyName)
                End If
                regKey.SetValue(keyName, writeString)
            End Using
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same logic as readRegistryCurrentUser against HKEY_LOCAL_MACHINE. Opening for write there
    ''' can be refused, and then the function yields Nothing, which readRegistry treats as "no
    ''' machine value".
    ''' </summary>
    Public Function readRegistryLocalMachine(keyName As String, expectedString As String) As String
        Try
            Using regKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\TelteDex20XX", True)
                Dim objectString As String = regKey.GetValue(keyName, "Nixi")
                If objectString = "Nixi" Then
                    regKey.CreateSubKey(keyName)
                    regKey.SetValue(keyName, expectedString)
                    objectString = expectedString
                End If
                Return objectString
            End Using
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Mirrors writeRegistryCurrentUser for HKEY_LOCAL_MACHINE. Any failure is swallowed.
    ''' </summary>
    Public Sub writeRegistryLocalMachine(keyName As String, writeString As String)
        Try
            Dim objectString As String
            Using regKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\TelteDex20XX", True)
                objectString = regKey.GetValue(keyName, "Nixi")
                If objectString = "Nixi" Then
                    regKey.CreateSubKey(keyName)
                End If
                regKey.SetValue(keyName, writeString)
            End Using
        Catch ex As Exception
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Finds the centre of the circle through three points by intersecting the perpendicular
    ''' bisectors of P1P2 and P2P3. Each bisector comes from pSenkrechte as slope (x) and intercept
    ''' (y). Example: (0,1),(1,0),(0,-1) give the lines y=x and y=-x, so x=(0-0)/(1-(-1))=0 and y=0,
    ''' the centre (0,0).
    ''' </summary>
    Public Function calcMPfrom3Points(pp1 As vec3DTC, pp2 As vec3DTC, pp3 As vec3DTC) As vec3DTC
        Dim circlePointNext As New vec3DTC
        Dim tmpPoint1 As New vec3DTC
        Dim tmpPoint2 As New vec3DTC
        tmpPoint1 = New vec3DTC
        tmpPoint2 = New vec3DTC

        ' A bisector of two points with the same y is vertical and has no slope. The branches
        ' below avoid calling pSenkrechte for such a pair and use the midpoint x directly.
        If (pp1.y <> pp2.y) Then
            'mittelpunkte für P1 nach P2
            tmpPoint1 = pSenkrechte(pp1, pp2)
            If (pp2.y <> pp3.y) Then
                'mittelpunkte für P2 nach P3
                tmpPoint2 = pSenkrechte(pp2, pp3)
                ' Intersection of y=m1·x+b1 and y=m2·x+b2: x=(b2-b1)/(m1-m2).
                If (tmpPoint1.x = tmpPoint2.x) Then
                    circlePointNext.x = tmpPoint2.y - tmpPoint1.y
                Else
                    circlePointNext.x = (tmpPoint2.y - tmpPoint1.y) / (tmpPoint1.x - tmpPoint2.x)
                End If
                circlePointNext.y = (tmpPoint2.x * circlePointNext.x) + tmpPoint2.y
            Else
                ' P2P3 is horizontal, so its bisector is the vertical line x=(x2+x3)/2, and y is
                ' read off the P1P2 bisector.
                circlePointNext.x = (pp2.x + pp3.x) / 2
                circlePointNext.y = (tmpPoint1.x * ((pp2.x + pp3.x) / 2)) + tmpPoint1.y
            End If
        Else
            'mittelpunkte für P1 nach P2
            tmpPoint1.x = (pp1.x + pp2.x) / 2
            ' If all three points share one y, neither branch assigns anything and the freshly
            ' constructed vec3DTC is returned.
            If (pp2.y <> pp3.y) Then
                'mittelpunkte für P2 nach P3
                tmpPoint2 = pSenkrechte(pp2, pp3)
                circlePointNext.x = tmpPoint1.x
                circlePointNext.y = (tmpPoint2.x * tmpPoint1.x) + tmpPoint2.y
            End If
        End If
        calcMPfrom3Points = circlePointNext
    End Function

    ''' <summary>
    ''' Returns the perpendicular bisector of P1P2 as a line packed into a vec3DTC: x holds the
    ''' slope -(dx/dy) and y the intercept, taken through the midpoint. Callers must ensure pp1.y
    ''' and pp2.y differ. Example: (0,1),(1,0) give slope 1 and intercept 0.5-1·0.5=0.
    ''' </summary>
    Private Function pSenkrechte(pp1 As vec3DTC, pp2 As vec3DTC) As vec3DTC
        pSenkrechte = New vec3DTC
        pSenkrechte.x = -(pp2.x - pp1.x) / (pp2.y - pp1.y)
        pSenkrechte.y = (((pp1.y + pp2.y) / 2) - (pSenkrechte.x * ((pp1.x + pp2.x) / 2)))
    End Function

    ''' <summary>
    ''' Angle of point cp around centre mp, counted from +x anticlockwise in radians before
    ''' calcRadToDeg converts it. Coordinates are rounded to 2 decimals first, so points within
    ''' rounding distance count as level or plumb. Example: centre (0,0) and point (-1,1) give
    ''' atan(-1/1)=-π/4, which becomes π-π/4=3π/4.
    ''' </summary>
    Public Function calcAngleOnCircle(mp As vec3DTC, cp As vec3DTC) As Double
        Dim tmpRadAngle As Double
        Dim mpX = Math.Round(mp.x, 2)
        Dim mpY = Math.Round(mp.y, 2)
        Dim cpX = Math.Round(cp.x, 2)
        Dim cpY = Math.Round(cp.y, 2)
        Dim deltaX As Double = mpX - cpX
        Dim deltaY As Double = mpY - cpY
        ' The point lies straight above the centre (π/2) or below it (3π/2). When both deltas are
        ' zero the else branch gives 3π/2.
        If (deltaX = 0) Then
            If (mpY < cpY) Then
                tmpRadAngle = Math.PI / 2
            Else
                tmpRadAngle = (Math.PI / 2) + Math.PI
            End If

        ElseIf (deltaY = 0) Then
            If (mpX < cpX) Then
                tmpRadAngle = 0
            Else
                tmpRadAngle = Math.PI
            End If
        Else
            ' Atan only covers -π/2..π/2, so the sign of the result and whether the point lies
            ' below the centre select the quadrant. Example: centre (0,0) and point (-1,-1) give
            ' atan(1)=π/4, and since mpY>cpY the angle becomes π+π/4=5π/4.
            tmpRadAngle = Math.Atan(deltaY / deltaX)
            If (tmpRadAngle < 0) And (mpY > cpY) Then
                tmpRadAngle = (2 * Math.PI) + tmpRadAngle
            ElseIf (tmpRadAngle > 0) And (mpY > cpY) Then
                tmpRadAngle = Math.PI + tmpRadAngle
            ElseIf (tmpRadAngle < 0) Then
                tmpRadAngle = Math.PI + tmpRadAngle
            End If
        End If
        ' Rounding to 3 decimals in radians happens before conversion, so the output steps in
        ' units of 0.001 rad.
        Return calcRadToDeg(Math.Round(tmpRadAngle, 3))
    End Function

    Public Function ToBase64(ByVal sText As String) As String
        ' Encoding.Default makes the byte sequence, and so the Base64 text, depend on the
        ' runtime's default encoding for characters outside ASCII.
        Return System.Convert.ToBase64String(System.Text.Encoding.Default.GetBytes(sText))
    End Function

    ''' <summary>
    ''' Adds one file as a part of the package. The name is cleaned only for the part URI, while the
    ''' content is still read from the original path in fileToAdd. Any failure, such as an
    ''' unreadable file or a part name that already exists, ends in a topmost message box instead of
    ''' an exception.
    ''' </summary>
    Public Sub AddToArchive(zip As System.IO.Packaging.Package, fileToAdd As String)
        Try
            'Remove Sonderzeichen und Leerzeichen
            Dim fileTemp As String = fileToAdd.Replace(" ", "_")
            fileTemp = fileTemp.Replace(",", "_")
            fileTemp = fileTemp.Replace("ä", "ae")
            fileTemp = fileTemp.Replace("Ä", "Ae")
            fileTemp = fileTemp.Replace("ö", "oe")
            fileTemp = fileTemp.Replace("Ö", "Oe")
            fileTemp = fileTemp.Replace("ü", "ue")
            fileTemp = fileTemp.Replace("Ü", "Ue")
            fileTemp = fileTemp.Replace("ß", "ss")
            'Path der Datei im Archiv
            Dim zipUri As String = "/" & System.IO.Path.GetFileName(fileTemp)
            Dim partUri As New Uri(zipUri, UriKind.Relative)
            Dim contentType As String = System.Net.Mime.MediaTypeNames.Application.Zip
            'Datei hinzufügen
            Dim pkgPart As System.IO.Packaging.PackagePart = zip.CreatePart(partUri, contentType, System.IO.Packaging.CompressionOption.Normal)

            Dim bites As Byte() = File.ReadAllBytes(fileToAdd)
            pkgPart.GetStream().Write(bites, 0, bites.Length)
        Catch ex As Exception
            ' The temporary TopMost owner keeps the message above other windows. It is disposed
            ' right after the box closes.
            Using ownerForm As New Form With {.TopMost = True}
                MessageBox.Show(ownerForm, fileToAdd & " :Kann nicht komprimiert werden!", "")
            End Using
        End Try
    End Sub

    ''' <summary>
    ''' Rotates a closed polyline in place by one vertex, so that the second vertex becomes the
    ''' first. Field values are copied between the existing objects rather than the objects being
    ''' reordered. Example: [A,B,C,A] becomes [B,C,A,B]. Only x, y, r, type, edgeName and
    ''' edgePosition move, and the list must not be empty.
    ''' </summary>
    Public Function rotateVerticesInPolylineCCW(polyIN As List(Of vec3DTC)) As List(Of vec3DTC)

        Dim varPX As Double
        Dim varPY As Double
        Dim varPR As Double
        Dim varPType As Double
        Dim varEdgeName As String
        Dim varEdgePosition As String

        varPX = polyIN(0).x
        varPY = polyIN(0).y
        varPR = polyIN(0).r
        varPType = polyIN(0).type
        varEdgeName = polyIN(0).edgeName
        varEdgePosition = polyIN(0).edgePosition

        ' Shifts every vertex except the closing duplicate one slot towards the front.
        For i = 0 To polyIN.Count - 3
            polyIN(i).x = polyIN(i + 1).x
            polyIN(i).y = polyIN(i + 1).y
            polyIN(i).r = polyIN(i + 1).r
            polyIN(i).type = polyIN(i + 1).type
            polyIN(i).edgeName = polyIN(i + 1).edgeName
            polyIN(i).edgePosition = polyIN(i + 1).edgePosition
        Next
        polyIN(polyIN.Count - 2).x = varPX
        polyIN(polyIN.Count - 2).y = varPY
        polyIN(polyIN.Count - 2).r = varPR
        polyIN(polyIN.Count - 2).type = varPType
        polyIN(polyIN.Count - 2).edgeName = varEdgeName
        polyIN(polyIN.Count - 2).edgePosition = varEdgePosition

        ' Re-closes the polyline by copying the new first vertex into the last slot.
        polyIN(polyIN.Count - 1).x = polyIN(0).x
        polyIN(polyIN.Count - 1).y = polyIN(0).y
        polyIN(polyIN.Count - 1).r = polyIN(0).r
        polyIN(polyIN.Count - 1).type = polyIN(0).type
        polyIN(polyIN.Count - 1).edgeName = polyIN(0).edgeName
        polyIN(polyIN.Count - 1).edgePosition = polyIN(0).edgePosition

        Return polyIN
    End Function

    ''' <summary>
    ''' The reverse of rotateVerticesInPolylineCCW, done in place by copying fields. Example:
    ''' [A,B,C,A] goes through [A,B,B,C] and [A,A,B,C] to [C,A,B,C], so the old next-to-last vertex
    ''' leads. The value saved from the last slot is the closing copy of the old first vertex.
    ''' </summary>
    Public Function rotateVerticesInPolylineCW(polyIN As List(Of vec3DTC)) As List(Of vec3DTC)

        Dim varPX As Double
        Dim varPY As Double
        Dim varPR As Double
        Dim varPType As Double
        Dim varEdgeName As String
        Dim varEdgePosition As String

        varPX = polyIN(polyIN.Count - 1).x
        varPY = polyIN(polyIN.Count - 1).y
        varPR = polyIN(polyIN.Count - 1).r
        varPType = polyIN(polyIN.Count - 1).type
        varEdgeName = polyIN(polyIN.Count - 1).edgeName
        varEdgePosition = polyIN(polyIN.Count - 1).edgePosition

        ' Runs from the end downwards so that each slot is read before it is overwritten.
        For i = polyIN.Count - 1 To 2 Step -1
            polyIN(i).x = polyIN(i - 1).x
            polyIN(i).y = polyIN(i - 1).y
            polyIN(i).r = polyIN(i - 1).r
            polyIN(i).type = polyIN(i - 1).type
            polyIN(i).edgeName = polyIN(i - 1).edgeName
            polyIN(i).edgePosition = polyIN(i - 1).edgePosition
        Next

        polyIN(1).x = varPX
        polyIN(1).y = varPY
        polyIN(1).r = varPR
        polyIN(1).type = varPType
        polyIN(1).edgeName = varEdgeName
        polyIN(1).edgePosition = varEdgePosition

        polyIN(0).x = polyIN(polyIN.Count - 1).x
        polyIN(0).y = polyIN(polyIN.Count - 1).y
        polyIN(0).r = polyIN(polyIN.Count - 1).r
        polyIN(0).type = polyIN(polyIN.Count - 1).type
        polyIN(0).edgeName = polyIN(polyIN.Count - 1).edgeName
        polyIN(0).edgePosition = polyIN(polyIN.Count - 1).edgePosition

        Return polyIN
    End Function

    ''' <summary>
    ''' Sums the turn at each interior vertex as the 2D cross product of consecutive edges, scaled
    ''' by sqrt(|a|²+|b|²), and a positive total means counter-clockwise. There is no wrap-around
    ''' past the last point. With 3 or fewer points it returns False. Example: square
    ''' (0,0),(1,0),(1,1),(0,1),(0,0) gives three turns of 1/√2 each, so True.
    ''' </summary>
    Public Function polygonIsCCW(p1 As List(Of vec3DTC)) As Boolean
        Dim crossProduct As Double
        Dim vectorLength As Double
        Dim result As Double = 0
        If (p1.Count > 3) Then
            For i = 0 To p1.Count - 3
                Dim point0 = p1.Item(i)
                Dim p10 = p1.Item(i + 1)
                Dim p2 = p1.Item(i + 2)
                Dim a = New vec3DTC(p10.x - point0.x, p10.y - point0.y, 0)
                Dim b = New vec3DTC(p2.x - p10.x, p2.y - p10.y, 0)
                crossProduct = a.x * b.y - a.y * b.x
                ' This is zero only when three consecutive points coincide. The sum then becomes
                ' NaN, and the test below yields False.
                vectorLength = Math.Sqrt(a.x * a.x + a.y * a.y + (b.x * b.x + b.y * b.y))
                result += crossProduct / vectorLength
            Next
            If (result > 0) Then
                polygonIsCCW = True
            Else
                polygonIsCCW = False
            End If
        End If
    End Function
    ''' <summary>
    ''' Returns the index in the active cabinet's part list of the first part bordering the area
    ''' whose box strictly contains the hole, or -1. A hit on the left part overrides a hit on the
    ''' right one. Top and bottom parts are tested only while nothing has matched. A hole exactly on
    ''' a part edge is not a hit.
    ''' </summary>
    Public Function findIDPartHitByHole(cabAreaIn As cabArea, bohrPosX As Double, bohrPosZ As Double) As Integer
        Dim ID As Integer = -1
        If (cabAreaIn.idRightprop.Count > 0) Then
            Dim xposPartMin As Double = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).posXprop
            Dim xposPartMax As Double = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).posXprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).lengthXprop
            Dim zposPartMin As Double = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).posZprop
            Dim zposPartMax As Double = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).posZprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).lengthZprop
            ' For cabinets turned by 270 or 90 about Z, the horizontal hole position is compared
            ' against the part's Y extent. At 270 that extent is shifted by roomDepth1. At 90 it
            ' is mirrored to run from -posY to -posY+lengthY, for example posY -500 and lengthY 19
            ' give 500..519.
            If (cabParameterList(cabParameterActive).cabAngleZprop = 270) Then
                xposPartMin = roomDepth1 + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).posYprop
                xposPartMax = roomDepth1 + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).posYprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).lengthYprop
            ElseIf (cabParameterList(cabParameterActive).cabAngleZprop = 90) Then
                xposPartMin = (-1) * cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).posYprop
                xposPartMax = (-1) * (cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).posYprop - cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).lengthYprop)
            End If
            If ((bohrPosX > xposPartMin) And (bohrPosX < xposPartMax) And (bohrPosZ > zposPartMin) And (bohrPosZ < zposPartMax)) Then
                ID = cabAreaIn.idRightprop(0)
            End If
        End If
        If (cabAreaIn.idLeftprop.Count > 0) Then
            ' Only the left neighbour is also checked for a non-negative index before its part is
            ' looked up.
            If ((cabAreaIn.idLeftprop.Count > 0) And (cabAreaIn.idLeftprop(0) >= 0)) Then
                Dim xposPartMin As Double = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).posXprop
                Dim xposPartMax As Double = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).posXprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).lengthXprop
                Dim zposPartMin As Double = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).posZprop
                Dim zposPartMax As Double = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).posZprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).lengthZprop
                If (cabParameterList(cabParameterActive).cabAngleZprop = 270) Then
                    xposPartMin = roomDepth1 + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).posYprop
                    xposPartMax = roomDepth1 + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).posYprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).lengthYprop
                ElseIf (cabParameterList(cabParameterActive).cabAngleZprop = 90) Then
                    xposPartMin = (-1) * cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).posYprop
                    xposPartMax = (-1) * (cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).posYprop - cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).lengthYprop)
                End If
                If ((bohrPosX > xposPartMin) And (bohrPosX < xposPartMax) And (bohrPosZ > zposPartMin) And (bohrPosZ < zposPartMax)) Then
                    ID = cabAreaIn.idLeftprop(0)
                End If
            End If
        End If
        If (cabAreaIn.idTopprop.Count > 0) And (ID = -1) Then
            Dim xposPartMin As Double = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idTopprop(0)).posXprop
            Dim xposPartMax As Double = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idTopprop(0)).posXprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idTopprop(0)).lengthXprop
            Dim zposPartMin As Double = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idTopprop(0)).posZprop
            Dim zposPartMax As Double = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idTopprop(0)).posZprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idTopprop(0)).lengthZprop
            If (cabParameterList(cabParameterActive).cabAngleZprop = 270) Then
                xposPartMin = roomDepth1 + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idTopprop(0)).posYprop
                xposPartMax = roomDepth1 + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idTopprop(0)).posYprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idTopprop(0)).lengthYprop
            ElseIf (cabParameterList(cabParameterActive).cabAngleZprop = 90) Then
                xposPartMin = (-1) * cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idTopprop(0)).posYprop
                xposPartMax = (-1) * (cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idTopprop(0)).posYprop - cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idTopprop(0)).lengthYprop)
            End If
            If ((bohrPosX > xposPartMin) And (bohrPosX < xposPartMax) And (bohrPosZ > zposPartMin) And (bohrPosZ < zposPartMax)) Then
                ID = cabAreaIn.idTopprop(0)
            End If
        End If
        If (cabAreaIn.idBottomprop.Count > 0) And (ID = -1) Then
            Dim xposPartMin As Double = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBottomprop(0)).posXprop
            Dim xposPartMax As Double = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBottomprop(0)).posXprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBottomprop(0)).lengthXprop
            Dim zposPartMin As Double = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBottomprop(0)).posZprop
            Dim zposPartMax As Double = cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBottomprop(0)).posZprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBottomprop(0)).lengthZprop
            If (cabParameterList(cabParameterActive).cabAngleZprop = 270) Then
                xposPartMin = roomDepth1 + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBottomprop(0)).posYprop
                xposPartMax = roomDepth1 + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBottomprop(0)).posYprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBottomprop(0)).lengthYprop
            ElseIf (cabParameterList(cabParameterActive).cabAngleZprop = 90) Then
                xposPartMin = (-1) * cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBottomprop(0)).posYprop
                xposPartMax = (-1) * (cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBottomprop(0)).posYprop - cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBottomprop(0)).lengthYprop)
            End If
            If ((bohrPosX > xposPartMin) And (bohrPosX < xposPartMax) And (bohrPosZ > zposPartMin) And (bohrPosZ < zposPartMax)) Then
                ID = cabAreaIn.idBottomprop(0)
            End If
        End If


        Return ID
    End Function

    ''' <summary>
    ''' A 0.5 standing alone in a hole formula, which stands for half a length; the 0.5 inside
    ''' another number such as 10.5 does not match.
    ''' </summary>
    Public ReadOnly standaloneHalf As New System.Text.RegularExpressions.Regex("(?<![\d.])0\.5(?!\d)")

    ''' <summary>
    ''' Evaluates a formula string with DataTable.Compute after substituting "$" variables for the
    ''' active cabinet, dropping a leading "=" and turning commas into dots. Failures come back as
    ''' sentinel numbers instead of exceptions: -9999.9999 for an exception or an empty expression,
    ''' -9999.9998 for a non-empty one yielding DBNull, and -99991 or -99992 for a true or false
    ''' comparison. Example: "=10,5*2" becomes "10.5*2" and returns 21.
    ''' </summary>
    Public Function solveEquation(equationStr As String) As Double
        If (equationStr Is Nothing) Then
            Return 0.0
        End If
        If (equationStr.Trim() = "0") Then
            Return 0.0
        End If
        If (equationStr.Contains("$")) Then
            equationStr = replaceVarInString(equationStr, 0, cabParameterActive, 0)
        End If
        Dim result As Object
        Dim ausdruck As String = equationStr
        If ausdruck.StartsWith("=") Then
            ausdruck = Mid$(ausdruck, 2)
        ElseIf ausdruck Is Nothing Then    '##### für LEER --> 0
            ausdruck = ""
        End If
        ' Komma durch Punkt ersetzen, FALLS vorhanden
        ausdruck = Replace(ausdruck, ",", ".")
        ' VB's Replace returns Nothing for an empty input, so an empty expression is turned back
        ' into "" here.
        If ausdruck Is Nothing Then    '##### für LEER --> 0
            ausdruck = ""
        End If
        Try
            Dim dummyDataTable As DataTable = New DataTable
            result = dummyDataTable.Compute(ausdruck, Nothing)
        Catch ex As Exception
            Return -9999.9999
        End Try
        If TypeOf result Is DBNull Then
            If ausdruck <> "" Then
                result = -9999.9998
            Else
                result = -9999.9999
            End If
        Else
            ' Comparison formulas such as "2>1" evaluate to Boolean, and these are mapped to
            ' distinct codes rather than to 1 or 0.
            If (result = True) And (TypeOf result Is Boolean) Then
                result = -99991
            ElseIf (result = False) And (TypeOf result Is Boolean) Then
                result = -99992
            End If
        End If
        ' ToString uses the current culture, which may write a decimal comma. That comma is turned
        ' back into a dot because Val only reads a dot, so 10.5 printed as "10,5" still yields
        ' 10.5.
        solveEquation = Val(Replace(result.ToString, ",", "."))
    End Function
End Module
