' Builds the base, top and frame parts of the active cabinet as 3D parts: bottom and top panels,
' vertical and horizontal profiles, corner caps, and two stacked pallet bases. Every routine reads
' its sizes from globalVars.cabParameterList(globalVars.cabParameterActive) and from module-level
' values such as useCabWidth, useCabDepth, useCabHeight and diffToPalette. Parts are produced
' through drawPanelsTopBottom, drawFProfile, drawPart and drawPanelsOnPalette, and some are also
' appended to the active cabinet's cabPartList. Where a part's index is recorded, the code reads
' it as cabPartList.Count - 1 straight after the draw, so those call pairs must stay together and
' in order.
Imports ClassLibraryCabinetBasis4Eyeshot.ExtensionMethods
Imports devDept.Eyeshot
Imports devDept.Geometry
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports System.Windows.Forms
Imports devDept.Serialization
Imports ccUtiliHelper

Partial Module boxDrawing

#Region "cabMain"
#End Region

    ''' <summary>
    ''' Draws the bottom panel for cabAreaIn and records it as area 0's bottom. It may then add an
    ''' inset panel and a row of extra panels.
    ''' </summary>
    Public Sub drawboxSideBottom(ByVal cabAreaIn As cabArea)
        ' Both corner coordinates come from the first area of the active cabinet, not from
        ' cabAreaIn, and are shifted back by the thickness of part type 7. Only the Z level
        ' follows cabAreaIn.
        Dim tmp0 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posXprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThickness
        Dim tmp1 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posYprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThickness
        ' The panel's Z is the area's posZprop lowered by the full thicknessGes of part type 7, so
        ' the panel lies below the area's floor and spans the whole useCabWidth by useCabDepth.
        drawPanelsTopBottom(tmp0, tmp1, cabAreaIn.posZprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThicknessGes, 0.0, useCabWidth, useCabDepth, cabAreaIn, nameBodenUnten)
        ' Count - 1 is the index of the panel drawn just above. This call must therefore come
        ' straight after that draw and before the optional panels below, or the wrong part would
        ' be registered as the bottom.
        cabParameterList_cabAreaList_idBottomprop_Add(globalVars.cabParameterActive, 0, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1)

#Region "cabMain Einlegeboden"
        ' When the bottom is flagged as deleted, an extra panel is drawn at the area's own floor
        ' level, inset by distEinlegeboden on every side. For example, a distEinlegeboden of 10
        ' and a useCabWidth of 800 give a panel 780 wide that starts 10 further in. This panel is
        ' not registered as a bottom.
        If (globalVars.cabParameterList(globalVars.cabParameterActive).bottomDeleted = True) Then
            drawPanelsTopBottom(tmp0 + distEinlegeboden, tmp1 + distEinlegeboden, cabAreaIn.posZprop, 0.0, useCabWidth - distEinlegeboden * 2, useCabDepth - distEinlegeboden * 2, cabAreaIn, nameBenchtop)
        End If

        ' cabParaNoHDprop sets how many extra panels to draw. Zero or a negative value draws none.
        If (globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoHDprop > 0) Then
            For j As Integer = 0 To globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoHDprop - 1
                ' Each panel is moved in X by cabWidth plus 500, so it lies beside the cabinet,
                ' and each one is raised 100 above the previous one. With a count of 3, the Z
                ' levels are posZprop, posZprop + 100 and posZprop + 200.
                drawPanelsTopBottom(tmp0 + distEinlegeboden + globalVars.cabWidth + 500, tmp1 + distEinlegeboden, cabAreaIn.posZprop + j * 100, 0.0, useCabWidth - distEinlegeboden * 2, useCabDepth - distEinlegeboden * 2, cabAreaIn, nameFachBoden)
            Next j
        End If
