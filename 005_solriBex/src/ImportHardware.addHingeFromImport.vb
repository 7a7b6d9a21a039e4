' Turns one row of the import grid into a CNC hinge definition held in the shared
' cabCNCHingesList. Column 3 of the row picks the hinge type, and columns 1 and 2 identify the
' hinge by family and name. The other numeric columns give the diameters, depths and offsets of
' five drill holes. If a hinge with the same name and family is already listed, it is updated in
' place with a fresh hole set. Otherwise a new hinge is appended, as long as the family cell is
' not empty.
Option Strict Off
Option Explicit On

Imports devDept.Serialization
Imports System.Runtime.InteropServices
Imports System.Runtime.Remoting.Messaging
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports Newtonsoft.Json

Partial Public Class ImportHardware
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' dataC is a row index into DataGridView1, and cells are read with Item(column, row), so the
    ''' column number comes first. The method returns nothing and works only through its changes to
    ''' cabCNCHingesList.
    ''' </summary>
    Private Sub addHingeFromImport(dataC As Integer)

        'this sub add a hinge from import file
        'dataC is the id row in the datagridview giving the parameters
        Dim hingeNumberExist As Integer = -1
        Dim c1 As Integer = 0

        ' Type 1 is the fallback for any code other than TM, TE, TG, TW or TS, including an empty
        ' cell. Those five codes map to 2 through 6 in that order.
        Dim hingeType As Integer = 1
        'get the hinge type
        If DataGridView1.Item(3, dataC).Value = "TM" Then
            hingeType = 2
        Else
            If DataGridView1.Item(3, dataC).Value = "TE" Then
                hingeType = 3
            Else
                If DataGridView1.Item(3, dataC).Value = "TG" Then
                    hingeType = 4
                Else
                    If DataGridView1.Item(3, dataC).Value = "TW" Then
                        hingeType = 5
                    Else
                        If DataGridView1.Item(3, dataC).Value = "TS" Then
                            hingeType = 6
                        End If
                    End If
                End If
            End If
        End If

        'check the hinge exist
        For Each hingeElem As cncHinges In cabCNCHingesList

            ' The loop never exits early, so if several entries share this name and family,
            ' hingeNumberExist ends on the last of them.
            If (hingeElem.hingeName = DataGridView1.Item(2, dataC).Value) And (hingeElem.hingeFamilyName = DataGridView1.Item(1, dataC).Value) Then
                hingeNumberExist = c1
            End If

            c1 = c1 + 1
        Next

        ' With no match and an empty family cell, neither branch runs and the row is ignored. A
        ' match is still edited when the family cell is empty, because the ElseIf tests only the
        ' index.
        If hingeNumberExist = -1 And DataGridView1.Item(1, dataC).Value <> "" Then
            'add a new hinges
            cabCNCHingesList.Add(New cncHinges(DataGridView1.Item(2, dataC).Value, DataGridView1.Item(1, dataC).Value, hingeType))

            'add holes
            cabCNCHingesList.Last.hingeHoles.Clear()
            ' Val reads the leading number of the name cell (column 2), so "52abc" gives 52 and a
            ' name that starts with a letter gives 0. The edit branch does not touch this value.
            cabCNCHingesList.Last.hingeDistForInternalDrawer = Val(DataGridView1.Item(2, dataC).Value)
            cabCNCHingesList.Last.hingeType = hingeType
            'hole just under the hole
            'assume the hole positions is done relatively of the distance to internal drawer
            cabCNCHingesList.Last.hingeHoles.Clear()
            ' Holes are built in a fixed order: a centre hole, two holes offset from it, then two
            ' fixing holes. Every later line writes through hingeHoles.Last, so each hole's fields
            ' must be set right after its own Add.
            cabCNCHingesList.Last.hingeHoles.Add(New cncHoles)
            cabCNCHingesList.Last.hingeHoles.Last.holePartDrilled = 1
            cabCNCHingesList.Last.hingeHoles.Last.holeReferenceID = 1
            ' The first three holes all drill along -Y with holePartDrilled 1 and holeReferenceID
            ' 1, which sets them apart from the fixing holes.
            cabCNCHingesList.Last.hingeHoles.Last.holeDirection = New vec3DTC(0, -1, 0)
            cabCNCHingesList.Last.hingeHoles.Last.holeType = 2 'do type pour chaque ligne de perçage
            ' Division binds before addition, so only column 6 is halved. With column 9 = 3 and
            ' column 6 = 35, X = 3 + 17.5 = 20.5, which is column 9 plus the radius of this hole,
            ' since column 6 is also its diameter.
            cabCNCHingesList.Last.hingeHoles.Last.holePosX = (Val(DataGridView1.Item(9, dataC).Value) + Val(DataGridView1.Item(6, dataC).Value) / 2)
            cabCNCHingesList.Last.hingeHoles.Last.holePosY = 0 'distance from origin
            cabCNCHingesList.Last.hingeHoles.Last.holePosZ = 0
            ' This hole takes its depth from column 11, while the two offset holes use column 10.
            cabCNCHingesList.Last.hingeHoles.Last.holeDepth = Val(DataGridView1.Item(11, dataC).Value)
            cabCNCHingesList.Last.hingeHoles.Last.holeDiameter = Val(DataGridView1.Item(6, dataC).Value)

            'hole distance from internal drawer
            cabCNCHingesList.Last.hingeHoles.Add(New cncHoles)
            cabCNCHingesList.Last.hingeHoles.Last.holePartDrilled = 1
            cabCNCHingesList.Last.hingeHoles.Last.holeReferenceID = 1 'reference the frist hole
            cabCNCHingesList.Last.hingeHoles.Last.holeDirection = New vec3DTC(0, -1, 0)
            cabCNCHingesList.Last.hingeHoles.Last.holeType = 2 'do type pour chaque ligne de perçage
            ' Same base as the centre hole plus column 8. In the example above, column 8 = 9.5
            ' gives 20.5 + 9.5 = 30.
            cabCNCHingesList.Last.hingeHoles.Last.holePosX = (Val(DataGridView1.Item(9, dataC).Value) + Val(DataGridView1.Item(6, dataC).Value) / 2 + Val(DataGridView1.Item(8, dataC).Value))
            cabCNCHingesList.Last.hingeHoles.Last.holePosY = 0 'distance from origin
            ' Column 7 is split evenly around Z = 0. With column 7 = 48 this hole sits at Z = -24
            ' and the next at +24, so column 7 is the spacing between the pair.
            cabCNCHingesList.Last.hingeHoles.Last.holePosZ = -Val(DataGridView1.Item(7, dataC).Value) / 2
            cabCNCHingesList.Last.hingeHoles.Last.holeDepth = Val(DataGridView1.Item(10, dataC).Value)
            cabCNCHingesList.Last.hingeHoles.Last.holeDiameter = Val(DataGridView1.Item(5, dataC).Value)

            'second hole on distance from internal drawer
            cabCNCHingesList.Last.hingeHoles.Add(New cncHoles)
            cabCNCHingesList.Last.hingeHoles.Last.holePartDrilled = 1
            cabCNCHingesList.Last.hingeHoles.Last.holeReferenceID = 1 'reference the frist hole
            cabCNCHingesList.Last.hingeHoles.Last.holeDirection = New vec3DTC(0, -1, 0)
            cabCNCHingesList.Last.hingeHoles.Last.holeType = 2 'do type pour chaque ligne de perçage
            cabCNCHingesList.Last.hingeHoles.Last.holePosX = (Val(DataGridView1.Item(9, dataC).Value) + Val(DataGridView1.Item(6, dataC).Value) / 2 + Val(DataGridView1.Item(8, dataC).Value))
            cabCNCHingesList.Last.hingeHoles.Last.holePosY = 0 'distance from origin
            ' Mirror of the previous hole. Both share column 5 as diameter and column 10 as depth.
            cabCNCHingesList.Last.hingeHoles.Last.holePosZ = Val(DataGridView1.Item(7, dataC).Value) / 2
            cabCNCHingesList.Last.hingeHoles.Last.holeDepth = Val(DataGridView1.Item(10, dataC).Value)
            cabCNCHingesList.Last.hingeHoles.Last.holeDiameter = Val(DataGridView1.Item(5, dataC).Value)

            'add fixing holes
            'add holes
            'hole 1
            cabCNCHingesList.Last.hingeHoles.Add(New cncHoles)
            ' Fixing holes use holePartDrilled 0 and holeReferenceID 0 and drill along -X instead
            ' of -Y.
            cabCNCHingesList.Last.hingeHoles.Last.holePartDrilled = 0
            cabCNCHingesList.Last.hingeHoles.Last.holeReferenceID = 0
            cabCNCHingesList.Last.hingeHoles.Last.holeDirection = New vec3DTC(-1, 0, 0)
            cabCNCHingesList.Last.hingeHoles.Last.holeType = 2 'do type pour chaque ligne de perçage
            cabCNCHingesList.Last.hingeHoles.Last.holePosX = 0
            ' Y and Z are fixed numbers here, not grid values. Only depth (column 13) and diameter
            ' (column 14) come from the row, and the two fixing holes differ only by the sign of
            ' Z, 32 apart.
            cabCNCHingesList.Last.hingeHoles.Last.holePosY = 370 'distance from origin
            cabCNCHingesList.Last.hingeHoles.Last.holePosZ = -16
            cabCNCHingesList.Last.hingeHoles.Last.holeDepth = Val(DataGridView1.Item(13, dataC).Value)
            cabCNCHingesList.Last.hingeHoles.Last.holeDiameter = Val(DataGridView1.Item(14, dataC).Value)

            'hole 2
            cabCNCHingesList.Last.hingeHoles.Add(New cncHoles)
            cabCNCHingesList.Last.hingeHoles.Last.holePartDrilled = 0
            cabCNCHingesList.Last.hingeHoles.Last.holeReferenceID = 0
            cabCNCHingesList.Last.hingeHoles.Last.holeDirection = New vec3DTC(-1, 0, 0)
            cabCNCHingesList.Last.hingeHoles.Last.holeType = 2 'do type pour chaque ligne de perçage
            cabCNCHingesList.Last.hingeHoles.Last.holePosX = 0
            cabCNCHingesList.Last.hingeHoles.Last.holePosY = 370 'distance from origin
            ' Mirror of the first fixing hole at Z = +16.
            cabCNCHingesList.Last.hingeHoles.Last.holePosZ = 16
            cabCNCHingesList.Last.hingeHoles.Last.holeDepth = Val(DataGridView1.Item(13, dataC).Value)
            cabCNCHingesList.Last.hingeHoles.Last.holeDiameter = Val(DataGridView1.Item(14, dataC).Value)

        ElseIf hingeNumberExist <> -1 Then
            'hinge Edit
            cabCNCHingesList.Item(hingeNumberExist).hingeType = hingeType
            'add holes
            cabCNCHingesList.Item(hingeNumberExist).hingeHoles.Clear()
            'hole just under the hole
            'hole 1
            'assume the hole positions is done relatively of the distance to internal drawer
            cabCNCHingesList.Item(hingeNumberExist).hingeHoles.Add(New cncHoles)
            ' Editing keeps the existing hinge object with its name, family and
            ' hingeDistForInternalDrawer. The Clear just before drops every old hole, so importing
            ' the same row again rebuilds the five holes instead of adding more.
            cabCNCHingesList.Item(hingeNumberExist).hingeHoles.Last.holePartDrilled = 1
            cabCNCHingesList.Item(hingeNumberExist).hingeHoles.Last.holeReferenceID = 1
            cabCNCHingesList.Item(hingeNumberExist).hingeHoles.Last.holeDirection = New vec3DTC(0, -1, 0)
            cabCNCHingesList.Item(hingeNumberExist).hingeHoles.Last.holeType = 2 'do type pour chaque ligne de perçage
            ' Uses the same column mapping as the new-hinge branch. A change to any hole formula
            ' must be made in both branches, or added and edited hinges will drill differently.
            cabCNCHingesList.Item(hingeNumberExist).hingeHoles.Last.holePosX = (Val(DataGridView1.Item(9, dataC).Value) + Val(DataGridView1.Item(6, dataC).Value) / 2)
            cabCNCHingesList.Item(hingeNumberExist).hingeHoles.Last.holePosY = 0 'distance from origin
            cabCNCHingesList.Item(hingeNumberExist).hingeHoles.Last.holePosZ = 0
            cabCNCHingesList.Item(hingeNumberExist).hingeHoles.Last.holeDepth = Val(DataGridView1.Item(11, dataC).Value)
            cabCNCHingesList.Item(hingeNumberExist).hingeHoles.Last.holeDiameter = Val(DataGridView1.Item(6, dataC).Value)

            'hole distance from internal drawer
            cabCNCHingesList.Item(hingeNumberExist).hingeHoles.Add(New cncHoles)
            cabCNCHingesList.Item(hingeNumberExist).hingeHoles.Last.holePartDrilled = 1
            cabCNCHingesList.Item(hingeNumberExist).hingeHoles.Last.holeReferenceID = 1 'reference the frist hole
            cabCNCHingesList.Item(hingeNumberExist).hingeHoles.Last.holeDirection = New vec3DTC(0, -1, 0)
            cabCNCHingesList.Item(hingeNumberExist).hingeHoles.Last.holeType = 2 'do type pour chaque ligne de perçage
            cabCNCHingesList.Item(hingeNumberExist).hingeHoles.Last.holePosX = (Val(DataGridView1.Item(9, dataC).Value) + Val(DataGridView1.Item(6, dataC).Value) / 2 + Val(DataGridView1.Item(8, dataC).Value))
            cabCNCHingesList.Item(hingeNumberExist).hingeHoles.Last.holePosY = 0 'distance from origin
            ' Same symmetric split as before: column 7 = 48 places this hole at Z = -24.
            cabCNCHingesList.Item(hingeNumberExist).hingeHoles.Last.holePosZ = -Val(DataGridView1.Item(7, dataC).Value) / 2
            cabCNCHingesList.Item(hingeNumberExist).hingeHoles.Last.holeDepth = Val(DataGridView1.Item(10, dataC).Value)
            cabCNCHingesList.Item(hingeNumberExist).hingeHoles.Last.holeDiameter = Val(DataGridView1.Item(5, dataC).Value)

            'second hole on distance from internal drawer
            cabCNCHingesList.Item(hingeNumberExist).hingeHoles.Add(New cncHoles)
            cabCNCHingesList.Item(hingeNumberExist).hingeHoles.Last.holePartDrilled = 1
            cabCNCHingesList.Item(hingeNumberExist).hingeHoles.Last.holeReferenceID = 1 'reference the frist hole
            cabCNCHingesList.Item(hingeNumberExist).hingeHoles.Last.holeDirection = New vec3DTC(0, -1, 0)
            cabCNCHingesList.Item(hingeNumberExist).hingeHoles.Last.holeType = 2 'do type pour chaque ligne de perçage
            cabCNCHingesList.Item(hingeNumberExist).hingeHoles.Last.holePosX = (Val(DataGridView1.Item(9, dataC).Value) + Val(DataGridView1.Item(6, dataC).Value) / 2 + Val(DataGridView1.Item(8, dataC).Value))
            cabCNCHingesList.Item(hingeNumberExist).hingeHoles.Last.holePosY = 0 'distance from origin
            cabCNCHingesList.Item(hingeNumberExist).hingeHoles.Last.holePosZ = Val(DataGridView1.Item(7, dataC).Value) / 2
            cabCNCHingesList.Item(hingeNumberExist).hingeHoles.Last.holeDepth = Val(DataGridView1.Item(10, dataC).Value)
            cabCNCHingesList.Item(hingeNumberExist).hingeHoles.Last.holeDiameter = Val(DataGridView1.Item(5, dataC).Value)

            'fixing holes
            'hole 1
            cabCNCHingesList.Item(hingeNumberExist).hingeHoles.Add(New cncHoles)
            ' The fixing holes are rebuilt with the same fixed Y = 370 and Z = ±16 as for a new
            ' hinge.
            cabCNCHingesList.Item(hingeNumberExist).hingeHoles.Last.holePartDrilled = 0
            cabCNCHingesList.Item(hingeNumberExist).hingeHoles.Last.holeReferenceID = 0
            cabCNCHingesList.Item(hingeNumberExist).hingeHoles.Last.holeDirection = New vec3DTC(-1, 0, 0)
            cabCNCHingesList.Item(hingeNumberExist).hingeHoles.Last.holeType = 2 'do type pour chaque ligne de perçage
            cabCNCHingesList.Item(hingeNumberExist).hingeHoles.Last.holePosX = 0
            cabCNCHingesList.Item(hingeNumberExist).hingeHoles.Last.holePosY = 370 'distance from origin
            cabCNCHingesList.Item(hingeNumberExist).hingeHoles.Last.holePosZ = -16
            cabCNCHingesList.Item(hingeNumberExist).hingeHoles.Last.holeDepth = Val(DataGridView1.Item(13, dataC).Value)
            cabCNCHingesList.Item(hingeNumberExist).hingeHoles.Last.holeDiameter = Val(DataGridView1.Item(14, dataC).Value)

            'hole 2
            cabCNCHingesList.Item(hingeNumberExist).hingeHoles.Add(New cncHoles)
            ' Second fixing hole at Z = +16, the last of the five holes, so an edited hinge ends
            ' with exactly five entries.
            cabCNCHingesList.Item(hingeNumberExist).hingeHoles.Last.holePartDrilled = 0
            cabCNCHingesList.Item(hingeNumberExist).hingeHoles.Last.holeReferenceID = 0
            cabCNCHingesList.Item(hingeNumberExist).hingeHoles.Last.holeDirection = New vec3DTC(-1, 0, 0)
            cabCNCHingesList.Item(hingeNumberExist).hingeHoles.Last.holeType = 2 'do type pour chaque ligne de perçage
            cabCNCHingesList.Item(hingeNumberExist).hingeHoles.Last.holePosX = 0
            cabCNCHingesList.Item(hingeNumberExist).hingeHoles.Last.holePosY = 370 'distance from origin
            cabCNCHingesList.Item(hingeNumberExist).hingeHoles.Last.holePosZ = 16
            cabCNCHingesList.Item(hingeNumberExist).hingeHoles.Last.holeDepth = Val(DataGridView1.Item(13, dataC).Value)
            cabCNCHingesList.Item(hingeNumberExist).hingeHoles.Last.holeDiameter = Val(DataGridView1.Item(14, dataC).Value)

        End If

    End Sub

End Class
