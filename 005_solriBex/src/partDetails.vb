''' <summary>
''' Tag stored in an entity's EntityData: which part, area and cabinet a drawn entity belongs to.
''' The viewport handlers read it back to find the part under the mouse. partCabParameterActive and
''' partCabinetActive record the cabinet being drawn when the tag is made.
''' </summary>
<Serializable()>
Public Class partDetails
    Public partTypeID As Integer
    Public partIDprop As Integer
    Public partNameprop As String
    Public partLengthprop As Double
    Public partWidthprop As Double
    Public partThickprop As Double
    Public partAngleLeftprop As Double
    Public partAngleRightprop As Double
    Public partAngleFrontprop As Double
    Public partAngleBackprop As Double
    Public partAreaIDprop As Integer
    ''' <summary>
    ''' Point the entity is scaled about when it is highlighted (cubes and arrows).
    ''' </summary>
    Public partXMin As Double
    Public partYMin As Double
    Public partZMin As Double
    ''' <summary>
    ''' Key of the part (cabParts.idPartStr) or, for a hole, of its parent part.
    ''' </summary>
    Public partIDStr As String = ""
    ''' <summary>
    ''' Cabinet number and part-list row, "cab_row", both counted from 1.
    ''' </summary>
    Public partIDPartlistStr As String = ""
    Public partTextureName As String = ""
    Public partCabParameterActive As Integer
    Public partCabinetActive As Integer

    Public Sub New(partTypeIN As Integer, partIDIN As Integer, partNameIN As String, Optional partLengthIN As Double = 0, Optional partWidthIN As Double = 0, Optional partThickIN As Double = 0,
                   Optional angleLeftIN As Double = 0, Optional angleRightIN As Double = 0, Optional angleFrontIN As Double = 0, Optional angleBackIN As Double = 0,
                   Optional partAreaIDIN As Integer = 0)
        partTypeID = partTypeIN
        partIDprop = partIDIN
        partNameprop = partNameIN
        partLengthprop = partLengthIN
        partWidthprop = partWidthIN
        partThickprop = partThickIN
        partAngleLeftprop = angleLeftIN
        partAngleRightprop = angleRightIN
        partAngleFrontprop = angleFrontIN
        partAngleBackprop = angleBackIN
        partAreaIDprop = partAreaIDIN
        partCabParameterActive = globalVars.cabParameterActive
        partCabinetActive = globalVars.cabParameterActive
    End Sub

    Public Sub New(partTypeIN As Integer, partIDIN As Integer, partNameIN As String, partLengthIN As Double, partWidthIN As Double, partThickIN As Double,
                   angleLeftIN As Double, angleRightIN As Double, angleFrontIN As Double, angleBackIN As Double,
                   partAreaIDIN As Integer, xMinIN As Double, yMinIN As Double, zMinIN As Double)
        Me.New(partTypeIN, partIDIN, partNameIN, partLengthIN, partWidthIN, partThickIN, angleLeftIN, angleRightIN, angleFrontIN, angleBackIN, partAreaIDIN)
        partXMin = xMinIN
        partYMin = yMinIN
        partZMin = zMinIN
    End Sub

    Public Sub New(partTypeIN As Integer, partIDIN As Integer, partNameIN As String, partLengthIN As Double, partWidthIN As Double, partThickIN As Double,
                   angleLeftIN As Double, angleRightIN As Double, angleFrontIN As Double, angleBackIN As Double,
                   partAreaIDIN As Integer, partIDStrIN As String)
        Me.New(partTypeIN, partIDIN, partNameIN, partLengthIN, partWidthIN, partThickIN, angleLeftIN, angleRightIN, angleFrontIN, angleBackIN, partAreaIDIN)
        partIDStr = partIDStrIN
    End Sub
End Class
