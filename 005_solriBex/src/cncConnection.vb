''' <summary>
''' Holds serializable catalogue records for lids, cloth rails, plinth legs, connections and
''' point-to-point connection families. Each record is a set of public fields with no behaviour
''' beyond construction and copying. Lids, cloth rails and legs carry their machining as lists of
''' cncHoles and cncGrooves, connections carry lists of cncPatterns, and a P2P family carries a list
''' of cncConnectionsP2P entries. Every list is created by its field initializer, so it exists under
''' either constructor. Each Clone is a MemberwiseClone, so a copy shares its lists with the
''' original, and holes added through one copy appear in the other.
''' </summary>
<Serializable()> Public Class cncLid
    Implements ICloneable

    Public lidName As String
    Public lidDescription As String
    Public lidPrice As String
    Public lidHingeName As String
    Public lidOpenInfo As String
    Public patternHoles As New List(Of cncHoles)
    Public patternGrooves As New List(Of cncGrooves)

    Public Sub New()
        'do nothing
    End Sub

    Public Sub New(ByVal lidNameIN As String)
        lidName = lidNameIN
        ' The named constructor sets the hinge name to an empty string, while the parameterless
        ' one leaves it Nothing.
        lidHingeName = ""
    End Sub

    Function Clone() As Object Implements System.ICloneable.Clone
        Return DirectCast(Me.MemberwiseClone(), cncLid)
    End Function
End Class
<Serializable()> Public Class cncClothRail
    Implements ICloneable

    Public clothRailName As String
    Public clothRailDescription As String
    Public clothRailPrice As String
    Public clothRailDistSide As Double = 0
    Public clothRailDistTop As Double = 20
    Public patternHoles As New List(Of cncHoles)
    Public patternGrooves As New List(Of cncGrooves)

    Public Sub New()
        'do nothing
    End Sub

    Public Sub New(ByVal clothRailNameIN As String)
        clothRailName = clothRailNameIN
        ' Repeats the field initializer values of 0 and 20, so both constructors start with the
        ' same distances.
        clothRailDistSide = 0
        clothRailDistTop = 20
    End Sub

    Function Clone() As Object Implements System.ICloneable.Clone
        Return DirectCast(Me.MemberwiseClone(), cncClothRail)
    End Function
End Class
<Serializable()> Public Class cncPlinthLeg
    Implements ICloneable

    Public legFamilyName As String
    Public legName As String
    Public legDescription As String
    Public legPrice As String
    Public legHeight As Integer
    Public legHeightMin As Integer
    Public legDiameter As Integer
    Public legSquare As Boolean = False
    Public patternHoles As New List(Of cncHoles)
    Public patternGrooves As New List(Of cncGrooves)

    Public Sub New()
        'do nothing
    End Sub

    Public Sub New(ByVal legFamilyNameIN As String)
        legFamilyName = legFamilyNameIN
        ' As with lids, only the named constructor turns legName into an empty string; legHeight,
        ' legHeightMin and legDiameter stay 0 under both constructors.
        legName = ""
    End Sub

    Function Clone() As Object Implements System.ICloneable.Clone
        Return DirectCast(Me.MemberwiseClone(), cncPlinthLeg)
    End Function
End Class

<Serializable()> Public Class cncConnections
    Implements ICloneable

    Public connectionName As String
    Public connectionDescription As String
    Public connectionValidFrom As Double
    ''' <summary>
    ''' connectionInsertPY and connectionInsertPYEval are separate lists, and nothing in this class
    ''' ties their counts together.
    ''' </summary>
    Public connectionInsertPY As New List(Of Double)
    Public connectionInsertPYEval As New List(Of String)
    Public connectionPatterns As New List(Of cncPatterns)
    Public connectionReplaceAngular As String
    Public connectionReplaceIDAngular As String

    Public Sub New()
        'do nothing
    End Sub

    Public Sub New(ByVal connectionNameIN As String)
        connectionName = connectionNameIN
        connectionValidFrom = 0
    End Sub

    Function Clone() As Object Implements System.ICloneable.Clone
        Return DirectCast(Me.MemberwiseClone(), cncConnections)
    End Function
End Class

<Serializable()> Public Class cncConnectionsP2P
    Implements ICloneable

    Public connectionP2P_P1 As Integer
    Public connectionP2P_P2 As Integer
    Public connectionP2P_Eval As String
    Public connectionP2P_ConnectionName As String

    Public Sub New()
        'do nothing
    End Sub

    ''' <summary>
    ''' Fills all four fields; the parameterless constructor leaves both point numbers 0 and both
    ''' strings Nothing.
    ''' </summary>
    Public Sub New(ByVal connectionP2P_P1IN As Integer, ByVal connectionP2P_P2IN As Integer, ByVal connectionP2P_EvalIN As String, ByVal connectionP2P_ConnectionNameIN As String)
        connectionP2P_P1 = connectionP2P_P1IN
        connectionP2P_P2 = connectionP2P_P2IN
        connectionP2P_Eval = connectionP2P_EvalIN
        connectionP2P_ConnectionName = connectionP2P_ConnectionNameIN
    End Sub

    Function Clone() As Object Implements System.ICloneable.Clone
        Return DirectCast(Me.MemberwiseClone(), cncConnectionsP2P)
    End Function
End Class

<Serializable()> Public Class cncConnectionsP2PFamily
    Implements ICloneable

    Public connectionP2PName As String
    Public connectionP2PDescription As String
    Public connectionP2PPatterns As New List(Of cncConnectionsP2P)

    Public Sub New()
        'do nothing
    End Sub

    ''' <summary>
    ''' Shallow copy: the clone's connectionP2PPatterns is the same list object, and so are the
    ''' cncConnectionsP2P entries in it.
    ''' </summary>
    Function Clone() As Object Implements System.ICloneable.Clone
        Return DirectCast(Me.MemberwiseClone(), cncConnectionsP2PFamily)
    End Function
End Class
