' Adds an interior cabinet area to the active parameter set and checks whether a top must be
' divided between two areas. cabInteriorAreaListAdd puts the area's ID string into
' TelteDex2017.TreeView1 under its parent node and appends a cabArea to the active set's
' cabAreaList. It then reads back that last entry and corrects its position and size from
' globalVars.cabAreaParameterBackupList. divideTopInArea compares an area with the one just before
' it in the same list, so it depends on the order in which areas were appended.
Imports System.Reflection
Imports System.Windows.Forms
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports devDept.Graphics

Partial Module cabDrawing
    ''' <summary>
    ''' Appends one area and sets it up. idCAParentc must be a valid index into the active
    ''' cabAreaList, because the parent's strInterior and cabIDLevel1 are read by index. Every step
    ''' after the Add works on the entry at Count - 1, so nothing may append to the list in between.
    ''' </summary>
    Sub cabInteriorAreaListAdd(idCIc As Integer, idCAc As Integer, idCAParentc As Integer, idCALevelc As Integer, msC As Integer, msDir As Integer, firstInRow As Boolean, lastInRow As Boolean, areaXS As Double,
                            areaYS As Double, areaZS As Double, areaX As Double, areaY As Double, areaZ As Double, idColumn As Integer, idRow As Integer, idSubArea As Integer, idareaIDStr As String)

        Dim cabAreaIDc As Integer
        ' The list count is read before the Add, so the new area's ID equals its index in
        ' cabAreaList.
        cabAreaIDc = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count

        ' The ID string is given an "i" suffix exactly once, and the tree node and areaIDString
        ' both use the suffixed form.
        If Not idareaIDStr.EndsWith("i") Then
            idareaIDStr = idareaIDStr & "i"
        End If

        ' The tree view is not touched while globalVars.movingMouse is set, but the area is still
        ' added to the list.
        If globalVars.movingMouse Then
            'dummy
        Else


            ' The parent key is the ID string without its last underscore segment. For example
            ' "3_1_2i" splits into 3, 1, 2i, so the parent key is "3_1". An ID with no underscore
            ' is added as a root node.
            Dim test As String() = Split(idareaIDStr, "_")
            Dim tnf As TreeNode() 'TreeNodeFound!?!
            If test.Length > 1 Then
                Dim idAreaIDSTR_parent As String = test(0)
                For i As Integer = 1 To test.Length - 2
                    idAreaIDSTR_parent = idAreaIDSTR_parent & "_" & test(i)
                Next i
                ' Find searches the whole tree, including child nodes, and only the first match is
                ' used as the parent.
                tnf = TelteDex2017.TreeView1.Nodes.Find(idAreaIDSTR_parent, True)

                ' If no node has the parent key, the new node goes at root level instead of
                ' failing.
                If (tnf.Length = 0) Then
                    TelteDex2017.TreeView1.Nodes.Add(idareaIDStr, idareaIDStr)
                Else
                    tnf(0).Nodes.Add(idareaIDStr, idareaIDStr)
                End If

            Else
                TelteDex2017.TreeView1.Nodes.Add(idareaIDStr, idareaIDStr)
            End If


        End If


        ' The four thickness arguments come from partType entries 5, 6, 1 and 2 of the active
        ' parameter set, in that order.
        globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Add(New cabArea(cabAreaIDc, idCAParentc, idCALevelc, msC, msDir, firstInRow, lastInRow, areaXS,
                            areaYS, areaZS, areaX, areaY, areaZ, -1, globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness, -1, globalVars.cabParameterList(globalVars.cabParameterActive).partType(6).partTypeThickness, -1, globalVars.cabParameterList(globalVars.cabParameterActive).partType(1).partTypeThickness, -1, globalVars.cabParameterList(globalVars.cabParameterActive).partType(2).partTypeThickness, "", "", idColumn, idRow, idSubArea, idCIc))

        globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.cabParameterActiveID = globalVars.cabParameterActive
        globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.cabIDColumn = idColumn
        globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.cabIDRow = idRow
        globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.cabIDLevel = idCALevelc
        globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.cabIDSubArea = idSubArea
        globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.cabIDCI = idCIc
        globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.areaIDString = idareaIDStr

        ' By default the new area takes its strInterior from its parent. A backup match below may
        ' replace this value.
        globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.strInterior = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(idCAParentc).cabAreaParameters.strInterior

        Dim cabAreaParameterTemps As List(Of cabAreaParameter)
        'search for corresponding params in cabAreaParameterBackupList that was saved from xml-file
        cabAreaParameterTemps = globalVars.cabAreaParameterBackupList.Where(Function(a483) a483.cabIDCI = idCIc).ToList()
        ' Only the first backup entry whose cabIDCI equals idCIc is used. With no match, the area
        ' keeps the sizes passed in.
        If (cabAreaParameterTemps.Count() <> 0) Then
            ' The whole cabAreaParameters object is replaced by the backup entry, so the IDs and
            ' areaIDString set just above are no longer what the area holds.
            globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count - 1).cabAreaParameters = cabAreaParameterTemps.Item(0)
            ' posZ moves up by zDiffBottom, and the height change below then makes the bottom rise
            ' by zDiffBottom and the top by zDiffTop. Example: posZ 100, height 500, zDiffBottom
            ' 20, zDiffTop 30 gives posZ 120 and height 510, so the top goes from 600 to 630.
            globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count - 1).posZprop = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Item(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count - 1).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Item(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.zDiffBottom
            ' For sub-area 1 the front offset only widens the area. For every other sub-area it
            ' moves the front face instead.
            If (globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Item(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count - 1).idSubAreaprop = 1) Then
                globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Item(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count - 1).widthprop = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Item(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count - 1).widthprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Item(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.yDiffFront

            Else
                ' posY moves back by yDiffFront while depth loses yDiffFront and gains yDiffBack,
                ' so the back face moves by yDiffBack only. Example: posY 0, depth 500, yDiffFront
                ' 10, yDiffBack 5 gives posY 10 and depth 495, with the back at 505.
                globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Item(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count - 1).posYprop = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Item(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count - 1).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Item(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.yDiffFront
                globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Item(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count - 1).depthprop = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Item(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count - 1).depthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Item(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.yDiffFront + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Item(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.yDiffBack
                Debug.Print("depth created: " + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Item(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count - 1).depthprop.ToString)

            End If
            globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Item(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count - 1).heightprop = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Item(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count - 1).heightprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Item(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.zDiffTop - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Item(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.zDiffBottom

            ' The cabinet-wide cabzDiffIsSet flag is set when this area's zDiffTop is non-zero. It
            ' is never cleared here.
            If (globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Item(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.zDiffTop <> 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Item(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.zDiffTop <> 0) Then
                globalVars.cabParameterList(globalVars.cabParameterActive).cabzDiffIsSet = True
            End If
            ' strInterior is chosen from the backup's typeOfTop, but only while
            ' cabMath.checkVersionOK(202133L) returns True. Type 3 gives "-1", type 4 gives the
            ' cabinet's cabConnectionAdjShelves, and any other type gives the parent's value. When
            ' the check returns False, it is set to an empty string whatever typeOfTop is.
            If (cabAreaParameterTemps.Item(0).typeOfTop = 3 And cabMath.checkVersionOK(202133L)) Then
                globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.strInterior = "-1"


            ElseIf (cabAreaParameterTemps.Item(0).typeOfTop = 4 And cabMath.checkVersionOK(202133L)) Then
                globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.strInterior = globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAdjShelves

            ElseIf (cabMath.checkVersionOK(202133L)) Then

                globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.strInterior = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(idCAParentc).cabAreaParameters.strInterior
            Else
                globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.strInterior = ""

            End If
        End If
        ' Sub-areas numbered 10 or above also take a top offset from the backup entry whose
        ' cabAreaID is idCIc + 1. That is a different field and key than the cabIDCI lookup above.
        ' This runs whether or not the first lookup matched.
        If (idSubArea >= 10) Then
            Dim cabAreaParameterTemps2 As List(Of cabAreaParameter)
            cabAreaParameterTemps2 = globalVars.cabAreaParameterBackupList.Where(Function(a485) a485.cabAreaID = idCIc + 1).ToList()
            If (cabAreaParameterTemps2.Count() <> 0) Then
                ' zDiffTop is overwritten and the height grows by that amount. Only the top edge
                ' moves, because posZ is not changed here.
                globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.zDiffTop = cabAreaParameterTemps2.Item(0).zDiffTop
                globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Item(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count - 1).heightprop = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Item(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count - 1).heightprop + cabAreaParameterTemps2.Item(0).zDiffTop
            End If
        End If


        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.interiors.Count > 0 Then
            idSubArea = idSubArea
        End If


        ' cabIDLevel1 is copied from the parent last, so it overrides whatever the backup entry
        ' held.
        globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count - 1).cabAreaParameters.cabIDLevel1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(idCAParentc).cabAreaParameters.cabIDLevel1

    End Sub


    Sub cabPartListAdd(
     ByVal idCAc As Integer,
    ByVal idCAParentArea As Integer,
     ByVal lengthX As Double,
    ByVal lengthY As Double,
     ByVal lengthZ As Double,
    ByVal posX As Double,
     ByVal posY As Double,
    ByVal posZ As Double,
     ByVal rotateX As Double,
    ByVal rotateY As Double,
     ByVal rotateZ As Double,
    ByVal Material As String,
    ByVal edgeFront As String,
     ByVal edgeBack As String,
    ByVal edgeLeft As String,
     ByVal edgeRight As String,
    ByVal edgeInfoFront As String,
     ByVal edgeInfoBack As String,
    ByVal edgeInfoLeft As String,
     ByVal edgeInfoRight As String,
    ByVal surfaceInside As String,
     ByVal surfaceoutside As String,
    ByVal veneerInside As String,
     ByVal veneerOutside As String,
    ByVal angleLeft As Double,
     ByVal angleRight As Double,
    ByVal angleFront As Double,
     ByVal angleBack As Double)

    End Sub

    Public Sub cabPartListAddMesh(
    ByVal vertexCurveListBottom As List(Of vec3DTC),
    ByVal vertexCurveListTop As List(Of vec3DTC),
    ByVal partOrientation As String,
    ByVal partLength As Double,
     ByVal partWidth As Double,
    ByVal partThickness As Double,
     ByVal angleL As Double,
    ByVal angleR As Double,
     ByVal angleF As Double,
    ByVal angleB As Double,
     ByVal posX As Double,
    ByVal posY As Double,
     ByVal posZ As Double,
    ByVal panelLX As Double,
     ByVal panelLY As Double,
    ByVal panelLZ As Double,
     ByVal panelID As Integer,
    ByVal panelName As String,
     ByVal partTyp As Integer,
    ByVal panelAreaID As Integer,
     Optional ByVal rotAngle As Double = 0,
    Optional ByVal rotAxisX As Double = 0,
     Optional ByVal rotAxisY As Double = 0,
    Optional ByVal rotAxisZ As Double = 0)


    End Sub


    ''' <summary>
    ''' Returns True when the area at cabAreaInID and the one just before it differ in top or
    ''' front/back offsets, or when that earlier area has msThroughTop set. cabAreaInID must be at
    ''' least 1, because index cabAreaInID - 1 is read.
    ''' </summary>
    Public Function divideTopInArea(cabAreaInID As Integer) As Boolean
        Dim zDiffTop0 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaInID).cabAreaParameters.zDiffTop
        Dim zDiffTop1 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaInID - 1).cabAreaParameters.zDiffTop
        Dim yDiffFront0 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaInID).cabAreaParameters.yDiffFront
        Dim yDiffFront1 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaInID - 1).cabAreaParameters.yDiffFront
        ' zDiffBack0/1 and zDiffTopfront0/1 hold the yDiffBack and yDiffTopFront fields of the two
        ' areas.
        Dim zDiffBack0 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaInID).cabAreaParameters.yDiffBack
        Dim zDiffBack1 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaInID - 1).cabAreaParameters.yDiffBack
        Dim zDiffTopfront0 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaInID).cabAreaParameters.yDiffTopFront
        Dim zDiffTopfront1 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaInID - 1).cabAreaParameters.yDiffTopFront
        Dim msThroughTopBool As Boolean = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaInID - 1).cabAreaParameters.msThroughTop

        Dim divideTop As Boolean

        ' Any single difference is enough. Example: both zDiffTop 0, but yDiffFront 10 against 0,
        ' gives True. VB's Or evaluates all operands, and all of them are plain reads.
        If ((zDiffTop0 <> zDiffTop1) Or (yDiffFront0 <> yDiffFront1) Or (zDiffBack0 <> zDiffBack1) Or (zDiffTopfront0 <> zDiffTopfront1) Or msThroughTopBool) Then
            divideTop = True
        Else
            divideTop = False
        End If

        Return divideTop

    End Function


End Module
