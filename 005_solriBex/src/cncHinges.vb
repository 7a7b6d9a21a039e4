''' <summary>
''' Serializable catalogue record for a hinge, with its family, type code, clearances and hole list.
''' The constructors differ only in whether the internal-drawer distance is given, and Clone shares
''' hingeHoles with the copy.
''' </summary>
<Serializable()> Public Class cncHinges
    Implements ICloneable

    Public hingeName As String
    Public hingeDescription As String
    Public hingeFamilyName As String
    Public hingePrice As String
    Public hingeType As Integer
    Public hingeDistForInternalDrawer As Double
    Public hingeDistCollision As Double
    Public hingeMinOverlap As Double
    Public hingeHoles As New List(Of cncHoles)
    Public hinge3DG As Integer

    Public Sub New()
        'do nothing
    End Sub

    Public Sub New(ByVal hingeNameIN As String, ByVal hingeFamilyNameIN As String, ByVal hingeTypeIN As Integer)
        hingeName = hingeNameIN
        hingeFamilyName = hingeFamilyNameIN
        hingeType = hingeTypeIN
        hingeDistForInternalDrawer = 0
    End Sub

    ''' <summary>
    ''' The distance arrives as an Integer and is widened into the Double field, so fractional
    ''' distances cannot be passed through this overload; a call with an Integer fourth argument
    ''' resolves here.
    ''' </summary>
    Public Sub New(ByVal hingeNameIN As String, ByVal hingeFamilyNameIN As String, ByVal hingeTypeIN As Integer, ByVal hingeDistForInternalDrawerIN As Integer)
        hingeName = hingeNameIN
        hingeFamilyName = hingeFamilyNameIN
        hingeType = hingeTypeIN
        hingeDistForInternalDrawer = hingeDistForInternalDrawerIN
    End Sub

    Function Clone() As Object Implements System.ICloneable.Clone
        Return DirectCast(Me.MemberwiseClone(), cncHinges)
    End Function
End Class
