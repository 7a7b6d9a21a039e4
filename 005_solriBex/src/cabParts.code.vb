Partial Public Class cabParts
    ''' <summary>
    ''' Parts of the room (walls, floor) are not counted as visible cabinet parts when connection
    ''' areas look for neighbours.
    ''' </summary>
    <Newtonsoft.Json.JsonIgnore>
    Public ReadOnly Property visibleprop As Boolean
        Get
            Return Not partOfRoom
        End Get
    End Property
End Class
