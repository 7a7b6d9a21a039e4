''' <summary>
''' Drawer runners whose wizard string holds the chosen "$parameter=value" (selectionname, given as
''' ";$parameter=value;").
''' </summary>
Public Class DrawerFilter
    Public selectionname As String

    Public Function findall(d As cncDrawers) As Boolean
        Return (";" & d.drawerWizzardString & ";").Contains(selectionname)
    End Function
End Class
