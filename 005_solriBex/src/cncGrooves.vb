''' <summary>
''' Serializable record of one groove: start and end X/Y, depth, width, length, angle and the face
''' it is cut on. Every field is a value type, so Clone gives a fully independent copy.
''' </summary>
<Serializable()> Public Class cncGrooves
    Implements ICloneable

    Public grooveXS As Double
    Public grooveXE As Double
    Public grooveYS As Double
    Public grooveYE As Double
    Public grooveDepth As Double
    Public grooveWidth As Double
    Public grooveLength As Double
    Public grooveAngle As Double
    Public grooveFace As Integer

    Public Sub New()
        'do nothing
    End Sub

    ''' <summary>
    ''' The arguments take length before angle, unlike the assignment order. All nine fields are
    ''' set, so no value is left at its default.
    ''' </summary>
    Public Sub New(ByVal grooveXSIN As Double, ByVal grooveXEIN As Double, ByVal grooveYSIN As Double, ByVal grooveYEIN As Double, ByVal grooveDepthIN As Double, ByVal grooveWidthIN As Double, ByVal grooveLengthIN As Double, ByVal grooveAngleIN As Double, ByVal grooveFaceIN As Integer)
        grooveXS = grooveXSIN
        grooveXE = grooveXEIN
        grooveYS = grooveYSIN
        grooveYE = grooveYEIN
        grooveDepth = grooveDepthIN
        grooveWidth = grooveWidthIN
        grooveAngle = grooveAngleIN
        grooveLength = grooveLengthIN
        grooveFace = grooveFaceIN
    End Sub

    Function Clone() As Object Implements System.ICloneable.Clone
        Return DirectCast(Me.MemberwiseClone(), cncGrooves)
    End Function
End Class
