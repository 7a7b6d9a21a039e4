' Module-level state for box drawing: cabinet sizes and type and clip names start unset, while
' palette connectors, corners, profiles and gaps have fixed default measurements, plus a
' nail-position CSV path and a list for its entries.
Imports devDept.Eyeshot
Imports devDept.Geometry
Imports devDept.Eyeshot.Entities
Imports Box = devDept.Eyeshot.Entities.Box
Imports devDept.Graphics
Imports System.Windows.Forms
Imports devDept.Eyeshot.Translators
Imports System.Security.Cryptography
Imports devDept.Eyeshot.Control
Imports devDept.Eyeshot.Labels
Imports System.Runtime.CompilerServices
Imports System.Drawing.Text
Imports System.Linq.Expressions
Imports System.Net.Sockets
Imports System.Windows

Partial Module boxDrawing

    ''' <summary>
    ''' These have no initializers, so the sizes start at 0 and the names at Nothing until assigned.
    ''' </summary>
    Private useCabWidth As Double
    Private useCabDepth As Double
    Private useCabHeight As Double
    Private nameBoxTyp As String
    Private nameBoxClip As String

    Private distTop As Double = 900
    Private distConnectorPalette As Double = 80
    Private widthConnectorPalette As Double = 20
    Private thicknessConnectorPalette As Double = 1

    Private widthCornerMehrweg As Double = 40
    Private lengthCornerMehrweg As Double = 60
    Private thicknessCornerMehrweg As Double = 2

    Private thicknessFProfile As Double = 1.5

    Private diffToPalette As Double = 20
    ''' <summary>
    ''' Declared as Integer, unlike the Double measurements, so only whole values fit here and in
    ''' gapPanels.
    ''' </summary>
    Private movePaletteZ As Integer = 0
    Private saumMass As Double = 20
    Private gapPanels As Integer = 1

    Private distHProfil As Double = 55
    Private widthHProfil As Double = 20

    Private distEinlegeboden As Double = 15

    ''' <summary>
    ''' Built from Application.StartupPath, so the file is expected in the executable's startup
    ''' folder.
    ''' </summary>
    Private nameNailsPosCSV As String = Application.StartupPath & "\NailsPos.csv"
    ''' <summary>
    ''' Starts as an empty list rather than Nothing, so entries can be added without a null check.
    ''' </summary>
    Private listNailPosCSV As List(Of nailPos) = New List(Of nailPos)

End Module
