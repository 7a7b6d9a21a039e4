''' <summary>
''' Describes where a connection between two parts is placed. It holds start and end points, the two
''' part IDs with their thicknesses and Y angles, rotations, a plane name of XY, XZ or YZ, and the
''' area's length, width and depth. The long constructor copies most values, but it rounds the
''' second part's angle and derives a missing width from the points. Nothing here implements
''' ICloneable.
''' </summary>
<Serializable()> Public Class connectionAreas
    'position where the connection should be drawn
    Public connectionAreaPSX As Double
    Public connectionAreaPSY As Double
    Public connectionAreaPSZ As Double
    Public connectionAreaPEX As Double
    Public connectionAreaPEY As Double
    Public connectionAreaPEZ As Double
    Public connectionAreaPartID1 As Integer
    Public connectionAreaPartThickness1 As Double
    Public connectionAreaPartAngleY1 As Double
    ''' <summary>
    ''' No constructor here assigns this field, so new instances hold -1.
    ''' </summary>
    Public connectionAreaCabID2 As Integer = -1
    Public connectionAreaPartID2 As Integer
    Public connectionAreaPartThickness2 As Double
    Public connectionAreaPartAngleY2 As Double
    Public connectionAreaAngle As Double
    ''' <summary>
    ''' RotateY, RotateZ and TiltZ are not constructor parameters, so both constructors leave them
    ''' at 0; the three direction strings stay Nothing and connectionPatternIsRotatedToWall stays
    ''' False.
    ''' </summary>
    Public connectionAreaRotateY As Double
    Public connectionAreaTiltY As Double
    Public connectionAreaRotateZ As Double
    Public connectionAreaTiltZ As Double
    Public connectionAreaMirrored As Boolean
    Public connectionAreaOrientation As String 'XY | XZ | YZ
    Public connectionAreaLength As Double
    Public connectionAreaWidth As Double
    Public connectionAreaDepth As Double

    Public connectionAreaLengthDirection As String
    Public connectionAreaWidthDirection As String
    Public connectionAreaDepthDirection As String

    Public connectionPatternTypeNeeded As Integer

    Public connectionPatternIsRotatedToWall As Boolean = False

    Public Sub New()
        'do nothing
    End Sub


    Public Sub New(ByVal connectionAreaPSXIN As Double, ByVal connectionAreaPSYIN As Double, ByVal connectionAreaPSZIN As Double, ByVal connectionAreaPEXIN As Double, ByVal connectionAreaPEYIN As Double, ByVal connectionAreaPEZIN As Double, ByVal connectionAreaPartID1IN As Integer, ByVal connectionAreaPartThickness1IN As Double, ByVal connectionAreaPartAngleY1IN As Double,
                   ByVal connectionAreaPartID2IN As Integer, ByVal connectionAreaPartThickness2IN As Double, ByVal connectionAreaPartAngleY2IN As Double, ByVal connectionAreaAngleIN As Double, ByVal connectionAreaTiltYIN As Double, ByVal connectionAreaMirroredIN As Boolean, ByVal connectionAreaOrientationIN As String, ByVal connectionAreaLengthIN As Double, ByVal connectionAreaWidthIN As Double, ByVal connectionAreaDepthIN As Double, ByVal connectionPatternTypeNeededIN As Integer)

        connectionAreaPSX = connectionAreaPSXIN
        connectionAreaPSY = connectionAreaPSYIN
        connectionAreaPSZ = connectionAreaPSZIN
        connectionAreaPEX = connectionAreaPEXIN
        connectionAreaPEY = connectionAreaPEYIN
        connectionAreaPEZ = connectionAreaPEZIN
        connectionAreaPartID1 = connectionAreaPartID1IN
        connectionAreaPartThickness1 = connectionAreaPartThickness1IN
        connectionAreaPartAngleY1 = connectionAreaPartAngleY1IN
        connectionAreaPartID2 = connectionAreaPartID2IN
        connectionAreaPartThickness2 = connectionAreaPartThickness2IN
        ' Only the second part's Y angle is rounded, to one decimal using the default to-even
        ' midpoint rule: 90.04 gives 90.0 and 45.25 gives 45.2. The first part's angle is kept as
        ' passed.
        connectionAreaPartAngleY2 = Math.Round(connectionAreaPartAngleY2IN, 1)
        connectionAreaAngle = connectionAreaAngleIN
        connectionAreaMirrored = connectionAreaMirroredIN
        connectionAreaOrientation = connectionAreaOrientationIN
        connectionAreaLength = connectionAreaLengthIN
        connectionAreaWidth = connectionAreaWidthIN
        connectionAreaTiltY = connectionAreaTiltYIN
        connectionAreaDepth = connectionAreaDepthIN
        connectionPatternTypeNeeded = connectionPatternTypeNeededIN

        ' A width of 0 means the width is derived from the points along the axis the orientation
        ' does not name: XY uses Z, XZ uses Y, YZ uses X. For example, XZ with PSY 100 and PEY 118
        ' gives a width of 18; a PEY below PSY would give a negative width. Any other orientation
        ' string leaves the width at 0.
        If connectionAreaWidthIN = 0 And connectionAreaOrientationIN = "XY" Then
            connectionAreaWidth = connectionAreaPEZIN - connectionAreaPSZIN
        ElseIf connectionAreaWidthIN = 0 And connectionAreaOrientationIN = "XZ" Then
            connectionAreaWidth = connectionAreaPEYIN - connectionAreaPSYIN
        ElseIf connectionAreaWidthIN = 0 And connectionAreaOrientationIN = "YZ" Then
            connectionAreaWidth = connectionAreaPEXIN - connectionAreaPSXIN
        End If


    End Sub

End Class
