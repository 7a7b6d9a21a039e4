Partial Public Class cncFreePattern
    ''' <summary>
    ''' The pattern an area uses, as found in the catalogue (AppearanceSearch): its name.
    ''' </summary>
    <Newtonsoft.Json.JsonIgnore>
    Public ReadOnly Property typeProp As String
        Get
            Return freePatternName
        End Get
    End Property
End Class