#End Region
    End Sub

    ''' <summary>
    ''' Draws the top panel above cabAreaIn and records it as area 0's top, using the same index
    ''' rule as the bottom.
    ''' </summary>
    Public Sub drawboxSideTop(ByVal cabAreaIn As cabArea)
        Dim tmp1 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posXprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThickness
        Dim tmp0 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posYprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThickness
        ' Despite their names, tmp1 is the X corner and tmp0 the Y corner here. The panel sits at
        ' the area's top edge (posZprop + heightprop) plus the gap distTop.
        drawPanelsTopBottom(tmp1, tmp0, cabAreaIn.posZprop + cabAreaIn.heightprop + distTop, 0.0, useCabWidth, useCabDepth, cabAreaIn, nameBodenOben)
        ' This must run directly after the draw above, because Count - 1 has to point at the top
        ' panel just added.
        cabParameterList_cabAreaList_idTopprop_Add(globalVars.cabParameterActive, 0, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1)
    End Sub


#Region "Profiles"

    ''' <summary>
    ''' Draws the aluminium-style frame profiles: four vertical ones at the corners and, unless
    ''' smarttowerYN is set, eight horizontal ones along the bottom and top edges.
    ''' </summary>
    Public Sub drawFProfiles(ByVal cabAreaIn As cabArea, Optional smarttowerYN As Boolean = False)

        ' This assignment writes the shared module field, not a local. Every offset below that
        ' subtracts or adds distConnectorPalette therefore becomes zero, and any later code
        ' reading the field also sees 0.
        distConnectorPalette = 0.0
        Dim pX As Double, pY As Double
        'soll fix sein
        Dim pH As Double = cabAreaIn.heightprop - distConnectorPalette - distConnectorPalette
        ' pW is overwritten a few lines below. Since distConnectorPalette is 0, pH ends up equal
        ' to the area height.
        Dim pW As Double = cabAreaIn.widthprop - distConnectorPalette - distConnectorPalette
        Dim pD As Double = useCabDepth - distConnectorPalette - distConnectorPalette
        Dim pZ As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthHeight
        ' The horizontal X profiles span the full cabinet width minus diffToPalette at each end.
        ' For example, a cabWidth of 1000 and a diffToPalette of 20 give a length of 960.
        pW = globalVars.cabWidth - diffToPalette - diffToPalette
        ' With plinth type 0 the profiles start at Z 0 instead of on top of the plinth height.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 0 Then
            pZ = 0
        End If
        ' pY is the Y coordinate of the rear row: the first area's posYprop moved back by the full
        ' thickness of part type 7.
        pY = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posYprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThicknessGes
        ' These are the four vertical profiles, at the right and left X positions and at the front
        ' (-diffToPalette) and rear (pY) Y positions. Each corner passes a different vector to
        ' drawFProfile, with Z components 1, -1, 2 and -2.
        drawFProfile(useCabWidth + diffToPalette, -diffToPalette, pZ + distConnectorPalette, pH, New Vector3D(0, 0, 1))
        drawFProfile(useCabWidth + diffToPalette, pY, pZ + distConnectorPalette, pH, New Vector3D(0, 0, -1))
        drawFProfile(0 + diffToPalette, -diffToPalette, pZ + distConnectorPalette, pH, New Vector3D(0, 0, 2))
        drawFProfile(0 + diffToPalette, pY, pZ + distConnectorPalette, pH, New Vector3D(0, 0, -2))

        ' In smarttower mode only the four verticals are drawn. The horizontal frame below is
        ' skipped entirely.
        If smarttowerYN = True Then
        Else
            ' These are four profiles along X, front and rear, at the base level pZ and at the top
            ' level useCabHeight + distTop. They use the X vectors (1, -1, 2, -2).
            drawFProfile(0 + distConnectorPalette + diffToPalette, -diffToPalette, pZ, pW, New Vector3D(1, 0, 0))
            drawFProfile(0 + distConnectorPalette + diffToPalette, pY, pZ, pW, New Vector3D(-1, 0, 0))
            drawFProfile(0 + distConnectorPalette + diffToPalette, -diffToPalette, useCabHeight + distTop, pW, New Vector3D(2, 0, 0))
            drawFProfile(0 + distConnectorPalette + diffToPalette, pY, useCabHeight + distTop, pW, New Vector3D(-2, 0, 0))
            ' These are four profiles along Y, each useCabDepth long, at the left and right X
            ' positions, on top and at the base. They use the Y vectors (1, -1, 2, -2).
            drawFProfile(0 + diffToPalette, -diffToPalette - distConnectorPalette, useCabHeight + distTop, useCabDepth, New Vector3D(0, 1, 0))
            drawFProfile(useCabWidth + diffToPalette, -diffToPalette - distConnectorPalette, useCabHeight + distTop, useCabDepth, New Vector3D(0, -1, 0))
            drawFProfile(0 + diffToPalette, -diffToPalette - distConnectorPalette, pZ, useCabDepth, New Vector3D(0, 2, 0))
            drawFProfile(useCabWidth + diffToPalette, -diffToPalette - distConnectorPalette, pZ, useCabDepth, New Vector3D(0, -2, 0))
        End If

    End Sub

