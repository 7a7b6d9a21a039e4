' These setters write values edited in the UI into shared program state, usually the record at
' cabParameterList(cabParameterActive), so cabParameterActive must select an existing cabinet
' before any call. The part-type edge setters also take a part-type index and write one side of
' that part's edge data, and the plain cabinet setters each assign one field with no checks. The
' room-element setters instead pick the posters, doors, wallWindows or chimneys array from the
' band that hotspotAreaSelected falls in (4000 and up, 3000, 2000, 1000), using valVar as the
' index. They then choose X, Y or Z fields from the element's wall ID. cabWall is the one cabinet
' setter that also derives a second field.
Imports System.Net.Http
Imports devDept.Eyeshot
Imports devDept.Geometry
Imports devDept.Eyeshot.Translators
Imports devDept.Graphics
Imports System.Math
Imports DevComponents.DotNetBar.Controls
Imports DevComponents.DotNetBar
Imports Microsoft.VisualBasic.ApplicationServices
Imports System.Windows
Imports System.Drawing
Imports Newtonsoft.Json
Imports RestSharp
Imports System.Dynamic
Imports System.Drawing.Imaging
Imports DevComponents.DotNetBar.Rendering
Imports ccNcadRemote
Imports Eyeshot = devDept.Eyeshot
Imports Geometry = devDept.Geometry

