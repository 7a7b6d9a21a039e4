''' <summary>
''' vec3DTC is a point or direction with an optional radius, arc type, segment type and edge data.
''' cncHoles stores one drilling: numeric position, depth and diameter, plus string fields for X, Y,
''' Z, depth and diameter that start empty. A hole's direction is a vec3DTC reference, and
''' cncHoles.Clone copies that reference, so a cloned hole points at the same direction object.
''' vec3DTC has no Clone method of its own.
''' </summary>
<Serializable()> Public Class vec3DTC
    Public x As Double
    Public y As Double
    Public z As Double
    Public r As Double
    Public arctype As Double
    Public type As Integer
    Public edgeThickness As Double
    Public edgeName As String
    Public edgePosition As String

    Public Sub New()
        x = 0
        y = 0
        z = 0
        type = 0
        edgeThickness = 0
        edgeName = ""
        edgePosition = ""
    End Sub
    Public Sub New(ByVal x As Double, ByVal y As Double, ByVal z As Double)
        Me.x = x
        Me.y = y
        Me.z = z
        type = 0
        edgeThickness = 0
        edgeName = ""
        edgePosition = ""
    End Sub
    Public Sub New(ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal edgePosition As String)
        Me.x = x
        Me.y = y
        Me.z = z
        type = 0
        edgeThickness = 0
        edgeName = ""
        Me.edgePosition = edgePosition
    End Sub
    ''' <summary>
    ''' Parameter order is type, radius, arc type; arctype arrives as an Integer and is stored in a
    ''' Double field. edgeName becomes empty and edgeThickness 0.
    ''' </summary>
    Public Sub New(ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal type As Integer, ByVal r As Double, ByVal arctype As Integer, ByVal edgePosition As String)
        Me.x = x
        Me.y = y
        Me.z = z
        Me.r = r
        Me.type = type
        Me.arctype = arctype
        edgeThickness = 0
        edgeName = ""
        Me.edgePosition = edgePosition
    End Sub
    ''' <summary>
    ''' Unlike the other overloads, this one does not touch edgePosition, so it stays Nothing rather
    ''' than an empty string.
    ''' </summary>
    Public Sub New(ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal type As Integer, ByVal r As Double, ByVal arctype As Integer, ByVal edgeThickness As Double, ByVal edgeName As String)
        Me.x = x
        Me.y = y
        Me.z = z
        Me.r = r
        Me.type = type
        Me.arctype = arctype
        Me.edgeThickness = edgeThickness
        Me.edgeName = edgeName
    End Sub

End Class

<Serializable()> Public Class cncHoles
    Implements ICloneable

    ''' <summary>
    ''' The five string fields start empty under every constructor, and none of the constructors
    ''' fills them.
    ''' </summary>
    Public holePosXEval As String = ""
    Public holePosYEval As String = ""
    Public holePosZEval As String = ""
    Public holePosDepthEval As String = ""
    Public holePosDiameterEval As String = ""

    Public holePosX As Double
    Public holePosY As Double
    Public holePosZ As Double
    Public holeDiameter As Double
    Public holeDepth As Double
    ''' <summary>
    ''' Stays Nothing under the parameterless constructor; the other two store whatever reference
    ''' the caller passes.
    ''' </summary>
    Public holeDirection As vec3DTC
    Public holeFace As Integer
    Public holeType As Integer
    Public holePartDrilled As Integer
    Public holeReferenceID As Integer

    Public Sub New()
        'do nothing
    End Sub

    ''' <summary>
    ''' holeFace is not a parameter in either positional overload, so it stays 0. This overload also
    ''' sets holeReferenceID to 0.
    ''' </summary>
    Public Sub New(ByVal holePosXIN As Double, ByVal holePosYIN As Double, ByVal holePosZIN As Double, ByVal holeDepthIN As Double, ByVal holeDiameterIN As Double, ByVal holeDirectionIN As vec3DTC, ByVal holeTypeIN As Integer, ByVal holePartDrilledIN As Integer)
        holePosX = holePosXIN
        holePosY = holePosYIN
        holePosZ = holePosZIN
        holeDepth = holeDepthIN
        holeDiameter = holeDiameterIN
        holeDirection = holeDirectionIN
        holeType = holeTypeIN
        holePartDrilled = holePartDrilledIN
        holeReferenceID = 0
    End Sub

    Public Sub New(ByVal holePosXIN As Double, ByVal holePosYIN As Double, ByVal holePosZIN As Double, ByVal holeDepthIN As Double, ByVal holeDiameterIN As Double, ByVal holeDirectionIN As vec3DTC, ByVal holeTypeIN As Integer, ByVal holePartDrilledIN As Integer, ByVal holeReferenceIDIN As Integer)
        holePosX = holePosXIN
        holePosY = holePosYIN
        holePosZ = holePosZIN
        holeDepth = holeDepthIN
        holeDiameter = holeDiameterIN
        holeDirection = holeDirectionIN
        holeType = holeTypeIN
        holePartDrilled = holePartDrilledIN
        holeReferenceID = holeReferenceIDIN
    End Sub

    ''' <summary>
    ''' Shallow copy: the numeric and string fields are independent, but holeDirection is shared, so
    ''' changing its x on the clone changes the original's.
    ''' </summary>
    Function Clone() As Object Implements System.ICloneable.Clone
        Return DirectCast(Me.MemberwiseClone(), cncHoles)
    End Function

End Class
