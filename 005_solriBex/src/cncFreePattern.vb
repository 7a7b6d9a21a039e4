''' <summary>
''' Serializable catalogue record for a free hole pattern, with a type string, part-list flag and
''' holes; Clone shares freePatternHoles with the copy.
''' </summary>
<Serializable()> Public Class cncFreePattern
    Implements ICloneable

    Public freePatternName As String
    Public freePatternDescription As String
    Public freePatternType As String
    Public freePatternPartList As Boolean = False
    ''' <summary>
    ''' The Integer 0 is implicitly converted, so the field starts as the string "0" rather than
    ''' empty.
    ''' </summary>
    Public freePatternAmountInPartList As String = 0
    Public freePatternPrice As String
    Public freePatternHoles As New List(Of cncHoles)

    Public Sub New()
        'do nothing
    End Sub

    Public Sub New(ByVal freePatternNameIN As String)
        freePatternName = freePatternNameIN
    End Sub

    Function Clone() As Object Implements System.ICloneable.Clone
        Return DirectCast(Me.MemberwiseClone(), cncFreePattern)
    End Function
End Class
