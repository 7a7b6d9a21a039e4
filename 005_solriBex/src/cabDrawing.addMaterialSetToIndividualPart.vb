' Sets material names on the individual parts stored as semicolon-separated records in the active
' cabinet's parameter list, and maps a panel's X/Y/Z extents to part-list length, width and
' thickness. addMaterialSetToIndividualPart first decides which fields to overwrite (panel in
' field 3, edges in fields 8 to 11). It then picks the target records and writes the values back
' into the list in place. findMeasurementForPartlist is a pure mapping that returns its results
' through ByRef arguments.
Imports ClassLibrary1
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports System.Reflection
Imports System.Windows.Forms

Imports System.Windows.Media.Media3D

Imports System.Math
Imports System.Reflection.Emit
Imports System.Security.Permissions
Imports System.Windows
Imports System.Drawing.Printing
Imports System.Management.Instrumentation


Imports System.Net.Http
Imports System.Net.Http.Headers

Imports Newtonsoft.Json
Imports System.Web
Imports ccNcadRemote.NcadCommunication

Partial Module cabDrawing

    Public Sub addMaterialSetToIndividualPart(idPartStr As String, ms As Materialsets, cabParameterActivePart As Integer, dataHotspot_3 As String)

        ' The whole update is skipped, leaving the list unchanged, when this version check fails.
        If cabMath.checkVersionOK(202438) = True Then

            ' Each flag allows one field to be overwritten. They all start True, so if neither the
            ' hotspot nor the combo box text matches any branch below, all five fields are
            ' written.
            Dim materialSetPanel As Boolean = True
            Dim materialSetEF As Boolean = True
            Dim materialSetEB As Boolean = True
            Dim materialSetEL As Boolean = True
            Dim materialSetER As Boolean = True

            ' A clicked edge hotspot takes precedence over the combo box selection and leaves only
            ' that one edge enabled.
            If dataHotspot_3 = "edgeF" Then
                materialSetEB = False
                materialSetEL = False
                materialSetER = False
                materialSetPanel = False
            ElseIf dataHotspot_3 = "edgeR" Then
                materialSetEF = False
                materialSetEB = False
                materialSetEL = False
                materialSetPanel = False
            ElseIf dataHotspot_3 = "edgeB" Then
                materialSetEF = False
                materialSetEL = False
                materialSetER = False
                materialSetPanel = False
            ElseIf dataHotspot_3 = "edgeL" Then
                materialSetEF = False
                materialSetEB = False
                materialSetER = False
                materialSetPanel = False
            ElseIf TelteDex2017.ComboBoxEx2.Text = TelteDex2017.ComboBoxEx2.Items.Item(1).ToString = True Then
                materialSetEF = False
                materialSetEB = False
                materialSetEL = False
                materialSetER = False
            ElseIf TelteDex2017.ComboBoxEx2.Text = TelteDex2017.ComboBoxEx2.Items.Item(2).ToString = True Then
                materialSetPanel = False
            ElseIf TelteDex2017.ComboBoxEx2.Text = TelteDex2017.ComboBoxEx2.Items.Item(3).ToString = True Then
                materialSetEB = False
                materialSetEL = False
                materialSetER = False
                materialSetPanel = False
            ElseIf TelteDex2017.ComboBoxEx2.Text = TelteDex2017.ComboBoxEx2.Items.Item(4).ToString = True Then
                materialSetEF = False
                materialSetEB = False
                materialSetEL = False
                materialSetPanel = False
            ElseIf TelteDex2017.ComboBoxEx2.Text = TelteDex2017.ComboBoxEx2.Items.Item(5).ToString = True Then
                materialSetEF = False
                materialSetEL = False
                materialSetER = False
                materialSetPanel = False
            ElseIf TelteDex2017.ComboBoxEx2.Text = TelteDex2017.ComboBoxEx2.Items.Item(6).ToString = True Then
                materialSetEF = False
                materialSetEB = False
                materialSetER = False
                materialSetPanel = False
            End If

            ' A material set whose panel name equals the dummy marker (compared in upper case)
            ' never replaces the panel material, though its edges can still be applied.
            If Not ms Is Nothing AndAlso ms.materialPanel.panelName.ToUpper = globalVars.m3DummyStr Then
                materialSetPanel = False
            End If

            Dim idPartDoor As String = ""

            ' Stores field 3 of the record whose marker-prefixed id equals idPartStr. If several
            ' records match, the last one wins. If none match, the value stays empty, and the
            ' third condition below then cannot match.
            If TelteDex2017.CheckBoxItem30.Checked = True Then
                For p = 0 To cabParameterList(cabParameterActive).cabIndividualPartsList.Count - 1

                    Dim eParts As String() = Split(cabParameterList(cabParameterActive).cabIndividualPartsList(p), ";")

                    If globalVars.strEinzelteilMarker + eParts(0) = idPartStr Then
                        idPartDoor = eParts(3)
                    End If
                Next
            End If
            ' A record is updated when its own id matches, when CheckBoxItem26 applies the set to
            ' every record, or when CheckBoxItem30 is checked and its field 3 equals the value
            ' captured above. The captured value is read before any writes, so overwriting field 3
            ' does not change which records match.
            For i = 0 To cabParameterList(cabParameterActive).cabIndividualPartsList.Count - 1

                Dim eParts As String() = Split(cabParameterList(cabParameterActive).cabIndividualPartsList(i), ";")

                If Not ms Is Nothing AndAlso eParts.Length = 0 = False AndAlso (globalVars.strEinzelteilMarker + eParts(0) = idPartStr Or TelteDex2017.CheckBoxItem26.Checked = True Or
                    (TelteDex2017.CheckBoxItem30.Checked = True And eParts(3) = idPartDoor And idPartDoor <> "")) Then

                    If materialSetPanel = True Then
                        eParts(3) = ms.materialPanel.panelName
                    Else

                    End If
                    If materialSetEF = True Then
                        eParts(8) = ms.materialEdgeFront.edgeName
                    End If
                    If materialSetEB = True Then
                        eParts(9) = ms.materialEdgeBack.edgeName
                    End If
                    If materialSetEL = True Then
                        eParts(10) = ms.materialEdgeLeft.edgeName
                    End If
                    If materialSetER = True Then
                        eParts(11) = ms.materialEdgeRight.edgeName
                    End If

                    ' Rebuilds the record by prefixing every field with a semicolon and then
                    ' dropping the first character. For example, fields {"a","b"} become ";a;b"
                    ' and then "a;b".
                    Dim joinSt As String = ""
                    For Each s As String In eParts
                        joinSt += ";" + s
                    Next
                    joinSt = Mid(joinSt, 2)
                    cabParameterList(cabParameterActive).cabIndividualPartsList(i) = joinSt
                End If

            Next
        End If

    End Sub

    ''' <summary>
    ''' Assigns the three panel extents to length, width and thickness according to the two-letter
    ''' orientation, with special cases for the part names compared below.
    ''' </summary>
    Private Sub findMeasurementForPartlist(partName As String, partOrientation As String, ByRef partLength As Double, ByRef partWidth As Double, ByRef partThickness As Double,
                                           panelLX As Double, panelLY As Double, panelLZ As Double)
        If partOrientation = "XY" Then
            partLength = panelLX
            partWidth = panelLY
            partThickness = panelLZ
        ElseIf partOrientation = "XZ" And (partName = cabConstants.nameSystemDrawerboxBack Or partName = cabConstants.nameSockel) Then
            partLength = panelLX
            partWidth = panelLZ
            partThickness = panelLY
        ElseIf partOrientation = "XZ" Then
            partLength = panelLZ
            partWidth = panelLX
            partThickness = panelLY
        ElseIf partOrientation = "YZ" And partName = cabConstants.nameSockel Then
            partLength = panelLY
            partWidth = panelLZ
            partThickness = panelLX
        ElseIf partOrientation = "YZ" And partName.StartsWith(cabConstants.nameSockel) Then
            partLength = panelLY
            partWidth = panelLZ
            partThickness = panelLX
        ElseIf partOrientation = "YZ" Then
            partLength = panelLZ
            partWidth = panelLY
            partThickness = panelLX
        ElseIf partOrientation = "ZX" Then
            partLength = panelLX
            partWidth = panelLZ
            partThickness = panelLY
        ElseIf partOrientation = "ZY" Then
            partLength = panelLY
            partWidth = panelLZ
            partThickness = panelLX
        ElseIf partOrientation = "YX" Then
            partLength = panelLY
            partWidth = panelLX
            partThickness = panelLZ
        Else
            partLength = panelLX
            partWidth = panelLY
            partThickness = panelLZ
        End If
    End Sub

End Module