#End Region

#Region "KappenBlenden"

    ''' <summary>
    ''' Draws corner caps at the four vertical edges of the cabinet, each at two heights: the top at
    ''' useCabHeight and the base below cabAreaIn. That gives 4 × 2 groups of three parts, 24
    ''' drawPart calls, all named nameBlendeLinks. In each group, two upright pieces in the XZ plane
    ''' meet at the corner, with width and thickness swapped between them, and a square XY piece of
    ''' side widthCornerMehrweg and thickness thicknessCornerMehrweg closes the corner.
    ''' </summary>
    Public Sub drawMehrwegKappen(ByVal cabAreaIn As cabArea)
        'length: X-Richtung
        'depth: Tiefe Z-Richtung (wie drawTeilMehrWeg)
        '       Y-Richtung

        Dim pL As Double
        ' pD is the cap's material thickness, used as the thin side of the upright pieces and as
        ' the plate thickness of the closing XY piece.
        Dim pD As Double
        ' pT is the height of the upright pieces. At the top their upper edge reaches exactly
        ' useCabHeight, because they start at useCabHeight - lengthCornerMehrweg.
        Dim pT As Double

        ' pL gives the visible width of each leg and the side of the square closing piece.
        pL = widthCornerMehrweg 'X-Richtung (width,length,thickness sind in drawProfilMehrweg vertauscht!!)
        pD = thicknessCornerMehrweg 'Y-Richtung
        pT = lengthCornerMehrweg

        'vorderer Rahmen
        'links unten - waagrecht
        drawPart(useCabWidth - widthCornerMehrweg, -useCabDepth - thicknessCornerMehrweg, (useCabHeight - lengthCornerMehrweg), pL, pD, pT, cabAreaIn.idCAprop, nameBlendeLinks, "XZ", cabAreaIn.idCAprop, "f0")
        'links oben - waagrecht
        drawPart(useCabWidth, -useCabDepth, (useCabHeight - lengthCornerMehrweg), pD, pL, pT, cabAreaIn.idCAprop, nameBlendeLinks, "XZ", cabAreaIn.idCAprop, "f0")
        'links oben - senkrecht
        drawPart(useCabWidth - widthCornerMehrweg, -useCabDepth, useCabHeight, pL, pL, pD, cabAreaIn.idCAprop, nameBlendeLinks, "XY", cabAreaIn.idCAprop, "f0")

        'links unten - waagrecht
        drawPart(useCabWidth - widthCornerMehrweg, -useCabDepth - thicknessCornerMehrweg, cabAreaIn.posZprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThicknessGes, pL, pD, pT, cabAreaIn.idCAprop, nameBlendeLinks, "XZ", cabAreaIn.idCAprop, "f0")
        'links oben - waagrecht
        drawPart(useCabWidth, -useCabDepth, cabAreaIn.posZprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThicknessGes, pD, pL, pT, cabAreaIn.idCAprop, nameBlendeLinks, "XZ", cabAreaIn.idCAprop, "f0")
        'links oben - senkrecht
        drawPart(useCabWidth - widthCornerMehrweg, -useCabDepth, cabAreaIn.posZprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThickness - thicknessCornerMehrweg, pL, pL, pD, cabAreaIn.idCAprop, nameBlendeLinks, "XY", cabAreaIn.idCAprop, "f0")

        'rechter Rahmen
        'rechts unten - waagrecht
        drawPart(useCabWidth - widthCornerMehrweg, 0.0, useCabHeight - lengthCornerMehrweg, pL, pD, pT, cabAreaIn.idCAprop, nameBlendeLinks, "XZ", cabAreaIn.idCAprop, "f0")
        'rechts oben - waagrecht
        drawPart(useCabWidth, -widthCornerMehrweg, useCabHeight - lengthCornerMehrweg, pD, pL, pT, cabAreaIn.idCAprop, nameBlendeLinks, "XZ", cabAreaIn.idCAprop, "f0")
        'rechts oben - senkrecht
        drawPart(useCabWidth - widthCornerMehrweg, -widthCornerMehrweg, useCabHeight, pL, pL, pD, cabAreaIn.idCAprop, nameBlendeLinks, "XY", cabAreaIn.idCAprop, "f0")

        'rechts unten - waagrecht
        drawPart(useCabWidth - widthCornerMehrweg, 0.0, cabAreaIn.posZprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThicknessGes, pL, pD, pT, cabAreaIn.idCAprop, nameBlendeLinks, "XZ", cabAreaIn.idCAprop, "f0")
        'rechts oben - waagrecht
        drawPart(useCabWidth, -widthCornerMehrweg, cabAreaIn.posZprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThicknessGes, pD, pL, pT, cabAreaIn.idCAprop, nameBlendeLinks, "XZ", cabAreaIn.idCAprop, "f0")
        'rechts oben - senkrecht
        drawPart(useCabWidth - widthCornerMehrweg, -widthCornerMehrweg, cabAreaIn.posZprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThickness - thicknessCornerMehrweg, pL, pL, pD, cabAreaIn.idCAprop, nameBlendeLinks, "XY", cabAreaIn.idCAprop, "f0")

        'hinterer Rahmen
        'links unten - waagrecht
        drawPart(0.0, -useCabDepth - thicknessCornerMehrweg, (useCabHeight - lengthCornerMehrweg), pL, pD, pT, cabAreaIn.idCAprop, nameBlendeLinks, "XZ", cabAreaIn.idCAprop, "f0")
        'links oben - waagrecht
        drawPart(-thicknessCornerMehrweg, -useCabDepth, (useCabHeight - lengthCornerMehrweg), pD, pL, pT, cabAreaIn.idCAprop, nameBlendeLinks, "XZ", cabAreaIn.idCAprop, "f0")
        'links oben - senkrecht
        drawPart(0.0, -useCabDepth, useCabHeight, pL, pL, pD, cabAreaIn.idCAprop, nameBlendeLinks, "XY", cabAreaIn.idCAprop, "f0")

        'links unten - waagrecht
        drawPart(0.0, -useCabDepth - thicknessCornerMehrweg, cabAreaIn.posZprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThicknessGes, pL, pD, pT, cabAreaIn.idCAprop, nameBlendeLinks, "XZ", cabAreaIn.idCAprop, "f0")
        'links oben - waagrecht
        drawPart(-thicknessCornerMehrweg, -useCabDepth, cabAreaIn.posZprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThicknessGes, pD, pL, pT, cabAreaIn.idCAprop, nameBlendeLinks, "XZ", cabAreaIn.idCAprop, "f0")
        'links oben - senkrecht
        drawPart(0.0, -useCabDepth, cabAreaIn.posZprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThickness - thicknessCornerMehrweg, pL, pL, pD, cabAreaIn.idCAprop, nameBlendeLinks, "XY", cabAreaIn.idCAprop, "f0")

        'rechter Rahmen
        'rechts unten - waagrecht
        drawPart(0.0, 0.0, useCabHeight - lengthCornerMehrweg, pL, pD, pT, cabAreaIn.idCAprop, nameBlendeLinks, "XZ", cabAreaIn.idCAprop, "f0")
        'rechts oben - waagrecht
        drawPart(-thicknessCornerMehrweg, -widthCornerMehrweg, useCabHeight - lengthCornerMehrweg, pD, pL, pT, cabAreaIn.idCAprop, nameBlendeLinks, "XZ", cabAreaIn.idCAprop, "f0")
        'rechts oben - senkrecht
        drawPart(0.0, -widthCornerMehrweg, useCabHeight, pL, pL, pD, cabAreaIn.idCAprop, nameBlendeLinks, "XY", cabAreaIn.idCAprop, "f0")

        'rechts unten - waagrecht
        drawPart(0.0, 0.0, cabAreaIn.posZprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThicknessGes, pL, pD, pT, cabAreaIn.idCAprop, nameBlendeLinks, "XZ", cabAreaIn.idCAprop, "f0")
        'rechts oben - waagrecht
        drawPart(-thicknessCornerMehrweg, -widthCornerMehrweg, cabAreaIn.posZprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThicknessGes, pD, pL, pT, cabAreaIn.idCAprop, nameBlendeLinks, "XZ", cabAreaIn.idCAprop, "f0")
        'rechts oben - senkrecht
        drawPart(0.0, -widthCornerMehrweg, cabAreaIn.posZprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThickness - thicknessCornerMehrweg, pL, pL, pD, cabAreaIn.idCAprop, nameBlendeLinks, "XY", cabAreaIn.idCAprop, "f0")

    End Sub

    ''' <summary>
    ''' Draws eight upright blind pieces at Z 0, an L of two pieces at each of the four cabinet
    ''' corners. It then adds four hardware entries for the blind connection to the part list.
    ''' </summary>
    Public Sub drawEckKappen(ByVal cabAreaIn As cabArea)
        'length: X-Richtung
        'depth: Tiefe Z-Richtung (wie drawTeilMehrWeg)
        '       Y-Richtung
        Dim pL As Double 'X-Richtung
        Dim pD As Double 'Y-Richtung
        Dim pT As Double 'Z-Richtung
        ' The blind height is the number left after removing "ECK-" from cabConnectionBlind. For
        ' example, "ECK-40" gives 40. Val returns 0 when no leading number remains, which gives
        ' pieces of zero height.
        Dim pT1 As Integer = Val(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionBlind, "ECK-", ""))
        ' The leg width of each piece is fixed at 80 here, independent of any parameter.
        Dim ii As Integer = 80
        Dim useNameBlende As String = nameFilling
        Dim corr As Integer = 0

        ' pL and pD are swapped between the two pieces of each corner, so one leg runs along X and
        ' the other along Y, and both share the height pT.
        pL = ii
        pD = thicknessCornerMehrweg
        pT = pT1

        'links unten - waagrecht
        drawPart(useCabWidth - ii, -useCabDepth - thicknessCornerMehrweg, 0.0, pL, pD, pT, cabAreaIn.idCAprop, useNameBlende, "XZ", cabAreaIn.idCAprop, "f0")
        ' This is the partner of the XZ piece drawn before it. It sits just outside the right face
        ' at X = useCabWidth and runs 80 along Y from the rear edge, closing the L at that corner.
        drawPart(useCabWidth, -useCabDepth, 0.0, pD, pL, pT, cabAreaIn.idCAprop, useNameBlende, "YZ", cabAreaIn.idCAprop, "f0")

        ' These are the front-right pair. The Y coordinate is 0 here, and the Y-leg starts at -80,
        ' so it reaches from the front face back by 80.
        drawPart(useCabWidth - ii, 0.0, 0.0, pL, pD, pT, cabAreaIn.idCAprop, useNameBlende, "XZ", cabAreaIn.idCAprop, "f0")
        drawPart(useCabWidth, -ii, 0.0, pD, pL, pT, cabAreaIn.idCAprop, useNameBlende, "YZ", cabAreaIn.idCAprop, "f0")

        ' These are the left-hand pairs. The Y-leg is moved to -thicknessCornerMehrweg so it lies
        ' outside the left face at X 0.
        drawPart(0.0, -useCabDepth - thicknessCornerMehrweg, 0.0, pL, pD, pT, cabAreaIn.idCAprop, useNameBlende, "XZ", cabAreaIn.idCAprop, "f0")
        drawPart(-thicknessCornerMehrweg, -useCabDepth, 0.0, pD, pL, pT, cabAreaIn.idCAprop, useNameBlende, "YZ", cabAreaIn.idCAprop, "f0")

        drawPart(0.0, 0.0, 0.0, pL, pD, pT, cabAreaIn.idCAprop, useNameBlende, "XZ", cabAreaIn.idCAprop, "f0")
        drawPart(-thicknessCornerMehrweg, -ii, 0.0, pD, pL, pT, cabAreaIn.idCAprop, useNameBlende, "YZ", cabAreaIn.idCAprop, "f0")

        ' Each addHWtoPartList call appends an entry. The three writes that follow target
        ' cabPartList.Last, so they must come straight after their own add, before the next add,
        ' or they would change the wrong entry. Indices 2, 3 and 4 are set to "1".
        addHWtoPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionBlind, 0)
        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partListArray(2) = "1"
        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partListArray(3) = "1"
        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partListArray(4) = "1"
        addHWtoPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionBlind, 0)
        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partListArray(2) = "1"
        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partListArray(3) = "1"
        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partListArray(4) = "1"
        addHWtoPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionBlind, 0)
        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partListArray(2) = "1"
        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partListArray(3) = "1"
        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partListArray(4) = "1"
        ' This is the fourth and last identical add-and-set block. Every block uses the same
        ' connection name and the value 0.
        addHWtoPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionBlind, 0)
        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partListArray(2) = "1"
        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partListArray(3) = "1"
        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partListArray(4) = "1"

    End Sub

#End Region

#Region "Palette Top&Front"

    ''' <summary>
    ''' Builds a pallet base under the cabinet from boards and blocks in three layers, then places
    ''' panels on top. From the bottom up, the layers are cross boards along X, 100 by 100 blocks,
    ''' and boards along Y on the front row. Nothing is drawn when the plinth type is 0.
    ''' </summary>
    Public Sub drawboxPalette01(ByVal cabAreaIn As cabArea)

        ' These are fixed pallet sizes: bW is the board and block width, pH the block height and
        ' pT the board thickness. bD and pW only feed the cX and cY counts.
        Dim bW As Double = 100
        Dim bD As Double = 100
        Dim pW As Double = 500
        Dim pH As Double = 80
        Dim pT As Double = 24
        Dim useCabBoxMovement As Double = 0.0
        ' With boxRahmen set, the thickness of part type 6 0 becomes an inward shift, used to
        ' narrow the panels and the disF1 spacing.
        If boxRahmen Then
            useCabBoxMovement = globalVars.cabParameterList(globalVars.cabParameterActive).partType(60).partTypeThickness
        End If

        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType <> 0 Then
            ' pH is the fixed 80 above, so this test always passes.
            If pH >= 20 Then
                Dim cX As Integer = Int((globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop - bW) / (bD + bW)) + 2
                Dim cY As Integer = Int((globalVars.cabParameterList(globalVars.cabParameterActive).cabParaWidthprop - pH) / (pW + pH)) + 2
                Dim diffD As Double = (globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop - cX * bW) / (cX - 1)
                Dim diffW As Double = (globalVars.cabParameterList(globalVars.cabParameterActive).cabParaWidthprop - cY * bW) / (cY - 1)
                Dim useName As String = nameSockel

                For i As Integer = 1 To cX

                Next

                ' These are the extent of the panels placed on the pallet. For example, a posXprop
                ' of 0, a type-7 thickness of 19, a width of 800 and no box shift give a left edge
                ' of -19 and a length of 838.
                Dim left As Double = cabAreaIn.posXprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThickness + useCabBoxMovement
                Dim lenW As Double = cabAreaIn.widthprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThickness + globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThickness - useCabBoxMovement - useCabBoxMovement
                Dim hinten As Double = -useCabDepth + useCabBoxMovement
                ' The pallet's base Z comes from movePaletteZ. Because oben is an Integer, a
                ' fractional value is rounded.
                Dim oben As Integer = 0 + movePaletteZ

                ' These stack the layers. With a movePaletteZ of 0, the blocks start at 24, the
                ' top boards at 104 and the panels at 128.
                Dim oben1 As Double = oben + pT
                Dim oben2 As Double = oben1 + pH
                Dim oben3 As Double = oben2 + pT
                Dim cL As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetLeft
                Dim cF As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetFront
                ' Spacing of the cL cross boards along the depth, measured from -useCabDepth. A
                ' depth of 600 with bW 100 and cL 3 gives 250, so the boards start at 0, 250 and
                ' 500. A count of 1 gives a spacing of 0, so the single row sits at the start.
                Dim disL As Double = If(cL <> 1, (globalVars.cabDepth - bW) / (cL - 1), 0.0)
                ' This is the spacing of the cF blocks across the width, measured from X 0. A
                ' cabWidth of 1000 with a cF of 3 gives 450, so the blocks sit at 0, 450 and 900,
                ' and the last one ends at 1000.
                Dim disF As Double = If(cF <> 1, (globalVars.cabWidth - bW) / (cF - 1), 0.0)
                Dim disF1 As Double = If(cF <> 1, (globalVars.cabWidth - useCabBoxMovement - useCabBoxMovement - bW) / (cF - 1), 0.0)
                ' There is one row per cross board. The loop counter is a Double, and a cL of 0 or
                ' less draws no rows, though the panels on top are still drawn.
                For ipal1 As Double = 0.0 To cL - 1
                    ' With boxRahmen, the cross board extends past the area by the box shift on
                    ' each side.
                    If boxRahmen Then
                        drawPart( _
                          cabAreaIn.posXprop - useCabBoxMovement, _
                          -useCabDepth + ipal1 * disL, _
                          oben, _
                          cabAreaIn.widthprop + 2 * useCabBoxMovement, _
                          bW, pT, _
                          cabAreaIn.idCAprop, _
                          useName, _
                          "XY", cabAreaIn.idCAprop)
                    Else
                        ' Without boxRahmen, the cross board extends past the area by the full
                        ' thicknessGes of part type 7 on each side.
                        drawPart( _
                          cabAreaIn.posXprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThicknessGes, _
                          -useCabDepth + ipal1 * disL, _
                          oben, _
                          cabAreaIn.widthprop + 2 * globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThicknessGes, _
                          bW, pT, _
                          cabAreaIn.idCAprop, _
                          useName, _
                          "XY", cabAreaIn.idCAprop)
                    End If
                    ' cF blocks are placed on every cross-board row, each bW square and pH high,
                    ' at the row's Y position.
                    For iPal As Integer = 1 To cF
                        drawPart( _
                          (iPal - 1) * disF, _
                          -useCabDepth + ipal1 * disL, _
                          oben1, _
                          bW, _
                          bW, _
                          pH, _
                          cabAreaIn.idCAprop, _
                          useName, _
                          "XY", cabAreaIn.idCAprop)
                        ' The boards along Y are drawn only during the first row. Each one already
                        ' spans the full useCabDepth, so repeating it per row would stack
                        ' duplicates.
                        If ipal1 = 0 Then
                            drawPart( _
                              (iPal - 1) * disF, _
                              -useCabDepth, _
                              oben2, _
                              bW, _
                              useCabDepth, _
                              pT, _
                              cabAreaIn.idCAprop, _
                              useName, _
                              "XY", cabAreaIn.idCAprop)
                        End If

                    Next


                Next
                ' The panels sit on the top layer at oben3, narrowed by the box shift on each side
                ' through left, hinten and lenW.
                drawPanelsOnPalette(left, hinten, oben3, useCabBoxMovement, lenW, cabAreaIn)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Builds the same pallet as drawboxPalette01 but turned over. The boards along Y lie at the
    ''' bottom, the blocks in the middle and the cross boards along X on top, directly under the
    ''' panels.
    ''' </summary>
    Public Sub drawboxPalette02(ByVal cabAreaIn As cabArea)

        Dim bW As Double = 100
        Dim bD As Double = 100
        Dim pW As Double = 500
        Dim pH As Double = 80
        Dim pT As Double = 24
        Dim useCabBoxMovement As Double = 0.0
        If boxRahmen Then
            useCabBoxMovement = globalVars.cabParameterList(globalVars.cabParameterActive).partType(60).partTypeThickness
        End If

        ' As in drawboxPalette01, nothing at all is drawn for plinth type 0.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType <> 0 Then
            If pH >= 20 Then
                Dim cX As Integer = Int((globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop - bW) / (bD + bW)) + 2
                Dim cY As Integer = Int((globalVars.cabParameterList(globalVars.cabParameterActive).cabParaWidthprop - pH) / (pW + pH)) + 2
                Dim diffD As Double = (globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop - cX * bW) / (cX - 1)
                Dim diffW As Double = (globalVars.cabParameterList(globalVars.cabParameterActive).cabParaWidthprop - cY * bW) / (cY - 1)
                Dim useName As String = nameSockel

                For i As Integer = 1 To cX

                Next

                Dim left As Double = cabAreaIn.posXprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThickness + useCabBoxMovement
                Dim lenW As Double = cabAreaIn.widthprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThickness + globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThickness - useCabBoxMovement - useCabBoxMovement
                Dim hinten As Double = -useCabDepth + useCabBoxMovement
                Dim oben As Integer = 0 + movePaletteZ

                Dim oben1 As Double = oben + pT
                Dim oben2 As Double = oben1 + pH
                ' oben3 sits one board thickness above oben2, so the panels rest on the cross
                ' boards, which lie at oben2 in this variant.
                Dim oben3 As Double = oben2 + pT
                Dim cL As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetLeft
                Dim cF As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetFront
                ' This is the same row spacing along depth as in drawboxPalette01. A count of 1
                ' keeps a single row at the start.
                Dim disL As Double = If(cL <> 1, (globalVars.cabDepth - bW) / (cL - 1), 0.0)
                Dim disL_ As Double = (globalVars.cabDepth - useCabBoxMovement - useCabBoxMovement - bW) / (cL - 1)
                Dim disF As Double = If(cF <> 1, (globalVars.cabWidth - bW) / (cF - 1), 0.0)
                ' Each pass draws one cross board and its row of blocks. A cL of 0 or less draws
                ' no rows.
                For ipal1 As Double = 0.0 To cL - 1
                    ' The cross boards are drawn at oben2, the top layer. There is no boxRahmen
                    ' branch here, so they always overhang by thicknessGes of part type 7 on each
                    ' side.
                    drawPart( _
                        cabAreaIn.posXprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThicknessGes, _
                        -useCabDepth + ipal1 * disL, _
                        oben2, _
                        cabAreaIn.widthprop + 2 * globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThicknessGes, _
                        bW, pT, _
                        cabAreaIn.idCAprop, _
                        useName, _
                        "XY", cabAreaIn.idCAprop)

                    ' The blocks sit at oben1, between the bottom runners and the top cross
                    ' boards, with the same X spacing as in drawboxPalette01.
                    For iPal As Integer = 1 To cF
                        drawPart( _
                          (iPal - 1) * disF, _
                          -useCabDepth + ipal1 * disL, _
                          oben1, _
                          bW, _
                          bW, _
                          pH, _
                          cabAreaIn.idCAprop, _
                          useName, _
                          "XY", cabAreaIn.idCAprop)
                        ' The full-depth boards along Y are drawn once, during the first row, at
                        ' the base level oben. This gives the bottom layer.
                        If ipal1 = 0 Then
                            drawPart( _
                              (iPal - 1) * disF, _
                              -useCabDepth, _
                              oben, _
                              bW, _
                              useCabDepth, _
                              pT, _
                              cabAreaIn.idCAprop, _
                              useName, _
                              "XY", cabAreaIn.idCAprop)
                        End If

                    Next


                Next
                ' The panels are placed at oben3 on top of the cross boards, with the same extents
                ' as in drawboxPalette01.
                drawPanelsOnPalette(left, hinten, oben3, useCabBoxMovement, lenW, cabAreaIn)
            End If
        End If

    End Sub

#End Region


End Module
