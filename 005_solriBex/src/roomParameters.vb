' Holds the description of one room as plain public fields: its name, width, height and depth, a
' type number, left and right slope settings, and lists of cabinets, walls, windows, doors,
' sockets, chimneys and counters. Each kind of room feature is a nested serializable class with
' position and size numbers plus integer IDs. Every class copies itself through MemberwiseClone.
' As a result, a clone gets its own number fields but shares every list with its source. The
' constructor sets only the name and three dimensions, and callers assign the rest afterwards.
Imports System.Data.SqlClient
Imports devDept.Geometry
Imports devDept.Graphics
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports devDept.Eyeshot.Labels
Imports Eyeshot = devDept.Eyeshot
Imports devDept.Geometry.Serialization
Imports Newtonsoft.Json
Imports System.Runtime.Serialization.Formatters.Binary
Imports devDept.Eyeshot.Control
Imports devDept.Serialization


''' <summary>
''' Every nested class is also marked Serializable, so the whole object graph can pass through a
''' binary formatter. That works only if the types held in roomCabinets and counterPolyline are
''' serializable as well.
''' </summary>
<Serializable> Public Class roomParameters
    Implements ICloneable


    Public roomName As String
    ''' <summary>
    ''' This is the only list created with the object. The feature lists declared at the end start
    ''' as Nothing until a caller assigns them.
    ''' </summary>
    Public roomCabinets As List(Of cabParameter) = New List(Of cabParameter)()
    Public roomWidth As Double
    Public roomHeight As Double
    Public roomDepth As Double
    Public roomType As Integer


    ''' <summary>
    ''' The left and right slope groups each hold a length, a StartZ value and an angle. All of them
    ''' stay 0 unless they are set after construction.
    ''' </summary>
    Public roomSlopeLeftLength As Double
    Public roomSlopeLeftStartZ As Double
    Public roomSlopeLeftAngle As Double

    Public roomSlopeRightLength As Double
    Public roomSlopeRightStartZ As Double
    Public roomSlopeRightAngle As Double

    ''' <summary>
    ''' Besides these four fields, roomType and every slope field keep their default of 0.
    ''' </summary>
    Public Sub New(ByVal INroomName As String, ByVal INroomWidth As Double, ByVal INroomHeight As Double, ByVal INroomDepth As Double)

        roomName = INroomName
        roomWidth = INroomWidth
        roomHeight = INroomHeight
        roomDepth = INroomDepth
    End Sub

    Public Function Clone() As Object Implements ICloneable.Clone
        ' MemberwiseClone makes a shallow copy. The numbers and the name string reference are
        ' duplicated, but the clone points to the same roomCabinets and feature lists. For
        ' example, adding a cabinet to the clone also adds it to the original.
        Return MemberwiseClone()
    End Function
    <Serializable> Public Class roomWall
        Implements ICloneable
        Public wallSX As Double
        Public wwallSY As Double
        Public wwallSZ As Double
        Public wallEX As Double
        Public wallEY As Double
        Public wallEZ As Double
        Public wallAngle As Double
        Public wallID As Integer
        Public Function Clone() As Object Implements ICloneable.Clone
            Return MemberwiseClone()
        End Function
    End Class
    <Serializable> Public Class roomWindow
        Implements ICloneable
        Public windowPosX As Double
        Public windowPosY As Double
        Public windowPosZ As Double
        Public windowLX As Double
        Public windowLY As Double
        Public windowLZ As Double
        Public windowWallID As Integer
        Public windowID As Integer
        Public Function Clone() As Object Implements ICloneable.Clone
            Return MemberwiseClone()
        End Function
    End Class
    <Serializable> Public Class roomPoster
        Implements ICloneable
        Public posterPosX As Double
        Public posterPosY As Double
        Public posterPosZ As Double
        Public posterLX As Double
        Public posterLY As Double
        Public posterLZ As Double
        Public posterWallID As Integer
        Public posterID As Integer
        Public Function Clone() As Object Implements ICloneable.Clone
            Return MemberwiseClone()
        End Function
    End Class
    <Serializable> Public Class roomDoor
        Implements ICloneable
        Public doorPosX As Double
        Public doorPosY As Double
        Public doorPosZ As Double
        Public doorLX As Double
        Public doorLY As Double
        Public doorLZ As Double
        Public doorWallID As Integer
        Public doorID As Integer
        Public Function Clone() As Object Implements ICloneable.Clone
            Return MemberwiseClone()
        End Function
    End Class
    <Serializable> Public Class roomSocket
        Implements ICloneable
        Public socketPosX As Double
        Public socketPosY As Double
        Public socketPosZ As Double
        Public socketLX As Double
        Public socketLY As Double
        Public socketLZ As Double
        Public socketWallID As Integer
        Public socketID As Integer
        Public Function Clone() As Object Implements ICloneable.Clone
            Return MemberwiseClone()
        End Function
    End Class
    <Serializable> Public Class roomChimney
        Implements ICloneable
        Public chimneyPosX As Double
        Public chimneyPosY As Double
        Public chimneyPosZ As Double
        Public chimneyLX As Double
        Public chimneyLY As Double
        Public chimneyLZ As Double
        Public chimneyDrawingDepth As Double
        Public chimneyWallID As Integer
        ''' <summary>
        ''' A new chimney starts with ID 1 and cover-up 0, while a clone keeps whatever values its
        ''' source holds.
        ''' </summary>
        Public chimneyID As Integer = 1
        Public chimneyNoCutout As Boolean
        Public chimneyCoverUp As Integer = 0
        Public Function Clone() As Object Implements ICloneable.Clone
            Return MemberwiseClone()
        End Function
    End Class
    <Serializable> Public Class roomCounter
        Implements ICloneable
        ''' <summary>
        ''' The polyline and the four coordinate lists are separate lists with no size check between
        ''' them, and Clone shares all five with its source.
        ''' </summary>
        Public counterPolyline As List(Of vec3DTC) = New List(Of vec3DTC)
        Public counterSX As List(Of Double) = New List(Of Double)
        Public counterSZ As List(Of Double) = New List(Of Double)
        Public counterEX As List(Of Double) = New List(Of Double)
        Public counterEZ As List(Of Double) = New List(Of Double)
        Public counterID As Integer
        Public Function Clone() As Object Implements ICloneable.Clone
            Return MemberwiseClone()
        End Function
    End Class

    ''' <summary>
    ''' None of these lists is created here, so any code that reads them must first assign them or
    ''' handle Nothing.
    ''' </summary>
    Public walls As List(Of roomWall)
    Public windows As List(Of roomWindow)
    Public doors As List(Of roomDoor)
    Public sockets As List(Of roomSocket)
    Public chimneys As List(Of roomChimney)
    Public counters As List(Of roomCounter)
End Class
