' Imports semicolon-separated fitting catalogues into the module's shared drawer and hinge lists,
' each entry with its drilling holes. Both importers walk the file with one line of look-ahead. A
' header line opens a new entry: its first column is longer than one character, it has more than
' six columns and column 6 holds a positive value. The lines after it with a single-character
' first column are read as that entry's holes, until the next header or the end of the file. Each
' importer may first clear its list and finishes by calling saveHardware and then loadHardware.
Imports System.IO
Imports System.Web


Imports System.Data.Odbc
Imports MySql.Data.MySqlClient
Imports MySql

Imports devDept.CommonControls
Imports devDept.CommonControls.Styles
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports devDept.Geometry
Imports devDept.Graphics
Imports devDept.Serialization

Imports System.Drawing.Drawing2D
Imports System.Drawing.Text

Imports System.Drawing.Imaging
Imports devDept.Eyeshot.Environment
Imports devDept.Eyeshot.Labels
Imports devDept.Eyeshot.Control
Imports devDept.Eyeshot.Rendering
Imports System.Math
Imports System.Runtime.Remoting.Channels


Imports IxMilia.Dxf
Imports IxMilia.Dxf.Blocks
Imports IxMilia.Dxf.Collections
Imports IxMilia.Dxf.Entities
Imports IxMilia.Dxf.Header
Imports IxMilia.Dxf.Objects
Imports IxMilia.Dxf.Tables

