Imports System.IO

<Serializable()>
Public Class cabParts
    ''' <summary>
    ''' Private index of the part, read and written only through idPartprop. fillArray builds the
    ''' visible part number in column 36 from the cabinet's part count, not from this field.
    ''' </summary>
    Private idPart As Integer
    Public idPartCAD As Integer
    ''' <summary>
    ''' Underscore-separated key of the part. fillArray matches it against each backup entry's
    ''' partIDStr to find overrides, and turns the segments before its first "part" token into the
    ''' area path in column 74. fillArrayHardware uses only its first segment.
    ''' </summary>
    Public idPartStr As String
    Public matPartCAD As String
    Private idParentArea As Integer
    Public partNonRectangular As Integer
    Private Material As String
    Public Texture As String
    Private edgeFront As String
    Private edgeBack As String
    Private edgeLeft As String
    Private edgeRight As String
    ''' <summary>
    ''' Edge thicknesses feed columns 7, 10, 13 and 16. fillArray replaces each one with the
    ''' thickness from cabEdgeList when the named edge is found there, so after a row is built they
    ''' hold the catalogue values.
    ''' </summary>
    Public edgeThicknessFront As Double
    Public edgeThicknessBack As Double
    Public edgeThicknessLeft As Double
    Public edgeThicknessRight As Double
    Private edgeInfoFront As String
    Private edgeInfoBack As String
    Private edgeInfoLeft As String
    Private edgeInfoRight As String
    Private surfaceInside As String
    Private surfaceOutside As String
    Public surfaceThicknessInside As Double
    Public surfaceThicknessOutside As Double
    Private VeneerInside As String
    Private VeneerOutside As String
    Public VeneerThicknessInside As Double
    Public VeneerThicknessOutside As Double
    ''' <summary>
    ''' Edge angles per side. In fillArray a nonzero angle clears that side's edge name, thickness
    ''' and info columns. When startPelraTo is set, an angle above iniCheckM3MaxAngle flags the part
    ''' as too big.
    ''' </summary>
    Private angleLeft As Double
    Private angleRight As Double
    Private angleFront As Double
    Private angleBack As Double
    ''' <summary>
    ''' Extents of the part along the axes, written rounded into columns 28 to 30. lengthY and
    ''' lengthX also stand in for the width column in the end-type-5 case of fillArray, and lengthZ
    ''' is the thickness for part type 33.
    ''' </summary>
    Private lengthX As Double
    Private lengthY As Double
    Private lengthZ As Double
    Private posX As Double
    Private posY As Double
    Private posZ As Double
    Public rotateOnCNC As Integer = 0
    Private rotateX As Double
    Private rotateY As Double
    Private rotateZ As Double
    Public rotateXfixedDeltaZ As Double
    Public rotateXfixedDeltaY As Double
    Public rotateYfixedDeltaZ As Double
    Public rotateYfixedDeltaX As Double
    Public partConnectedParts As New List(Of Integer)
    Public partConnectedPartsAngle As New List(Of Double)
    ''' <summary>
    ''' Bottom and top polygons are not created by this class. Both constructors store the caller's
    ''' list references directly, so later changes made through either reference are seen by both.
    ''' </summary>
    Public partPolygonDXF As List(Of vec3DTC)
    Public partPolygonBottom As List(Of vec3DTC)
    Public partPolygonTop As List(Of vec3DTC)
    ''' <summary>
    ''' These lists start empty with each instance, so callers can add polygon points, drillings,
    ''' grooves, routes and cutouts without checking for Nothing first.
    ''' </summary>
    Public partPolygonNoEdgesBottom As New List(Of vec3DTC)
    Public partPolygonNoEdgesTop As New List(Of vec3DTC)
    Public partDrillings As New List(Of Drilling)
    Public partGrooves As New List(Of Groove)
    Public partRoutingpaths As New List(Of Routing)
    Public partCutouts As New List(Of Cutout)
    Public partOrientation As String
    Public partGrainRotated As Boolean
    Public partHasArc As Boolean = False
    Public partName As String
    Public partNameFull As String
    Public partRemark As String
    Public partType As Integer
    Public partSubType As Integer
    Public partLength As Double
    Public partWidth As Double
    Public partThickness As Double
    Public partCabinetActive As Integer
    Public partOfRoom As Boolean
    Public priceMaterial As Double
    Public pricePart As Double
    ''' <summary>
    ''' One parts-list row as strings, indexed by fixed column numbers. VB array bounds give 131
    ''' slots, 0 to 130. Main columns: 0 amount, 1 name, 2 to 4 dimensions, 5 material, 6 to 17 four
    ''' edge triples (name, thickness, info), 18 to 21 veneers and surfaces, and 22 to 23 prices.
    ''' Slots that no fill method writes stay Nothing.
    ''' </summary>
    Public partListArray(130) As String
    ''' <summary>
    ''' Opening angles, axes and offsets for a front part. They are set by callers and are not used
    ''' by the fill methods shown here.
    ''' </summary>
    Public partFrontOpenAngle As Double = 0
    Public partFrontOpenAxis As New vec3DTC
    Public partFrontOpenAngle2 As Double = 0
    Public partFrontOpenAxis2 As New vec3DTC
    Public partFrontOpenDYDZ As New vec3DTC
    Public partFrontOpenDYDZ2 As New vec3DTC
    ''' <summary>
    ''' partIsTooBig is set by fillArray when an edge's width range does not fit the panel thickness
    ''' or when an edge angle exceeds the startPelraTo limit. In both cases partNameFull receives the
    ''' matching message.
    ''' </summary>
    Public partIsFront As Boolean = False
    Public partIsTooBig As Boolean = False
    Public partHasOnlyBottomCNC As Boolean = False
    Public partFormatOnCNCCNC As Boolean = False

    ''' <summary>
    ''' Leaves every field at its default and builds no parts-list row. partListArray then stays all
    ''' Nothing until a caller fills it.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Copies the geometry, material and edge names into the fields and records the active cabinet.
    ''' It then builds the row: fillArray for named parts with a type below 990, fillArrayHardware
    ''' for named parts of type 990 and above, and nothing for an unnamed part. This overload never
    ''' sets idPartStr.
    ''' </summary>
    Public Sub New(partPolygonBottomIN As List(Of vec3DTC), partPolygonTopIN As List(Of vec3DTC), idPart As Integer, idParentArea As Integer, lengthX As Double, lengthY As Double, lengthZ As Double, posX As Double, posY As Double, posZ As Double,
                   rotateX As Double, rotateY As Double, rotateZ As Double, Material As String, Texture As String, edgeFront As String, edgeBack As String, edgeLeft As String,
                   edgeRight As String,
                   edgeInfoFront As String, edgeInfoBack As String, edgeInfoLeft As String,
                   edgeInfoRight As String,
                   surfaceInside As String, surfaceOutside As String, veneerInside As String, veneerOutside As String,
                   angleLeft As Double, angleRight As Double, angleFront As Double, angleBack As Double, partOrientationIN As String, partNameIN As String,
                   partTypeIN As Integer, partSubTypeIN As Integer, idPartCADIN As Integer, partThicknessIN As Double,
                   partLengthIN As Double, partWidthIN As Double)

        If idPartCADIN = 363 Then
            idPartCADIN = idPartCADIN
        End If
        ' Stored by reference, not copied, so the caller and this part share the same polygon
        ' lists.
        partPolygonBottom = partPolygonBottomIN
        partPolygonTop = partPolygonTopIN
        Me.idPart = idPart
        Me.idPartCAD = idPartCADIN
        Me.idParentArea = idParentArea
        Me.lengthX = lengthX
        Me.lengthY = lengthY
        Me.lengthZ = lengthZ
        Me.posX = posX
        Me.posY = posY
        Me.posZ = posZ
        Me.rotateX = rotateX
        Me.rotateY = rotateY
        Me.rotateZ = rotateZ
        Me.Material = Material
        Me.Texture = Texture
        Me.edgeFront = edgeFront
        Me.edgeBack = edgeBack
        Me.edgeLeft = edgeLeft
        Me.edgeRight = edgeRight

        Me.edgeInfoFront = edgeInfoFront
        Me.edgeInfoBack = edgeInfoBack
        Me.edgeInfoLeft = edgeInfoLeft
        Me.edgeInfoRight = edgeInfoRight

        Me.surfaceInside = surfaceInside
        Me.surfaceOutside = surfaceOutside
        Me.VeneerInside = veneerInside
        Me.VeneerOutside = veneerOutside

        Me.angleLeft = angleLeft
        Me.angleRight = angleRight
        Me.angleFront = angleFront
        Me.angleBack = angleBack

        Me.partOrientation = partOrientationIN
        Me.partName = partNameIN
        Me.partType = partTypeIN
        Me.partSubType = partSubTypeIN
        ' cabParameterActive is the shared index of the cabinet being edited. The part keeps its
        ' own copy because fillArray's backup search matches on it, while every other lookup in
        ' fillArray reads the current shared index.
        Me.partCabinetActive = cabParameterActive
        Me.partLength = partLengthIN
        Me.partWidth = partWidthIN
        Me.partThickness = partThicknessIN
        Me.partOfRoom = False
        matPartCAD = ""

        If angleLeft = 90 Then
            angleLeft = angleLeft
        End If

        ' Type 990 divides the full panel row from the short row built by fillArrayHardware. A
        ' name of Nothing or "" skips both, leaving partListArray unfilled.
        If partNameIN IsNot Nothing And partNameIN <> "" And partTypeIN < 990 Then
            Call Me.fillArray()
        ElseIf partNameIN IsNot Nothing And partNameIN <> "" Then
            Call Me.fillArrayHardware()
        End If

    End Sub
    ''' <summary>
    ''' Same field setup as the other overload, plus idPartStr. fillArray needs idPartStr for backup
    ''' matching and for the area path. This overload has no fillArrayHardware branch and builds no
    ''' row while movingMouse is set, so rows made during a drag stay empty.
    ''' </summary>
    Public Sub New(partPolygonBottomIN As List(Of vec3DTC), partPolygonTopIN As List(Of vec3DTC), idPart As Integer, idParentArea As Integer, lengthX As Double, lengthY As Double, lengthZ As Double, posX As Double, posY As Double, posZ As Double,
               rotateX As Double, rotateY As Double, rotateZ As Double, Material As String, Texture As String, edgeFront As String, edgeBack As String, edgeLeft As String,
               edgeRight As String, edgeInfoFront As String, edgeInfoBack As String, edgeInfoLeft As String,
               edgeInfoRight As String,
               surfaceInside As String, surfaceOutside As String, veneerInside As String, veneerOutside As String,
               angleLeft As Double, angleRight As Double, angleFront As Double, angleBack As Double, partOrientationIN As String, partNameIN As String,
               partTypeIN As Integer, partSubTypeIN As Integer, idPartCADIN As Integer, partThicknessIN As Double,
               partLengthIN As Double, partWidthIN As Double, partIDStrIN As String)

        If idPartCADIN = 363 Then
            idPartCADIN = idPartCADIN
        End If
        ' Trace output marking the start, middle and end of construction; it does not affect the
        ' part's state.
        Call changeVarsUI.Console_WriteLine("cabParts (New)")
        partPolygonBottom = partPolygonBottomIN
        partPolygonTop = partPolygonTopIN
        Me.idPart = idPart
        Me.idPartCAD = idPartCADIN
        Me.idParentArea = idParentArea
        Me.lengthX = lengthX
        Me.lengthY = lengthY
        Me.lengthZ = lengthZ
        Me.posX = posX
        Me.posY = posY
        Me.posZ = posZ
        Me.rotateX = rotateX
        Me.rotateY = rotateY
        Me.rotateZ = rotateZ
        Me.Material = Material
        Me.Texture = Texture
        Me.edgeFront = edgeFront
        Me.edgeBack = edgeBack
        Me.edgeLeft = edgeLeft
        Me.edgeRight = edgeRight

        Me.edgeInfoFront = edgeInfoFront
        Me.edgeInfoBack = edgeInfoBack
        Me.edgeInfoLeft = edgeInfoLeft
        Me.edgeInfoRight = edgeInfoRight

        Me.surfaceInside = surfaceInside
        Me.surfaceOutside = surfaceOutside
        Me.VeneerInside = veneerInside
        Me.VeneerOutside = veneerOutside

        Me.angleLeft = angleLeft
        Me.angleRight = angleRight
        Me.angleFront = angleFront
        Me.angleBack = angleBack

        Me.partOrientation = partOrientationIN
        Me.partName = partNameIN
        Me.partType = partTypeIN
        Me.partSubType = partSubTypeIN
        Me.partCabinetActive = cabParameterActive
        Me.partLength = partLengthIN
        Me.partWidth = partWidthIN
        Me.partThickness = partThicknessIN
        Me.partOfRoom = False
        matPartCAD = ""

        Me.idPartStr = partIDStrIN

        Call changeVarsUI.Console_WriteLine("cabParts(01)")
        ' Unlike the first overload, an empty name still reaches fillArray here; only Nothing or
        ' movingMouse prevents it.
        If partNameIN IsNot Nothing And Not movingMouse Then
            Call Me.fillArray()
        End If
        Call changeVarsUI.Console_WriteLine("cabParts(Ende)")


    End Sub

    ''' <summary>
    ''' Fills partListArray in a fixed order: amount and name, dimensions by part type, thickness,
    ''' backup overrides or the part's own edges and layers, angles and extents, area name and IDs,
    ''' export flags, prices, edge lookups, material variables and edge rotation. Later steps
    ''' overwrite earlier ones. Throughout, it reads cabParameterList(cabParameterActive), so the
    ''' part's cabinet must be active when this runs.
    ''' </summary>
    Public Sub fillArray()
        ' Decimal places for the rounded dimensions. The default is 2, or 1 under startPelraTo when
        ' cabAmount is zero or more. The global noDezDigits overrides it whenever noDezDigits is
        ' zero or more.
        Dim noDezDig As Integer = 2
        Dim changedDirection As Boolean = False
        Dim baseThickness As Double = 0
        partListArray(0) = "1"
        ' Column 0 is the amount. A negative cabAmount keeps "1", and startPelraTo always forces
        ' "1".
        If cabParameterList(cabParameterActive).cabAmount >= 0 Then
            partListArray(0) = cabParameterList(cabParameterActive).cabAmount.ToString
            If startPelraTo Then
                partListArray(0) = "1"
                noDezDig = 1
            End If
        End If
        If noDezDigits >= 0 Then
            noDezDig = noDezDigits
        End If
        ' With startBox set, every part except the one named nameSockel gets cabParaNoVDprop + 1
        ' as its amount. For example, a cabParaNoVDprop of 2 gives "3".
        If startBox And partName.ToString <> nameSockel Then
            partListArray(0) = cabParameterList(cabParameterActive).cabParaNoVDprop + 1
        End If

        If partName = nameClothRail Then
            partName = partName
        End If


        partListArray(1) = partName.ToString
        ' The rail suffixes __VV, __HH and __BB are folded back into plain nameRail, both in
        ' column 1 and in partName. Later name comparisons therefore see the base rail name.
        If partListArray(1) = nameRail & "__VV" Or partListArray(1) = nameRail & "__HH" Or partListArray(1) = nameRail & "__BB" Then
            partListArray(1) = nameRail
            partName = nameRail
        End If

        ' For these part types width goes to column 2 and length to column 3. changedDirection
        ' records the swap so the edge triples can be rotated at the end when the
        ' RotateEdgesDrawer ini value is 1.
        If partType = 23 Or partType = 20 Or partType = 21 Or partType = 22 Or partType = 38 Or partType = 35 Then
            partListArray(2) = Math.Round(partWidth, noDezDig).ToString
            partListArray(3) = Math.Round(partLength, noDezDig).ToString
            changedDirection = True
        Else
            partListArray(2) = Math.Round(partLength, noDezDig).ToString
            partListArray(3) = Math.Round(partWidth, noDezDig).ToString
        End If

        ' For these types the larger side always goes to column 2 and the smaller to column 3,
        ' overriding the swap above. For example, length 300 and width 600 list as 600 and 300.
        If partType = 60 Or partType = 62 Or partType = 11 Or partType = 47 Or partType = 28 Then
            partListArray(2) = Math.Round(maxWert(partWidth, partLength), noDezDig).ToString
            partListArray(3) = Math.Round(minWert(partWidth, partLength), noDezDig).ToString

            ' With openFront set, type 60 caps column 3 at the cabinet's cabFrontFrameWidth. For
            ' example, sides 500 and 80 with a frame width of 60 give 500 and 60.
            If openFront And partType = 60 Then
                If minWert(partWidth, partLength) > cabParameterList(cabParameterActive).cabFrontFrameWidth Then
                    partListArray(3) = cabParameterList(cabParameterActive).cabFrontFrameWidth
                End If
            End If
        End If

        ' Type 10 also lists the larger side first, with the same rule as the group above.
        If partType = 10 Then
            partListArray(2) = Math.Round(maxWert(partWidth, partLength), noDezDig).ToString
            partListArray(3) = Math.Round(minWert(partWidth, partLength), noDezDig).ToString

        End If


        ' A part lying in XY whose width equals its own lengthY and whose grain is rotated also
        ' lists the larger side first, regardless of its type.
        If partOrientation = "XY" And lengthYprop = partWidth And partGrainRotated Then
            partListArray(2) = Math.Round(maxWert(partWidth, partLength), noDezDig).ToString
            partListArray(3) = Math.Round(minWert(partWidth, partLength), noDezDig).ToString
        End If
        partListArray(73) = "0"



        ' Column 4 is the rounded thickness. Type 33 uses its Z extent instead, which is not
        ' rounded.
        partListArray(4) = Math.Round(partThickness, noDezDig).ToString
        If partType = 33 Then
            partListArray(4) = lengthZ
        End If

        ' Volume in cubic metres, taken from the listed dimensions, each divided by 1000. For
        ' example, 600, 300 and 19 give 0.6 × 0.3 × 0.019 = 0.00342. It is computed before handles
        ' and cloth rails have their dimensions zeroed, so their volume still reflects the real
        ' size.
        Dim volumenPart As Double = valFromString(partListArray(2)) / 1000 * valFromString(partListArray(3)) / 1000 * valFromString(partListArray(4)) / 1000
        ' Handles (names starting with "handle") and cloth rails are listed by name only, with
        ' zero dimensions. Cloth rails also get an amount of 0.
        If partName.ToString.StartsWith("handle") Then
            partListArray(1) = nameHandle
            partListArray(2) = 0
            partListArray(3) = 0
            partListArray(4) = 0
        ElseIf partName = nameClothRail Then
            partListArray(1) = nameClothRail
            partListArray(2) = 0
            partListArray(3) = 0
            partListArray(4) = 0
            partListArray(0) = 0
        End If
        ' If the width and thickness columns both equal partThickness and either cabinet end has
        ' type 5, the width column is replaced by lengthY. When lengthY already equals that width,
        ' lengthX is used instead.
        If partListArray(3) = partListArray(4) And partListArray(3) = partThickness And (cabParameterList(cabParameterActive).cabEndLeftprop = 5 Or cabParameterList(cabParameterActive).cabEndRightprop = 5) Then
            If lengthY <> partListArray(3) Then
                partListArray(3) = lengthY
            Else
                partListArray(3) = lengthX
            End If
        End If

        If partName = nameDoorRight Then
            partName = partName
        End If
        ' idPanelCorrection becomes the index of the first backup entry with the part's cabinet
        ' and idPartStr that carries a panel, or stays -1 when there is none. Types 5 and 6 are
        ' searched only when checkVersionOK passes and the left end (for 5) or the right end (for
        ' 6) has type 5.
        Dim idPanelCorrection As Integer = -1
        If partType <> 5 And partType <> 6 Then
            For i As Integer = 0 To cabPartsBackupList.Count - 1
                If cabPartsBackupList(i).cabParameterActiveID = partCabinetActive And cabPartsBackupList(i).partIDStr = idPartStr Then
                    If cabPartsBackupList(i).partMaterialPanel IsNot Nothing Then
                        idPanelCorrection = i
                        Exit For
                    End If
                End If
            Next
        ElseIf checkVersionOK(202619) And partType = 5 And cabParameterList(cabParameterActive).cabEndLeftprop = 5 Then
            For i As Integer = 0 To cabPartsBackupList.Count - 1
                If cabPartsBackupList(i).cabParameterActiveID = partCabinetActive And cabPartsBackupList(i).partIDStr = idPartStr Then
                    If cabPartsBackupList(i).partMaterialPanel IsNot Nothing Then
                        idPanelCorrection = i
                        Exit For
                    End If
                End If
            Next
        ElseIf checkVersionOK(202619) And partType = 6 And cabParameterList(cabParameterActive).cabEndRightprop = 5 Then
            For i As Integer = 0 To cabPartsBackupList.Count - 1
                If cabPartsBackupList(i).cabParameterActiveID = partCabinetActive And cabPartsBackupList(i).partIDStr = idPartStr Then
                    If cabPartsBackupList(i).partMaterialPanel IsNot Nothing Then
                        idPanelCorrection = i
                        Exit For
                    End If
                End If
            Next
        End If
        ' Backup override of thickness: the panel thickness plus every veneer and surface layer
        ' present, each rounded first. For example, 16 + 0.6 + 0.6 = 17.2. partThickness is
        ' updated to match, so the later edge width checks use the layered value.
        If idPanelCorrection > -1 Then
            partListArray(4) = Math.Round(cabPartsBackupList(idPanelCorrection).partMaterialPanel.panelThickness, noDezDig).ToString
            If cabPartsBackupList(idPanelCorrection).partMaterialVeneerInside IsNot Nothing Then
                partListArray(4) = valFromString(partListArray(4)) + CDbl(Math.Round(cabPartsBackupList(idPanelCorrection).partMaterialVeneerInside.veneerThickness, noDezDig).ToString)
            End If
            If cabPartsBackupList(idPanelCorrection).partMaterialVeneerOutside IsNot Nothing Then
                partListArray(4) = valFromString(partListArray(4)) + CDbl(Math.Round(cabPartsBackupList(idPanelCorrection).partMaterialVeneerOutside.veneerThickness, noDezDig).ToString)
            End If
            If cabPartsBackupList(idPanelCorrection).partMaterialSurfaceInside IsNot Nothing Then
                partListArray(4) = valFromString(partListArray(4)) + CDbl(Math.Round(cabPartsBackupList(idPanelCorrection).partMaterialSurfaceInside.surfaceThickness, noDezDig).ToString)
            End If
            If cabPartsBackupList(idPanelCorrection).partMaterialSurfaceOutside IsNot Nothing Then
                partListArray(4) = valFromString(partListArray(4)) + CDbl(Math.Round(cabPartsBackupList(idPanelCorrection).partMaterialSurfaceOutside.surfaceThickness, noDezDig).ToString)
            End If
            partThickness = valFromString(partListArray(4))
            ' A backup panel without a name falls back to the current Material. A named panel is
            ' listed and also written into Material, so the panel price lookup further down uses
            ' the override.
            If cabPartsBackupList(idPanelCorrection).partMaterialPanel.panelName Is Nothing Then
                partListArray(5) = Materialprop
            Else
                partListArray(5) = cabPartsBackupList(idPanelCorrection).partMaterialPanel.panelName.ToString
            End If
            If Materialprop <> partListArray(5) And partListArray(5) <> "" Then Materialprop = partListArray(5)
            ' A missing edge entry, or one without a name, gives an empty column and is replaced
            ' in the backup by a new Edges object, so this call changes cabPartsBackupList. The
            ' thickness column comes from the part's own field, not from the backup.
            If cabPartsBackupList(idPanelCorrection).partMaterialEdgeFront Is Nothing Then
                partListArray(6) = ""
                cabPartsBackupList(idPanelCorrection).partMaterialEdgeFront = New Edges
            ElseIf cabPartsBackupList(idPanelCorrection).partMaterialEdgeFront.edgeName Is Nothing Then
                partListArray(6) = ""
                cabPartsBackupList(idPanelCorrection).partMaterialEdgeFront = New Edges
            Else
                partListArray(6) = cabPartsBackupList(idPanelCorrection).partMaterialEdgeFront.edgeName.ToString
            End If
            partListArray(7) = edgeThicknessFront.ToString
            partListArray(8) = ""
            ' Edge info is read from the backup only when checkVersionOK passes; otherwise the
            ' column stays empty. A Nothing info value is written back to the backup as an empty
            ' string before it is listed.
            If checkVersionOK(202305) Then
                If cabPartsBackupList(idPanelCorrection).partMaterialEdgeInfoFront Is Nothing Then
                    cabPartsBackupList(idPanelCorrection).partMaterialEdgeInfoFront = ""
                End If
                partListArray(8) = cabPartsBackupList(idPanelCorrection).partMaterialEdgeInfoFront.ToString
            End If
            If cabPartsBackupList(idPanelCorrection).partMaterialEdgeRight Is Nothing Then
                partListArray(9) = ""
                cabPartsBackupList(idPanelCorrection).partMaterialEdgeRight = New Edges
            ElseIf cabPartsBackupList(idPanelCorrection).partMaterialEdgeRight.edgeName Is Nothing Then
                partListArray(9) = ""
                cabPartsBackupList(idPanelCorrection).partMaterialEdgeRight = New Edges
            Else
                partListArray(9) = cabPartsBackupList(idPanelCorrection).partMaterialEdgeRight.edgeName.ToString
            End If
            partListArray(10) = edgeThicknessRight.ToString
            partListArray(11) = ""
            If checkVersionOK(202305) Then
                If cabPartsBackupList(idPanelCorrection).partMaterialEdgeInfoRight Is Nothing Then
                    cabPartsBackupList(idPanelCorrection).partMaterialEdgeInfoRight = ""
                End If
                partListArray(11) = cabPartsBackupList(idPanelCorrection).partMaterialEdgeInfoRight.ToString
            End If
            If cabPartsBackupList(idPanelCorrection).partMaterialEdgeBack Is Nothing Then
                partListArray(12) = ""
                cabPartsBackupList(idPanelCorrection).partMaterialEdgeBack = New Edges
            ElseIf cabPartsBackupList(idPanelCorrection).partMaterialEdgeBack.edgeName Is Nothing Then
                partListArray(12) = ""
                cabPartsBackupList(idPanelCorrection).partMaterialEdgeBack = New Edges
            Else
                partListArray(12) = cabPartsBackupList(idPanelCorrection).partMaterialEdgeBack.edgeName.ToString
            End If
            partListArray(13) = edgeThicknessBack.ToString
            partListArray(14) = ""
            If checkVersionOK(202305) Then
                If cabPartsBackupList(idPanelCorrection).partMaterialEdgeInfoBack Is Nothing Then
                    cabPartsBackupList(idPanelCorrection).partMaterialEdgeInfoBack = ""
                End If
                partListArray(14) = cabPartsBackupList(idPanelCorrection).partMaterialEdgeInfoBack.ToString
            End If
            If cabPartsBackupList(idPanelCorrection).partMaterialEdgeLeft Is Nothing Then
                partListArray(15) = ""
                cabPartsBackupList(idPanelCorrection).partMaterialEdgeLeft = New Edges
            ElseIf cabPartsBackupList(idPanelCorrection).partMaterialEdgeLeft.edgeName Is Nothing Then
                partListArray(15) = ""
                cabPartsBackupList(idPanelCorrection).partMaterialEdgeLeft = New Edges
            Else
                partListArray(15) = cabPartsBackupList(idPanelCorrection).partMaterialEdgeLeft.edgeName.ToString
            End If

            partListArray(16) = edgeThicknessLeft.ToString
            partListArray(17) = ""
            If checkVersionOK(202305) Then
                If cabPartsBackupList(idPanelCorrection).partMaterialEdgeInfoLeft Is Nothing Then
                    cabPartsBackupList(idPanelCorrection).partMaterialEdgeInfoLeft = ""
                End If
                partListArray(17) = cabPartsBackupList(idPanelCorrection).partMaterialEdgeInfoLeft.ToString
            End If
            ' Veneers and surfaces from the backup are listed by name only. Their thickness was
            ' already added to column 4 above.
            If cabPartsBackupList(idPanelCorrection).partMaterialVeneerOutside Is Nothing Then
                partListArray(18) = ""
            ElseIf cabPartsBackupList(idPanelCorrection).partMaterialVeneerOutside.veneerName Is Nothing Then
                partListArray(18) = ""
            Else
                partListArray(18) = cabPartsBackupList(idPanelCorrection).partMaterialVeneerOutside.veneerName.ToString
            End If
            If cabPartsBackupList(idPanelCorrection).partMaterialVeneerInside Is Nothing Then
                partListArray(19) = ""
            ElseIf cabPartsBackupList(idPanelCorrection).partMaterialVeneerInside.veneerName Is Nothing Then
                partListArray(19) = ""
            Else
                partListArray(19) = cabPartsBackupList(idPanelCorrection).partMaterialVeneerInside.veneerName.ToString
            End If
            If cabPartsBackupList(idPanelCorrection).partMaterialSurfaceOutside Is Nothing Then
                partListArray(20) = ""
            ElseIf cabPartsBackupList(idPanelCorrection).partMaterialSurfaceOutside.surfaceName Is Nothing Then
                partListArray(20) = ""
            Else
                partListArray(20) = cabPartsBackupList(idPanelCorrection).partMaterialSurfaceOutside.surfaceName.ToString
            End If
            If cabPartsBackupList(idPanelCorrection).partMaterialSurfaceInside Is Nothing Then
                partListArray(21) = ""
            ElseIf cabPartsBackupList(idPanelCorrection).partMaterialSurfaceInside.surfaceName Is Nothing Then
                partListArray(21) = ""
            Else
                partListArray(21) = cabPartsBackupList(idPanelCorrection).partMaterialSurfaceInside.surfaceName.ToString
            End If
            ' The edge fields take the backup names so that the cabEdgeList lookups below price
            ' and check the override edges, not the original ones.
            edgeFront = partListArray(6)
            edgeRight = partListArray(9)
            edgeBack = partListArray(12)
            edgeLeft = partListArray(15)
        Else
            ' Without a backup entry, the columns come straight from the part's own fields, with
            ' Nothing listed as an empty string. The edge thickness columns are the values passed
            ' in until the edge lookups below replace them.
            partListArray(5) = Material.ToString
            If edgeFront Is Nothing Then
                partListArray(6) = ""
            Else
                partListArray(6) = edgeFront.ToString
            End If
            partListArray(7) = edgeThicknessFront.ToString
            If edgeInfoFront Is Nothing Then
                partListArray(8) = ""
            Else
                partListArray(8) = edgeInfoFront.ToString
            End If
            If edgeRight Is Nothing Then
                partListArray(9) = ""
            Else
                partListArray(9) = edgeRight.ToString
            End If
            partListArray(10) = edgeThicknessRight.ToString
            If edgeInfoRight Is Nothing Then
                partListArray(11) = ""
            Else
                partListArray(11) = edgeInfoRight.ToString
            End If
            If edgeBack Is Nothing Then
                partListArray(12) = ""
            Else
                partListArray(12) = edgeBack.ToString
            End If
            partListArray(13) = edgeThicknessBack.ToString
            If edgeInfoBack Is Nothing Then
                partListArray(14) = ""
            Else
                partListArray(14) = edgeInfoBack.ToString
            End If
            If edgeLeft Is Nothing Then
                partListArray(15) = ""
            Else
                partListArray(15) = edgeLeft.ToString
            End If
            partListArray(16) = edgeThicknessLeft.ToString
            If edgeInfoLeft Is Nothing Then
                partListArray(17) = ""
            Else
                partListArray(17) = edgeInfoLeft.ToString
            End If
            If partListArray(18) = "Green" Then partListArray(18) = partListArray(18)

            If VeneerOutside Is Nothing Then
                partListArray(18) = ""
            Else
                partListArray(18) = VeneerOutside.ToString
            End If
            If partListArray(18) = "Green" Then partListArray(18) = partListArray(18)
            If VeneerInside Is Nothing Then
                partListArray(19) = ""
            Else
                partListArray(19) = VeneerInside.ToString
            End If
            If surfaceOutside Is Nothing Then
                partListArray(20) = ""
            Else
                partListArray(20) = surfaceOutside.ToString
            End If
            If surfaceInside Is Nothing Then
                partListArray(21) = ""
            Else
                partListArray(21) = surfaceInside.ToString
            End If
        End If




        ' Column 22 starts as priceMaterial and is overwritten near the end with the summed local
        ' price. Column 23 lists the pricePart field, not the local sum of the same name computed
        ' below.
        partListArray(22) = Math.Round(priceMaterial, 2).ToString
        partListArray(23) = Math.Round(Me.pricePart, 2).ToString
        partListArray(24) = Math.Round(angleFront, noDezDig).ToString
        partListArray(25) = Math.Round(angleRight, noDezDig).ToString
        partListArray(26) = Math.Round(angleBack, noDezDig).ToString
        partListArray(27) = Math.Round(angleLeft, noDezDig).ToString
        partListArray(28) = Math.Round(lengthX, noDezDig).ToString
        partListArray(29) = Math.Round(lengthY, noDezDig).ToString
        partListArray(30) = Math.Round(lengthZ, noDezDig).ToString
        ' Column 31 is the one-based cabinet number, so active index 0 lists as "1".
        partListArray(31) = (cabParameterActive + 1).ToString
        partListArray(32) = ""
        partListArray(33) = ""
        partListArray(34) = ""
        ' Applies only under startPelraTo with a positive iniCheckM3MaxAngle. Any edge angle above
        ' that limit flags the part and puts a fixed message into partNameFull.
        If startPelraTo And iniCheckM3MaxAngle > 0 Then
            If angleBack > iniCheckM3MaxAngle Or angleFront > iniCheckM3MaxAngle Or angleRight > iniCheckM3MaxAngle Or angleLeft > iniCheckM3MaxAngle Then
                partIsTooBig = True
                partNameFull = "Winkel an Kante zu spitz!"
            End If
        End If

        ' Area name from the part's own area in column 35. Any failure, such as an
        ' idParentAreaprop outside cabAreaList, leaves it empty instead of stopping the fill.
        Try
            partListArray(35) = cabParameterList(cabParameterActive).cabAreaList(idParentAreaprop).cabAreaParameters.areaNameString
        Catch ex As Exception
            partListArray(35) = ""
        End Try
        ' idAreaC starts at the parent of the part's area, or 0 if that lookup fails. Left sides
        ' then restart at area 1 and right sides at cabParaNoVDprop + 1 when cabParaNoVDprop is
        ' above 0 and, for right sides, that many areas exist.
        Dim idAreaC As Integer = 0
        Try
            idAreaC = cabParameterList(cabParameterActive).cabAreaList(idParentAreaprop).idParentCAprop
        Catch ex As Exception

        End Try
        If partName = nameSeiteLinks And cabParameterList(cabParameterActive).cabParaNoVDprop > 0 Then
            idAreaC = 1
        ElseIf partName = nameSeiteRechts And cabParameterList(cabParameterActive).cabParaNoVDprop > 0 Then
            If cabParameterList(cabParameterActive).cabAreaList.Count > cabParameterList(cabParameterActive).cabParaNoVDprop + 1 Then
                idAreaC = cabParameterList(cabParameterActive).cabParaNoVDprop + 1
            End If
        End If

        ' When the own area has no name, the loop walks up the parent chain and overwrites the
        ' name at every named area. The kept name therefore comes from the highest named ancestor
        ' with an index above 0. For example, area 4 "Mid" whose parent is 2 "Top" and whose
        ' grandparent is 0 gives "Top". Area 0 is never read.
        If partListArray(35) = "" Or partListArray(35) = "0" Then
            Do While idAreaC > 0
                If cabParameterList(cabParameterActive).cabAreaList(idAreaC).cabAreaParameters.areaNameString <> "" And cabParameterList(cabParameterActive).cabAreaList(idAreaC).cabAreaParameters.areaNameString <> "0" Then
                    partListArray(35) = cabParameterList(cabParameterActive).cabAreaList(idAreaC).cabAreaParameters.areaNameString
                End If
                idAreaC = cabParameterList(cabParameterActive).cabAreaList(idAreaC).idParentCAprop
            Loop
        End If


        ' Column 36 joins the cabinet number and part number. The cabinet number counts from 1, or
        ' from 101 when the form's ComboBox2 shows Programm_Hobel. The part number is the
        ' cabinet's current part count plus 1, the position the part would take if appended next.
        Dim idPartStart As Integer = 1
        If TelteDex2017.ComboBox2.Text = "Programm_Hobel" Then idPartStart = 101
        ' hobelStartID is shared state; it is set here so the padded formats below and in
        ' fillArrayHardware use the same start.
        hobelStartID = idPartStart
        Dim idCab As String = (cabParameterActive + idPartStart).ToString
        Dim idPart As String = (cabParameterList(cabParameterActive).cabPartList.Count + 1).ToString
        ' A NoDigitsIDCab ini value above 1 zero-pads the cabinet number. For example, 3 builds
        ' the format "000", so cabinet 2 becomes "002". A value of 0 or 1 leaves the plain number.
        If Val(INI.Lesen("Partlist", "NoDigitsIDCab", iniTelteDex)) > 1 Then
            Dim strIDNoCab As String = ""

            For i As Integer = 1 To CInt(Val(INI.Lesen("Partlist", "NoDigitsIDCab", iniTelteDex)))
                strIDNoCab = strIDNoCab & "0"
            Next
            idCab = Format((cabParameterActive + hobelStartID), strIDNoCab)
        End If

        ' Same padding for the part number, driven by NoDigitsIDPart; for example, 4 digits turn
        ' part 7 into "0007".
        If Val(INI.Lesen("Partlist", "NoDigitsIDPart", iniTelteDex)) > 1 Then
            Dim strIDNoPart As String = ""

            For i As Integer = 1 To CInt(Val(INI.Lesen("Partlist", "NoDigitsIDPart", iniTelteDex)))
                strIDNoPart = strIDNoPart & "0"
            Next
            idPart = Format((cabParameterList(cabParameterActive).cabPartList.Count + 1), strIDNoPart)
        End If
        partListArray(36) = idCab & "_" & idPart
        ' An IDplusName ini value of "1" appends the part name. A non-empty IDseparator then
        ' replaces every underscore, including any inside that name, so "1_5" with separator "-"
        ' becomes "1-5".
        If INI.Lesen("Partlist", "IDplusName", iniTelteDex) = "1" Then partListArray(36) = idCab & "_" & idPart & "_" & partListArray(1)
        Dim separator As String = INI.Lesen("Partlist", "IDseparator", iniTelteDex)
        If separator <> "" Then
            partListArray(36) = Replace(partListArray(36), "_", separator)
        End If
        partListArray(37) = ""
        partListArray(38) = ""
        partListArray(39) = ""
        partListArray(40) = ""
        partListArray(41) = ""
        partListArray(42) = ""
        partListArray(43) = ""
        partListArray(44) = ""
        partListArray(45) = ""
        partListArray(46) = ""
        partListArray(47) = ""
        ' Column 48 is the area ID string. Shelves (nameFachBoden) under startPelraTo take it from
        ' the parent area instead. Any lookup failure leaves it empty.
        Try
            If partName = nameFachBoden And startPelraTo Then
                partListArray(48) = cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(idParentAreaprop).idParentCAprop).cabAreaParameters.areaIDString
            Else
                partListArray(48) = cabParameterList(cabParameterActive).cabAreaList(idParentAreaprop).cabAreaParameters.areaIDString
            End If

        Catch ex As Exception
            partListArray(48) = ""
        End Try


        partListArray(49) = ""
        partListArray(50) = ""
        partListArray(51) = ""
        partListArray(52) = ""
        ' Column 53 is the cabinet label: the nameCabinet ini value, or "Korpus", followed by the
        ' one-based number. cabName replaces it unless cabName is empty or the default "Cabinet".
        ' A CabNameplusName ini value of "1" appends the part name.
        Dim nameCab As String = "Korpus"
        If INI.Lesen("Partlist", "nameCabinet", iniTelteDex) <> "" Then nameCab = INI.Lesen("Partlist", "nameCabinet", iniTelteDex)
        partListArray(53) = nameCab & (cabParameterActive + 1).ToString
        If cabParameterList(cabParameterActive).cabName <> "Cabinet" And cabParameterList(cabParameterActive).cabName <> "" Then
            partListArray(53) = cabParameterList(cabParameterActive).cabName
        End If
        If INI.Lesen("Partlist", "CabNameplusName", iniTelteDex) = "1" Then partListArray(53) = partListArray(53) & "_" & partListArray(1)

        ' Appends a letter when cabDetailMS is 2, cabParaNoVDprop is above 0 and checkVersionOK
        ' passes. The number comes from the area ID text after its second character, or is 1 for
        ' left sides and cabParaNoVDprop + 1 for right sides. Chr(64 + n) turns 1 into "A" and 2
        ' into "B", so area ID "1_3" adds "_C".
        If cabParameterList(cabParameterActive).cabDetailMS = 2 And cabParameterList(cabParameterActive).cabParaNoVDprop > 0 And checkVersionOK(202330) Then
            If Val(partListArray(48)) > 0 And partListArray(48).Length > 2 Then
                Dim idzCab As Integer = Val(Mid(partListArray(48), 3))
                partListArray(53) = partListArray(53) & "_" & Chr(0% + 64% + idzCab)
            ElseIf Val(partListArray(48)) > 0 And (partListArray(1) = nameSeiteLinks Or partListArray(1) = nameSichtseiteLinks) Then
                Dim idzCab As Integer = 1
                partListArray(53) = partListArray(53) & "_" & Chr(0% + 64% + idzCab)
            ElseIf Val(partListArray(48)) > 0 And (partListArray(1) = nameSeiteRechts Or partListArray(1) = nameSichtseiteRechts) Then
                Dim idzCab As Integer = cabParameterList(cabParameterActive).cabParaNoVDprop + 1
                partListArray(53) = partListArray(53) & "_" & Chr(0% + 64% + idzCab)
            End If

        End If


        ' Column 54 defaults to "2" and column 55 to "0". For types below partType.Count - 1, and
        ' not 899, the type's flags set column 55: a false partTypeExportCNC gives "3", a false
        ' partTypeExportPartlist gives "2", and both false give "4". Column 105 receives the
        ' type's group ID.
        partListArray(54) = "2"
        partListArray(55) = "0"
        If Not partType = 899 Then
            If partType < cabParameterList(cabParameterActive).partType.Count - 1 Then
                If cabParameterList(cabParameterActive).partType(partType).partTypeExportCNC = False Then
                    partListArray(55) = "3"
                End If
                If cabParameterList(cabParameterActive).partType(partType).partTypeExportPartlist = False And partListArray(55) <> "3" Then
                    partListArray(55) = "2"
                ElseIf cabParameterList(cabParameterActive).partType(partType).partTypeExportPartlist = False And partListArray(55) = "3" Then
                    partListArray(55) = "4"
                End If
                partListArray(105) = cabParameterList(cabParameterActive).partType(partType).partTypeGroupID.ToString
            End If
        End If
        partListArray(56) = "0"
        ' Builds the area path from the one-based cabinet number and the idPartStr segments before
        ' the first "part" token. Setting i past the end stops the loop. For example, cabinet
        ' index 0 and "3_1_part_5" give "1_3_1".
        Dim idAreaParaSplit() As String = Split(idPartStr, "_")
        Dim idAreaPara As String = (cabParameterActive + 1).ToString
        For i As Integer = 0 To idAreaParaSplit.Length - 1
            If idAreaParaSplit(i) = "part" Then
                i = idAreaParaSplit.Length
            Else
                idAreaPara = idAreaPara & "_" & idAreaParaSplit(i)
            End If
        Next

        ' Shelves under startPelraTo replace the path with the parent area's ID string. A failed
        ' lookup keeps the path built above.
        If partName = nameFachBoden And startPelraTo Then
            Try
                idAreaPara = cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(idParentAreaprop).idParentCAprop).cabAreaParameters.areaIDString
            Catch ex As Exception

            End Try
        End If
        partListArray(74) = idAreaPara

        ' Columns 91 to 94 hold the price shares for panel, veneers, surfaces and edges. Each
        ' starts at "0" and is set only when the matching item is found.
        partListArray(91) = "0"
        partListArray(92) = "0"
        partListArray(93) = "0"
        partListArray(94) = "0"
        ' Column 95 takes the project name as it stands now. If it is empty and the last opened
        ' file exists, nameProjectStr is derived from the file name without the .tc3d extension
        ' (not under startPelraTo). Column 95 is then set again from the derived name; an empty
        ' column gets a fixed default.
        partListArray(95) = nameProjectStr
        If nameProjectStr = "" And lastOpenedFile <> "" Then
            If File.Exists(lastOpenedFile) Then
                Dim fileSplit() As String = Split(lastOpenedFile.Replace(Path.DirectorySeparatorChar, "\"c), "\")
                If fileSplit.Count > 0 And startPelraTo = False Then
                    nameProjectStr = Replace(fileSplit.Last, ".tc3d", "")
                    nameProjectStr = Replace(nameProjectStr, ".tc3D", "")
                End If
            End If
        End If
        partListArray(95) = nameProjectStr
        If partListArray(95) = "" Then partListArray(95) = "TelteDex"
        partListArray(97) = nameProjectCustomerStr
        partListArray(98) = nameProjectInfoStr
        partListArray(99) = nameProjectCommissionStr
        ' Column 104 starts as the listed thickness. It is replaced by the raw panel thickness
        ' when Material is found in cabPanelList.
        partListArray(104) = partListArray(4)
        'Material anhand Dicke berechnen()
        Dim pricePart As Double = 0
        ' Only the first catalogue panel with the same name is used. Its density times the volume
        ' gives column 38, so 0.00342 × 700 = 2.394. Column 111 receives the panel description.
        Dim panel As List(Of Panels) = cabPanelList.Where(Function(a) a.panelName = Material).ToList()
        'Panel True?
        If panel.Count > 0 Then
            partListArray(104) = Math.Round(panel(0).panelThickness, noDezDig).ToString
            partListArray(38) = volumenPart * panel(0).panelDensity
            partListArray(111) = panel(0).panelDescription
            ' Under startPelraTo, an order-material panel adds area price plus per-unit price and
            ' sets column 55 to "3". Otherwise the price depends on the unit: units 0, 3, 4 and 40
            ' and up charge price times area in square metres (600 × 300 gives 0.18), unit 1 adds
            ' a flat price, unit 2 charges price times length in metres, and other units add
            ' nothing.
            If panel(0).panelOrderMat And startPelraTo Then
                pricePart += panel(0).panelPriceSQM * partLength / 1000 * partWidth / 1000 + panel(0).panelPricePerUnit
                partListArray(55) = "3"
            Else
                If panel(0).panelUnit = 0 Then
                    pricePart += panel(0).panelPriceSQM * partLength / 1000 * partWidth / 1000
                ElseIf panel(0).panelUnit = 1 Then
                    pricePart += panel(0).panelPriceSQM
                ElseIf panel(0).panelUnit = 2 Then
                    pricePart += panel(0).panelPriceSQM * partLength / 1000
                ElseIf panel(0).panelUnit = 3 Then
                    pricePart += panel(0).panelPriceSQM * partLength / 1000 * partWidth / 1000
                ElseIf panel(0).panelUnit = 4 Or panel(0).panelUnit >= 40 Then
                    pricePart += panel(0).panelPriceSQM * partLength / 1000 * partWidth / 1000
                End If
            End If
            partListArray(91) = pricePart
            ' For a nonzero unit, column 54 becomes the unit minus 1, so unit 3 lists "2". Unit 0
            ' keeps the value set earlier.
            If panel(0).panelUnit <> 0 Then partListArray(54) = (panel(0).panelUnit - 1).ToString
            partListArray(56) = panel(0).panelRotateable.ToString
            ' Column 61 is the grain flag: "0" for rotatable panels and "1" for others. The ini
            ' strings iniUseGrainFalse and iniUseGrainTrue replace those texts when they are set.
            If panel(0).panelRotateable = 1 Then
                partListArray(61) = "0"
                If iniUseGrainFalse <> "" Then partListArray(61) = iniUseGrainFalse
            Else
                partListArray(61) = "1"
                If iniUseGrainTrue <> "" Then partListArray(61) = iniUseGrainTrue
            End If
            ' An order-material panel with no raw length or width forces column 55 to "4",
            ' overriding the "3" set above.
            If panel(0).panelOrderMat And (panel(0).panelRawLength = 0 Or panel(0).panelRawWidth = 0) Then
                partListArray(55) = "4"
            End If
        Else

            ' Under startPelraTo, listed appliances without a catalogue panel have their material
            ' column cleared.
            If startPelraTo AndAlso (partName = nameOfen Or partName = nameMikrowelle Or partName = nameHerd Or partName = nameSpuehlmaschine Or partName = nameSpuele) Then
                partListArray(5) = ""
            End If

        End If


        ' Allowance values still at 40 are replaced by ZugabeF1 and ZugabeF2 from the OPT ini file
        ' beside the executable, whenever those entries are non-empty.
        If addGrobZuschnitt = 40 Then
            Dim addEdit As String = INI.Lesen("OPT", "ZugabeF1", Application.StartupPath & "\BrararioOPT.ini")
            If addEdit <> "" Then addGrobZuschnitt = valFromString(addEdit)
        End If
        If addGrobZuschnitt1 = 40 Then
            Dim addEdit As String = INI.Lesen("OPT", "ZugabeF2", Application.StartupPath & "\BrararioOPT.ini")
            If addEdit <> "" Then addGrobZuschnitt1 = valFromString(addEdit)
        End If
        'Furnier

        Dim Veneer As List(Of Veneers) = cabVeneerList.Where(Function(a) a.veneerName = VeneerOutside).ToList()
        ' The outside veneer price goes to column 92 and into the running total. Columns 121 and
        ' 122 are the part size plus addGrobZuschnitt, so 600 + 40 = 640. addGrobZuschnitt1 is not
        ' used for either veneer here.
        If Veneer.Count > 0 And VeneerOutside <> "" Then
            partListArray(92) = Veneer(0).veneerPriceSQM * partLength / 1000 * partWidth / 1000
            pricePart += Veneer(0).veneerPriceSQM * partLength / 1000 * partWidth / 1000
            partListArray(58) = Veneer(0).veneerThickness.ToString
            partListArray(117) = Veneer(0).veneerDescription
            partListArray(121) = partLength + addGrobZuschnitt
            partListArray(122) = partWidth + addGrobZuschnitt
        End If

        Veneer = cabVeneerList.Where(Function(a) a.veneerName = VeneerInside).ToList()
        ' The inside veneer adds its price to column 92 by reading the stored text back with Val
        ' after turning a comma into a dot. The price is therefore summed rather than replaced.
        If Veneer.Count > 0 And VeneerInside <> "" Then
            partListArray(92) = Val(Replace(partListArray(92), ",", ".")) + Veneer(0).veneerPriceSQM * partLength / 1000 * partWidth / 1000
            pricePart += Veneer(0).veneerPriceSQM * partLength / 1000 * partWidth / 1000
            partListArray(57) = Veneer(0).veneerThickness.ToString
            partListArray(116) = Veneer(0).veneerDescription
            partListArray(123) = partLength + addGrobZuschnitt
            partListArray(124) = partWidth + addGrobZuschnitt
        End If
        'Oberfläche
        Dim surface As List(Of Surfaces) = cabSurfaceList.Where(Function(a) a.surfaceName = surfaceOutside).ToList()
        ' Surfaces follow the veneer pattern: the outside price goes to column 93, the inside
        ' price is added to it, and the thicknesses and descriptions go to their own columns. Both
        ' prices also go into the total.
        If surface.Count > 0 And surfaceOutside <> "" Then
            partListArray(93) = surface(0).surfacePriceSQM * partLength / 1000 * partWidth / 1000
            pricePart += surface(0).surfacePriceSQM * partLength / 1000 * partWidth / 1000
            partListArray(60) = surface(0).surfaceThickness.ToString
            partListArray(119) = surface(0).surfaceDescription
        End If

        surface = cabSurfaceList.Where(Function(a) a.surfaceName = surfaceInside).ToList()
        If surface.Count > 0 And surfaceInside <> "" Then
            partListArray(93) = Val(Replace(partListArray(93), ",", ".")) + surface(0).surfacePriceSQM * partLength / 1000 * partWidth / 1000
            pricePart += surface(0).surfacePriceSQM * partLength / 1000 * partWidth / 1000
            partListArray(59) = surface(0).surfaceThickness.ToString
            partListArray(118) = surface(0).surfaceDescription
        End If
        ' The price dimensions come from the listed columns 2 and 3, after any swap or cap, and
        ' end up rounded in columns 46 and 47. Edge lengths use the raw partLength and partWidth
        ' plus iniAddLengthEdge.
        Dim partLengthPrice As Double = partListArray(2)
        Dim partWidthPrice As Double = partListArray(3)
        Dim partLengthEdge As Double = partLength + Val(iniAddLengthEdge)
        Dim partWidthEdge As Double = partWidth + Val(iniAddLengthEdge)
        ' Under startPelraTo, top blende parts lying in XY become "Befestigung". They take their
        ' thickness and panel from part type 1, and their edges are removed both in the fields and
        ' in the columns, so the lookups below add no edge price for them.
        If startPelraTo Then
            If partName = nameBlendeOben And partOrientation = "XY" Then
                partName = "Befestigung"
                partListArray(1) = "Befestigung"
                partListArray(4) = cabParameterList(cabParameterActive).partType(1).partTypeThicknessGes
                partListArray(5) = cabParameterList(cabParameterActive).partType(1).partTypePanel.panelName
                edgeFront = ""
                edgeBack = ""
                edgeLeft = ""
                edgeRight = ""
                partListArray(6) = ""
                partListArray(9) = ""
                partListArray(12) = ""
                partListArray(15) = ""
            End If
            ' The XZ variant applies only when the part is as thin as its Z extent and
            ' cabAngleZprop is 0. It also sets the width column to lengthY.
            If partName = nameBlendeOben And partOrientation = "XZ" And lengthZ = partThickness And cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                partName = "Befestigung"
                partListArray(1) = "Befestigung"
                partListArray(3) = lengthYprop
                partListArray(4) = cabParameterList(cabParameterActive).partType(1).partTypeThicknessGes
                partListArray(5) = cabParameterList(cabParameterActive).partType(1).partTypePanel.panelName
                edgeFront = ""
                edgeBack = ""
                edgeLeft = ""
                edgeRight = ""
                partListArray(6) = ""
                partListArray(9) = ""
                partListArray(12) = ""
                partListArray(15) = ""
            End If
            If (partName = nameBlendeLinks Or partName = nameBlendeRechts) And partOrientation = "YZ" Then
                partName = "Befestigung"
                partListArray(1) = "Befestigung"
                partListArray(4) = cabParameterList(cabParameterActive).partType(5).partTypeThicknessGes
                partListArray(5) = cabParameterList(cabParameterActive).partType(5).partTypePanel.panelName
                edgeFront = ""
                edgeBack = ""
                edgeLeft = ""
                edgeRight = ""
                partListArray(6) = ""
                partListArray(9) = ""
                partListArray(12) = ""
                partListArray(15) = ""
            End If
        End If

        Dim noEdge As String = ""

        ' Under startPelraTo, the edges allowed for the material are read as a semicolon list from
        ' m3KantenINIsStr. A material starting with any NoEdge prefix longer than one character
        ' gets a list that matches no edge. An empty ini entry leaves ";;", length 2, and turns
        ' the filter off.
        If startPelraTo Then
            Dim noEdgeSTR As String() = Split(INI.Lesen("PelraTo", "NoEdge", iniTelteDex), ";")
            noEdge = ";" & INI.Lesen("Material", partListArray(5), m3KantenINIsStr) & ";"
            For Each val As String In noEdgeSTR
                If partListArray(5).ToUpper.StartsWith(val.ToUpper) And val.Length > 1 Then noEdge = ";Nixiii;"
            Next
            ' An edge missing from a non-empty list loses its name, thickness and info columns.
            ' The edge fields themselves are left unchanged.
            If Not noEdge.Contains(";" & partListArray(6) & ";") And noEdge.Length > 2 Then
                partListArray(6) = ""
                partListArray(7) = ""
                partListArray(8) = ""
            End If
            If Not noEdge.Contains(";" & partListArray(9) & ";") And noEdge.Length > 2 Then
                partListArray(9) = ""
                partListArray(10) = ""
                partListArray(11) = ""
            End If
            If Not noEdge.Contains(";" & partListArray(12) & ";") And noEdge.Length > 2 Then
                partListArray(12) = ""
                partListArray(13) = ""
                partListArray(14) = ""
            End If
            If Not noEdge.Contains(";" & partListArray(15) & ";") And noEdge.Length > 2 Then
                partListArray(15) = ""
                partListArray(16) = ""
                partListArray(17) = ""
            End If
        End If
        ' Each named edge found in cabEdgeList is priced per metre: front and back along
        ' partLength, left and right along partWidth, each plus iniAddLengthEdge. For example, 600
        ' mm at 1.5 per metre adds 0.9. Its thickness replaces both the column and the field.
        Dim edgeFrontL As List(Of Edges) = cabEdgeList.Where(Function(a) a.edgeName = edgeFront).ToList()
        Dim ctEdgeFront As Integer = 0
        Dim meterEdgeFront As Double = 0
        Dim price2EdgeTemp As Double = 0
        If edgeFrontL.Count > 0 And edgeFront <> "" Then
            partListArray(7) = edgeFrontL(0).edgeThickness
            edgeThicknessFront = edgeFrontL(0).edgeThickness
            ctEdgeFront += 1
            meterEdgeFront += partLengthEdge / 1000
            price2EdgeTemp += edgeFrontL(0).edgePricePM * partLengthEdge / 1000
            pricePart += edgeFrontL(0).edgePricePM * partLengthEdge / 1000
            ' The range check runs only when the edge has both a minimum and a maximum width. A
            ' panel thickness outside that range flags the part. Each later failing edge
            ' overwrites partNameFull, so the message names the last one.
            If edgeFrontL(0).edgeMinWidth <> 0 And edgeFrontL(0).edgeMaxWidth <> 0 Then
                If edgeFrontL(0).edgeMinWidth > partThickness Or edgeFrontL(0).edgeMaxWidth < partThickness Then
                    partIsTooBig = True
                    partNameFull = msgKanteErr1 & edgeFrontL(0).edgeName & msgKanteErr2
                End If
            End If
            partListArray(112) = edgeFrontL(0).edgeDescription
        End If
        Dim edgeBackL As List(Of Edges) = cabEdgeList.Where(Function(a) a.edgeName = edgeBack).ToList()
        If edgeBackL.Count > 0 And edgeBack <> "" Then
            partListArray(13) = edgeBackL(0).edgeThickness
            edgeThicknessBack = edgeBackL(0).edgeThickness
            ctEdgeFront += 1
            meterEdgeFront += partLengthEdge / 1000
            price2EdgeTemp += edgeBackL(0).edgePricePM * partLengthEdge / 1000
            pricePart += edgeBackL(0).edgePricePM * partLengthEdge / 1000
            If edgeBackL(0).edgeMinWidth <> 0 And edgeBackL(0).edgeMaxWidth <> 0 Then
                If edgeBackL(0).edgeMinWidth > partThickness Or edgeBackL(0).edgeMaxWidth < partThickness Then
                    partIsTooBig = True
                    partNameFull = msgKanteErr1 & edgeBackL(0).edgeName & msgKanteErr2
                End If
            End If
            partListArray(114) = edgeBackL(0).edgeDescription
        End If

        Dim edgeLeftL As List(Of Edges) = cabEdgeList.Where(Function(a) a.edgeName = edgeLeft).ToList()
        If edgeLeftL.Count > 0 And edgeLeft <> "" Then
            partListArray(16) = edgeLeftL(0).edgeThickness
            edgeThicknessLeft = edgeLeftL(0).edgeThickness
            ctEdgeFront += 1
            meterEdgeFront += partWidthEdge / 1000
            price2EdgeTemp += edgeLeftL(0).edgePricePM * partWidthEdge / 1000
            pricePart += edgeLeftL(0).edgePricePM * partWidthEdge / 1000
            If edgeLeftL(0).edgeMinWidth <> 0 And edgeLeftL(0).edgeMaxWidth <> 0 Then
                If edgeLeftL(0).edgeMinWidth > partThickness Or edgeLeftL(0).edgeMaxWidth < partThickness Then
                    partIsTooBig = True
                    partNameFull = msgKanteErr1 & edgeLeftL(0).edgeName & msgKanteErr2
                End If
            End If
            partListArray(115) = edgeLeftL(0).edgeDescription
        End If

        Dim edgeRightL As List(Of Edges) = cabEdgeList.Where(Function(a) a.edgeName = edgeRight).ToList()
        If edgeRightL.Count > 0 And edgeRight <> "" Then
            partListArray(10) = edgeRightL(0).edgeThickness
            edgeThicknessRight = edgeRightL(0).edgeThickness
            ctEdgeFront += 1
            meterEdgeFront += partWidthEdge / 1000
            price2EdgeTemp += edgeRightL(0).edgePricePM * partWidthEdge / 1000
            pricePart += edgeRightL(0).edgePricePM * partWidthEdge / 1000
            If edgeRightL(0).edgeMinWidth <> 0 And edgeRightL(0).edgeMaxWidth <> 0 Then
                If edgeRightL(0).edgeMinWidth > partThickness Or edgeRightL(0).edgeMaxWidth < partThickness Then
                    partIsTooBig = True
                    partNameFull = msgKanteErr1 & edgeRightL(0).edgeName & msgKanteErr2
                End If
            End If
            partListArray(113) = edgeRightL(0).edgeDescription
        End If
        ' When checkVersionOK passes and CheckBoxX6 is unchecked, a material name framed by "$" is
        ' replaced from the cabinet's varMatValue. The index is the number read from the third
        ' character onward. The material is replaced only when its value is non-empty.
        If checkVersionOK(202952) Then
            If Not TelteDex2017.CheckBoxX6.Checked Then
                If partListArray(5).StartsWith("$") And partListArray(5).EndsWith("$") Then
                    Dim idMatVar As Integer = CInt(Val(Mid(partListArray(5), 3)) - 1 + 1)
                    If cabParameterList(cabParameterActive).varMatValue(idMatVar) <> "" Then
                        partListArray(5) = cabParameterList(cabParameterActive).varMatValue(idMatVar)
                    End If
                End If
                ' Edge variables sit maxVarMat slots after the material variables. They replace
                ' both the name and the thickness from varMatThickness unless the slot holds a
                ' fixed literal.
                If partListArray(6).StartsWith("$") And partListArray(6).EndsWith("$") Then
                    Dim idMatVar As Integer = CInt(Val(Mid(partListArray(6), 3)) - 1 + 1 + maxVarMat)
                    If cabParameterList(cabParameterActive).varMatValue(idMatVar) <> "kgvhkjdrutrdtudtrudtzjfztujztfjfzgjzgfhjhjgvhjktfzkutzjut" Then
                        partListArray(6) = cabParameterList(cabParameterActive).varMatValue(idMatVar)
                        partListArray(7) = cabParameterList(cabParameterActive).varMatThickness(idMatVar)
                    End If
                End If
                If partListArray(9).StartsWith("$") And partListArray(9).EndsWith("$") Then
                    Dim idMatVar As Integer = CInt(Val(Mid(partListArray(9), 3)) - 1 + 1 + maxVarMat)
                    If cabParameterList(cabParameterActive).varMatValue(idMatVar) <> "kgvhkjdrutrdtudtrudtzjfztujztfjfzgjzgfhjhjgvhjktfzkutzjut" Then
                        partListArray(9) = cabParameterList(cabParameterActive).varMatValue(idMatVar)
                        partListArray(10) = cabParameterList(cabParameterActive).varMatThickness(idMatVar)
                    End If
                End If
                If partListArray(12).StartsWith("$") And partListArray(12).EndsWith("$") Then
                    Dim idMatVar As Integer = CInt(Val(Mid(partListArray(12), 3)) - 1 + 1 + maxVarMat)
                    If cabParameterList(cabParameterActive).varMatValue(idMatVar) <> "kgvhkjdrutrdtudtrudtzjfztujztfjfzgjzgfhjhjgvhjktfzkutzjut" Then
                        partListArray(12) = cabParameterList(cabParameterActive).varMatValue(idMatVar)
                        partListArray(13) = cabParameterList(cabParameterActive).varMatThickness(idMatVar)
                    End If
                End If
                If partListArray(15).StartsWith("$") And partListArray(15).EndsWith("$") Then
                    Dim idMatVar As Integer = CInt(Val(Mid(partListArray(15), 3)) - 1 + 1 + maxVarMat)
                    If cabParameterList(cabParameterActive).varMatValue(idMatVar) <> "kgvhkjdrutrdtudtrudtzjfztujztfjfzgjzgfhjhjgvhjktfzkutzjut" Then
                        partListArray(15) = cabParameterList(cabParameterActive).varMatValue(idMatVar)
                        partListArray(16) = cabParameterList(cabParameterActive).varMatThickness(idMatVar)
                    End If
                End If
            End If
        End If

        ' Runs after the backup, the startPelraTo filter and the variables, so a side with a nonzero
        ' angle always lists an empty edge with thickness "0".
        If angleFront <> 0 Then
            partListArray(6) = ""
            partListArray(7) = "0"
            partListArray(8) = ""
        End If
        If angleRight <> 0 Then
            partListArray(9) = ""
            partListArray(10) = "0"
            partListArray(11) = ""
        End If

        If angleBack <> 0 Then
            partListArray(12) = ""
            partListArray(13) = "0"
            partListArray(14) = ""
        End If

        If angleLeft <> 0 Then
            partListArray(15) = ""
            partListArray(16) = "0"
            partListArray(17) = ""
        End If


        ' For the swapped types with RotateEdgesDrawer set to 1, each edge triple moves one side
        ' round: front takes right, right takes back, back takes left, and left takes the old
        ' front.
        If changedDirection Then
            If Val(INI.Lesen("Partlist", "RotateEdgesDrawer", iniTelteDex)) = 1 Then
                Dim edgeFrontL1 As String = partListArray(6)
                Dim edgeFrontL2 As String = partListArray(7)
                Dim edgeFrontL3 As String = partListArray(8)

                partListArray(6) = partListArray(9)
                partListArray(7) = partListArray(10)
                partListArray(8) = partListArray(11)

                partListArray(9) = partListArray(12)
                partListArray(10) = partListArray(13)
                partListArray(11) = partListArray(14)

                partListArray(12) = partListArray(15)
                partListArray(13) = partListArray(16)
                partListArray(14) = partListArray(17)

                partListArray(15) = edgeFrontL1
                partListArray(16) = edgeFrontL2
                partListArray(17) = edgeFrontL3
            End If
        End If


        '19.08.2022: Preis pro Kante
        partListArray(94) = price2EdgeTemp

        '27.12.2022
        partLengthPrice = partLengthPrice
        partWidthPrice = partWidthPrice
        ' Column 22 now gets the summed price of panel, veneers, surfaces and edges, rounded to
        ' two places.
        partListArray(46) = Math.Round(partLengthPrice, noDezDig).ToString
        partListArray(47) = Math.Round(partWidthPrice, noDezDig).ToString
        partListArray(22) = Math.Round(pricePart, 2).ToString
        ' When the DXF export flag is set, columns 32 and 70 receive lastDrawnPartID padded to
        ' four digits, so 7 becomes "0007".
        If exportBlumDXF Then
            partListArray(32) = Format(lastDrawnPartID, "0000")
            partListArray(70) = Format(lastDrawnPartID, "0000")
        End If
        ' A part with no dimensions takes its price from Texture read as a number, with a comma
        ' accepted as the decimal mark, so "12,5" gives 12.5.
        If partLength = 0 And partWidth = 0 And partThickness = 0 Then
            partListArray(22) = Val(Replace(Texture, ",", "."))
        End If
    End Sub

    ''' <summary>
    ''' Builds a short row with only amount, name, cabinet label, unit, export state, ID and area:
    ''' no dimensions, prices, ini label options or separators. Column 54 is "1" for cloth rails and
    ''' profiles and "0" otherwise, and column 55 is always "1".
    ''' </summary>
    Public Sub fillArrayHardware()
        partListArray(0) = "1"
        If cabParameterList(cabParameterActive).cabAmount >= 0 Then
            partListArray(0) = cabParameterList(cabParameterActive).cabAmount.ToString
            If startPelraTo Then
                partListArray(0) = "1"
            End If
        End If
        partListArray(1) = partName.ToString

        Dim nameCab As String = "Korpus"
        partListArray(53) = nameCab & (cabParameterActive + 1).ToString
        If cabParameterList(cabParameterActive).cabName <> "Cabinet" And cabParameterList(cabParameterActive).cabName <> "" Then partListArray(53) = cabParameterList(cabParameterActive).cabName

        partListArray(54) = "0"
        If partName = nameClothRail Or partName = nameProfile Then
            partListArray(54) = "1"
        End If

        partListArray(55) = "1"
        Dim idPartStart As Integer = 1
        If TelteDex2017.ComboBox2.Text = "Programm_Hobel" Then idPartStart = 101
        hobelStartID = idPartStart
        Dim idCab As String = (cabParameterActive + idPartStart).ToString
        Dim idPart As String = (cabParameterList(cabParameterActive).cabPartList.Count + 1).ToString
        If Val(INI.Lesen("Partlist", "NoDigitsIDCab", iniTelteDex)) > 1 Then
            Dim strIDNoCab As String = ""

            For i As Integer = 1 To CInt(Val(INI.Lesen("Partlist", "NoDigitsIDCab", iniTelteDex)))
                strIDNoCab = strIDNoCab & "0"
            Next
            idCab = Format((cabParameterActive + hobelStartID), strIDNoCab)
        End If

        If Val(INI.Lesen("Partlist", "NoDigitsIDPart", iniTelteDex)) > 1 Then
            Dim strIDNoPart As String = ""

            For i As Integer = 1 To CInt(Val(INI.Lesen("Partlist", "NoDigitsIDPart", iniTelteDex)))
                strIDNoPart = strIDNoPart & "0"
            Next
            idPart = Format((cabParameterList(cabParameterActive).cabPartList.Count + 1), strIDNoPart)
        End If
        partListArray(36) = idCab & "_" & idPart

        ' Column 74 here is only the first segment of idPartStr, not the cabinet-prefixed path
        ' that fillArray builds.
        Dim idAreaPara As String = Split(idPartStr, "_")(0)
        partListArray(74) = idAreaPara
    End Sub

    Public Property idPartprop() As Integer
        Get
            Return idPart
        End Get
        Set(ByVal value As Integer)
            idPart = value
        End Set
    End Property


    ''' <summary>
    ''' fillArray uses this index into the active cabinet's cabAreaList for the area name, area ID
    ''' and parent walk.
    ''' </summary>
    Public Property idParentAreaprop() As Integer
        Get
            Return idParentArea
        End Get
        Set(ByVal value As Integer)
            idParentArea = value
        End Set
    End Property


    Public Property lengthXprop() As Double
        Get
            Return lengthX
        End Get
        Set(ByVal value As Double)
            lengthX = value
        End Set
    End Property


    ''' <summary>
    ''' fillArray compares this with partWidth for the grain case and lists it as the width of some
    ''' startPelraTo "Befestigung" parts.
    ''' </summary>
    Public Property lengthYprop() As Double
        Get
            Return lengthY
        End Get
        Set(ByVal value As Double)
            lengthY = value
        End Set
    End Property


    Public Property lengthZprop() As Double
        Get
            Return lengthZ
        End Get
        Set(ByVal value As Double)
            lengthZ = value
        End Set
    End Property


    Public Property posYprop() As Double
        Get
            Return posY
        End Get
        Set(ByVal value As Double)
            posY = value
        End Set
    End Property


    Public Property posZprop() As Double
        Get
            Return posZ
        End Get
        Set(ByVal value As Double)
            posZ = value
        End Set
    End Property


    Public Property posXprop() As Double
        Get
            Return posX
        End Get
        Set(ByVal value As Double)
            posX = value
        End Set
    End Property

    Public Property rotateXprop() As Double
        Get
            Return rotateX
        End Get
        Set(ByVal value As Double)
            rotateX = value
        End Set
    End Property


    Public Property rotateYprop() As Double
        Get
            Return rotateY
        End Get
        Set(ByVal value As Double)
            rotateY = value
        End Set
    End Property


    Public Property rotateZprop() As Double
        Get
            Return rotateZ
        End Get
        Set(ByVal value As Double)
            rotateZ = value
        End Set
    End Property


    ''' <summary>
    ''' fillArray writes through this setter when a named backup panel overrides the material, so
    ''' the field can change while a row is built.
    ''' </summary>
    Public Property Materialprop() As String
        Get
            Return Material
        End Get
        Set(ByVal value As String)
            Material = value
        End Set
    End Property

    Public Property edgeFrontprop() As String
        Get
            Return edgeFront
        End Get
        Set(ByVal value As String)
            edgeFront = value
        End Set
    End Property

    Public Property edgeLeftprop() As String
        Get
            Return edgeLeft
        End Get
        Set(ByVal value As String)
            edgeLeft = value
        End Set
    End Property

    Public Property edgeRightprop() As String
        Get
            Return edgeRight
        End Get
        Set(ByVal value As String)
            edgeRight = value
        End Set
    End Property

    Public Property edgeBackprop() As String
        Get
            Return edgeBack
        End Get
        Set(ByVal value As String)
            edgeBack = value
        End Set
    End Property

    Public Property edgeInfoFrontprop() As String
        Get
            Return edgeInfoFront
        End Get
        Set(ByVal value As String)
            edgeInfoFront = value
        End Set
    End Property
    Public Property edgeInfoBackprop() As String
        Get
            Return edgeInfoBack
        End Get
        Set(ByVal value As String)
            edgeInfoBack = value
        End Set
    End Property
    Public Property edgeInfoLeftprop() As String
        Get
            Return edgeInfoLeft
        End Get
        Set(ByVal value As String)
            edgeInfoLeft = value
        End Set
    End Property
    Public Property edgeInfoRightprop() As String
        Get
            Return edgeInfoRight
        End Get
        Set(ByVal value As String)
            edgeInfoRight = value
        End Set
    End Property
    Public Property surfaceInsideprop() As String
        Get
            Return surfaceInside
        End Get
        Set(ByVal value As String)
            surfaceInside = value
        End Set
    End Property

    Public Property surfaceOutsideprop() As String
        Get
            Return surfaceOutside
        End Get
        Set(ByVal value As String)
            surfaceOutside = value
        End Set
    End Property

    Public Property veneerInsideprop() As String
        Get
            Return VeneerInside
        End Get
        Set(ByVal value As String)
            VeneerInside = value
        End Set
    End Property

    Public Property veneerOutsideprop() As String
        Get
            Return VeneerOutside
        End Get
        Set(ByVal value As String)
            VeneerOutside = value
        End Set
    End Property

    Public Property angleLeftprop() As Double
        Get
            Return angleLeft
        End Get
        Set(ByVal value As Double)
            angleLeft = value
        End Set
    End Property


    Public Property angleRightprop() As Double
        Get
            Return angleRight
        End Get
        Set(ByVal value As Double)
            angleRight = value
        End Set
    End Property


    Public Property angleFrontprop() As Double
        Get
            Return angleFront
        End Get
        Set(ByVal value As Double)
            angleFront = value
        End Set
    End Property


    Public Property angleBackprop() As Double
        Get
            Return angleBack
        End Get
        Set(ByVal value As Double)
            angleBack = value
        End Set
    End Property
    ''' <summary>
    ''' One drilling in part coordinates: a start point, a second point, diameter, depth and face,
    ''' plus repeat counts and spacings per axis. The first two constructors set each repeat count
    ''' to 1 with spacing 0, giving a single hole.
    ''' </summary>
    <Serializable()>
    Public Class Drilling
        Public drillFace As Integer
        Public drillFaceAngle As Integer = 0
        Public drillPosX As Double
        Public drillPosY As Double
        Public drillPosZ As Double
        Public drillPosX1 As Double
        Public drillPosY1 As Double
        Public drillPosZ1 As Double
        Public drillDiameter As Double
        Public drilldepth As Double
        Public drillRepeatX As Double
        Public drillRepeatY As Double
        Public drillRepeatZ As Double
        Public drillRepeatDistX As Double
        Public drillRepeatDistY As Double
        Public drillRepeatDistZ As Double
        Public drillPatternName As String
        Public drillConnectionArea As connectionAreas
        Public drillClamexAngle As Double
        Public drillType As Integer
        ''' <summary>
        ''' False unless set by the second constructor or by a caller.
        ''' </summary>
        Public drillCollision As Boolean = False

        Public Sub New()

        End Sub
        Public Sub New(drillPosXIN As Double, drillPosYIN As Double, drillPosZIN As Double, drillPosX1IN As Double, drillPosY1IN As Double, drillPosZ1IN As Double, drillDiameterIN As Double, drillDepthIN As Double, drillPatternNameIN As String, drillFaceIN As Integer)

            If drillPosXIN < -1 Then
                drillPosXIN = drillPosXIN
            End If
            drillPosX = drillPosXIN
            drillPosY = drillPosYIN
            drillPosZ = drillPosZIN
            drillPosX1 = drillPosX1IN
            drillPosY1 = drillPosY1IN
            drillPosZ1 = drillPosZ1IN
            drilldepth = drillDepthIN
            drillDiameter = drillDiameterIN
            drillPatternName = drillPatternNameIN
            drillFace = drillFaceIN
            drillRepeatX = 1
            drillRepeatY = 1
            drillRepeatZ = 1
            drillRepeatDistX = 0
            drillRepeatDistY = 0
            drillRepeatDistZ = 0
        End Sub
        Public Sub New(drillPosXIN As Double, drillPosYIN As Double, drillPosZIN As Double, drillPosX1IN As Double, drillPosY1IN As Double, drillPosZ1IN As Double, drillDiameterIN As Double, drillDepthIN As Double, drillPatternNameIN As String, drillFaceIN As Integer, drillCollision As Boolean)

            If drillPosZIN < -1 Then
                drillPosZIN = drillPosZIN
            End If
            drillPosX = drillPosXIN
            drillPosY = drillPosYIN
            drillPosZ = drillPosZIN
            drillPosX1 = drillPosX1IN
            drillPosY1 = drillPosY1IN
            drillPosZ1 = drillPosZ1IN
            drilldepth = drillDepthIN
            drillDiameter = drillDiameterIN
            drillPatternName = drillPatternNameIN
            drillFace = drillFaceIN
            Me.drillCollision = drillCollision
            drillRepeatX = 1
            drillRepeatY = 1
            drillRepeatZ = 1
            drillRepeatDistX = 0
            drillRepeatDistY = 0
            drillRepeatDistZ = 0
        End Sub
        ''' <summary>
        ''' The repeat counts and spacings arrive as Integers and are stored in Double fields, so
        ''' spacings set through this overload are always whole numbers.
        ''' </summary>
        Public Sub New(drillPosXIN As Double, drillPosYIN As Double, drillPosZIN As Double, drillPosX1IN As Double, drillPosY1IN As Double, drillPosZ1IN As Double, drillDiameterIN As Double, drillDepthIN As Double, drillPatternNameIN As String, drillRepeatXIN As Integer, drillRepeatYIN As Integer, drillRepeatZIN As Integer, drillRepeatDistXIN As Integer, drillRepeatDistYIN As Integer, drillRepeatDistZIN As Integer, drillFaceIN As Integer)

            If drillPosZIN < -1 Then
                drillPosZIN = drillPosZIN
            End If
            drillPosX = drillPosXIN
            drillPosY = drillPosYIN
            drillPosZ = drillPosZIN
            drillPosX1 = drillPosX1IN
            drillPosY1 = drillPosY1IN
            drillPosZ1 = drillPosZ1IN
            drilldepth = drillDepthIN
            drillDiameter = drillDiameterIN
            drillPatternName = drillPatternNameIN
            drillFace = drillFaceIN
            drillRepeatX = drillRepeatXIN
            drillRepeatY = drillRepeatYIN
            drillRepeatZ = drillRepeatZIN
            drillRepeatDistX = drillRepeatDistXIN
            drillRepeatDistY = drillRepeatDistYIN
            drillRepeatDistZ = drillRepeatDistZIN
        End Sub
    End Class
    ''' <summary>
    ''' A groove between two points with depth, width and length. The direction vector is stored as
    ''' the reference passed in, not copied.
    ''' </summary>
    <Serializable()>
    Public Class Groove
        Public groovePosX As Double
        Public groovePosY As Double
        Public groovePosZ As Double
        Public groovePosX1 As Double
        Public groovePosY1 As Double
        Public groovePosZ1 As Double
        Public grooveDirection As vec3DTC
        Public grooveLength As Double
        Public grooveDepth As Double
        Public grooveWidth As Double
        Public grooveAngle As Double
        Public groovePatternName As String
        Public Sub New(groovePosXIN As Double, groovePosYIN As Double, groovePosZIN As Double, groovePosX1IN As Double, groovePosY1IN As Double, groovePosZ1IN As Double, grooveDepthIN As Double, grooveWidthIN As Double, grooveLengthIN As Double, groovePatternNameIN As String, grooveDirectionIN As vec3DTC)

            groovePosX = groovePosXIN
            groovePosY = groovePosYIN
            groovePosZ = groovePosZIN
            groovePosX1 = groovePosX1IN
            groovePosY1 = groovePosY1IN
            groovePosZ1 = groovePosZ1IN
            grooveDepth = grooveDepthIN
            grooveWidth = grooveWidthIN
            grooveLength = grooveLengthIN
            groovePatternName = groovePatternNameIN
            grooveDirection = grooveDirectionIN
        End Sub

    End Class
    ''' <summary>
    ''' A routing path with side, depth and angle. The constructor leaves routeVertices as Nothing,
    ''' so a caller must assign a list before adding points.
    ''' </summary>
    <Serializable()>
    Public Class Routing
        Public routeVertices As List(Of vec3DTC)
        Public routeSideOfPolygon As Integer
        Public routedepth As Double
        Public routeAngle As Double
        Public Sub New()

        End Sub


    End Class
    ''' <summary>
    ''' A cutout outline with corner radius, depth, type and text. Unlike Routing, its vertex list
    ''' is created empty with each instance.
    ''' </summary>
    <Serializable()>
    Public Class Cutout
        Public cutoutVertices As New List(Of vec3DTC)
        Public cutoutCornerRadius As Double
        Public cutoutDepth As Double
        Public cutoutType As Integer
        Public cutoutString As String
        Public Sub New()

        End Sub


    End Class
End Class
