' Adds one cabinet area to the active cabinet's area list, but only when no area with the same
' level, sub-area number and id string is already there. The method first adds a tree-view node
' for the area, then appends a new cabArea whose index is the list count before the append, and
' stamps its identifiers. It either gives the area default parameters or restores a clone from
' cabAreaParameterBackupList and shifts its geometry by the stored differences. Last, it works out
' the front-area edge bounds and gaps. It reads and writes the shared state
' cabParameterList(cabParameterActive), cabAreaParameterBackupList, movingMouse, startPelraTo and
' the form's tree view, and it expects the parent area, area 0 and the previously added area to be
' in the list already.
Imports System.Runtime.CompilerServices
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports devDept.Geometry
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Controls
Imports Newtonsoft.Json
Imports System.Math
Imports System.Drawing.Color

Partial Module cabDrawing
    ''' <summary>
    ''' idCAParentc is the list index of the parent area and is read both directly and through the
    ''' new area's idParentCAprop, so the parent must be added first. msDir takes the values 1 and 2
    ''' below: with 1 the row ends take the parent's left and right edges, and with 2 they take its
    ''' bottom and top edges. idareaIDStr is an underscore-separated path such as "1_2_3" that names
    ''' the tree node and keys the backup lookup. idSubArea picks the geometry branches: 0, 1, 2 or
    ''' 10 and above.
    ''' </summary>
    Public Sub cabAreaListAdd(idCAc As Integer, idCAParentc As Integer, idCALevelc As Integer, msC As Integer, msDir As Integer,
                                      firstInRow As Boolean, lastInRow As Boolean, areaXS As Double, areaYS As Double, areaZS As Double, areaX As Double, areaY As Double, areaZ As Double,
                                      idColumn As Integer, idRow As Integer, idSubArea As Integer, idDeepColumn As Integer, idDeepRow As Integer, idareaIDStr As String)
        Dim idCALevel As Integer = idCALevelc
        Dim idSub As Integer = idSubArea
        ' areaIDstr is a working copy. For sub-areas numbered 10 or above it can gain the sub-area
        ' number as a suffix, and that suffixed value is what gets stored on the area and used for
        ' the backup lookup.
        Dim areaIDstr As String = idareaIDStr
        Dim ccc As Integer
        Dim caConStr As String
        Dim caNameDisplay As String
        Dim cabParameterBackupList As List(Of cabAreaParameter)
        Dim areaIDStrarray() As String
        Dim areaIDStrnode As String
        Dim tn() As System.Windows.Forms.TreeNode
        Dim pc As Integer
        Dim pcOffset As Double

        caConStr = "Con"
        ' This is the key of the child node hung under the area's tree node, for example "1_2"
        ' gives "1_2_Con". It is built before any suffix is added, so the child key always uses
        ' the caller's unsuffixed id.
        caNameDisplay = areaIDstr & "_" & caConStr

        ' Duplicate guard: an area whose level, sub-area and id string all match an existing entry
        ' of the active cabinet is skipped completely. In that case no tree node, no list entry
        ' and no dimension slots are created, and the method returns without changing anything.
        If cabParameterList(cabParameterActive).cabAreaList.Where(Function(x) x.idLevelprop = idCALevel And x.idSubAreaprop = idSub And x.cabAreaParameters.areaIDString = areaIDstr).ToList.Count <= 0 Then
            ' The tree view is only touched when the mouse is not being dragged. During a drag the
            ' area is still added to the list, but only the id suffixing rule is applied.
            If movingMouse = False Then
                ' The parent node key is the id with its last segment removed. For example,
                ' "1_2_3" splits into three parts, and the loop runs once with pc = 1 to build
                ' "1_2". For "1_2" the loop bounds are 1 To 0, so it never runs and the key stays
                ' "1".
                areaIDStrarray = Split(areaIDstr, "_")
                If areaIDStrarray.Length > 1 Then
                    areaIDStrnode = areaIDStrarray(0)
                    For pc = 1 To areaIDStrarray.Length - 2
                        areaIDStrnode = areaIDStrnode & "_" & areaIDStrarray(pc)
                        ' This runs inside the loop, so it only happens when the id has at least
                        ' three segments. The EndsWith test stops a second append on later passes.
                        ' Example: id "1_2_3" with idSub 10 becomes "1_2_310", and the node
                        ' created below carries that suffixed key and text.
                        If idSub >= 10 And Not areaIDstr.EndsWith(CStr(idSub)) Then
                            areaIDstr = areaIDstr & idSub
                        End If
                    Next
                    ' Nodes.Find with True searches the whole tree by node key (Name), not by
                    ' display text. The first match is taken as the parent under which the new
                    ' area node and its connected-parts child are added.
                    tn = TelteDex2017.TreeView1.Nodes.Find(areaIDStrnode, True)
                    ' When no parent node exists yet, the area node is created at the root instead
                    ' of being nested. The connected-parts child is then added under the first
                    ' node found with the area's key.
                    If tn.Length = 0 Then
                        TelteDex2017.TreeView1.Nodes.Add(areaIDstr, areaIDstr)
                        TelteDex2017.TreeView1.Nodes.Find(areaIDstr, True)(0).Nodes.Add(caNameDisplay, treeviewConnectedParts)
                    Else
                        tn(0).Nodes.Add(areaIDstr, areaIDstr)
                        tn(0).Nodes.Find(areaIDstr, True)(0).Nodes.Add(caNameDisplay, treeviewConnectedParts)
                    End If
                Else
                    ' A single-segment id such as "1" has no parent path, so its node always goes
                    ' at the root of the tree.
                    TelteDex2017.TreeView1.Nodes.Add(areaIDstr, areaIDstr)
                    TelteDex2017.TreeView1.Nodes.Find(areaIDstr, True)(0).Nodes.Add(caNameDisplay, treeviewConnectedParts)
                End If
            Else
                ' This mirrors the suffix rule of the non-drag branch, which only appends inside a
                ' loop that runs for ids of three or more segments. Testing for more than two
                ' segments keeps the stored id the same whether or not the mouse is moving.
                If idSub >= 10 And Split(areaIDstr, "_").Length > 2 And Not areaIDstr.EndsWith(CStr(idSub)) Then
                    areaIDstr = areaIDstr & idSub
                End If
            End If
            ' ccc is the count before the append, so it becomes the new area's own index. It is
            ' passed as the area's id and pushed onto every dimension list below. All later Count
            ' - 1 lookups address this same new area.
            ccc = cabParameterList(cabParameterActive).cabAreaList.Count
            If ccc = 21 Or ccc = 26 Then
                ccc = ccc      'break point
            End If
            ' The -1 and thickness pairs come from partType 5, 6, 1 and 2. Later in this method
            ' these same part types give the left, right, top and bottom edge offsets of the outer
            ' front bounds. The two empty strings and the trailing 0 are passed unchanged to the
            ' constructor.
            cabParameterList(cabParameterActive).cabAreaList.Add(New cabArea(ccc, idCAParentc,
                            idCALevel, msC, msDir, firstInRow, lastInRow, areaXS, areaYS, areaZS,
                            areaX, areaY, areaZ,
                            -1, cabParameterList(cabParameterActive).partType(5).partTypeThickness,
                            -1, cabParameterList(cabParameterActive).partType(6).partTypeThickness,
                            -1, cabParameterList(cabParameterActive).partType(1).partTypeThickness,
                            -1, cabParameterList(cabParameterActive).partType(2).partTypeThickness,
                            "", "",
                            idColumn, idRow, idSub, 0))
            ' Each dimension list receives the new area's index. After this block, every one of
            ' these lists ends with the same value, the index of the area just added.
            cabParameterList(cabParameterActive).dimAreaWidth.Add(ccc)
            cabParameterList(cabParameterActive).dimAreaYDiff.Add(ccc)
            cabParameterList(cabParameterActive).dimAreaYDiffBack.Add(ccc)
            cabParameterList(cabParameterActive).dimAreaYTopDiff.Add(ccc)
            cabParameterList(cabParameterActive).dimAreaHorizontalYDiffFront.Add(ccc)
            cabParameterList(cabParameterActive).dimAreaHorizontalYDiffBack.Add(ccc)
            cabParameterList(cabParameterActive).dimAreaVerticalYDiffFront.Add(ccc)
            cabParameterList(cabParameterActive).dimAreaVerticalYDiffBack.Add(ccc)
            cabParameterList(cabParameterActive).dimAreaVerticalYDiffTop.Add(ccc)
            cabParameterList(cabParameterActive).dimAreaVerticalYDiffBottom.Add(ccc)
            cabParameterList(cabParameterActive).dimAreaHorizontalXDiffLeft.Add(ccc)
            cabParameterList(cabParameterActive).dimAreaHorizontalXDiffRight.Add(ccc)
            cabParameterList(cabParameterActive).dimAreaHorizontalXDiffBottomLeft.Add(ccc)
            cabParameterList(cabParameterActive).dimAreaHorizontalXDiffBottomRight.Add(ccc)
            cabParameterList(cabParameterActive).dimAreaBackDiffTop.Add(ccc)
            cabParameterList(cabParameterActive).dimAreaBackDiffBottom.Add(ccc)
            cabParameterList(cabParameterActive).dimAreaBackDiffLeft.Add(ccc)
            cabParameterList(cabParameterActive).dimAreaBackDiffRight.Add(ccc)
            cabParameterList(cabParameterActive).dimAreaZDiff.Add(ccc)
            cabParameterList(cabParameterActive).dimAreaZDiffBottom.Add(ccc)
            cabParameterList(cabParameterActive).dimAreaHeight.Add(ccc)
            cabParameterList(cabParameterActive).dimAreaWidth1.Add(ccc)

            ' When a last-in-row area of sub-area 1 or 2 is added, the area just before it (index
            ' Count - 2) is marked as running through top and bottom. Both branches do the same
            ' thing. This step needs an earlier area in the list.
            If lastInRow = True And idSub = 1 Then
                cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 2).cabAreaParameters.msThroughTop = True
                cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 2).cabAreaParameters.msThroughBottom = True
            ElseIf lastInRow = True And idSub = 2 Then
                cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 2).cabAreaParameters.msThroughTop = True
                cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 2).cabAreaParameters.msThroughBottom = True
            End If
            ' These fields stamp the area's place in the layout into its parameter object: the
            ' owning cabinet, column, row, level, sub-area, deep column and row, and the possibly
            ' suffixed id string. If a backup is restored below, the whole parameter object is
            ' replaced, and these values then come from the clone instead.
            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.cabParameterActiveID = cabParameterActive
            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.cabIDColumn = idColumn
            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.cabIDRow = idRow
            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.cabIDLevel = idCALevel
            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.cabIDSubArea = idSub
            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.deepIDColumn = idDeepColumn
            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.deepIDRow = idDeepRow
            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.areaIDString = areaIDstr
            ' A child of a non-root parent takes the parent's noDividerChildArea flag. It goes
            ' into noHDivider when the new area's divider direction is 1, and into noVDivider when
            ' it is 2. Children of area 0 are excluded by the idCAParentc > 0 test, so they keep
            ' their own values.
            If (cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).directionDividersprop = 1) And (idCAParentc > 0) Then
                cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.noHDivider = cabParameterList(cabParameterActive).cabAreaList(idCAParentc).cabAreaParameters.noDividerChildArea
            ElseIf (cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).directionDividersprop = 2) And (idCAParentc > 0) Then
                cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.noVDivider = cabParameterList(cabParameterActive).cabAreaList(idCAParentc).cabAreaParameters.noDividerChildArea
            End If
            ' The mode passed to automaticZDiff depends on the sub-area. For sub-area 0 the
            ' cabinet's Z angle chooses it: 270 gives 1, 90 gives 3, and any other angle gives 2.
            ' Sub-area 1 always uses 1 and sub-area 2 always uses 3. Sub-areas 10 and above make
            ' no call.
            If idSub = 0 Then
                If cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                    automaticZDiff(cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1), 1)
                ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                    automaticZDiff(cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1), 3)
                Else
                    automaticZDiff(cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1), 2)
                End If
            ElseIf idSub = 1 Then
                automaticZDiff(cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1), 1)
            ElseIf idSub = 2 Then
                automaticZDiff(cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1), 3)
            End If
            If (cabParameterActive = 1 And areaIDstr = "1_1") Or (cabParameterActive = 2 And areaIDstr = "1_1_1") Then
                areaIDstr = areaIDstr     'break point
            End If
            ' The backup list is searched by the stored id string, suffix included. The result is
            ' used both to decide between defaults and restore, and later in the level-above-1
            ' branch, unless the sub-area-10 query below replaces it first.
            cabParameterBackupList = cabAreaParameterBackupList.Where(Function(x) x.areaIDString = areaIDstr).ToList
            ' An id ending in "_ts24" always gets defaults, even if a backup exists. The defaults
            ' are a top type of 1 and usedFront reset to 0 when the area has no fronts.
            If cabParameterBackupList.Count = 0 Or areaIDstr.EndsWith("_ts24") Then
                cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.typeOfTop = 1
                If cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.fronts.Count = 0 Then
                    cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.usedFront = 0
                End If
                ' When startPelraTo is set, rail widths are copied from area 0, so area 0 must
                ' already exist. For the first area, this copies its own values onto itself.
                If startPelraTo Then
                    cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.railFrontWidth =
                    cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.railFrontWidth
                    cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.railBackWidth =
                    cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.railBackWidth
                End If
            Else
                ' The last matching backup wins when several share the id. A clone is assigned, so
                ' later edits to the area do not change the backup entry.
                cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters = cabParameterBackupList.Last.Clone
                ' A stored front Y offset is discarded when the cabinet's cabParaNoVDprop is 0. In
                ' that case the yDiffFront-based shifts below add nothing.
                If cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.yDiffFront <> 0 And
                                                                                cabParameterList(cabParameterActive).cabParaNoVDprop = 0 Then
                    cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.yDiffFront = 0
                End If
                If cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.fronts.Count = 0 Then
                    cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.usedFront = 0
                End If
                ' Together with the height update further down, this keeps the restored top at the
                ' original top plus zDiffTop. Example: posZ 100, height 500, zDiffBottom 20,
                ' zDiffTop 30 gives posZ 120 and height 510, so the top moves from 600 to 630.
                cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).posZprop =
                cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).posZprop +
                cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.zDiffBottom
                ' How yDiffFront is applied depends on the sub-area. Sub-area 1 grows its width by
                ' it. Sub-area 2 moves its left edge by it. Every other sub-area moves in Y and
                ' changes its depth by the back difference.
                If cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idSubAreaprop = 1 Then
                    cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).widthprop =
                    cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).widthprop +
                    cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.yDiffFront
                ElseIf cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idSubAreaprop = 2 Then
                    ' For sub-area 2, X shifts right and the width shrinks by the same amount, so
                    ' the right edge stays put. Example: posX 400, width 200, yDiffFront 50 gives
                    ' posX 450 and width 150, with the right edge still at 600.
                    cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).posXprop =
                    cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).posXprop +
                    cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.yDiffFront
                    cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).widthprop =
                    cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).widthprop -
                    cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.yDiffFront
                Else
                    ' For sub-areas other than 1 and 2, yDiffFront moves the area back in Y and
                    ' yDiffBack is added to its depth.
                    cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).posYprop =
                    cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).posYprop +
                    cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.yDiffFront
                    cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).depthprop =
                    cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).depthprop +
                    cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.yDiffBack
                    ' A positive offsetBack replaces the depth computed just above, but only for
                    ' areas at or above cabDivideBackLevel in level number order, that is with a
                    ' level not greater than it. Deeper areas keep the depth that includes
                    ' yDiffBack.
                    If cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.offsetBack > 0 Then
                        If idCALevel <= cabParameterList(cabParameterActive).cabDivideBackLevel Then
                            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).depthprop =
                            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.offsetBack
                        Else
                            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).depthprop =
                            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).depthprop
                        End If
                    End If
                End If
                ' This subtracts zDiffBottom because posZ was already raised by it above. The net
                ' change to the top edge is therefore zDiffTop alone.
                cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).heightprop =
                cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).heightprop +
                cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.zDiffTop -
                cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.zDiffBottom
                ' A restored area with a non-zero zDiffTop sets the cabinet-wide cabzDiffIsSet
                ' flag. Nothing in this method ever clears it.
                If cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.zDiffTop <> 0 And
                    cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.zDiffTop <> 0 Then
                    cabParameterList(cabParameterActive).cabzDiffIsSet = True
                End If
            End If
            ' This ElseIf chain decides which areas count as L-shaped when an end type of 5 is
            ' set, and the first branch that matches wins. Area 0 is always flagged under a left
            ' or right end of 5. Deeper branches also copy a top or bottom type of 7 from area 0.
            If cabParameterList(cabParameterActive).cabEndLeftprop = 5 And cabParameterList(cabParameterActive).cabAreaList.Count - 1 = 0 Then
                cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.areaIsLShape = True
            ElseIf cabParameterList(cabParameterActive).cabEndRightprop = 5 And cabParameterList(cabParameterActive).cabAreaList.Count - 1 = 0 Then
                cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.areaIsLShape = True
            ElseIf cabParameterList(cabParameterActive).cabEndLeftprop = 5 And idCALevel = 1 And firstInRow = True And idSub = 0 Then
                cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.areaIsLShape = True
                If cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.typeOfTop = 7 Then
                    cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.typeOfTop = 7
                End If
                If cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.typeOfBottom = 7 Then
                    cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.typeOfBottom = 7
                End If
            ElseIf cabParameterList(cabParameterActive).cabEndRightprop = 5 And idCALevel = 1 And lastInRow = True And idSub = 0 Then
                cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.areaIsLShape = True
                If cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.typeOfTop = 7 Then
                    cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.typeOfTop = 7
                End If
                If cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.typeOfBottom = 7 Then
                    cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.typeOfBottom = 7
                End If
            ElseIf cabParameterList(cabParameterActive).cabEndLeftprop = 5 And cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idParentCAprop).firstInRowprop = True And idSub = 0 Then
                cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.areaIsLShape = True
                If cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.typeOfTop = 7 Then
                    cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.typeOfTop = 7
                End If
                If cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.typeOfBottom = 7 Then
                    cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.typeOfBottom = 7
                End If
            ElseIf cabParameterList(cabParameterActive).cabEndRightprop = 5 And cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idParentCAprop).lastInRowprop = True And idSub = 0 Then
                cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.areaIsLShape = True
                If cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.typeOfTop = 7 Then
                    cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.typeOfTop = 7
                End If
                If cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.typeOfBottom = 7 Then
                    cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.typeOfBottom = 7
                End If
            End If
            ' Sub-areas 10 and above look up a second backup by level and sub-area number rather
            ' than by id string. This replaces cabParameterBackupList, so the idAddBackLevel test
            ' further down checks this query for these sub-areas.
            If idSub >= 10 Then
                cabParameterBackupList = cabAreaParameterBackupList.Where(Function(x) x.cabIDLevel = idCALevel And x.cabIDSubArea = idSub).ToList
                If cabParameterBackupList.Count <> 0 Then
                    ' Only the first match is used. Its zDiffTop is stored on the area and also
                    ' added to the height, so the top edge rises by that amount while posZ stays
                    ' the same.
                    cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.zDiffTop =
                         cabParameterBackupList(0).zDiffTop
                    cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).heightprop =
                         cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).heightprop +
                         cabParameterBackupList(0).zDiffTop
                End If
                ' When the area just before is an ordinary sub-area (below 10), its idLeftprop and
                ' idRightprop entries are appended to the new area's lists. Val turns each entry
                ' into a number as it is copied.
                If cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 2).idSubAreaprop < 10 Then
                    For Each p16 In cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 2).idLeftprop
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idLeftprop.Add(Val(p16))
                    Next
                    For Each p17 In cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 2).idRightprop
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idRightprop.Add(Val(p17))
                    Next
                End If
            End If
            ' Adding a level-1 area that is not first in its row updates the previous area's
            ' divideTop. The value comes from divideTopInArea called with the new area's index.
            If (idCALevel = 1 And firstInRow = False) Then
                cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 2).cabAreaParameters.divideTop =
                divideTopInArea(cabParameterList(cabParameterActive).cabAreaList.Count - 1)
            End If

            ' cabIDLevel1 holds the index of the level-1 ancestor. A level-1 area stores its own
            ' index, and deeper areas copy the parent's value, so the whole subtree shares it.
            ' Level-0 areas are not changed here.
            If (idCALevel = 1) Then
                cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.cabIDLevel1 = cabParameterList(cabParameterActive).cabAreaList.Count - 1
            ElseIf idCALevel > 1 Then
                cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.cabIDLevel1 =
                    cabParameterList(cabParameterActive).cabAreaList(idCAParentc).cabAreaParameters.cabIDLevel1
                ' The parent's idAddBackLevel is inherited only when no backup was found, so a
                ' restored value is kept. For sub-areas 10 and above, "found" refers to the level
                ' and sub-area query, not the id query.
                If cabParameterBackupList.Count = 0 Then
                    cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.idAddBackLevel =
                    cabParameterList(cabParameterActive).cabAreaList(idCAParentc).cabAreaParameters.idAddBackLevel
                End If
            End If
            ' pcOffset is the tolerance used to decide whether a child sits further back in Y than
            ' its parent. It is 2 when automatic edge detailing is on, plus the parent's
            ' offsetParts. Example: parent posY 0, offsetParts 0, automatics on gives 2, so a
            ' child at posY 3 counts as set back and one at posY 2 does not.
            pcOffset = 0
            If cabParameterList(cabParameterActive).cabDetailEdgeAutomatics Then
                pcOffset = 2
            End If
            pcOffset += cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idParentCAprop).cabAreaParameters.offsetParts
            ' Front bounds are only computed when cabIDCI is 0. Otherwise FrontArea and gap values
            ' stay as the constructor or the restored backup left them.
            If cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.cabIDCI = 0 Then
                ' The outer case covers level 0, or level 1 with sub-area 10. Here the bounds
                ' reach past the area by the side, top and bottom thicknesses, and the gaps are
                ' the cabinet's outer gaps. Example: posX 0, width 600, side thickness 19 gives
                ' XMin -19 and XMax 619.
                If idCALevel = 0 Or (idCALevel = 1 And cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idSubAreaprop = 10) Then
                    cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.FrontAreaXMinOn =
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).posXprop -
                        cabParameterList(cabParameterActive).partType(5).partTypeThickness
                    cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.gapLeft =
                    cabParameterList(cabParameterActive).cabGapLeftprop
                    cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.FrontAreaXMaxOn =
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).posXprop +
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).widthprop +
                        cabParameterList(cabParameterActive).partType(6).partTypeThickness
                    cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.gapRight =
                    cabParameterList(cabParameterActive).cabGapRightprop
                    cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.FrontAreaZMinOn =
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).posZprop -
                        cabParameterList(cabParameterActive).partType(2).partTypeThickness
                    cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.gapBottom =
                    cabParameterList(cabParameterActive).cabGapBottomprop
                    ' A top type of 2 takes its top offset from partType 28. Any other type uses
                    ' partType 1.
                    If cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.typeOfTop = 2 Then
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.FrontAreaZMaxOn =
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).posZprop +
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).heightprop +
                        cabParameterList(cabParameterActive).partType(28).partTypeThickness
                    Else
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.FrontAreaZMaxOn =
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).posZprop +
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).heightprop +
                        cabParameterList(cabParameterActive).partType(1).partTypeThickness
                    End If
                    cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.gapTop =
                    cabParameterList(cabParameterActive).cabGapTopprop
                    ' When the area just before is a sub-area-0 area at index 1 or above, its
                    ' vertical bounds and gaps are copied over. This overrides the values just
                    ' computed, so both areas share one bottom and top line. Index 0 is excluded
                    ' by the test Count - 2 > 0.
                    If cabParameterList(cabParameterActive).cabAreaList.Count - 2 > 0 AndAlso
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 2).idSubAreaprop = 0 Then
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.FrontAreaZMinOn =
                            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 2).cabAreaParameters.FrontAreaZMinOn
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.gapBottom =
                            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 2).cabAreaParameters.gapBottom
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.FrontAreaZMaxOn =
                            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 2).cabAreaParameters.FrontAreaZMaxOn
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.gapTop =
                            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 2).cabAreaParameters.gapTop
                    End If
                    ' With the trim flush to the front and an edge trim type of 2, each edge is
                    ' pulled inward by half the matching thickness. Example: XMax 619 with side
                    ' thickness 19 becomes 609.5. These run after the copy above, so they also
                    ' adjust copied values.
                    If cabParameterList(cabParameterActive).cabTrimFlushToFront And cabParameterList(cabParameterActive).cabTrimTopType = 2 Then
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.FrontAreaZMaxOn =
                            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.FrontAreaZMaxOn -
                            cabParameterList(cabParameterActive).partType(1).partTypeThickness / 2
                    End If
                    If cabParameterList(cabParameterActive).cabTrimFlushToFront And cabParameterList(cabParameterActive).cabTrimBottomType = 2 Then
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.FrontAreaZMinOn =
                            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.FrontAreaZMinOn +
                            cabParameterList(cabParameterActive).partType(2).partTypeThickness / 2
                    End If
                    If cabParameterList(cabParameterActive).cabTrimFlushToFront And cabParameterList(cabParameterActive).cabTrimLeftType = 2 Then
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.FrontAreaXMinOn =
                            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.FrontAreaXMinOn +
                            cabParameterList(cabParameterActive).partType(5).partTypeThickness / 2
                    End If
                    If cabParameterList(cabParameterActive).cabTrimFlushToFront And cabParameterList(cabParameterActive).cabTrimRightType = 2 Then
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.FrontAreaXMaxOn =
                            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.FrontAreaXMaxOn -
                            cabParameterList(cabParameterActive).partType(6).partTypeThickness / 2
                    End If
                Else
                    ' The inner case starts with edges half the total thickness of partType 8
                    ' (horizontal) and partType 3 (vertical) beyond the area, and half the inside
                    ' gap on every side. Example: posX 100, width 300, thickness 19, inside gap 3
                    ' gives XMin 90.5, XMax 409.5 and 1.5 on each gap. The steps below can
                    ' override this.
                    cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.FrontAreaXMinOn =
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).posXprop -
                        cabParameterList(cabParameterActive).partType(8).partTypeThicknessGes / 2
                    cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.gapLeft =
                        cabParameterList(cabParameterActive).cabGapInsideprop / 2
                    cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.FrontAreaXMaxOn =
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).posXprop +
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).widthprop +
                        cabParameterList(cabParameterActive).partType(8).partTypeThicknessGes / 2
                    cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.gapRight =
                        cabParameterList(cabParameterActive).cabGapInsideprop / 2
                    cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.FrontAreaZMinOn =
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).posZprop -
                        cabParameterList(cabParameterActive).partType(3).partTypeThicknessGes / 2
                    cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.gapBottom =
                        cabParameterList(cabParameterActive).cabGapInsideprop / 2
                    cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.FrontAreaZMaxOn =
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).posZprop +
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).heightprop +
                        cabParameterList(cabParameterActive).partType(3).partTypeThicknessGes / 2
                    cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.gapTop =
                        cabParameterList(cabParameterActive).cabGapInsideprop / 2
                    ' Row-end areas take the parent's edge on the side where their row starts or
                    ' ends. With msDir 1 that is the left or right edge; with msDir 2 it is the
                    ' bottom or top. This lets the end areas run to the parent's outer front line.
                    If cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).firstInRowprop And msDir = 1 Then
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.FrontAreaXMinOn =
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idParentCAprop).cabAreaParameters.FrontAreaXMinOn
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.gapLeft =
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idParentCAprop).cabAreaParameters.gapLeft
                    ElseIf cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).firstInRowprop And msDir = 2 Then
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.FrontAreaZMinOn =
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idParentCAprop).cabAreaParameters.FrontAreaZMinOn
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.gapBottom =
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idParentCAprop).cabAreaParameters.gapBottom
                    End If
                    If cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).lastInRowprop And msDir = 1 Then
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.FrontAreaXMaxOn =
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idParentCAprop).cabAreaParameters.FrontAreaXMaxOn
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.gapRight =
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idParentCAprop).cabAreaParameters.gapRight
                    ElseIf cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).lastInRowprop And msDir = 2 Then
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.FrontAreaZMaxOn =
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idParentCAprop).cabAreaParameters.FrontAreaZMaxOn
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.gapTop =
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idParentCAprop).cabAreaParameters.gapTop
                    End If
                    ' A sub-area below 10 that sits set back from its parent by more than pcOffset
                    ' puts its left front edge at its own posX, with the full inside gap. This
                    ' runs after the row-end step and overrides it.
                    If cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idSubAreaprop < 10 And
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).posYprop >
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idParentCAprop).posYprop + pcOffset Then
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.FrontAreaXMinOn =
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).posXprop
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.gapLeft =
                         cabParameterList(cabParameterActive).cabGapInsideprop
                    ElseIf cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idParentCAprop = 0 And
                            (cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).firstInRowprop And
                             msDir = 1) Or msDir = 2 Or
                             cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idParentCAprop).firstInRowprop And
                             cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idParentCAprop).directionDividersprop = 1 Then
                        ' And binds tighter than Or in the ElseIf above. The test is therefore
                        ' true when msDir is 2, when a child of area 0 is first in a row with
                        ' msDir 1, or when the parent is first in its row and divides in direction
                        ' 1. In those cases the left edge and gap come from the parent.
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.FrontAreaXMinOn =
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idParentCAprop).cabAreaParameters.FrontAreaXMinOn
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.gapLeft =
                         cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idParentCAprop).cabAreaParameters.gapLeft
                    End If
                    ' Bottom edge for sub-areas 1, 2 and 10. These are placed relative to the
                    ' parent's right edge, not the row.
                    If cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idSubAreaprop = 1 Or cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idSubAreaprop = 2 Or
                            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idSubAreaprop = 10 Then
                        ' The sub-area is treated as sticking out when its right edge passes the
                        ' parent's right edge by more than 0.01. It then gets its own bottom edge
                        ' and the full inside gap. Example: parent spanning 0 to 600 and child
                        ' spanning 400 to 650 gives 50, more than 0.01.
                        If cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).posXprop + cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).widthprop -
                                (cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idParentCAprop).posXprop +
                                cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idParentCAprop).widthprop) > 0.01 Then
                            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.FrontAreaZMinOn =
                            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).posZprop
                            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.gapBottom =
                             cabParameterList(cabParameterActive).cabGapInsideprop
                        ElseIf cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idParentCAprop = 0 And
                                Not cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.zDiffBottom = 0 Then
                            ' A child of area 0 with a non-zero zDiffBottom keeps the ZMin
                            ' computed so far but takes the parent's bottom gap.
                            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.gapBottom =
                            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idParentCAprop).cabAreaParameters.gapBottom
                        ElseIf cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idParentCAprop = 0 And
                                (cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).firstInRowprop And
                                 msDir = 2) Or
                                 msDir = 1 Or
                                 cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idParentCAprop).firstInRowprop And
                                 cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idParentCAprop).directionDividersprop = 2 And
                                 idCALevel < 2 Then
                            ' As on the left edge, And binds tighter than Or. This branch is taken
                            ' when msDir is 1, when a child of area 0 is first in a row with msDir
                            ' 2, or when the parent is first in its row, divides in direction 2
                            ' and the level is below 2.
                            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.FrontAreaZMinOn =
                                cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idParentCAprop).cabAreaParameters.FrontAreaZMinOn
                            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.gapBottom =
                            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idParentCAprop).cabAreaParameters.gapBottom
                        End If
                    ElseIf idCALevel = 1 And (cabParameterList(cabParameterActive).cabDivideBottom Or cabParameterList(cabParameterActive).cabDividePlinth) And
                        msDir = 1 Then
                        ' A level-1 area in a row with msDir 1 gets an outer bottom edge when the
                        ' cabinet is divided at the bottom or at the plinth. That edge is one
                        ' bottom thickness below posZ, with the cabinet's bottom gap, or half the
                        ' thickness when the bottom trim is flush with type 2.
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.FrontAreaZMinOn =
                            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).posZprop -
                            cabParameterList(cabParameterActive).partType(2).partTypeThickness
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.gapBottom =
                            cabParameterList(cabParameterActive).cabGapBottomprop
                        If cabParameterList(cabParameterActive).cabTrimFlushToFront And cabParameterList(cabParameterActive).cabTrimBottomType = 2 Then
                            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.FrontAreaZMinOn =
                            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).posZprop -
                            cabParameterList(cabParameterActive).partType(2).partTypeThickness / 2
                        End If
                    ElseIf idCALevel = 1 And msDir = 2 And cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).firstInRowprop Then
                        ' The first level-1 area of a vertical row (msDir 2) takes the parent's
                        ' bottom edge and gap.
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.FrontAreaZMinOn =
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idParentCAprop).cabAreaParameters.FrontAreaZMinOn
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.gapBottom =
                         cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idParentCAprop).cabAreaParameters.gapBottom

                    Else
                        ' Other areas use the set-back test: an area deeper in Y than its parent
                        ' by more than pcOffset gets its own bottom line and the inside gap.
                        ' Otherwise the same parent-inheritance rules as for sub-areas 1, 2 and 10
                        ' apply.
                        If cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).posYprop >
                            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idParentCAprop).posYprop + pcOffset Then
                            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.FrontAreaZMinOn =
                            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).posZprop
                            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.gapBottom =
                             cabParameterList(cabParameterActive).cabGapInsideprop
                        ElseIf cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idParentCAprop = 0 And
                               Not cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.zDiffBottom = 0 Then
                            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.gapBottom =
                            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idParentCAprop).cabAreaParameters.gapBottom
                        ElseIf cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idParentCAprop = 0 And
                                (cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).firstInRowprop And
                                 msDir = 2) Or
                                 msDir = 1 Or
                                 cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idParentCAprop).firstInRowprop And
                                 cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idParentCAprop).directionDividersprop = 2 And
                                 idCALevel < 2 Then
                            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.FrontAreaZMinOn =
                                cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idParentCAprop).cabAreaParameters.FrontAreaZMinOn
                            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.gapBottom =
                            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idParentCAprop).cabAreaParameters.gapBottom
                        End If
                    End If
                    ' The right edge mirrors the left-edge rules. A set-back sub-area below 10
                    ' gets its own right edge with the full inside gap; otherwise the grouped Or
                    ' test decides whether to take the parent's right edge and gap.
                    If cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idSubAreaprop < 10 And
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).posYprop >
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idParentCAprop).posYprop + pcOffset Then
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.FrontAreaXMaxOn =
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).posXprop +
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).widthprop
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.gapRight =
                            cabParameterList(cabParameterActive).cabGapInsideprop
                    ElseIf cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idParentCAprop = 0 And
                            (cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).lastInRowprop And
                             msDir = 1) Or msDir = 2 Or cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idParentCAprop).lastInRowprop And
                             cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idParentCAprop).directionDividersprop = 1 Then
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.FrontAreaXMaxOn =
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idParentCAprop).cabAreaParameters.FrontAreaXMaxOn
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.gapRight =
                         cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idParentCAprop).cabAreaParameters.gapRight
                    End If
                    ' The top edge mirrors the bottom-edge rules for sub-areas 1, 2 and 10, using
                    ' the same test of more than 0.01 past the parent's right edge.
                    If cabParameterList(cabParameterActive).cabAreaList.Last.idSubAreaprop = 1 Or cabParameterList(cabParameterActive).cabAreaList.Last.idSubAreaprop = 2 Or
                            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idSubAreaprop = 10 Then
                        If cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).posXprop + cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).widthprop -
                               (cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idParentCAprop).posXprop +
                               cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idParentCAprop).widthprop) > 0.01 Then
                            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.FrontAreaZMaxOn =
                            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).posZprop +
                            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).heightprop
                            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.gapTop =
                            cabParameterList(cabParameterActive).cabGapInsideprop
                        ElseIf cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idSubAreaprop = 10 Then
                            'next lines only used for secend door in  Front_drawer_shelf_vs
                            If idCALevel >= 2 And cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).posZprop + cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).heightprop =
                                    cabParameterList(cabParameterActive).cabAreaList(0).posZprop + cabParameterList(cabParameterActive).cabAreaList(0).heightprop Then
                                ' A sub-area 10 at level 2 or deeper whose top matches area 0's
                                ' top exactly takes area 0's outer top edge. Because this ElseIf
                                ' catches every sub-area 10 that does not stick out, the
                                ' parent-inheritance branch after it is only reached by sub-areas
                                ' 1 and 2.
                                cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.FrontAreaZMaxOn =
                                cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.FrontAreaZMaxOn
                            End If
                        ElseIf cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idParentCAprop = 0 And
                                (cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).lastInRowprop And
                                 msDir = 2) Or
                                  msDir = 1 Or
                                  cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idParentCAprop).lastInRowprop And
                                  cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idParentCAprop).directionDividersprop = 2 Then
                            ' An inherited top edge is the parent's top edge raised by this area's
                            ' own zDiffTop. Example: parent top 720 and zDiffTop 30 gives 750. The
                            ' gap is taken from the parent as it is.
                            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.FrontAreaZMaxOn =
                            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idParentCAprop).cabAreaParameters.FrontAreaZMaxOn +
                            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.zDiffTop
                            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.gapTop =
                            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idParentCAprop).cabAreaParameters.gapTop
                        End If
                    ElseIf idCALevel = 1 And cabParameterList(cabParameterActive).cabDivideTop And msDir = 1 Then
                        ' A level-1 area in a row with msDir 1 gets an outer top edge when the
                        ' cabinet is divided at the top. That edge is one top thickness above the
                        ' area, with the cabinet's top gap, or half the thickness when the top
                        ' trim is flush with type 2.
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.FrontAreaZMaxOn =
                            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).posZprop +
                            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).heightprop +
                            cabParameterList(cabParameterActive).partType(1).partTypeThickness
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.gapTop =
                            cabParameterList(cabParameterActive).cabGapTopprop
                        If cabParameterList(cabParameterActive).cabTrimFlushToFront And cabParameterList(cabParameterActive).cabTrimTopType = 2 Then
                            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.FrontAreaZMaxOn =
                            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).posZprop +
                            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).heightprop +
                            cabParameterList(cabParameterActive).partType(1).partTypeThickness / 2
                        End If
                    ElseIf idCALevel = 1 And msDir = 2 And cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).lastInRowprop Then
                        ' The last level-1 area of a vertical row (msDir 2) takes the parent's top
                        ' edge, raised by its own zDiffTop, and the parent's top gap.
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.FrontAreaZMaxOn =
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idParentCAprop).cabAreaParameters.FrontAreaZMaxOn +
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.zDiffTop
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.gapTop =
                         cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idParentCAprop).cabAreaParameters.gapTop
                    Else
                        ' Other areas use the set-back test for the top edge too. In this ElseIf,
                        ' the grouped third alternative also requires the parent index to be 0,
                        ' unlike the matching bottom and side tests.
                        If cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).posYprop >
                            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idParentCAprop).posYprop + pcOffset Then
                            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.FrontAreaZMaxOn =
                            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).posZprop +
                            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).heightprop
                            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.gapTop =
                                cabParameterList(cabParameterActive).cabGapInsideprop
                        ElseIf cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idParentCAprop = 0 And
                            (cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).lastInRowprop And
                             msDir = 2) Or msDir = 1 Or
                             cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idParentCAprop = 0 And
                             cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idParentCAprop).lastInRowprop And
                             cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idParentCAprop).directionDividersprop = 2 Then
                            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.FrontAreaZMaxOn =
                            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idParentCAprop).cabAreaParameters.FrontAreaZMaxOn +
                            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.zDiffTop
                            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.gapTop =
                            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).idParentCAprop).cabAreaParameters.gapTop
                        End If
                    End If
                    ' A level-1 area later in a horizontal row that sits further back than the
                    ' area just before it (by more than pcOffset) starts its front at its own posX
                    ' with the inside gap. This compares against the previous sibling, not the
                    ' parent.
                    If cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).firstInRowprop = False And
                        idCALevel = 1 And msDir = 1 AndAlso cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).posYprop >
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 2).posYprop + pcOffset Then
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.FrontAreaXMinOn =
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).posXprop
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.gapLeft =
                         cabParameterList(cabParameterActive).cabGapInsideprop
                    End If
                    ' A positive horizontal front overlap puts the top edge at the area's own top
                    ' with the inside gap. This runs last, so it overrides every earlier choice of
                    ' top edge.
                    If cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.overlapHorizontalFront > 0 Then
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.FrontAreaZMaxOn =
                            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).posZprop +
                            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).heightprop
                        cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.gapTop =
                         cabParameterList(cabParameterActive).cabGapInsideprop
                    End If
                End If
            End If
        End If
    End Sub

End Module
