''' <summary>
''' Serializable catalogue pattern with a type code, minimum depth and height, and the holes and
''' grooves to machine; Clone shares both lists with the copy.
''' </summary>
<Serializable()> Public Class cncPatterns
    Implements ICloneable

    Public patternName As String
    Public patternDescription As String
    Public patternPrice As String

    Public patternType As Integer

    Public patternMinDepth As Integer
    Public patternMinHeight As Integer

    Public patternHoles As New List(Of cncHoles)
    Public patternGrooves As New List(Of cncGrooves)

    Public Sub New()
        'do nothing
    End Sub

    ''' <summary>
    ''' The zeros restate the Integer defaults; only patternName differs from the parameterless
    ''' constructor.
    ''' </summary>
    Public Sub New(ByVal patternNameIN As String)
        patternName = patternNameIN
        patternType = 0
        patternMinDepth = 0
        patternMinHeight = 0
    End Sub

    Function Clone() As Object Implements System.ICloneable.Clone
        Return DirectCast(Me.MemberwiseClone(), cncPatterns)
    End Function
End Class
