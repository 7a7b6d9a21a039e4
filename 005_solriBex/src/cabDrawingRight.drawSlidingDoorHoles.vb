' Adds a sliding door's drill holes to the left, right, front, top and bottom parts listed on a
' cabinet area. Each hole gets a base point from its reference ID, taken either from the area's
' own position or from the caller's reference coordinates. The hole's offset is added to that
' point. The hole's axis direction then picks the target part and a drilling type code. Drillings
' are appended to parts of the active cabinet parameter set in globalVars without any check, so
' repeated calls add the holes again.
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports devDept.Graphics
Imports System.Threading
Imports System.Windows.Forms
Imports solriBex.My.Resources
Imports ThreadState = System.Threading.ThreadState

Partial Module cabDrawingRight

    ''' <summary>
    ''' The six reference values give two X, two Y and two Z coordinates whose combinations serve as
    ''' hole base points. X1 and Z1 are also used to locate the front part.
    ''' </summary>
    Public Sub drawSlidingDoorHolesRight(ByVal cabAreaIn As cabArea, ByVal createSlidingDoor As cncSlidingDoor,
                                    ByVal referencePosX1 As Double, ByVal referencePosX2 As Double,
                                    ByVal referencePosY1 As Double, ByVal referencePosY2 As Double,
                                    ByVal referencePosZ1 As Double, ByVal referencePosZ2 As Double)
        ' This starting base point only matters for a hole whose reference ID sets no coordinates,
        ' or for ID 6, which leaves posY as it was.
        Dim posX = referencePosX1
        Dim posY = referencePosY1
        Dim posZ = referencePosZ1

        ' The first id in each list is the default target part, so every list must hold at least
        ' one id or Item(0) throws.
        Dim findLeft As Integer = cabAreaIn.idLeftprop.Item(0)
        Dim findRight As Integer = cabAreaIn.idRightprop.Item(0)
        Dim findFront As Integer = cabAreaIn.idFrontprop.Item(0)
        Dim findTop As Integer = cabAreaIn.idTopprop.Item(0)
        Dim findBottom As Integer = cabAreaIn.idBottomprop.Item(0)

        Dim drillingType As Integer

        Dim cnt As Integer = 0

        If cabAreaIn.idFrontprop.Count >= 1 Then
            For Each id In cabAreaIn.idFrontprop
                ' Picks a front part whose X matches X1 within 0.01 and whose Z range strictly
                ' spans Z1. If several match, the last one in the list wins. Example: a part at
                ' posZ 0 with lengthZ 720 spans Z1 = 400 but not Z1 = 0.
                If (Math.Abs(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(id).posXprop - referencePosX1) < 0.01) And (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(id).posZprop < referencePosZ1) And (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(id).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(id).lengthZprop > referencePosZ1) Then
                    findFront = id
                End If
            Next
            For Each hole In createSlidingDoor.slidingDoorHoles
                ' IDs 0 and 5 give the same point: the area's X and Y at the area's top height. An
                ' ID not listed here keeps the previous hole's base point.
                If hole.holeReferenceID = 0 Then
                    posX = cabAreaIn.posXprop
                    posY = cabAreaIn.posYprop
                    posZ = cabAreaIn.posZprop + cabAreaIn.heightprop
                ElseIf hole.holeReferenceID = 1 Then
                    posX = referencePosX1
                    posY = referencePosY2
                    posZ = referencePosZ2
                ElseIf hole.holeReferenceID = 2 Then
                    posX = referencePosX2
                    posY = referencePosY2
                    posZ = referencePosZ2
                ElseIf hole.holeReferenceID = 3 Then
                    posX = referencePosX1
                    posY = referencePosY2
                    posZ = referencePosZ1
                ElseIf hole.holeReferenceID = 4 Then
                    posX = referencePosX2
                    posY = referencePosY2
                    posZ = referencePosZ1
                ElseIf hole.holeReferenceID = 5 Then
                    posX = cabAreaIn.posXprop
                    posY = cabAreaIn.posYprop
                    posZ = cabAreaIn.posZprop + cabAreaIn.heightprop
                ElseIf hole.holeReferenceID = 6 Then
                    posX = cabAreaIn.posXprop
                    posZ = cabAreaIn.posZprop
                End If
                ' Only exact unit directions are handled, tested in X, Y, Z order. A hole with any
                ' other direction adds nothing but still uses up a counter value.
                If Math.Abs(hole.holeDirection.x) = 1 Then
                    If hole.holeDirection.x = 1 Then
                        drillingType = 1000
                        ' The drilling runs from the base point plus the hole offset to that point
                        ' moved by the depth along the direction. For example, posX 100, holePosX
                        ' 5 and depth 12 give start X 105 and end X 117.
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(findRight).partDrillings.Add(New cabParts.Drilling(posX + hole.holePosX, posY + hole.holePosY, posZ + hole.holePosZ, posX + hole.holePosX + (hole.holeDirection.x * hole.holeDepth), posY + hole.holePosY, posZ + hole.holePosZ, hole.holeDiameter, hole.holeDepth, createSlidingDoor.slidingDoorName & "_" & CStr(cnt), drillingType))
                    ElseIf hole.holeDirection.x = -1 Then
                        drillingType = 1001
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(findLeft).partDrillings.Add(New cabParts.Drilling(posX + hole.holePosX, posY + hole.holePosY, posZ + hole.holePosZ, posX + hole.holePosX + (hole.holeDirection.x * hole.holeDepth), posY + hole.holePosY, posZ + hole.holePosZ, hole.holeDiameter, hole.holeDepth, createSlidingDoor.slidingDoorName & "_" & CStr(cnt), drillingType))
                    End If
                ElseIf Math.Abs(hole.holeDirection.y) = 1 Then
                    ' Both Y directions drill into the same front part and differ only in drilling
                    ' type: 1001 for +Y and 1000 for -Y.
                    If hole.holeDirection.y = 1 Then
                        drillingType = 1001
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(findFront).partDrillings.Add(New cabParts.Drilling(posX + hole.holePosX, posY + hole.holePosY, posZ + hole.holePosZ, posX + hole.holePosX, posY + hole.holePosY + hole.holeDirection.y * hole.holeDepth, posZ + hole.holePosZ, hole.holeDiameter, hole.holeDepth, createSlidingDoor.slidingDoorName & "_" & CStr(cnt), drillingType))
                    ElseIf hole.holeDirection.y = -1 Then
                        drillingType = 1000
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(findFront).partDrillings.Add(New cabParts.Drilling(posX + hole.holePosX, posY + hole.holePosY, posZ + hole.holePosZ, posX + hole.holePosX, posY + hole.holePosY + hole.holeDirection.y * hole.holeDepth, posZ + hole.holePosZ, hole.holeDiameter, hole.holeDepth, createSlidingDoor.slidingDoorName & "_" & CStr(cnt), drillingType))
                    End If
                ElseIf Math.Abs(hole.holeDirection.z) = 1 Then
                    ' +Z drills into the top part and -Z into the bottom part, with the same type
                    ' codes as the Y case.
                    If hole.holeDirection.z = 1 Then
                        drillingType = 1001
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(findTop).partDrillings.Add(New cabParts.Drilling(posX + hole.holePosX, posY + hole.holePosY, posZ + hole.holePosZ, posX + hole.holePosX, posY + hole.holePosY, posZ + hole.holePosZ + hole.holeDirection.z * hole.holeDepth, hole.holeDiameter, hole.holeDepth, createSlidingDoor.slidingDoorName & "_" & CStr(cnt), drillingType))
                    ElseIf hole.holeDirection.z = -1 Then
                        drillingType = 1000
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(findBottom).partDrillings.Add(New cabParts.Drilling(posX + hole.holePosX, posY + hole.holePosY, posZ + hole.holePosZ, posX + hole.holePosX, posY + hole.holePosY, posZ + hole.holePosZ + hole.holeDirection.z * hole.holeDepth, hole.holeDiameter, hole.holeDepth, createSlidingDoor.slidingDoorName & "_" & CStr(cnt), drillingType))
                    End If
                End If
                ' The counter names each drilling name_index, counting every hole in list order
                ' within one call.
                cnt = cnt + 1
            Next

        End If

    End Sub
End Module
