' Imports a line-based cabinet description file into the current project. The project is reset and
' a starting cabinet is calculated, then the file is read one line at a time and each line's
' prefix picks a handler. field:Root blocks size and place cabinets in cabParameterList, while
' field:Main and field:Inner blocks record rectangles, positions and divider settings in a local
' list of fieldAPP entries. Item blocks turn the active entry's data into cabAreaParameter records
' in cabAreaParameterBackupList, matched by areaIDString. Handlers share the active field index,
' cabParameterActive, divideInnerCheck, posIndexT and linecontentPrev, so a root field must
' precede the items that use it.
Imports System.IO
Imports devDept.Graphics
Imports devDept.Geometry
Imports devDept.Eyeshot
Imports devDept.Serialization
Imports System.Math

Imports devDept.Eyeshot.Translators
Imports devDept.Eyeshot.Entities
Imports S = devDept.Eyeshot.Entities

Partial Module allImports
    ''' <summary>
    ''' Every handler below runs its own inner read loop and gives control back on the line that
    ''' ended it. The outer loop's next read then overwrites that line, so linecontentPrev carries
    ''' it forward where a handler must be recognised from it. When Dir finds no matching file,
    ''' nothing is reset, read or drawn.
    ''' </summary>
    Public Sub importT3DG(ByVal fileName As String)
        Dim filePath As String = fileName
        Dim linecontentPrev As String
        Dim lineContent As String
        Dim stringArray() As String
        ' Starts at 1, so position strings stay whole until a mainCount line of 1 or less sets it
        ' to 0; the next mainCount line always sets it back to 1 first.
        Dim posIndexT As Integer = 1
        Dim lineCount As Integer
        ' Holds the last root field's main count minus one. While it is 0, areas, fronts and
        ' interiors go to the root area "1" instead of "1_" plus their position. Structural
        ' divider blocks in inner fields also change it.
        Dim divideInnerCheck As Integer
        ' Loop counter shared by the front and interior For loops further down; VB names ignore
        ' case, so count there is this variable.
        Dim Count As Integer
        Dim bottomLeftX As String = "bottomLeftX"
        Dim bottomLeftY As String = "bottomLeftY"
        Dim topRightX As String = "topRightX"
        Dim topRightY As String = "topRightY"
        Dim strdepth As String = "depth:"
        Dim strwidth As String = "width:"
        Dim strCount As String = "mainCount:"
        Dim strposition As String = "position:"
        Dim strName As String = "name:"
        Dim strFrontQuantity As String = "quantity:"
        Dim strDividerCount As String = "dividerCount:"
        Dim strdividerOrientation As String = "dividerOrientation:"
        Dim strdividerDivision As String = "dividerDivision:"
        Dim strDivisionStructural As String = "Structural"
        Dim strDivisionAccessory As String = "Accessory"
        Dim strDivisionHorizontal As String = "Horizontal"
        Dim strDivisionVertical As String = "Vertical"
        Dim strInnerDivider As String = "item:InnerDivider"
        Dim strInnerFront As String = "item:InnerFront"
        Dim strInnerMiddle As String = "item:InnerMiddle"
        Dim strRootFront As String = "item:RootFrontCover"
        Dim strField As String = "field"
        Dim strFieldRoot As String = "field:Root"
        Dim strFieldMain As String = "field:Main"
        Dim strFieldInner As String = "field:Inner"

        ' One entry per field block, in file order, constructed with 0 for Root, 1 for Main and 2
        ' for Inner. Entries are never removed; fieldParameterActive picks the one that most
        ' handlers read and write.
        Dim fieldParameter As New List(Of fieldAPP)
        Dim fieldParameterActive As Integer
        ' Gains one value per Main field: the active cabinet's height minus that field's top edge.
        Dim heightCumulate As New List(Of Double)
        Dim StrFrontDoubleWood As String = "DoorItem::DoubleWood"
        Dim strFrontLeftWood As String = "DoorItem::LeftWood"
        Dim strFrontRightWood As String = "DoorItem::RightWood"
        Dim strFrontLeftWoodPlain As String = "DoorItem::LeftWoodPlain"
        Dim strFrontRightWoodPlain As String = "DoorItem::RightWoodPlain"
        Dim strFrontDoubleWoodPlain As String = "DoorItem::DoubleWoodPlain"
        Dim strFrontStacked As String = "OuterDrawerItem::Stacked"
        Dim strFrontSingleTop As String = "ShutterItem::SingleTop"
        Dim strFrontSingleBottom As String = "ShutterItem::SingleBottom"
        Dim strInteriorStacked As String = "InnerDrawerItem::StackedWithSlot"
        Dim strInteriorRod As String = "hanger_item::metal"
        Dim strInteriorShelfBody As String = "CarcassItem::Construction"
        Dim strInteriorShelfWood As String = "ShelfItem::Wood"
        Dim strInteriorShelfGlas As String = "ShelfItem::Glas"


        If Dir(fileName.ToString, FileAttribute.Normal) <> "" Then
            newProject()
            ' Emptied before reading so that areas from an earlier import cannot match the
            ' areaIDString lookups below.
            cabAreaParameterBackupList.Clear()
            With TelteDex2017
                ' startCalcCabinet runs on these fixed text box values to build the starting
                ' cabinet; later root fields pass the same text boxes, plus TextBoxItem9 through
                ' Val, to addCabinetParameters.
                .TextBoxItem1.Text = 1000
                .TextBoxItem2.Text = 1000
                .TextBoxItem3.Text = 100
                .startCalcCabinet()
                cabParameterList(cabParameterActive).cabDetailMS = 1
            End With
            fieldParameterActive = 0
            lineCount = 0
            Dim DetailReader As New StreamReader(filePath)
            ' The Finally block disposes the reader even if a handler throws, for example on an
            ' index past the end of fieldParameter. The drawing calls after End Try are then
            ' skipped because the exception keeps propagating.
            Try

            ' Each pass reads one line and gives it to at most one branch. A line that no branch
            ' recognises is dropped.
            Do While DetailReader.EndOfStream = False
                lineContent = readNextLineT3DG(lineCount, DetailReader)

                ' A root front cover block scans forward to the next line starting with
                ' "quantity". Each sliding-door name line met on the way puts a single front(100)
                ' on the root area "1". The divider count and position come from the active field
                ' entry, so a field must already have been read.
                If lineContent.StartsWith(strRootFront) Then
                    Do While DetailReader.EndOfStream = False And lineContent.StartsWith("quantity") = False
                        If lineContent.StartsWith("name:SlidingDoorItem::WoodPlain") Then
                            Dim clabaAreasParameter = New cabAreaParameter
                            clabaAreasParameter.fronts.Add(New cabAreaParameter.front(100))
                            clabaAreasParameter.noHDividerInterior = fieldParameter(fieldParameterActive).dividerCount
                            clabaAreasParameter.cabIDCI = fieldParameter(fieldParameterActive).positionCI
                            clabaAreasParameter.cabIDColumn = fieldParameter(fieldParameterActive).positionColumn
                            clabaAreasParameter.cabIDRow = fieldParameter(fieldParameterActive).positionRow
                            clabaAreasParameter.cabParameterActiveID = cabParameterActive
                            clabaAreasParameter.typeOfTop = 1
                            clabaAreasParameter.areaIDString = "1"
                            ' Areas are matched by areaIDString. When no area has that ID, the
                            ' result of Clone is stored. Otherwise only the fronts of the first
                            ' match are replaced, and its other values stay as they were.
                            Dim queryAreas = cabAreaParameterBackupList.Where(Function(cabinets) cabinets.areaIDString = clabaAreasParameter.areaIDString).ToList
                            If queryAreas.Count = 0 Then
                                cabAreaParameterBackupList.Add(clabaAreasParameter.Clone)
                            Else
                                queryAreas(0).fronts = clabaAreasParameter.fronts
                            End If
                        End If
                        lineContent = readNextLineT3DG(lineCount, DetailReader)
                    Loop

                ElseIf lineContent.StartsWith(strField) Then
                    ' A root field starts a cabinet whose index equals the new field entry's
                    ' index. If the new entry is not the first in fieldParameter,
                    ' addCabinetParameters is called before its values are read. When it is the
                    ' first, the cabinet made by startCalcCabinet is used.
                    If lineContent = strFieldRoot Then
                        fieldParameter.Add(New fieldAPP(0))
                        fieldParameterActive = fieldParameter.Count - 1
                        cabParameterActive = fieldParameterActive
                        If fieldParameterActive > 0 Then
                            addCabinetParameters(TelteDex2017.TextBoxItem1.Text, TelteDex2017.TextBoxItem2.Text, TelteDex2017.TextBoxItem3.Text, 0, 0, False, Val(TelteDex2017.TextBoxItem9.Text))
                        End If
                        ' The test runs before each read, so the field:Root line itself is checked
                        ' first and matches nothing. The loop stops on the first line starting
                        ' with "item", which this block leaves unhandled.
                        Do While DetailReader.EndOfStream = False And lineContent.StartsWith("item") = False
                            If lineContent.StartsWith(bottomLeftX) Then
                                ' Value lines have the form key:number. Mid keeps everything after
                                ' the first colon and Val reads its leading number, so
                                ' bottomLeftX:350 gives 350 and text without a leading number
                                ' gives 0.
                                fieldParameter(fieldParameterActive).XMin = Val(Mid(lineContent, InStr(lineContent, ":") + 1))
                            ElseIf lineContent.StartsWith(bottomLeftY) Then
                                fieldParameter(fieldParameterActive).YMin = Val(Mid(lineContent, InStr(lineContent, ":") + 1))
                            ElseIf lineContent.StartsWith(topRightX) Then
                                fieldParameter(fieldParameterActive).XMax = Val(Mid(lineContent, InStr(lineContent, ":") + 1))
                            ElseIf lineContent.StartsWith(topRightY) Then
                                fieldParameter(fieldParameterActive).YMax = Val(Mid(lineContent, InStr(lineContent, ":") + 1))
                            ElseIf lineContent.StartsWith(strdepth) Then
                                cabParameterList(cabParameterActive).cabParaDepthprop = Val(Mid(lineContent, InStr(lineContent, ":") + 1))
                            ElseIf lineContent.StartsWith(strCount) Then
                                ' The stored vertical divider count is the main count minus one,
                                ' so mainCount:3 gives cabParaNoVDprop 2 and divideInnerCheck 2.
                                cabParameterList(cabParameterActive).cabParaNoVDprop = Val(Mid(lineContent, InStr(lineContent, ":") + 1)) - 1
                                divideInnerCheck = Val(Mid(lineContent, InStr(lineContent, ":") + 1)) - 1
                                posIndexT = 1
                                cabParameterList(cabParameterActive).cabDetailMS = 1
                                cabParameterList(cabParameterActive).cabDivideTop = True
                                cabParameterList(cabParameterActive).cabDivideBottom = True
                                ' mainCount:1 leaves divideInnerCheck at 0, which routes later
                                ' areas to the root "1". Together with 0 or less, it also switches
                                ' off top and bottom division below.
                                If divideInnerCheck <= 0 Then
                                    ' posIndexT stays 0 until the next mainCount line. Position
                                    ' strings read until then lose their first two characters,
                                    ' e.g. "1_2_1" becomes "2_1".
                                    posIndexT = 0
                                    cabParameterList(cabParameterActive).cabDivideTop = False
                                    cabParameterList(cabParameterActive).cabDivideBottom = False
                                End If
                            End If
                            lineContent = readNextLineT3DG(lineCount, DetailReader)
                        Loop
                        ' Width and height are the extent of the root rectangle. The position is
                        ' measured from the first field's bottom-left corner: XMin 1200 against a
                        ' first XMin of 0 gives cabPosXprop 1200, and YMin gives cabPosZprop the
                        ' same way.
                        cabParameterList(cabParameterActive).cabParaWidthprop = fieldParameter(fieldParameterActive).XMax - fieldParameter(fieldParameterActive).XMin
                        cabParameterList(cabParameterActive).cabParaHeightprop = fieldParameter(fieldParameterActive).YMax - fieldParameter(fieldParameterActive).YMin
                        cabParameterList(cabParameterActive).cabPosXprop = fieldParameter(fieldParameterActive).XMin - fieldParameter(0).XMin
                        cabParameterList(cabParameterActive).cabPosZprop = fieldParameter(fieldParameterActive).YMin - fieldParameter(0).YMin
                        ' The outer loop will read past the item line that ended this block, so
                        ' that line is kept for the InnerDivider, InnerFront and InnerMiddle
                        ' branches to match on.
                        linecontentPrev = lineContent
                    ElseIf lineContent = strFieldMain Then
                        fieldParameter.Add(New fieldAPP(1))
                        ' The entry just added becomes the active one.
                        fieldParameterActive = fieldParameter.Count - 1
                        ' Unlike the root and inner loops, this one reads before it tests. It ends
                        ' after taking in a line starting with depthFixed: or itemXXX, and it
                        ' leaves linecontentPrev unchanged.
                        Do While DetailReader.EndOfStream = False And lineContent.StartsWith("itemXXX") = False And lineContent.StartsWith("depthFixed:") = False
                            lineContent = readNextLineT3DG(lineCount, DetailReader)
                            If lineContent.StartsWith(bottomLeftX) Then
                                fieldParameter(fieldParameterActive).XMin = Val(Mid(lineContent, InStr(lineContent, ":") + 1))
                            ElseIf lineContent.StartsWith(bottomLeftY) Then
                                fieldParameter(fieldParameterActive).YMin = Val(Mid(lineContent, InStr(lineContent, ":") + 1))
                            ElseIf lineContent.StartsWith(topRightX) Then
                                fieldParameter(fieldParameterActive).XMax = Val(Mid(lineContent, InStr(lineContent, ":") + 1))
                            ElseIf lineContent.StartsWith(topRightY) Then
                                fieldParameter(fieldParameterActive).YMax = Val(Mid(lineContent, InStr(lineContent, ":") + 1))
                                ' Uses the active cabinet's height as it stands now: height 2000
                                ' with topRightY:1800 adds 200.
                                heightCumulate.Add(cabParameterList(cabParameterActive).cabParaHeightprop - fieldParameter(fieldParameterActive).YMax)
                            ElseIf lineContent.StartsWith(strwidth) Then
                                fieldParameter(fieldParameterActive).width = Val(Mid(lineContent, InStr(lineContent, ":") + 1))
                            End If
                        Loop
                    ElseIf lineContent = strFieldInner Then
                        fieldParameter.Add(New fieldAPP(2))
                        fieldParameterActive = fieldParameter.Count - 1
                        ' Like the root loop, this one checks the current line first and stops on
                        ' the next item line. The dividerDivision line is what writes an area, so
                        ' position, divider count and orientation have to come earlier in the
                        ' block for that area to see them.
                        Do While DetailReader.EndOfStream = False And lineContent.StartsWith("item") = False
                            If lineContent.StartsWith(bottomLeftX) Then
                                fieldParameter(fieldParameterActive).XMin = Val(Mid(lineContent, InStr(lineContent, ":") + 1))
                            ElseIf lineContent.StartsWith(bottomLeftY) Then
                                fieldParameter(fieldParameterActive).YMin = Val(Mid(lineContent, InStr(lineContent, ":") + 1))
                            ElseIf lineContent.StartsWith(topRightX) Then
                                fieldParameter(fieldParameterActive).XMax = Val(Mid(lineContent, InStr(lineContent, ":") + 1))
                            ElseIf lineContent.StartsWith(topRightY) Then
                                fieldParameter(fieldParameterActive).YMax = Val(Mid(lineContent, InStr(lineContent, ":") + 1))
                            ElseIf lineContent.StartsWith(strdepth) Then
                                fieldParameter(fieldParameterActive).depth = Val(Mid(lineContent, InStr(lineContent, ":") + 1))
                            ElseIf lineContent.StartsWith(strposition) Then
                                fieldParameter(fieldParameterActive).position = Mid(lineContent, InStr(lineContent, ":") + 1)
                                If posIndexT = 0 Then
                                    fieldParameter(fieldParameterActive).position = Mid(fieldParameter(fieldParameterActive).position, 3)
                                End If

                            ElseIf lineContent.StartsWith(strDividerCount) Then
                                fieldParameter(fieldParameterActive).dividerCount = Val(Mid(lineContent, InStr(lineContent, ":") + 1))
                            ElseIf lineContent.StartsWith(strdividerOrientation) Then
                                fieldParameter(fieldParameterActive).dividerOrientation = Mid(lineContent, InStr(lineContent, ":") + 1)
                            ElseIf lineContent.StartsWith(strdividerDivision) Then
                                fieldParameter(fieldParameterActive).dividerDivision = Mid(lineContent, InStr(lineContent, ":") + 1)
                                ' Part 0 of the underscore-split position is always the column.
                                stringArray = Split(fieldParameter(fieldParameterActive).position, "_") 'StringArray(1) = Column, StringArray(2)= Column level StringArray(3) = CI
                                fieldParameter(fieldParameterActive).positionColumn = Val(stringArray(0))
                                ' These thresholds use UBound. The row needs at least three parts.
                                ' CI comes from part 2 with four or more parts, and from part 1
                                ' with exactly three. For "2_3_1" that gives column 2, row 3, CI
                                ' 3; for "2_3" it gives column 2, row 0, CI 0.
                                If UBound(stringArray) > 1 Then
                                    fieldParameter(fieldParameterActive).positionRow = Val(stringArray(1))
                                Else
                                    fieldParameter(fieldParameterActive).positionRow = 0
                                End If
                                If UBound(stringArray) > 2 Then
                                    fieldParameter(fieldParameterActive).positionCI = Val(stringArray(2))
                                ElseIf UBound(stringArray) > 1 Then
                                    fieldParameter(fieldParameterActive).positionCI = Val(stringArray(1))
                                Else
                                    fieldParameter(fieldParameterActive).positionCI = 0
                                End If
                                ' A structural division creates or updates a layout area for this
                                ' field.
                                If fieldParameter(fieldParameterActive).dividerDivision = strDivisionStructural Then
                                    Dim clabaAreasParameter As cabAreaParameter
                                    Dim stArray() As String = Split(fieldParameter(fieldParameterActive).position, "_")
                                    clabaAreasParameter = New cabAreaParameter

                                    If fieldParameter(fieldParameterActive).dividerOrientation = strDivisionVertical Then
                                        ' While divideInnerCheck is 0, the vertical divider count
                                        ' goes to the cabinet itself; otherwise it is stored on
                                        ' this area.
                                        If divideInnerCheck = 0 Then
                                            cabParameterList(cabParameterActive).cabParaNoVDprop = fieldParameter(fieldParameterActive).dividerCount
                                        Else
                                            clabaAreasParameter.noVDivider = fieldParameter(fieldParameterActive).dividerCount
                                        End If
                                        clabaAreasParameter.areaWidth = fieldParameter(fieldParameterActive).XMax - fieldParameter(fieldParameterActive).XMin
                                    ElseIf fieldParameter(fieldParameterActive).dividerOrientation = strDivisionHorizontal Then
                                        ' A horizontal divider in a cabinet without vertical
                                        ' dividers, and with an empty position, applies to the
                                        ' whole cabinet. divideInnerCheck then becomes 1, so the
                                        ' ID step below gives this area a "1_" ID instead of the
                                        ' root one.
                                        If cabParameterList(cabParameterActive).cabParaNoVDprop = 0 And fieldParameter(fieldParameterActive).position = "" Then
                                            cabParameterList(cabParameterActive).cabParaNoHDprop = fieldParameter(fieldParameterActive).dividerCount
                                            divideInnerCheck = 1
                                        Else
                                            clabaAreasParameter.noHDivider = fieldParameter(fieldParameterActive).dividerCount
                                            clabaAreasParameter.areaHeight = fieldParameter(fieldParameterActive).YMax - fieldParameter(fieldParameterActive).YMin

                                        End If
                                    End If
                                    ' Whatever the orientation, the area's width and height are
                                    ' taken from the field rectangle.
                                    clabaAreasParameter.areaWidth = fieldParameter(fieldParameterActive).XMax - fieldParameter(fieldParameterActive).XMin
                                    clabaAreasParameter.areaHeight = fieldParameter(fieldParameterActive).YMax - fieldParameter(fieldParameterActive).YMin
                                    clabaAreasParameter.cabIDCI = fieldParameter(fieldParameterActive).positionCI
                                    clabaAreasParameter.cabIDColumn = fieldParameter(fieldParameterActive).positionColumn
                                    clabaAreasParameter.cabIDRow = fieldParameter(fieldParameterActive).positionRow
                                    clabaAreasParameter.cabParameterActiveID = cabParameterActive
                                    clabaAreasParameter.typeOfTop = 1
                                    ' The ID rule works like this. With divideInnerCheck 0 the
                                    ' area is the root "1" at column and level 0. Otherwise it is
                                    ' "1_" plus the position, at a level equal to the number of
                                    ' position parts, so "2_1" gives "1_2_1" at level 2.
                                    If divideInnerCheck = 0 Then
                                        clabaAreasParameter.cabIDColumn = 0
                                        clabaAreasParameter.cabIDLevel = 0
                                        clabaAreasParameter.cabIDSubArea = 0
                                        clabaAreasParameter.areaIDString = "1"
                                        ' After the root area is written, divideInnerCheck becomes
                                        ' the divider count minus one. With two or more dividers,
                                        ' a later structural block therefore gets a "1_" ID; with
                                        ' one divider it stays 0.
                                        divideInnerCheck = (fieldParameter(fieldParameterActive).dividerCount - 1)
                                    ElseIf stringArray.Length = 1 Then
                                        clabaAreasParameter.cabIDLevel = stringArray.Length
                                        clabaAreasParameter.cabIDSubArea = 0
                                        clabaAreasParameter.areaIDString = "1_" & fieldParameter(fieldParameterActive).position
                                    Else
                                        clabaAreasParameter.cabIDLevel = stringArray.Length
                                        clabaAreasParameter.cabIDSubArea = 0
                                        clabaAreasParameter.areaIDString = 1 & "_" & fieldParameter(fieldParameterActive).position
                                    End If
                                    Dim queryAreas = cabAreaParameterBackupList.Where(Function(cabinets) cabinets.areaIDString = clabaAreasParameter.areaIDString).ToList
                                    If queryAreas.Count = 0 Then
                                        cabAreaParameterBackupList.Add(clabaAreasParameter.Clone)
                                    Else
                                        ' An existing root area "1" keeps its fronts unless the
                                        ' new object carries some. For every other ID the fronts
                                        ' are replaced.
                                        If clabaAreasParameter.areaIDString <> "1" Or clabaAreasParameter.fronts.Count > 0 Then queryAreas(0).fronts = clabaAreasParameter.fronts
                                    End If
                                ElseIf fieldParameter(fieldParameterActive).dividerDivision = strDivisionAccessory Then
                                    Dim clabaAreasParameter As cabAreaParameter
                                    clabaAreasParameter = New cabAreaParameter
                                    ' An accessory division records its divider count as interior
                                    ' dividers on the area for this position. It uses the same ID
                                    ' rule as the structural case but does not change
                                    ' divideInnerCheck.
                                    clabaAreasParameter.noHDividerInterior = fieldParameter(fieldParameterActive).dividerCount
                                    clabaAreasParameter.cabIDCI = fieldParameter(fieldParameterActive).positionCI
                                    clabaAreasParameter.cabIDColumn = fieldParameter(fieldParameterActive).positionColumn
                                    clabaAreasParameter.cabIDRow = fieldParameter(fieldParameterActive).positionRow
                                    clabaAreasParameter.cabParameterActiveID = cabParameterActive
                                    clabaAreasParameter.typeOfTop = 1
                                    If divideInnerCheck = 0 Then
                                        clabaAreasParameter.cabIDColumn = 0
                                        clabaAreasParameter.cabIDLevel = 0
                                        clabaAreasParameter.cabIDSubArea = 0
                                        clabaAreasParameter.areaIDString = "1"
                                    ElseIf stringArray.Length = 1 Then
                                        clabaAreasParameter.cabIDLevel = stringArray.Length
                                        clabaAreasParameter.cabIDSubArea = 0
                                        clabaAreasParameter.areaIDString = 1 & "_" & fieldParameter(fieldParameterActive).position
                                    Else
                                        clabaAreasParameter.cabIDLevel = stringArray.Length
                                        clabaAreasParameter.cabIDSubArea = 0
                                        clabaAreasParameter.areaIDString = 1 & "_" & fieldParameter(fieldParameterActive).position
                                    End If
                                    If (stringArray.Length = 1) And (cabParameterList(cabParameterActive).cabParaNoVDprop > 0) Then
                                        ' For a one-part position in a cabinet with vertical
                                        ' dividers, zDiffTop is the negative gap between the
                                        ' field's top and the cabinet height less the partType(1)
                                        ' thickness. Height 2000, thickness 19 and YMax 1700 give
                                        ' -(2000-19-1700) = -281.
                                        clabaAreasParameter.zDiffTop = -(cabParameterList(cabParameterActive).cabParaHeightprop - cabParameterList(cabParameterActive).partType(1).partTypeThicknessGes - fieldParameter(fieldParameterActive).YMax)
                                    End If
                                    Dim queryAreas = cabAreaParameterBackupList.Where(Function(cabinets) cabinets.areaIDString = clabaAreasParameter.areaIDString).ToList
                                    If queryAreas.Count = 0 Then
                                        cabAreaParameterBackupList.Add(clabaAreasParameter.Clone)
                                    Else
                                        queryAreas(0).fronts = clabaAreasParameter.fronts
                                    End If

                                ElseIf fieldParameter(fieldParameterActive).dividerDivision = "" And fieldParameter(fieldParameterActive).XMax - fieldParameter(fieldParameterActive).XMin > 0 And fieldParameter(fieldParameterActive).YMax - fieldParameter(fieldParameterActive).YMin > 0 Then
                                    Dim clabaAreasParameter As cabAreaParameter
                                    clabaAreasParameter = New cabAreaParameter
                                    clabaAreasParameter.typeOfTop = 1
                                    clabaAreasParameter.cabIDLevel = stringArray.Length
                                    clabaAreasParameter.cabIDSubArea = 0
                                    clabaAreasParameter.areaIDString = 1 & "_" & fieldParameter(fieldParameterActive).position
                                    clabaAreasParameter.areaWidth = fieldParameter(fieldParameterActive).XMax - fieldParameter(fieldParameterActive).XMin
                                    clabaAreasParameter.areaHeight = fieldParameter(fieldParameterActive).YMax - fieldParameter(fieldParameterActive).YMin
                                    If (stringArray.Length = 1) And (cabParameterList(cabParameterActive).cabParaNoVDprop > 0) Then
                                        clabaAreasParameter.zDiffTop = -(cabParameterList(cabParameterActive).cabParaHeightprop - cabParameterList(cabParameterActive).partType(1).partTypeThicknessGes - fieldParameter(fieldParameterActive).YMax)
                                    End If
                                    Dim queryAreas = cabAreaParameterBackupList.Where(Function(cabinets) cabinets.areaIDString = clabaAreasParameter.areaIDString).ToList
                                    If queryAreas.Count = 0 Then
                                        cabAreaParameterBackupList.Add(clabaAreasParameter.Clone)
                                    Else
                                        queryAreas(0).fronts = clabaAreasParameter.fronts
                                    End If
                                Else
                                    ' In any other case the active index steps back one. The rest
                                    ' of this block, and the width and height set after the loop,
                                    ' then write to the previous entry, while the new entry stays
                                    ' in the list.
                                    fieldParameterActive = fieldParameterActive - 1
                                End If
                            End If
                            lineContent = readNextLineT3DG(lineCount, DetailReader)
                        Loop
                        ' Derived from the rectangle of whichever entry is active when the block
                        ' ends.
                        fieldParameter(fieldParameterActive).width = fieldParameter(fieldParameterActive).XMax - fieldParameter(fieldParameterActive).XMin
                        fieldParameter(fieldParameterActive).height = fieldParameter(fieldParameterActive).YMax - fieldParameter(fieldParameterActive).YMin
                        linecontentPrev = lineContent
                    End If
                ElseIf linecontentPrev = "item:InnerDividerXXX" Or lineContent = "divider:InnerXXX" Then
                    Do While DetailReader.EndOfStream = False And (lineContent.StartsWith("itemXXX") = False And lineContent.StartsWith("moved:") = False)
                        lineContent = readNextLineT3DG(lineCount, DetailReader)
                        If lineContent.StartsWith("orientation:") Then
                            fieldParameter(fieldParameterActive).dividerOrientation = Mid(lineContent, InStr(lineContent, ":") + 1)
                        ElseIf lineContent.StartsWith("division:") Then
                            fieldParameter(fieldParameterActive).dividerDivision = Mid(lineContent, InStr(lineContent, ":") + 1)
                        End If
                    Loop
                    ' The last area is changed only when it already holds interiors.
                    If fieldParameter(fieldParameterActive).dividerDivision IsNot Nothing Then
                        If (cabAreaParameterBackupList.Count <> 0) Then
                            stringArray = Split(cabAreaParameterBackupList.Last.areaIDString, "_")
                            If cabAreaParameterBackupList.Last.interiors.Count > 0 And fieldParameter(fieldParameterActive).dividerDivision = strDivisionStructural Then
                                If stringArray.Length = 4 Then
                                    stringArray = stringArray
                                Else
                                    ' A structural divider over such an area pushes it one level
                                    ' down unless its ID already has four parts. "_0" is appended,
                                    ' so "1_2" becomes "1_2_0"; the level rises by one, the old CI
                                    ' moves to the row and CI becomes 1.
                                    cabAreaParameterBackupList.Last.areaIDString = cabAreaParameterBackupList.Last.areaIDString & "_0"
                                    cabAreaParameterBackupList.Last.cabIDLevel = cabAreaParameterBackupList.Last.cabIDLevel + 1
                                    cabAreaParameterBackupList.Last.cabIDRow = cabAreaParameterBackupList.Last.cabIDCI
                                    cabAreaParameterBackupList.Last.cabIDCI = 1

                                End If
                            ElseIf cabAreaParameterBackupList.Last.interiors.Count > 0 And fieldParameter(fieldParameterActive).dividerDivision = strDivisionAccessory And stringArray.Length = 2 Then
                                ' An accessory divider on a two-part ID such as "1_2" only sets CI
                                ' to 1.
                                cabAreaParameterBackupList.Last.cabIDCI = 1
                            End If
                        End If
                    End If

                ElseIf linecontentPrev = strInnerDivider Or lineContent = strInnerDivider Then
                    Do While DetailReader.EndOfStream = False And (lineContent.StartsWith("itemXXX") = False And lineContent.StartsWith(strFrontQuantity) = False)
                        lineContent = readNextLineT3DG(lineCount, DetailReader)
                        If lineContent.StartsWith(strposition) Then
                            fieldParameter(fieldParameterActive).frontPosition = Mid(lineContent, InStr(lineContent, ":") + 1)
                            If posIndexT = 0 Then
                                fieldParameter(fieldParameterActive).frontPosition = Mid(fieldParameter(fieldParameterActive).frontPosition, 3)
                            End If
                        ElseIf lineContent.StartsWith(strName) Then
                            fieldParameter(fieldParameterActive).frontName = Mid(lineContent, InStr(lineContent, ":") + 1)
                        ElseIf lineContent.StartsWith(strFrontQuantity) Then
                            fieldParameter(fieldParameterActive).frontQuantity = Val(Mid(lineContent, InStr(lineContent, ":") + 1))
                            ' Nothing is written without a positive quantity and a name. Name and
                            ' position left in the active entry by earlier blocks are reused when
                            ' this block lacks them.
                            If fieldParameter(fieldParameterActive).frontQuantity > 0 And fieldParameter(fieldParameterActive).frontName <> "" Then
                                Dim clabaAreasParameter As cabAreaParameter
                                stringArray = Split(fieldParameter(fieldParameterActive).frontPosition, "_") 'StringArray(1) = Column, StringArray(2)= Column level StringArray(3) = CI
                                fieldParameter(fieldParameterActive).frontPositionColumn = Val(stringArray(0))
                                ' These thresholds count parts, unlike the inner-field parsing.
                                ' Two parts set both row and CI from part 1, and three or more
                                ' take CI from part 2. So "2_3_1" gives column 2, row 3, CI 1, and
                                ' "2_3" gives row 3, CI 3.
                                If stringArray.Length > 1 Then
                                    fieldParameter(fieldParameterActive).frontPositionRow = Val(stringArray(1))
                                Else
                                    fieldParameter(fieldParameterActive).frontPositionRow = 0
                                End If
                                If stringArray.Length > 2 Then
                                    fieldParameter(fieldParameterActive).frontPositionCI = Val(stringArray(2))
                                ElseIf stringArray.Length > 1 Then
                                    fieldParameter(fieldParameterActive).frontPositionCI = Val(stringArray(1))
                                Else
                                    fieldParameter(fieldParameterActive).frontPositionCI = 0
                                End If
                                clabaAreasParameter = New cabAreaParameter
                                If fieldParameter(fieldParameterActive).frontName <> "" Then
                                    clabaAreasParameter.cabIDCI = 0
                                    clabaAreasParameter.typeOfTop = 1
                                    clabaAreasParameter.cabIDColumn = fieldParameter(fieldParameterActive).frontPositionColumn
                                    clabaAreasParameter.cabIDRow = fieldParameter(fieldParameterActive).frontPositionRow
                                    clabaAreasParameter.cabParameterActiveID = cabParameterActive
                                    ' With divideInnerCheck 0 the target is the root area "1";
                                    ' otherwise it is "1_" plus the position, at a level equal to
                                    ' the part count.
                                    If divideInnerCheck = 0 Then
                                        clabaAreasParameter.cabIDColumn = 0
                                        clabaAreasParameter.cabIDLevel = 0
                                        clabaAreasParameter.cabIDSubArea = 0
                                        clabaAreasParameter.areaIDString = "1"
                                    ElseIf stringArray.Length = 1 Then
                                        clabaAreasParameter.cabIDLevel = stringArray.Length
                                        clabaAreasParameter.cabIDSubArea = 0
                                        clabaAreasParameter.areaIDString = "1_" & fieldParameter(fieldParameterActive).frontPosition
                                    Else
                                        clabaAreasParameter.cabIDLevel = stringArray.Length
                                        clabaAreasParameter.cabIDSubArea = 0
                                        clabaAreasParameter.areaIDString = 1 & "_" & fieldParameter(fieldParameterActive).frontPosition

                                    End If
                                End If
                                Dim queryAreas = cabAreaParameterBackupList.Where(Function(cabinets) cabinets.areaIDString = clabaAreasParameter.areaIDString).ToList
                                ' A new area is stored through Clone. For an existing area, the
                                ' divider counts are increased by this object's counts rather than
                                ' replaced. In both cases the local object's counts are zeroed
                                ' afterwards.
                                If queryAreas.Count = 0 Then
                                    cabAreaParameterBackupList.Add(clabaAreasParameter.Clone)
                                    clabaAreasParameter.noHDivider = 0
                                    clabaAreasParameter.noHDividerInterior = 0
                                Else
                                    queryAreas(0).noHDivider = queryAreas(0).noHDivider + clabaAreasParameter.noHDivider
                                    queryAreas(0).noHDividerInterior = queryAreas(0).noHDividerInterior + clabaAreasParameter.noHDividerInterior
                                    clabaAreasParameter.noHDivider = 0
                                    clabaAreasParameter.noHDividerInterior = 0
                                End If
                                ' Carcass construction items end here; wooden and glass shelves do
                                ' further work.
                                If fieldParameter(fieldParameterActive).frontName <> strInteriorShelfBody Then
                                    If fieldParameter(fieldParameterActive).frontName = strInteriorShelfWood Then
                                        ' A wooden shelf keeps reading up to a line starting with
                                        ' innerCount, updating the active entry's rectangle and
                                        ' position, including the two-character trim while
                                        ' posIndexT is 0.
                                        Do While DetailReader.EndOfStream = False And lineContent.StartsWith("innerCount") = False
                                            lineContent = readNextLineT3DG(lineCount, DetailReader)
                                            If lineContent.StartsWith(bottomLeftX) Then
                                                fieldParameter(fieldParameterActive).XMin = Val(Mid(lineContent, InStr(lineContent, ":") + 1))
                                            ElseIf lineContent.StartsWith(bottomLeftY) Then
                                                fieldParameter(fieldParameterActive).YMin = Val(Mid(lineContent, InStr(lineContent, ":") + 1))
                                            ElseIf lineContent.StartsWith(topRightX) Then
                                                fieldParameter(fieldParameterActive).XMax = Val(Mid(lineContent, InStr(lineContent, ":") + 1))
                                            ElseIf lineContent.StartsWith(topRightY) Then
                                                fieldParameter(fieldParameterActive).YMax = Val(Mid(lineContent, InStr(lineContent, ":") + 1))
                                            ElseIf lineContent.StartsWith(strposition) Then
                                                fieldParameter(fieldParameterActive).frontPosition = Mid(lineContent, InStr(lineContent, ":") + 1)
                                                If posIndexT = 0 Then
                                                    fieldParameter(fieldParameterActive).frontPosition = Mid(fieldParameter(fieldParameterActive).frontPosition, 3)
                                                End If

                                            End If
                                        Loop
                                        ' If an "i" area for this position exists, it is renamed
                                        ' with a second "i" and resized; otherwise a new one is
                                        ' added at level 1 with CI 2. Position "2_1" with YMin 400
                                        ' and YMax 1200 first adds "1_2_1i" of height 800. A
                                        ' second wooden shelf there renames it to "1_2_1ii".
                                        Dim queryAreas2 = cabAreaParameterBackupList.Where(Function(cabinets) cabinets.areaIDString = "1_" & fieldParameter(fieldParameterActive).frontPosition & "i").ToList
                                        If queryAreas2.Count > 0 Then
                                            queryAreas2(0).areaIDString = queryAreas2(0).areaIDString & "i"
                                            queryAreas2(0).areaHeight = fieldParameter(fieldParameterActive).YMax - fieldParameter(fieldParameterActive).YMin

                                        Else
                                            cabAreaParameterBackupList.Add(New cabAreaParameter)
                                            cabAreaParameterBackupList.Last.areaIDString = "1_" & fieldParameter(fieldParameterActive).frontPosition & "i"
                                            cabAreaParameterBackupList.Last.cabIDLevel = 1
                                            cabAreaParameterBackupList.Last.cabIDCI = 2
                                            cabAreaParameterBackupList.Last.areaHeight = fieldParameter(fieldParameterActive).YMax - fieldParameter(fieldParameterActive).YMin

                                        End If
                                    ElseIf fieldParameter(fieldParameterActive).frontName = strInteriorShelfGlas Then
                                        ' A glass shelf adds its quantity to the interior divider
                                        ' count of the area just matched.
                                        clabaAreasParameter.noHDividerInterior = fieldParameter(fieldParameterActive).frontQuantity
                                        ' First is certain to find a match, because the lookup
                                        ' above either found this ID or stored a clone with it.
                                        ' Three glass shelves raise the count by 3.
                                        cabAreaParameterBackupList.First(Function(cabinets) cabinets.areaIDString = clabaAreasParameter.areaIDString).noHDividerInterior += fieldParameter(fieldParameterActive).frontQuantity
                                    End If

                                End If
                            End If
                        End If
                    Loop
                    linecontentPrev = lineContent
                ElseIf linecontentPrev = strInnerFront Or lineContent = strInnerFront Then
                    ' When this branch is chosen through linecontentPrev, the outer loop has
                    ' already read the first line after the item line. That line is checked here
                    ' because the loop below reads before it tests.
                    If lineContent.StartsWith(strposition) Then
                        fieldParameter(fieldParameterActive).frontPosition = Mid(lineContent, InStr(lineContent, ":") + 1)
                    End If
                    Do While DetailReader.EndOfStream = False And (lineContent.StartsWith("itemXXX") = False And lineContent.StartsWith(strFrontQuantity) = False)
                        lineContent = readNextLineT3DG(lineCount, DetailReader)
                        If lineContent.StartsWith(strposition) Then
                            ' Positions in this handler are stored whole; the two-character trim
                            ' for posIndexT 0 happens only after column and row are taken.
                            fieldParameter(fieldParameterActive).frontPosition = Mid(lineContent, InStr(lineContent, ":") + 1)
                        ElseIf lineContent.StartsWith(strName) Then
                            fieldParameter(fieldParameterActive).frontName = Mid(lineContent, InStr(lineContent, ":") + 1)
                        ElseIf lineContent.StartsWith(strFrontQuantity) Then
                            fieldParameter(fieldParameterActive).frontQuantity = Val(Mid(lineContent, InStr(lineContent, ":") + 1))
                            If fieldParameter(fieldParameterActive).frontQuantity > 0 And fieldParameter(fieldParameterActive).frontName <> "" Then
                                Dim clabaAreasParameter As cabAreaParameter
                                stringArray = Split(fieldParameter(fieldParameterActive).frontPosition, "_") 'StringArray(1) = Column, StringArray(2)= Column level StringArray(3) = CI
                                fieldParameter(fieldParameterActive).frontPositionColumn = Val(stringArray(0))
                                If stringArray.Length > 1 Then
                                    fieldParameter(fieldParameterActive).frontPositionRow = Val(stringArray(1))
                                Else
                                    fieldParameter(fieldParameterActive).frontPositionRow = 0
                                End If
                                If stringArray.Length > 2 Then
                                    fieldParameter(fieldParameterActive).frontPositionCI = Val(stringArray(2))
                                ElseIf stringArray.Length > 1 Then
                                    fieldParameter(fieldParameterActive).frontPositionCI = Val(stringArray(1))
                                Else
                                    fieldParameter(fieldParameterActive).frontPositionCI = 0
                                End If
                                clabaAreasParameter = New cabAreaParameter
                                If fieldParameter(fieldParameterActive).frontName <> "" Then
                                    clabaAreasParameter.cabIDCI = 0
                                    clabaAreasParameter.cabIDColumn = fieldParameter(fieldParameterActive).frontPositionColumn
                                    clabaAreasParameter.cabIDRow = fieldParameter(fieldParameterActive).frontPositionRow
                                    clabaAreasParameter.cabParameterActiveID = cabParameterActive
                                    ' The trim applies only to positions longer than two
                                    ' characters, and the string is split again. The area ID and
                                    ' level therefore use the trimmed form, while the column and
                                    ' row above come from the full one.
                                    If posIndexT = 0 And fieldParameter(fieldParameterActive).frontPosition.Length > 2 Then
                                        fieldParameter(fieldParameterActive).frontPosition = Mid(fieldParameter(fieldParameterActive).frontPosition, 3)
                                        stringArray = Split(fieldParameter(fieldParameterActive).frontPosition, "_") 'StringArray(1) = Column, StringArray(2)= Column level StringArray(3) = CI
                                    End If
                                    ' With divideInnerCheck 0, position "1" is the root area at
                                    ' level 0 and any other position becomes "1_" plus the
                                    ' position at level 1. Otherwise the level is the number of
                                    ' parts.
                                    If divideInnerCheck = 0 And fieldParameter(fieldParameterActive).frontPosition = "1" Then
                                        clabaAreasParameter.cabIDColumn = 0
                                        clabaAreasParameter.cabIDLevel = 0
                                        clabaAreasParameter.cabIDSubArea = 0
                                        clabaAreasParameter.areaIDString = "1"
                                    ElseIf divideInnerCheck = 0 Then
                                        clabaAreasParameter.cabIDColumn = 0
                                        clabaAreasParameter.cabIDLevel = 1
                                        clabaAreasParameter.cabIDSubArea = 0
                                        clabaAreasParameter.areaIDString = "1" & "_" & fieldParameter(fieldParameterActive).frontPosition
                                    ElseIf stringArray.Length = 1 Then
                                        clabaAreasParameter.cabIDLevel = stringArray.Length
                                        clabaAreasParameter.cabIDSubArea = 0
                                        clabaAreasParameter.areaIDString = "1" & "_" & fieldParameter(fieldParameterActive).frontPosition
                                    Else
                                        clabaAreasParameter.cabIDLevel = stringArray.Length
                                        clabaAreasParameter.cabIDSubArea = 0
                                        clabaAreasParameter.areaIDString = "1" & "_" & fieldParameter(fieldParameterActive).frontPosition
                                    End If

                                End If

                                ' Each unit of quantity adds one front whose constructor code
                                ' depends on the name. Left doors use 1, right doors 2, stacked
                                ' outer drawers 5, and the top and bottom shutters 30 and 31.
                                ' Names not listed add nothing.
                                For count = 1 To fieldParameter(fieldParameterActive).frontQuantity
                                    If fieldParameter(fieldParameterActive).frontName = StrFrontDoubleWood Or fieldParameter(fieldParameterActive).frontName = strFrontDoubleWoodPlain Then
                                        clabaAreasParameter.fronts.Add(New cabAreaParameter.front(3))
                                        ' A double door adds one front(3) but also advances the
                                        ' counter, so it uses up two units. Quantity 4 runs count
                                        ' 1 then 3 and gives 2 fronts; quantity 3 also gives 2,
                                        ' and quantity 1 gives 1.
                                        count = count + 1    'bei zweiflügligen Fronts ist Anzahl der front obejkte doppelt so hoch wie die Frontquantity
                                    ElseIf fieldParameter(fieldParameterActive).frontName = strFrontLeftWood Or fieldParameter(fieldParameterActive).frontName = strFrontLeftWoodPlain Then
                                        clabaAreasParameter.fronts.Add(New cabAreaParameter.front(1))
                                    ElseIf fieldParameter(fieldParameterActive).frontName = strFrontRightWood Or fieldParameter(fieldParameterActive).frontName = strFrontRightWoodPlain Then
                                        clabaAreasParameter.fronts.Add(New cabAreaParameter.front(2))
                                    ElseIf fieldParameter(fieldParameterActive).frontName = strFrontStacked Then
                                        clabaAreasParameter.fronts.Add(New cabAreaParameter.front(5))
                                    ElseIf fieldParameter(fieldParameterActive).frontName = strFrontSingleTop Then
                                        clabaAreasParameter.fronts.Add(New cabAreaParameter.front(30))
                                    ElseIf fieldParameter(fieldParameterActive).frontName = strFrontSingleBottom Then
                                        clabaAreasParameter.fronts.Add(New cabAreaParameter.front(31))
                                    End If
                                Next
                                ' Because fronts are replaced rather than appended, a later front
                                ' block for the same area ID overrides the earlier one.
                                Dim queryAreas = cabAreaParameterBackupList.Where(Function(cabinets) cabinets.areaIDString = clabaAreasParameter.areaIDString).ToList
                                If queryAreas.Count = 0 Then
                                    cabAreaParameterBackupList.Add(clabaAreasParameter.Clone)
                                Else
                                    queryAreas(0).fronts = clabaAreasParameter.fronts
                                End If
                            End If
                        End If
                    Loop
                    linecontentPrev = lineContent
                ElseIf linecontentPrev = strInnerMiddle Or lineContent = strInnerMiddle Then
                    Do While DetailReader.EndOfStream = False And (lineContent.StartsWith("itemXXX") = False And lineContent.StartsWith(strFrontQuantity) = False)
                        lineContent = readNextLineT3DG(lineCount, DetailReader)
                        If lineContent.StartsWith(strposition) Then
                            fieldParameter(fieldParameterActive).interiorPosition = Mid(lineContent, InStr(lineContent, ":") + 1)
                            If posIndexT = 0 Then
                                fieldParameter(fieldParameterActive).interiorPosition = Mid(fieldParameter(fieldParameterActive).interiorPosition, 3)
                            End If
                        ElseIf lineContent.StartsWith(strName) Then
                            fieldParameter(fieldParameterActive).interiorName = Mid(lineContent, InStr(lineContent, ":") + 1)
                        ElseIf lineContent.StartsWith(strFrontQuantity) Then
                            fieldParameter(fieldParameterActive).interiorQuantity = Val(Mid(lineContent, InStr(lineContent, ":") + 1))
                            If fieldParameter(fieldParameterActive).interiorQuantity > 0 And fieldParameter(fieldParameterActive).interiorName <> "" Then
                                Dim clabaAreasParameter As cabAreaParameter
                                ' Here a two-part position gives CI from part 1 and row 0, so
                                ' "2_3" gives column 2, row 0, CI 3. Three or more parts take the
                                ' row from part 1 and CI from part 2.
                                stringArray = Split(fieldParameter(fieldParameterActive).interiorPosition, "_") 'StringArray(1) = Column, StringArray(2)= Column level StringArray(3) = CI
                                fieldParameter(fieldParameterActive).interiorPositionColumn = Val(stringArray(0))
                                If stringArray.Length > 1 Then
                                    fieldParameter(fieldParameterActive).interiorPositionRow = Val(stringArray(1))
                                Else
                                    fieldParameter(fieldParameterActive).interiorPositionRow = 0
                                End If
                                If stringArray.Length > 2 Then
                                    fieldParameter(fieldParameterActive).interiorPositionCI = Val(stringArray(2))
                                ElseIf stringArray.Length > 1 Then
                                    fieldParameter(fieldParameterActive).interiorPositionCI = Val(stringArray(1))
                                    fieldParameter(fieldParameterActive).interiorPositionRow = 0
                                Else
                                    fieldParameter(fieldParameterActive).interiorPositionCI = 0
                                End If
                                clabaAreasParameter = New cabAreaParameter
                                If fieldParameter(fieldParameterActive).interiorName <> "" Then
                                    clabaAreasParameter.cabIDColumn = fieldParameter(fieldParameterActive).interiorPositionColumn
                                    clabaAreasParameter.cabIDRow = fieldParameter(fieldParameterActive).interiorPositionRow
                                    clabaAreasParameter.cabIDCI = fieldParameter(fieldParameterActive).interiorPositionCI
                                    clabaAreasParameter.cabParameterActiveID = cabParameterActive
                                    ' Position "1" with divideInnerCheck 0 targets the root area
                                    ' "1", here at level 1.
                                    If divideInnerCheck = 0 And fieldParameter(fieldParameterActive).interiorPosition = "1" Then
                                        clabaAreasParameter.cabIDColumn = 0
                                        clabaAreasParameter.cabIDLevel = 1
                                        clabaAreasParameter.cabIDSubArea = 0
                                        clabaAreasParameter.areaIDString = "1"
                                    ElseIf divideInnerCheck = 0 Then
                                        clabaAreasParameter.cabIDColumn = 0
                                        clabaAreasParameter.cabIDLevel = 0
                                        clabaAreasParameter.cabIDSubArea = 0
                                        clabaAreasParameter.cabIDCI = clabaAreasParameter.cabIDRow
                                        clabaAreasParameter.cabIDRow = 0
                                        clabaAreasParameter.areaIDString = "1" & "_" & clabaAreasParameter.cabIDColumn
                                    ElseIf stringArray.Length = 1 Then
                                        clabaAreasParameter.cabIDLevel = stringArray.Length
                                        clabaAreasParameter.cabIDSubArea = 0
                                        clabaAreasParameter.areaIDString = "1" & "_" & fieldParameter(fieldParameterActive).interiorPosition
                                    ElseIf stringArray.Length = 2 Then
                                        clabaAreasParameter.cabIDLevel = stringArray.Length - 1
                                        clabaAreasParameter.cabIDSubArea = 0
                                        clabaAreasParameter.areaIDString = "1" & "_" & fieldParameter(fieldParameterActive).interiorPosition & "i"
                                    Else
                                        clabaAreasParameter.cabIDLevel = stringArray.Length - 1
                                        clabaAreasParameter.cabIDSubArea = 0
                                        clabaAreasParameter.areaIDString = "1" & "_" & fieldParameter(fieldParameterActive).interiorPosition

                                    End If
                                End If

                                ' Each unit of a stacked drawer item adds interior(2) with height
                                ' equal to the active field's height divided by the quantity, so
                                ' 600 high with quantity 3 gives 200 per drawer. A hanging rod
                                ' adds interior(3) per unit, and other names add nothing.
                                For count = 1 To fieldParameter(fieldParameterActive).interiorQuantity
                                    If fieldParameter(fieldParameterActive).interiorName = strInteriorStacked Then
                                        clabaAreasParameter.interiors.Add(New cabAreaParameter.interior(2))
                                        clabaAreasParameter.interiors.Last.drawerHeight = ((fieldParameter(fieldParameterActive).YMax - fieldParameter(fieldParameterActive).YMin) / fieldParameter(fieldParameterActive).interiorQuantity)
                                    ElseIf fieldParameter(fieldParameterActive).interiorName = strInteriorRod Then
                                        clabaAreasParameter.interiors.Add(New cabAreaParameter.interior(3))

                                    End If

                                Next
                                ' Interiors of an existing area are replaced, not appended; in
                                ' both cases the active entry's dividerOrientation is cleared
                                ' afterwards.
                                Dim queryAreas = cabAreaParameterBackupList.Where(Function(cabinets) cabinets.areaIDString = clabaAreasParameter.areaIDString).ToList
                                If queryAreas.Count = 0 Then
                                    cabAreaParameterBackupList.Add(clabaAreasParameter.Clone)
                                    fieldParameter(fieldParameterActive).dividerOrientation = ""
                                Else
                                    queryAreas(0).interiors = clabaAreasParameter.interiors
                                    fieldParameter(fieldParameterActive).dividerOrientation = ""
                                End If
                            End If
                        End If
                    Loop
                    linecontentPrev = lineContent
                End If
            Loop
            Finally
            DetailReader.Dispose()

            DetailReader = Nothing
            End Try
            ' Drawing starts from cabinet 0 only after the whole file has been read; the first
            ' viewport is then fitted to the model.
            TelteDex2017.drawCabinetLocal(0)
            TelteDex2017.Model1.Viewports(0).ZoomFit()
        End If

    End Sub

End Module
