' Holds the program's shared drawing state as public module-level variables: angles and side
' sizes, room dimensions, skirting settings, lists of room features and texture names. It has no
' methods, so every reader and writer accesses the same single copy directly.
Imports TG = devDept.Geometry
Imports HC = devDept.Eyeshot.Control
Imports devDept.Eyeshot
Imports SlExtrude = devDept.Eyeshot.Entities.Extrusion

Imports RestSharp
Imports devDept.Graphics
Imports Newtonsoft.Json
Imports DY = System.Data
Imports System.Data.SqlClient


Module cabDimensions

    ''' <summary>
    ''' Has no initializer, so it holds 0 until some code assigns it, and any angle multiplied by it
    ''' before then comes out as 0.
    ''' </summary>
    Public DtR As Double     'Degree to Radiant

    ''' <summary>
    ''' slSZ, slA, srSZ and srA have no initializers and start at 0, while only the X sizes get
    ''' defaults.
    ''' </summary>
    Public slSZ As Double
    Public slSX As Double = 3000 'side left width and depth
    Public slA As Double
    Public srSZ As Double
    Public srSX As Double = 1000 'side Right width and depth
    Public srA As Double

    Public roomHeight As Double = 3000
    Public roomWidth As Double = 4000
    Public roomDepth1 As Double = 4000
    Public roomDepth2 As Double = 4000

    Public sockelleisteHeight As Double = 80
    Public sockelleisteDicke As Double = 20
    Public sockelleisteYN As Double = 1
    Public sockelleisteCutout As Double = 0

    ''' <summary>
    ''' Each list is created when the module initializes, so it starts empty rather than Nothing and
    ''' is shared by all callers.
    ''' </summary>
    Public wallWindows As List(Of roomParameters.roomWindow) = New List(Of roomParameters.roomWindow)
    Public doors As List(Of roomParameters.roomDoor) = New List(Of roomParameters.roomDoor)
    Public sockets As List(Of roomParameters.roomSocket) = New List(Of roomParameters.roomSocket)
    Public chimneys As List(Of roomParameters.roomChimney) = New List(Of roomParameters.roomChimney)
    Public posters As List(Of roomParameters.roomPoster) = New List(Of roomParameters.roomPoster)
    Public counters As List(Of roomParameters.roomCounter) = New List(Of roomParameters.roomCounter)

    Public wall1Texture As String = ""
    Public wall2Texture As String = ""
    Public wall3Texture As String = ""
    Public wall4Texture As String = ""
    Public windowTexture As String = ""
    Public doorTexture As String = ""
    Public posterTexture As List(Of String) = New List(Of String)
    Public chimneyTexture As String = ""
    Public socketTexture As String = ""
    Public ceilingTexture As String = ""
    Public floorTexture As String = ""
    Public zargeTexture As String = ""

    ''' <summary>
    ''' Typed as Object, so using it as a dictionary needs a cast or late binding, even though it
    ''' starts as an empty Dictionary(Of String, String).
    ''' </summary>
    Public heyKitchenVals As Object = New Dictionary(Of String, String)


End Module
