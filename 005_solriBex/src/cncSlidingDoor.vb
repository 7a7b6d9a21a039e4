''' <summary>
''' Serializable catalogue record for a sliding door system. It holds the frame width, overlaps,
''' offsets for three lanes at top and bottom, groove size and position, and a hole list. Only the
''' name is set by a constructor; everything else is assigned field by field, and Clone shares
''' slidingDoorHoles with the copy.
''' </summary>
<Serializable()> Public Class cncSlidingDoor
    Implements ICloneable

    Public slidingDoorName As String
    Public slidingDoorDescription As String
    Public slidingDoorPrice As String
    Public slidingDoorMirrorInX As Boolean
    Public slidingDoorType As Integer
    Public slidingDoorFrameWidth As Double
    Public slidingDoorFillingOverlap As Double
    Public slidingDoorOverlapTop As Double
    Public slidingDoorOverlapBottom As Double
    Public slidingDoorOverlapDoors As Double
    Public slidingDoorOffsetLane1 As Double
    Public slidingDoorOffsetLane2 As Double
    Public slidingDoorOffsetLane3 As Double
    ''' <summary>
    ''' Only the door lane offsets have explicit initializers. Their value of 0 equals the Double
    ''' default, so the other offsets also start at 0.
    ''' </summary>
    Public slidingDoorOffsetDoorLane1 As Double = 0
    Public slidingDoorOffsetDoorLane2 As Double = 0
    Public slidingDoorOffsetDoorLane3 As Double = 0
    Public slidingDoorGrooveForLanes As Boolean
    Public slidingDoorDepthOfGroove As Double
    Public slidingDoorWidthOfGroove As Double
    Public slidingDoorOffsetLane1Bottom As Double
    Public slidingDoorOffsetLane2Bottom As Double
    Public slidingDoorOffsetLane3Bottom As Double
    Public slidingDoorDepthOfGrooveBottom As Double
    Public slidingDoorWidthOfGrooveBottom As Double
    Public slidingDoorPositionOfGroove As Integer
    Public slidingDoorHoles As New List(Of cncHoles)

    Public Sub New()
        'do nothing
    End Sub

    Public Sub New(ByVal slidingDoorNameIN As String)
        slidingDoorName = slidingDoorNameIN
    End Sub

    Function Clone() As Object Implements System.ICloneable.Clone
        Return DirectCast(Me.MemberwiseClone(), cncSlidingDoor)
    End Function
End Class
