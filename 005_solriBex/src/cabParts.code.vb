Partial Public Class cabParts
    ''' <summary>
    ''' Parts of the room (walls, floor) and hardware rows (part type 990 and above, which draw
    ''' nothing) are not counted as visible cabinet parts when connection areas look for neighbours.
    ''' </summary>
    <Newtonsoft.Json.JsonIgnore>
    Public ReadOnly Property visibleprop As Boolean
        Get
            Return Not partOfRoom And partType < 990
        End Get
    End Property
End Class
