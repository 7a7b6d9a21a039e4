''' <summary>
''' Holds the override values for one part: position offsets and sizes as strings, connector
''' settings, a front shape polygon with cutouts, and material and edge choices. The constructors
''' fill only the identifier, offsets, sizes, connectors and optionally the part list name. All
''' other fields are set directly by callers, and Clone makes a shallow copy.
''' </summary>
<System.Serializable()>
Public Class cabPartsParameter
    Implements ICloneable

    Public partIDStr As String

    ''' <summary>
    ''' Offsets and sizes are stored as text and nothing here parses them, so callers decide how
    ''' they are read.
    ''' </summary>
    Public offsetPosX As String
    Public offsetPosY As String
    Public offsetPosZ As String

    Public newSizeX As String
    Public newSizeY As String
    Public newSizeZ As String

    Public newConnectors As String
    Public newConnectorsLeft As String
    Public newConnectorsRight As String

    Public newConnectorsRotated As Boolean

    Public newPartListName As String
    Public newPartListFullName As String

    Public shapeID As Integer
    ''' <summary>
    ''' Each instance starts with its own empty lists, but a clone shares these same list objects
    ''' with its source.
    ''' </summary>
    Public shapePolygonDXFFront As New List(Of vec3DTC)
    Public cutoutsList As New List(Of cabParts.Cutout)


    Public partMaterialPanel As Panels


    Public partMaterialVeneerInside As Veneers
    Public partMaterialVeneerOutside As Veneers

    Public partMaterialSurfaceInside As Surfaces
    Public partMaterialSurfaceOutside As Surfaces

    Public partMaterialEdgeFront As Edges
    Public partMaterialEdgeBack As Edges
    Public partMaterialEdgeLeft As Edges
    Public partMaterialEdgeRight As Edges

    Public partMaterialEdgeInfoFront As String
    Public partMaterialEdgeInfoBack As String
    Public partMaterialEdgeInfoLeft As String
    Public partMaterialEdgeInfoRight As String

    Public partMaterialCADName As String

    Public partMaterialGrainRotated As Boolean

    Public cabParameterActiveID As Integer

    ''' <summary>
    ''' Leaves strings and materials as Nothing, numbers as zero and Booleans as False.
    ''' </summary>
    Public Sub New()
        'initialize 
    End Sub
    ''' <summary>
    ''' This overload also sets newPartListName, while the one below leaves it Nothing.
    ''' </summary>
    Public Sub New(partIDStrIN As String, offsetPosXIN As String, offsetPosYIN As String, offsetPosZIN As String, newSizeXIN As String, newSizeYIN As String, newSizeZIN As String, newConnectorsIN As String, newPartListNameIN As String)
        partIDStr = partIDStrIN

        offsetPosX = offsetPosXIN
        offsetPosY = offsetPosYIN
        offsetPosZ = offsetPosZIN

        newSizeX = newSizeXIN
        newSizeY = newSizeYIN
        newSizeZ = newSizeZIN

        newConnectors = newConnectorsIN

        newPartListName = newPartListNameIN

    End Sub
    Public Sub New(partIDStrIN As String, offsetPosXIN As String, offsetPosYIN As String, offsetPosZIN As String, newSizeXIN As String, newSizeYIN As String, newSizeZIN As String, newConnectorsIN As String)
        partIDStr = partIDStrIN

        offsetPosX = offsetPosXIN
        offsetPosY = offsetPosYIN
        offsetPosZ = offsetPosZIN

        newSizeX = newSizeXIN
        newSizeY = newSizeYIN
        newSizeZ = newSizeZIN

        newConnectors = newConnectorsIN
    End Sub


    ''' <summary>
    ''' MemberwiseClone copies value fields but shares references, so adding a cutout to the clone's
    ''' list also changes the original's.
    ''' </summary>
    Public Function Clone() As Object Implements ICloneable.Clone
        'adds possibility to copy this class entirely
        Return DirectCast(MemberwiseClone(), cabPartsParameter)
    End Function
End Class
