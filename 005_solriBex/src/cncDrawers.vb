''' <summary>
''' Serializable catalogue record for one drawer, holding its selection strings, limits, clearances
''' and the hole and groove lists to machine. The short constructor copies the drawer name into the
''' family name and sets drawerMake to 1, while the long one copies all twelve arguments. Neither
''' constructor sets the back height, element-below, bottom-offset or safety distances, so those
''' stay 0. Clone is shallow, so copies share drawerHoles and drawerGrooves.
''' </summary>
<Serializable()> Public Class cncDrawers
    Implements ICloneable

    Public drawerName As String
    Public drawerDescription As String
    Public drawerNameSelect As String
    Public drawerFamilyName As String
    Public drawerPrice As String
    Public drawerType As Integer
    Public drawerMake As Integer
    Public drawerMinDepth As Double
    Public drawerMinHeight As Double
    ''' <summary>
    ''' These six strings start as empty strings rather than Nothing under every constructor,
    ''' through their initializers.
    ''' </summary>
    Public drawerSystemHeight As String = ""
    Public drawerLoadCapacity As String = ""
    Public drawerColor As String = ""
    Public drawerOpenClose As String = ""
    Public drawerFixture As String = ""
    Public drawerWizzardString As String = ""
    Public drawerMaxWidth As Double
    Public drawerDistToElementBelow As Double
    Public drawerDistToSideWoodenDrawer As Double
    Public drawerLengthWoodenDrawer As Double
    Public drawerDistToSideBackSystemDrawer As Double
    Public drawerHeightBackSystemDrawer As Double
    Public drawerDistToSideBottomSystemDrawer As Double
    Public drawerDistToBottomBottomSystemDrawer As Double = 0
    Public drawerLengthBottomSystemDrawer As Double
    Public drawerHoles As New List(Of cncHoles)
    Public drawerGrooves As New List(Of cncGrooves)
    Public drawerSafetyDistBottom As Double

    Public Sub New()
        'do nothing
    End Sub

    Public Sub New(ByVal drawerNameIN As String)
        drawerName = drawerNameIN
        ' Without a separate family argument, the family name is copied from the drawer name, so
        ' New("X") gives drawerFamilyName "X".
        drawerFamilyName = drawerNameIN
        drawerMinDepth = 0
        drawerMinHeight = 0
        drawerMaxWidth = 0
        drawerType = 0
        drawerDistToSideWoodenDrawer = 0
        drawerLengthWoodenDrawer = 0
        drawerDistToSideBackSystemDrawer = 0
        drawerDistToSideBottomSystemDrawer = 0
        drawerLengthBottomSystemDrawer = 0
        ' drawerMake is the only field here given a non-zero value; the assignments above only
        ' restate the numeric default of 0.
        drawerMake = 1
    End Sub

    ''' <summary>
    ''' Takes the family name separately, so several drawer names can share one family. The argument
    ''' order differs from the field order, with the type code coming after the maximum width.
    ''' </summary>
    Public Sub New(ByVal drawerNameIN As String, ByVal drawerFamilyNameIN As String, ByVal drawerMinDepthIN As Double, ByVal drawerMinHeightIN As Double, ByVal drawerMaxWidthIN As Double, ByVal drawerTypeIN As Integer, ByVal drawerDistToSideWoodenDrawerIN As Double, ByVal drawerLengthWoodenDrawerIN As Double, ByVal drawerDistToSideBackSystemDrawerIN As Double, ByVal drawerDistToSideBottomSystemDrawerIN As Double, ByVal drawerLengthBottomSystemDrawerIN As Double, ByVal drawerMakeIN As Integer)
        drawerName = drawerNameIN
        drawerFamilyName = drawerFamilyNameIN
        drawerMinDepth = drawerMinDepthIN
        drawerMinHeight = drawerMinHeightIN
        drawerMaxWidth = drawerMaxWidthIN
        drawerType = drawerTypeIN
        drawerDistToSideWoodenDrawer = drawerDistToSideWoodenDrawerIN
        drawerLengthWoodenDrawer = drawerLengthWoodenDrawerIN
        drawerDistToSideBackSystemDrawer = drawerDistToSideBackSystemDrawerIN
        drawerDistToSideBottomSystemDrawer = drawerDistToSideBottomSystemDrawerIN
        drawerLengthBottomSystemDrawer = drawerLengthBottomSystemDrawerIN
        drawerMake = drawerMakeIN
    End Sub

    '-------------------------------------------------------------------------------------------------------------------------------------
    Function Clone() As Object Implements System.ICloneable.Clone
        ' MemberwiseClone copies the list references, so the clone and the original share the same
        ' hole and groove lists.
        Return DirectCast(Me.MemberwiseClone(), cncDrawers)
    End Function
End Class