Partial Module allImports

    ''' <summary>
    ''' Turns each qualifying header row into a cncDrawers entry with drawerMake 2 and appends the
    ''' following hole rows to that entry's drawerHoles. Header rows are indexed up to column 13 and
    ''' hole rows up to column 5, so rows with fewer columns than that cannot be read.
    ''' </summary>
    Public Sub importDrawerHettich(ByVal fileName As String)
        Dim textFileReader As System.IO.StreamReader
        Dim autoColumns() As String
        Dim autoLine As String
        Dim checkString As String = ";"

        If File.Exists(fileName) Then
            ' Asks whether existing fittings should be deleted. Answering No keeps the current
            ' entries and appends the imported ones, so importing the same file twice lists its
            ' drawers twice.
            If MessageBox.Show(New Form With {.TopMost = True}, "Vorhandene Beschläge löschen?", "", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                cabCNCDrawersList.Clear()
            End If
            textFileReader = New System.IO.StreamReader(fileName)

            Dim spStr As String = ";"
            ' Trim also turns the Nothing that ReadLine returns at end of file into an empty
            ' string, which the loop test below depends on.
            autoLine = Trim(textFileReader.ReadLine)
            autoColumns = Split(autoLine, spStr)
            Dim readlineCount As Integer = 0
            Dim additionalString As String = ""
            ' The loop ends only on an empty line at end of stream. A blank line earlier in the
            ' file just fails the header test and is skipped by the Else branches.
            While Not (autoLine = "" And textFileReader.EndOfStream)
                If autoColumns(0).Length > 1 And autoColumns.Length > 6 Then
                    If valFromString(autoColumns(6)) > 0 Then
                        additionalString = ""
                        ' The family name gets a suffix for each of columns 10, 12 and 13 that is
                        ' neither "0" nor empty, plus the inner-drawer label when column 8 is set.
                        ' For example, "K1" with column 10 = "30", column 12 = "A", column 13 =
                        ' "0" and column 8 = "0" becomes "K1_30 kg_A".
                        If autoColumns(10) <> "0" And autoColumns(10) <> "" Then
                            additionalString = additionalString + "_" + autoColumns(10) + " kg"
                        End If
                        If autoColumns(12) <> "0" And autoColumns(12) <> "" Then
                            additionalString = additionalString + "_" + autoColumns(12)
                        End If
                        If autoColumns(13) <> "0" And autoColumns(13) <> "" Then
                            additionalString = additionalString + "_" + autoColumns(13)
                        End If
                        If autoColumns(8) <> "0" And autoColumns(8) <> "" Then
                            additionalString = additionalString + "_" + useLanguage.ButtonItem8_Innenschubkasten
                        End If
                        ' The name is wrapped in semicolons on both sides so that only a whole
                        ' name matches, not a name that merely contains it.
                        If InStr(checkString, ";" + autoColumns(0) + additionalString + ";") = 0 Then
                            checkString = checkString + autoColumns(0) + additionalString + ";"
                        End If

                        ' Every later assignment goes through Last, so it fills the entry just
                        ' added here.
                        cabCNCDrawersList.Add(New cncDrawers)
                        cabCNCDrawersList.Last.drawerMake = 2
                        cabCNCDrawersList.Last.drawerFamilyName = autoColumns(0) + additionalString
                        cabCNCDrawersList.Last.drawerName = autoColumns(1)
                        cabCNCDrawersList.Last.drawerPrice = CStr(0)
                        cabCNCDrawersList.Last.drawerMinHeight = valFromString(autoColumns(6))
                        cabCNCDrawersList.Last.drawerMinDepth = valFromString(autoColumns(7))
                        ' Only an exact "0" in column 8 gives type 1. Any other value, including
                        ' an empty column, gives type 2.
                        If autoColumns(8) = "0" Then
                            cabCNCDrawersList.Last.drawerType = 1
                        Else
                            cabCNCDrawersList.Last.drawerType = 2
                        End If
                        cabCNCDrawersList.Last.drawerNameSelect = autoColumns(1)

                        ' Column 3 is stored as its raw text here and parsed as a number for the
                        ' back height. If it parses to zero, the minimum height from column 6 is
                        ' used instead.
                        cabCNCDrawersList.Last.drawerSystemHeight = autoColumns(3)
                        cabCNCDrawersList.Last.drawerDistToSideBackSystemDrawer = valFromString(autoColumns(2))
                        cabCNCDrawersList.Last.drawerHeightBackSystemDrawer = valFromString(autoColumns(3))
                        If cabCNCDrawersList.Last.drawerHeightBackSystemDrawer = 0 Then
                            cabCNCDrawersList.Last.drawerHeightBackSystemDrawer = valFromString(autoColumns(6))
                        End If
                        cabCNCDrawersList.Last.drawerDistToSideBottomSystemDrawer = valFromString(autoColumns(4))
                        cabCNCDrawersList.Last.drawerLengthBottomSystemDrawer = valFromString(autoColumns(5))
                        cabCNCDrawersList.Last.drawerLoadCapacity = ""
                        cabCNCDrawersList.Last.drawerColor = ""
                        cabCNCDrawersList.Last.drawerOpenClose = ""
                        cabCNCDrawersList.Last.drawerFixture = ""
                        cabCNCDrawersList.Last.drawerWizzardString = ""
                        ' The line read here is the first candidate hole row. The inner loop
                        ' leaves the first line that is not a hole row in autoLine, and the outer
                        ' loop then tests that line as a header without reading again, so the next
                        ' drawer is not skipped.
                        autoLine = Trim(textFileReader.ReadLine)
                        autoColumns = Split(autoLine, spStr)
                        readlineCount = readlineCount + 1

                        ' Collects rows until end of file or a row whose first column is longer
                        ' than one character, meaning the next header.
                        While Not ((autoLine = "" And textFileReader.EndOfStream) Or autoColumns(0).Length > 1)
                            '--------------------------------------------------------
                            If autoColumns(0) = "1" Or autoColumns(0) = "2" Or autoColumns(0) = "3" Or autoColumns(0) = "4" Then
                                ' Hole row layout: column 1 to 3 give X, Y and Z, column 4 the
                                ' diameter and column 5 the depth. Type 1 drills along -X with
                                ' reference 0. Types 2, 3 and 4 drill along -Y with references 1,
                                ' 3 and 4. Other single-character rows are passed over.
                                cabCNCDrawersList.Last.drawerHoles.Add(New cncHoles)
                                cabCNCDrawersList.Last.drawerHoles.Last.holeDepth = valFromString(autoColumns(5))
                                cabCNCDrawersList.Last.drawerHoles.Last.holeDiameter = valFromString(autoColumns(4))
                                If autoColumns(0) = "1" Then
                                    cabCNCDrawersList.Last.drawerHoles.Last.holeReferenceID = 0
                                    cabCNCDrawersList.Last.drawerHoles.Last.holeDirection = New vec3DTC(-1, 0, 0)
                                ElseIf autoColumns(0) = "2" Then
                                    cabCNCDrawersList.Last.drawerHoles.Last.holeReferenceID = 1
                                    cabCNCDrawersList.Last.drawerHoles.Last.holeDirection = New vec3DTC(0, -1, 0)
                                ElseIf autoColumns(0) = "3" Then
                                    cabCNCDrawersList.Last.drawerHoles.Last.holeReferenceID = 3
                                    cabCNCDrawersList.Last.drawerHoles.Last.holeDirection = New vec3DTC(0, -1, 0)
                                    ' For type 3 the Y value is forced to zero before it is parsed
                                    ' below.
                                    autoColumns(2) = "0"
                                ElseIf autoColumns(0) = "4" Then
                                    cabCNCDrawersList.Last.drawerHoles.Last.holeReferenceID = 4
                                    cabCNCDrawersList.Last.drawerHoles.Last.holeDirection = New vec3DTC(0, -1, 0)
                                End If

                                ' Drawer hole references are shifted by 20. For example, the row
                                ' "3;10;55;20;5;12" gives reference 23, position (10, 0, 20),
                                ' diameter 5 and depth 12.
                                cabCNCDrawersList.Last.drawerHoles.Last.holeReferenceID = cabCNCDrawersList.Last.drawerHoles.Last.holeReferenceID + 20
                                cabCNCDrawersList.Last.drawerHoles.Last.holePosX = valFromString(autoColumns(1))
                                cabCNCDrawersList.Last.drawerHoles.Last.holePosY = valFromString(autoColumns(2))
                                cabCNCDrawersList.Last.drawerHoles.Last.holePosZ = valFromString(autoColumns(3))
                            Else
                                Dim colorPart As String = autoLine
                            End If
                            autoLine = Trim(textFileReader.ReadLine)
                            autoColumns = Split(autoLine, spStr)
                            readlineCount = readlineCount + 1
                        End While

                    Else
                        ' A row that looks like a header but has no positive column 6 is dropped.
                        ' Its hole rows then fail the header test one by one and are skipped too.
                        autoLine = Trim(textFileReader.ReadLine)
                        autoColumns = Split(autoLine, spStr)
                        readlineCount = readlineCount + 1
                    End If
                Else
                    autoLine = Trim(textFileReader.ReadLine)
                    autoColumns = Split(autoLine, spStr)
                    readlineCount = readlineCount + 1
                End If
            End While
            ' The reader is disposed only on this normal path. The save runs before the reload, so
            ' the imported entries are already passed to saveHardware when loadHardware is called.
            textFileReader.Dispose()
            textFileReader = Nothing
            saveHardware()
            loadHardware()
        End If
    End Sub


    ''' <summary>
    ''' Same read-ahead scheme as the drawer import, but it builds cncHinges entries from column 0
    ''' (family) and column 1 (name). Only hole types 1 and 2 are accepted, and hinge hole
    ''' references are not shifted by 20.
    ''' </summary>
    Public Sub importHingesHettich(ByVal fileName As String)
        Dim textFileReader As System.IO.StreamReader
        Dim autoColumns() As String
        Dim autoLine As String
        Dim innenTuerChKey As String = "Einschlagend"
        Dim außenTuerChKey As String = "Mittelseite"
        Dim checkString As String = ";"

        If File.Exists(fileName) Then
            If MessageBox.Show(New Form With {.TopMost = True}, "Vorhandene Beschläge löschen?", "", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                cabCNCHingesList.Clear()
            End If
            textFileReader = New System.IO.StreamReader(fileName)
            autoLine = Trim(textFileReader.ReadLine)
            autoColumns = Split(autoLine, ";")
            Dim readlineCount As Integer = 0
            While Not (autoLine = "" And textFileReader.EndOfStream)
                If autoColumns(0).Length > 1 And autoColumns.Length > 6 Then
                    If valFromString(autoColumns(6)) > 0 Then
                        If InStr(checkString, ";" + autoColumns(0) + ";") = 0 Then
                            checkString = checkString + autoColumns(0) + ";"
                        End If
                        cabCNCHingesList.Add(New cncHinges)
                        cabCNCHingesList.Last.hingeFamilyName = autoColumns(0)
                        cabCNCHingesList.Last.hingeName = autoColumns(1)
                        cabCNCHingesList.Last.hingePrice = CStr(0)
                        ' The door kind in column 3 must match exactly: "Einschlagend" gives
                        ' hingeType 3, "Mittelseite" gives 2, and any other text gives 1.
                        If autoColumns(3) = innenTuerChKey Then
                            cabCNCHingesList.Last.hingeType = 3
                        ElseIf autoColumns(3) = außenTuerChKey Then
                            cabCNCHingesList.Last.hingeType = 2
                        Else
                            cabCNCHingesList.Last.hingeType = 1
                        End If
                        ' Both clearances start at zero because the catalogue rows carry no values
                        ' for them.
                        cabCNCHingesList.Last.hingeDistCollision = 0
                        cabCNCHingesList.Last.hingeDistForInternalDrawer = 0
                        autoLine = Trim(textFileReader.ReadLine)
                        autoColumns = Split(autoLine, ";")
                        readlineCount = readlineCount + 1
                        ' Stops at end of file or at the next header, leaving that header in
                        ' autoLine for the outer loop to process.
                        While Not ((autoLine = "" And textFileReader.EndOfStream) Or autoColumns(0).Length > 1)
                            '--------------------------------------------------------
                            If autoColumns(0) = "1" Or autoColumns(0) = "2" Then
                                ' Type 1 drills along -X with reference 0 and type 2 along -Y with
                                ' reference 1. The columns are laid out as in the drawer holes.
                                cabCNCHingesList.Last.hingeHoles.Add(New cncHoles)
                                cabCNCHingesList.Last.hingeHoles.Last.holeDepth = valFromString(autoColumns(5))
                                cabCNCHingesList.Last.hingeHoles.Last.holeDiameter = valFromString(autoColumns(4))
                                If autoColumns(0) = "1" Then
                                    cabCNCHingesList.Last.hingeHoles.Last.holeReferenceID = 0
                                    cabCNCHingesList.Last.hingeHoles.Last.holeDirection = New vec3DTC(-1, 0, 0)
                                ElseIf autoColumns(0) = "2" Then
                                    cabCNCHingesList.Last.hingeHoles.Last.holeReferenceID = 1
                                    cabCNCHingesList.Last.hingeHoles.Last.holeDirection = New vec3DTC(0, -1, 0)
                                End If
                                cabCNCHingesList.Last.hingeHoles.Last.holePosX = valFromString(autoColumns(1))
                                cabCNCHingesList.Last.hingeHoles.Last.holePosY = valFromString(autoColumns(2))
                                cabCNCHingesList.Last.hingeHoles.Last.holePosZ = valFromString(autoColumns(3))
                            Else

                                Dim colorPart As String = autoLine
                            End If
                            autoLine = Trim(textFileReader.ReadLine)
                            autoColumns = Split(autoLine, ";")
                            readlineCount = readlineCount + 1
                        End While

                    Else
                        autoLine = Trim(textFileReader.ReadLine)
                        autoColumns = Split(autoLine, ";")
                        readlineCount = readlineCount + 1
                    End If
                Else
                    autoLine = Trim(textFileReader.ReadLine)
                    autoColumns = Split(autoLine, ";")
                    readlineCount = readlineCount + 1
                End If
            End While
            textFileReader.Dispose()
            textFileReader = Nothing
            ' The reload is called only after saveHardware has received the updated hinge list.
            saveHardware()
            loadHardware()
        End If
    End Sub

    ''' <summary>
    ''' Holds the geometry and placement of one field; only type is set by the constructor, and
    ''' every other member keeps its default until assigned.
    ''' </summary>
    Private Class fieldAPP
        Public Sub New(ByVal INType As Integer)
            type = INType
        End Sub
        Public type As Integer
        Public level As Integer
        ''' <summary>
        ''' Axis-aligned extents, with width, height and depth beside them and a flag per dimension
        ''' marking it as fixed.
        ''' </summary>
        Public XMin As Double
        Public XMax As Double
        Public YMin As Double
        Public YMax As Double
        Public ZMin As Double
        Public ZMax As Double
        Public width As Double
        Public height As Double
        Public depth As Double
        Public widthFixed As Boolean
        Public heightFixed As Boolean
        Public depthFixed As Boolean
        ''' <summary>
        ''' Divider count, orientation and division text describe how the field is split.
        ''' </summary>
        Public dividerCount As Integer
        Public dividerOrientation As String
        Public dividerDivision As String
        Public position As String
        ''' <summary>
        ''' Row, column and CI locate the field within its position text.
        ''' </summary>
        Public positionRow As Integer
        Public positionColumn As Integer
        Public positionCI As Integer

        ''' <summary>
        ''' Placement, name and quantity of a front, indexed like the field position.
        ''' </summary>
        Public frontPosition As String
        Public frontPositionRow As Integer
        Public frontPositionColumn As Integer
        Public frontPositionCI As Integer
        Public frontName As String
        Public frontQuantity As Integer

        ''' <summary>
        ''' Placement, name and quantity of an interior part, indexed the same way.
        ''' </summary>
        Public interiorPosition As String
        Public interiorPositionRow As Integer
        Public interiorPositionColumn As Integer
        Public interiorPositionCI As Integer
        Public interiorName As String
        Public interiorQuantity As Integer
    End Class

    Public Sub BXFLadenNeu(ByVal DatName As String)

    End Sub
End Module
