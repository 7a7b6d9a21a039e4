''' <summary>
''' One connection area of the active cabinet and the filters that find the saved settings of its
''' first part and the other areas on that part (cabDrawing.drawCabinet, connectors).
''' </summary>
Public Class ConnectionAreaFilter
    Public ca As connectionAreas

    Public Sub New(previous As ConnectionAreaFilter)
        If previous IsNot Nothing Then ca = previous.ca
    End Sub

    ''' <summary>Saved settings (cabPartsBackupList) of the area's first part.</summary>
    Public Function matchesFirstPartSettings(p As cabPartsParameter) As Boolean
        Dim parts As List(Of cabParts) = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList
        If ca.connectionAreaPartID1 < 0 Or ca.connectionAreaPartID1 >= parts.Count Then Return False
        Return p.cabParameterActiveID = globalVars.cabParameterActive AndAlso p.partIDStr = parts(ca.connectionAreaPartID1).idPartStr
    End Function

    ''' <summary>The other connection areas on the same first part.</summary>
    Public Function isOtherAreaOnFirstPart(a As connectionAreas) As Boolean
        Return a IsNot ca AndAlso a.connectionAreaPartID1 = ca.connectionAreaPartID1
    End Function
End Class
