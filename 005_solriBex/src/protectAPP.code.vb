Partial Module protectAPP

    ''' <summary>
    ''' True for a serial number of the SELRABEX partner (ZenviTec). This build holds no partner
    ''' serial list, so no serial number counts as the partner's.
    ''' </summary>
    Public Function isZenviTec(serialNumber As String) As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Shelves are drilled the InVIDO way (iniFBInvido "1") when the licence names InVIDO as
    ''' partner.
    ''' </summary>
    Public Sub checkForInVIDOSerial()
        If valPartner = "InVIDO" Then globalVars.iniFBInvido = "1"
    End Sub

End Module
