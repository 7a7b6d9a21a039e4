''' <summary>
''' Serializable catalogue record for a cover, holding its name, description, price, minimum height
''' and hole list; Clone is shallow, so copies share coverHoles.
''' </summary>
<Serializable()> Public Class cncCover
    Implements ICloneable

    Public coverName As String
    Public coverDescription As String
    Public coverPrice As String
    Public coverMinHeight As Double
    Public coverHoles As New List(Of cncHoles)

    Public Sub New()
        'do nothing
    End Sub

    Public Sub New(ByVal coverNameIN As String)
        coverName = coverNameIN
    End Sub

    Function Clone() As Object Implements System.ICloneable.Clone
        Return DirectCast(Me.MemberwiseClone(), cncCover)
    End Function
End Class
