' Adds a cabinet parameter set to the shared list and rebuilds the selector combo box from it,
' numbering items from 1; light mode with existing entries adds nothing and lists only the first
' entry.
Partial Module cabDrawing
    Public firstPartLeft As Long
    Public lastPartLeft As Long
    Public firstPartRight As Long
    Public lastPartRight As Long

    Public Sub addCabinetParameters(ByVal INWidth As String, ByVal INHeight As String, ByVal INDepth As String, ByVal INNoVD As String, ByVal INNoHD As String, ByVal INHFirst As Boolean, ByVal INDetailBack As Integer)
            Dim i As Integer
            Dim ip1 As Integer
            ' Light mode keeps the list but resets active and maxCab to 0, so only entry 0 is
            ' shown.
            If isLight = True And cabParameterList.Count > 0 Then
                cabParameterActive = 0
                maxCab = cabParameterActive
                TelteDex2017.ComboBox1.Items.Clear()
                For i = 0 To maxCab
                    ip1 = i + 1
                    TelteDex2017.ComboBox1.Items.Add(ip1.ToString + " - " + cabParameterList.Item(i).cabName)
                Next
            Else
                ' Val reads only a dot as the decimal point, so "60,5" becomes 60.5; unparsable
                ' text gives 0.
                cabParameterList.Add(New cabParameter(Val(Replace(INWidth, ",", ".")), Val(Replace(INHeight, ",", ".")), Val(Replace(INDepth, ",", ".")), Val(Replace(INNoVD, ",", ".")), Val(Replace(INNoHD, ",", ".")), INHFirst, INDetailBack))
                ' The new entry becomes active, and the loop below lists every stored cabinet.
                cabParameterActive = cabParameterList.Count - 1
                maxCab = cabParameterActive
                TelteDex2017.ComboBox1.Items.Clear()

                For i = 0 To maxCab
                    ip1 = i + 1
                    TelteDex2017.ComboBox1.Items.Add(ip1.ToString + " - " + cabParameterList.Item(i).cabName)
                Next
            End If

        End Sub
    End Module
