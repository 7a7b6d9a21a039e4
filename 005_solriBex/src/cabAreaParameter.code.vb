Partial Public Class cabAreaParameter
    ''' <summary>
    ''' Index of the area in the cabinet's cabAreaList when the settings were saved
    ''' (cabDrawing.cabParameterBackup); the build looks sub-areas up by it.
    ''' </summary>
    Public cabAreaID As Integer
End Class
