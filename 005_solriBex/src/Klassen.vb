' A bounded stack and a serializable project snapshot are defined here. FixedSizeStack keeps the
' newest items at the front of a linked list and silently drops the oldest once its limit is
' reached. Pop and Peek on an empty stack return the default of T and disable a button on the
' TelteDex2017 form, so the stack depends on that form. DataModel holds room, project and cabinet
' settings in public properties, and Clone deep-copies the whole object graph by a binary
' serialization round trip.
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

Public Class FixedSizeStack(Of T)
    Private ReadOnly _limit As Integer
    Private ReadOnly _list As Collections.Generic.LinkedList(Of T)

    Public Sub New(ByVal maxSize As Integer)
        _limit = maxSize
        _list = New Collections.Generic.LinkedList(Of T)
    End Sub

    Public Sub Push(ByVal value As T)
        ' Once the list is full, the oldest node at the end is removed before the new value goes
        ' to the front, so Count never exceeds the limit. With limit 3 and pushes A, B, C the list
        ' is C, B, A, and pushing D drops A to give D, C, B. A limit of zero or less makes Push
        ' call RemoveLast on an empty list, which throws InvalidOperationException.
        If _list.Count >= _limit Then
            _list.RemoveLast()
        End If
        _list.AddFirst(value)
    End Sub

    Public Function Pop() As T
        ' Starts as the default of T: Nothing for reference types, zero for numeric types.
        Dim result As T
        If _list.Count > 0 Then
            Dim temp = _list.First.Value
            _list.RemoveFirst()
            result = temp
        Else
            'result = Nothing - wird oben automatisch initialisiert 
            TelteDex2017.ButtonItem116.Enabled = False
        End If
        Return result
    End Function

    Public Function Peek() As T
        Dim result As T
        If _list.Count > 0 Then
            ' Reads the top without removing it, unlike Pop.
            result = _list.First.Value
        Else
            ' As in Pop, an empty Peek disables a form button, but a different one.
            TelteDex2017.ButtonItem48.Enabled = False
        End If
        Return result
    End Function

    Public Sub Clear()
        _list.Clear()
    End Sub

    Public ReadOnly Property Count As Integer
        Get
            Return _list.Count
        End Get
    End Property

    Public Function IsTop(ByVal value As T) As Boolean
        Dim result = False
        If Count > 0 Then
            ' Checking Count first keeps Peek out of its empty branch, so IsTop never touches the
            ' form's button.
            result = (Peek().Equals(value))
        End If
        Return result
    End Function

    Public Function Contains(ByVal value As T) As Boolean
        Return _list.Contains(value)
    End Function

    ''' <summary>
    ''' Enumeration runs from the most recently pushed item to the oldest.
    ''' </summary>
    Public Function GetEnumerator() As System.Collections.IEnumerator
        Return _list.GetEnumerator()
    End Function

    Public Function ToList() As List(Of T)
        ' Returns a new list in the same top-first order, so changing it does not affect the
        ' stack.
        Return _list.ToList()
    End Function
End Class

''' <summary>
''' The attribute is required by the BinaryFormatter in Clone, and so is every type reachable from
''' the properties, such as the list element types.
''' </summary>
<Serializable>
Public Class DataModel
    Implements ICloneable

#Region "variables"


    Public Property wall1TextureDM As String
    Public Property wall2TextureDM As String
    Public Property wall3TextureDM As String
    Public Property wall4TextureDM As String
    Public Property wallPolygonDM As List(Of vec3DTC)
    Public Property windowTextureDM As String
    Public Property doorTextureDM As String
    ''' <summary>
    ''' Properties declared with New start as empty collections, while the string, Double and
    ''' wallPolygonDM properties start as Nothing or zero.
    ''' </summary>
    Public Property posterTextureDM As New List(Of String)
    Public Property chimneyTextureDM As String
    Public Property socketTextureDM As String
    Public Property ceilingTextureDM As String
    Public Property floorTextureDM As String
    Public Property DtRDM As Double
    Public Property slSZDM As Double
    Public Property slSXDM As Double
    Public Property slADM As Double
    Public Property srSZDM As Double
    Public Property srSXDM As Double
    Public Property srADM As Double
    Public Property roomHeightDM As Double
    Public Property roomWidthDM As Double
    Public Property roomDepth1DM As Double
    Public Property roomDepth2DM As Double
    Public Property roomSockelleistenHeightDM As Double
    Public Property roomSockelleistenDickeDM As Double
    Public Property roomSockelleistenYNDM As Integer
    Public Property roomSockelleistenCutoutDM As Integer
    Public Property nameProjectDM As String = ""
    Public Property nameProjectCustomerDM As String = ""
    Public Property nameProjectInfoDM As String = ""
    Public Property nameProjectCommissionDM As String = ""
    Public Property roomListChimneysDM As New List(Of roomParameters.roomChimney)
    Public Property roomListWindowsDM As New List(Of roomParameters.roomWindow)
    Public Property roomListDoorsDM As New List(Of roomParameters.roomDoor)
    Public Property roomListSocketsDM As New List(Of roomParameters.roomSocket)
    Public Property roomListPostersDM As New List(Of roomParameters.roomPoster)
    Public Property cabParameterListDM As New List(Of cabParameter)
    Public Property cabAreaParameterBackupListDM As New List(Of cabAreaParameter)
    Public Property cabPartsBackupListDM As New List(Of cabPartsParameter)
    Public Property cabMaterialsetListDM As New List(Of Materialsets)
    Public Property cabPanelListDM As New List(Of Panels)
    Public Property cabVeneerListDM As New List(Of Veneers)
    Public Property cabSurfaceListDM As New List(Of Surfaces)
    Public Property cabEdgeListDM As New List(Of Edges)
    Public Property cabPatternListDM As New List(Of cncPatterns)
    Public Property cabDrawersListDM As New List(Of cncDrawers)
    Public Property cabHingesListDM As New List(Of cncHinges)
    Public Property cabPlinthLegListDM As New List(Of cncPlinthLeg)
    Public Property cabClothRailListDM As New List(Of cncClothRail)
    Public Property cabLidListDM As New List(Of cncLid)
    Public Property cabConnectionsListDM As New List(Of cncConnections)
    Public Property cabCoverListDM As New List(Of cncCover)
    Public Property cabSlidingDoorsListDM As New List(Of cncSlidingDoor)
    Public Property cabFreePatternListDM As New List(Of cncFreePattern)
    Public Property cabPricingListDM As New List(Of pricing)
    Public Property heyKitchenDM As Dictionary(Of String, String) = New Dictionary(Of String, String)()
    Public Property cabConnectionP2PFamilyDM As New List(Of cncConnectionsP2PFamily)
    Public Property cabConnectionP2PDM As New List(Of cncConnectionsP2P)

#End Region

    Public Sub New(initialize As Boolean)
        ' With False, only the property initializers run.
        If (initialize) Then
            SetDefaultValues()
        End If
    End Sub

    Public Sub SetDefaultValues()
    End Sub

    Public Function Clone() As Object Implements ICloneable.Clone
        Dim temp As New MemoryStream()
        Dim formatter As New BinaryFormatter()
        ' Serialize writes the whole graph, so the copy shares no lists or elements with the
        ' original.
        formatter.Serialize(temp, Me)
        ' Serialize leaves the stream position at its end, and Deserialize reads from the current
        ' position, so the stream must be rewound first.
        temp.Seek(0, SeekOrigin.Begin)
        Clone = formatter.Deserialize(temp)
    End Function

End Class