Partial Public Module changeVarsUI
    ''' <summary>
    ''' valVar1 selects the entry in the active cabinet's partType, and valVar2 goes unchanged into
    ''' the right edge's texture; it must select an existing entry.
    ''' </summary>
    Public Sub cabParameterList_partType_EdgeRightTexture(valVar1 As Integer, valVar2 As String)
        cabParameterList(cabParameterActive).partType(valVar1).partTypeEdgeRight.edgeTexture = valVar2
    End Sub
    ''' <summary>
    ''' The edge colour setters store a System.Drawing.Color on the matching edge sub-record of part
    ''' type valVar1, one method per side.
    ''' </summary>
    Public Sub cabParameterList_partType_EdgeFrontRGB(valVar1 As Integer, valVar2 As Color)
        cabParameterList(cabParameterActive).partType(valVar1).partTypeEdgeFront.edgeRGB = valVar2
    End Sub
    Public Sub cabParameterList_partType_EdgeBackRGB(valVar1 As Integer, valVar2 As Color)
        cabParameterList(cabParameterActive).partType(valVar1).partTypeEdgeBack.edgeRGB = valVar2
    End Sub
    Public Sub cabParameterList_partType_EdgeLeftRGB(valVar1 As Integer, valVar2 As Color)
        cabParameterList(cabParameterActive).partType(valVar1).partTypeEdgeLeft.edgeRGB = valVar2
    End Sub
    Public Sub cabParameterList_partType_EdgeRightRGB(valVar1 As Integer, valVar2 As Color)
        cabParameterList(cabParameterActive).partType(valVar1).partTypeEdgeRight.edgeRGB = valVar2
    End Sub
    ''' <summary>
    ''' The thickness setters write a Double with no range check, so a zero or negative thickness is
    ''' stored as given.
    ''' </summary>
    Public Sub cabParameterList_partType_EdgeFrontThickness(valVar1 As Integer, valVar2 As Double)
        cabParameterList(cabParameterActive).partType(valVar1).partTypeEdgeFront.edgeThickness = valVar2
    End Sub
    Public Sub cabParameterList_partType_EdgeBackThickness(valVar1 As Integer, valVar2 As Double)
        cabParameterList(cabParameterActive).partType(valVar1).partTypeEdgeBack.edgeThickness = valVar2
    End Sub
    Public Sub cabParameterList_partType_EdgeLeftThickness(valVar1 As Integer, valVar2 As Double)
        cabParameterList(cabParameterActive).partType(valVar1).partTypeEdgeLeft.edgeThickness = valVar2
    End Sub
    Public Sub cabParameterList_partType_EdgeRightThickness(valVar1 As Integer, valVar2 As Double)
        cabParameterList(cabParameterActive).partType(valVar1).partTypeEdgeRight.edgeThickness = valVar2
    End Sub
    ''' <summary>
    ''' Unlike the texture, colour and thickness setters, the edge-info name setters write a string
    ''' straight onto the part type, not onto its edge sub-record.
    ''' </summary>
    Public Sub cabParameterList_partType_EdgeInfoFrontName(valVar1 As Integer, valVar2 As String)
        cabParameterList(cabParameterActive).partType(valVar1).partTypeEdgeInfoFront = valVar2
    End Sub
    Public Sub cabParameterList_partType_EdgeInfoBackName(valVar1 As Integer, valVar2 As String)
        cabParameterList(cabParameterActive).partType(valVar1).partTypeEdgeInfoBack = valVar2
    End Sub
    Public Sub cabParameterList_partType_EdgeInfoLeftName(valVar1 As Integer, valVar2 As String)
        cabParameterList(cabParameterActive).partType(valVar1).partTypeEdgeInfoLeft = valVar2
    End Sub
    Public Sub cabParameterList_partType_EdgeInfoRightName(valVar1 As Integer, valVar2 As String)
        cabParameterList(cabParameterActive).partType(valVar1).partTypeEdgeInfoRight = valVar2
    End Sub
    ''' <summary>
    ''' From here the setters act on the active cabinet as a whole and take no part-type index.
    ''' </summary>
    Public Sub cabParameterList_cabHandleType(valVar As Integer)
        cabParameterList(cabParameterActive).cabHandleType = valVar
    End Sub
    Public Sub cabParameterList_cabHandlePocketDiameter(valVar As Double)
        cabParameterList(cabParameterActive).cabHandlePocketDiameter = valVar
    End Sub
    Public Sub cabParameterList_cabHandlePocketWidth(valVar As Double)
        cabParameterList(cabParameterActive).cabHandlePocketWidth = valVar
    End Sub
    Public Sub cabParameterList_cabHandlePocketHeight(valVar As Double)
        cabParameterList(cabParameterActive).cabHandlePocketHeight = valVar
    End Sub
    ''' <summary>
    ''' Pocket depth takes an Integer, while the diameter, width and height of the pocket take
    ''' Doubles.
    ''' </summary>
    Public Sub cabParameterList_cabHandlePocketDepth(valVar As Integer)
        cabParameterList(cabParameterActive).cabHandlePocketDepth = valVar
    End Sub
    Public Sub cabParameterList_cabMoveZHingeAtHorizontal(valVar As Integer)
        cabParameterList(cabParameterActive).cabMoveZHingeAtHorizontal = valVar
    End Sub
    Public Sub cabParameterList_cabParaNoVDprop(valVar As Integer)
        cabParameterList(cabParameterActive).cabParaNoVDprop = valVar
    End Sub
    ''' <summary>
    ''' The connection setters store each connection choice for horizontals, verticals, back,
    ''' plinth, trim, blind and sliding door as a string.
    ''' </summary>
    Public Sub cabParameterList_cabConnectionHorizontals(valVar As String)
        cabParameterList(cabParameterActive).cabConnectionHorizontals = valVar
    End Sub
    Public Sub cabParameterList_cabConnectionVerticals(valVar As String)
        cabParameterList(cabParameterActive).cabConnectionVerticals = valVar
    End Sub
    Public Sub cabParameterList_cabConnectionBack(valVar As String)
        cabParameterList(cabParameterActive).cabConnectionBack = valVar
    End Sub
    Public Sub cabParameterList_cabConnectionPlinth(valVar As String)
        cabParameterList(cabParameterActive).cabConnectionPlinth = valVar
    End Sub
    Public Sub cabParameterList_cabConnectionTrim(valVar As String)
        cabParameterList(cabParameterActive).cabConnectionTrim = valVar
    End Sub
    Public Sub cabParameterList_cabConnectionBlind(valVar As String)
        cabParameterList(cabParameterActive).cabConnectionBlind = valVar
    End Sub
    Public Sub cabParameterList_cabConnectionSlidingDoor(valVar As String)
        cabParameterList(cabParameterActive).cabConnectionSlidingDoor = valVar
    End Sub

    Public Sub cabParameterList_cabParaNoHDprop(valVar As Integer)
        cabParameterList(cabParameterActive).cabParaNoHDprop = valVar
    End Sub
    Public Sub cabParameterList_cabEndLeftNoVerticalsprop(valVar As Integer)
        cabParameterList(cabParameterActive).cabEndLeftNoVerticalsprop = valVar
    End Sub

    Public Sub cabParameterList_cabEndRightNoVerticalsprop(valVar As Integer)
        cabParameterList(cabParameterActive).cabEndRightNoVerticalsprop = valVar
    End Sub

    ''' <summary>
    ''' The left and right horizontal counts are passed as strings, while the matching vertical
    ''' counts above are Integers.
    ''' </summary>
    Public Sub cabParameterList_cabEndLeftNoHorizontalsprop(valVar As String)
        cabParameterList(cabParameterActive).cabEndLeftNoHorizontalsprop = valVar
    End Sub
    Public Sub cabParameterList_cabEndRightNoHorizontalsprop(valVar As String)
        cabParameterList(cabParameterActive).cabEndRightNoHorizontalsprop = valVar
    End Sub
    ''' <summary>
    ''' cabWall also writes this field for wall codes 1 to 3, so a later cabWall call replaces a
    ''' value set here.
    ''' </summary>
    Public Sub cabParameterList_cabAngleZprop(valVar As String)
        cabParameterList(cabParameterActive).cabAngleZprop = valVar
    End Sub
    Public Sub cabParameterList_cabEndLeftAngleprop(valVar As Double)
        cabParameterList(cabParameterActive).cabEndLeftAngleprop = valVar
    End Sub
    Public Sub cabParameterList_cabEndRightAngleprop(valVar As Double)
        cabParameterList(cabParameterActive).cabEndRightAngleprop = valVar
    End Sub
    ''' <summary>
    ''' Each overlap setter stores one Double on the active cabinet, one method per side of the
    ''' cabinet.
    ''' </summary>
    Public Sub cabParameterList_cabOverlapTopLeft(ByVal valVar As Double)
        cabParameterList(cabParameterActive).cabOverlapTopLeft = valVar
    End Sub
    Public Sub cabParameterList_cabOverlapTopRight(ByVal valVar As Double)
        cabParameterList(cabParameterActive).cabOverlapTopRight = valVar
    End Sub
    Public Sub cabParameterList_cabOverlapLeftSideFront(ByVal valVar As Double)
        cabParameterList(cabParameterActive).cabOverlapLeftSideFront = valVar
    End Sub
    Public Sub cabParameterList_cabOverlapRightSideFront(ByVal valVar As Double)
        cabParameterList(cabParameterActive).cabOverlapRightSideFront = valVar
    End Sub
    Public Sub cabParameterList_cabOverlapRightSideBack(ByVal valVar As Double)
        cabParameterList(cabParameterActive).cabOverlapRightSideBack = valVar
    End Sub
    Public Sub cabParameterList_cabOverlapLeftSideBack(ByVal valVar As Double)
        cabParameterList(cabParameterActive).cabOverlapLeftSideBack = valVar
    End Sub
    ''' <summary>
    ''' The wall code is stored first, then the Z angle is derived from it: wall 1 gives 270, walls
    ''' 2 and 3 give 90. With valVar = 3, cabWall becomes 3 and cabAngleZprop becomes 90.
    ''' </summary>
    Public Sub cabParameterList_cabWall(ByVal valVar As Integer)
        cabParameterList(cabParameterActive).cabWall = valVar
        If valVar = 1 Then
            cabParameterList(cabParameterActive).cabAngleZprop = 270
        ElseIf valVar = 2 Or valVar = 3 Then
            cabParameterList(cabParameterActive).cabAngleZprop = 90
        End If
    End Sub
    ''' <summary>
    ''' valVar indexes the array that hotspotAreaSelected selects, and valVar2 is the new width. On
    ''' walls 1 and 3 the width goes into the Y extent; on any other wall it goes into the X extent.
    ''' For example, with hotspotAreaSelected = 3500 and a door on wall 1, doorLY becomes valVar2.
    ''' </summary>
    Public Sub cabParameterList_RoomElementWidth(ByVal valVar As Integer, ByVal valVar2 As Double)
        ' Below 1000 no room element is selected, and the call changes nothing.
        If hotspotAreaSelected >= 1000 Then
            ' The thresholds are tested from highest to lowest, so a value such as 4500 reaches
            ' posters and not doors; testing them in another order would send higher bands to the
            ' wrong array.
            If hotspotAreaSelected >= 4000 Then
                If posters(valVar).posterWallID = 1 Then
                    posters(valVar).posterLY = valVar2
                ElseIf posters(valVar).posterWallID = 3 Then
                    posters(valVar).posterLY = valVar2
                Else
                    posters(valVar).posterLX = valVar2
                End If
            ElseIf hotspotAreaSelected >= 3000 Then
                If doors(valVar).doorWallID = 1 Then
                    doors(valVar).doorLY = valVar2
                ElseIf doors(valVar).doorWallID = 3 Then
                    doors(valVar).doorLY = valVar2
                Else
                    doors(valVar).doorLX = valVar2
                End If
            ElseIf hotspotAreaSelected >= 2000 Then
                If wallWindows(valVar).windowWallID = 1 Then
                    wallWindows(valVar).windowLY = valVar2
                ElseIf wallWindows(valVar).windowWallID = 3 Then
                    wallWindows(valVar).windowLY = valVar2
                Else
                    wallWindows(valVar).windowLX = valVar2
                End If
            ElseIf hotspotAreaSelected >= 1000 Then
                If chimneys(valVar).chimneyWallID = 1 Then
                    chimneys(valVar).chimneyLY = valVar2
                ElseIf chimneys(valVar).chimneyWallID = 3 Then
                    chimneys(valVar).chimneyLY = valVar2
                Else
                    chimneys(valVar).chimneyLX = valVar2
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Depth swaps the axes used by width: on walls 1 and 3 it sets the X extent. On other walls it
    ''' sets the Y extent and also moves the Y position to the negated depth. Depth 300 on wall 2
    ''' gives PosY = -300 and LY = 300.
    ''' </summary>
    Public Sub cabParameterList_RoomElementDepth(ByVal valVar As Integer, ByVal valVar2 As Double)
        If hotspotAreaSelected >= 1000 Then
            If hotspotAreaSelected >= 4000 Then
                If posters(valVar).posterWallID = 1 Then
                    posters(valVar).posterLX = valVar2
                ElseIf posters(valVar).posterWallID = 3 Then
                    posters(valVar).posterLX = valVar2
                Else
                    ' PosY and LY change together here, so depth edits on this wall always move
                    ' the element's position as well as its size.
                    posters(valVar).posterPosY = -valVar2
                    posters(valVar).posterLY = valVar2
                End If
            ElseIf hotspotAreaSelected >= 3000 Then
                If doors(valVar).doorWallID = 1 Then
                    doors(valVar).doorLX = valVar2
                ElseIf doors(valVar).doorWallID = 3 Then
                    doors(valVar).doorLX = valVar2
                Else
                    doors(valVar).doorPosY = -valVar2
                    doors(valVar).doorLY = valVar2
                End If
            ElseIf hotspotAreaSelected >= 2000 Then
                If wallWindows(valVar).windowWallID = 1 Then
                    wallWindows(valVar).windowLX = valVar2
                ElseIf wallWindows(valVar).windowWallID = 3 Then
                    wallWindows(valVar).windowLX = valVar2
                Else
                    wallWindows(valVar).windowPosY = -valVar2
                    wallWindows(valVar).windowLY = valVar2
                End If
            ElseIf hotspotAreaSelected >= 1000 Then
                If chimneys(valVar).chimneyWallID = 1 Then
                    chimneys(valVar).chimneyLX = valVar2
                ElseIf chimneys(valVar).chimneyWallID = 3 Then
                    ' Only chimneys on wall 3 also shift their X position, to roomWidth minus the
                    ' depth. With roomWidth 4000 and depth 500 that gives PosX 3500 and LX 500.
                    ' Posters, doors and windows on wall 3 keep their PosX.
                    chimneys(valVar).chimneyPosX = roomWidth - valVar2
                    chimneys(valVar).chimneyLX = valVar2
                Else
                    chimneys(valVar).chimneyPosY = -valVar2
                    chimneys(valVar).chimneyLY = valVar2
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Height always lands in the Z extent whatever the wall, so each wall branch here does the
    ''' same assignment.
    ''' </summary>
    Public Sub cabParameterList_RoomElementHeight(ByVal valVar As Integer, ByVal valVar2 As Double)
        If hotspotAreaSelected >= 1000 Then
            If hotspotAreaSelected >= 4000 Then
                If posters(valVar).posterWallID = 1 Then
                    posters(valVar).posterLZ = valVar2
                ElseIf posters(valVar).posterWallID = 3 Then
                    posters(valVar).posterLZ = valVar2
                Else
                    posters(valVar).posterLZ = valVar2
                End If
            ElseIf hotspotAreaSelected >= 3000 Then
                If doors(valVar).doorWallID = 1 Then
                    doors(valVar).doorLZ = valVar2
                ElseIf doors(valVar).doorWallID = 3 Then
                    doors(valVar).doorLZ = valVar2
                Else
                    doors(valVar).doorLZ = valVar2
                End If
            ElseIf hotspotAreaSelected >= 2000 Then
                If wallWindows(valVar).windowWallID = 1 Then
                    wallWindows(valVar).windowLZ = valVar2
                ElseIf wallWindows(valVar).windowWallID = 3 Then
                    wallWindows(valVar).windowLZ = valVar2
                Else
                    wallWindows(valVar).windowLZ = valVar2
                End If
            ElseIf hotspotAreaSelected >= 1000 Then
                If chimneys(valVar).chimneyWallID = 1 Then
                    chimneys(valVar).chimneyLZ = valVar2
                ElseIf chimneys(valVar).chimneyWallID = 3 Then
                    chimneys(valVar).chimneyLZ = valVar2
                Else
                    chimneys(valVar).chimneyLZ = valVar2
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' The distance from the left maps differently per wall. Wall 1 stores it offset by the shared
    ''' roomDepth1, wall 3 stores it negated in Y, and other walls store it as X. With roomDepth1 =
    ''' 3000 and distance 500, wall 1 gives PosY = -2500 and wall 3 gives PosY = -500.
    ''' </summary>
    Public Sub cabParameterList_RoomElementDistLeft(ByVal valVar As Integer, ByVal valVar2 As Double)
        If hotspotAreaSelected >= 1000 Then
            If hotspotAreaSelected >= 4000 Then
                If posters(valVar).posterWallID = 1 Then
                    posters(valVar).posterPosY = valVar2 - roomDepth1
                ElseIf posters(valVar).posterWallID = 3 Then
                    posters(valVar).posterPosY = -valVar2
                Else
                    posters(valVar).posterPosX = valVar2
                End If
            ElseIf hotspotAreaSelected >= 3000 Then
                If doors(valVar).doorWallID = 1 Then
                    doors(valVar).doorPosY = valVar2 - roomDepth1
                ElseIf doors(valVar).doorWallID = 3 Then
                    doors(valVar).doorPosY = -valVar2
                Else
                    doors(valVar).doorPosX = valVar2
                End If
            ElseIf hotspotAreaSelected >= 2000 Then
                If wallWindows(valVar).windowWallID = 1 Then
                    wallWindows(valVar).windowPosY = valVar2 - roomDepth1
                ElseIf wallWindows(valVar).windowWallID = 3 Then
                    wallWindows(valVar).windowPosY = -valVar2
                Else
                    wallWindows(valVar).windowPosX = valVar2
                End If
            ElseIf hotspotAreaSelected >= 1000 Then
                If chimneys(valVar).chimneyWallID = 1 Then
                    chimneys(valVar).chimneyPosY = valVar2 - roomDepth1
                ElseIf chimneys(valVar).chimneyWallID = 3 Then
                    chimneys(valVar).chimneyPosY = -valVar2
                Else
                    chimneys(valVar).chimneyPosX = valVar2
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' The distance from the floor is stored as the element's Z position, and every wall branch
    ''' does the same assignment.
    ''' </summary>
    Public Sub cabParameterList_RoomElementDistBottom(ByVal valVar As Integer, ByVal valVar2 As Double)
        If hotspotAreaSelected >= 1000 Then
            If hotspotAreaSelected >= 4000 Then
                If posters(valVar).posterWallID = 1 Then
                    posters(valVar).posterPosZ = valVar2
                ElseIf posters(valVar).posterWallID = 3 Then
                    posters(valVar).posterPosZ = valVar2
                Else
                    posters(valVar).posterPosZ = valVar2
                End If
            ElseIf hotspotAreaSelected < 3000 Then
                If hotspotAreaSelected >= 2000 Then
                    If wallWindows(valVar).windowWallID = 1 Then
                        wallWindows(valVar).windowPosZ = valVar2
                    ElseIf wallWindows(valVar).windowWallID = 3 Then
                        wallWindows(valVar).windowPosZ = valVar2
                    Else
                        wallWindows(valVar).windowPosZ = valVar2
                    End If
                ElseIf hotspotAreaSelected >= 1000 Then
                    If chimneys(valVar).chimneyWallID = 1 Then
                        chimneys(valVar).chimneyPosZ = valVar2
                    ElseIf chimneys(valVar).chimneyWallID = 3 Then
                        chimneys(valVar).chimneyPosZ = valVar2
                    Else
                        chimneys(valVar).chimneyPosZ = valVar2
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' The depth text and the X, Y and Z position values are stored as strings, exactly as passed.
    ''' </summary>
    Public Sub cabParameterList_cabDepthText(ByVal valVar As String)
        cabParameterList(cabParameterActive).cabDepthText = valVar
    End Sub
    Public Sub cabParameterList_cabPosXProp(ByVal valVar As String)
        cabParameterList(cabParameterActive).cabPosXprop = valVar
    End Sub
    Public Sub cabParameterList_cabPosYProp(ByVal valVar As String)
        cabParameterList(cabParameterActive).cabPosYprop = valVar
    End Sub
    Public Sub cabParameterList_cabPosZProp(ByVal valVar As String)
        cabParameterList(cabParameterActive).cabPosZprop = valVar
    End Sub
    ''' <summary>
    ''' The method name ends in Prop, but the value goes into the cabPosAngle field.
    ''' </summary>
    Public Sub cabParameterList_cabPosAngleProp(ByVal valVar As String)
        cabParameterList(cabParameterActive).cabPosAngle = valVar
    End Sub
    ''' <summary>
    ''' The wall origin is a vec3DTC assigned to the active cabinet as given, with no conversion.
    ''' </summary>
    Public Sub cabParameterList_cabWallOriginProp(ByVal valVar As vec3DTC)
        cabParameterList(cabParameterActive).cabWallOrigin = valVar
    End Sub

End Module
