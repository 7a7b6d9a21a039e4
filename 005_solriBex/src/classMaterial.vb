''' <summary>
''' Serializable data records describe cabinet materials: a panel core with optional veneer and
''' surface layers on the inside and outside, and a band for each of four edges. They also cover the
''' part types built from these layers and the price entries. Materialsets and PartTypes hold
''' references to Panels, Veneers, Surfaces and Edges objects, and their layered constructors add up
''' the layer thicknesses and pick a texture from the layers. The PartTypes constructor reads
''' entries of the shared lists cabPanelList, cabVeneerList, cabSurfaceList and cabEdgeList, so
''' those lists must be filled before default part types are built. All fields are public, and each
''' parameterless constructor leaves them at their defaults to be filled field by field.
''' </summary>
<Serializable>
Public Class Materialsets 'class for material in the material db
    Public materialID As Integer
    Public materialUnit As Integer
    Public materialName As String
    Public materialPanel As Panels
    Public materialVeneerOutside As Veneers
    Public materialVeneerInside As Veneers
    Public materialSurfaceOutside As Surfaces
    Public materialSurfaceInside As Surfaces
    Public materialEdgeFront As Edges
    Public materialEdgeBack As Edges
    Public materialEdgeLeft As Edges
    Public materialEdgeRight As Edges
    Public materialEdgeInfoFront As String
    Public materialEdgeInfoBack As String
    Public materialEdgeInfoLeft As String
    Public materialEdgeInfoRight As String
    Public materialPanelThickness As Double
    Public materialPanelTexture As String
    ''' <summary>
    ''' Starts at -1, which matches no zero-based list position, until an index is assigned.
    ''' </summary>
    Public materialImageListID As Integer = -1
    ''' <summary>
    ''' Starts as an empty string, not Nothing, unlike the other string fields of this class.
    ''' </summary>
    Public materialAlsaVia24Name As String = ""

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Sets only name, thickness and texture. Layers and edges stay Nothing and materialUnit stays
    ''' 0, so code reading the layers of such a record must handle Nothing.
    ''' </summary>
    Public Sub New(ByVal materialNameIn As String,
                   ByVal materialPanelThicknessIN As Double,
                   ByVal materialPanelTextureIN As String)

        materialName = materialNameIn
        materialPanelThickness = materialPanelThicknessIN
        materialPanelTexture = materialPanelTextureIN
    End Sub

    ''' <summary>
    ''' Stores the given layers and edges and derives materialPanelThickness and
    ''' materialPanelTexture from the layers. Any layer may be Nothing and is then skipped. Edges
    ''' are stored but add nothing to the thickness, and the edge info strings stay Nothing.
    ''' </summary>
    Public Sub New(ByVal materialNameIn As String,
                   ByVal materialPanelIN As Panels,
                   ByVal materialVeneerInsideIN As Veneers,
                   ByVal materialVeneerOutsideIN As Veneers,
                   ByVal materialSurfaceInsideIN As Surfaces,
                   ByVal materialSurfaceOutsideIN As Surfaces,
                   ByVal materialEdgeFrontIN As Edges,
                   ByVal materialEdgeBackIN As Edges,
                   ByVal materialEdgeLeftIN As Edges,
                   ByVal materialEdgeRightIN As Edges)

        materialName = materialNameIn
        materialPanel = materialPanelIN
        ' Fixed to 3 here, while the three-argument constructor leaves it at 0.
        materialUnit = 3
        materialVeneerInside = materialVeneerInsideIN
        materialVeneerOutside = materialVeneerOutsideIN
        materialSurfaceInside = materialSurfaceInsideIN
        materialSurfaceOutside = materialSurfaceOutsideIN
        materialEdgeFront = materialEdgeFrontIN
        materialEdgeBack = materialEdgeBackIN
        materialEdgeLeft = materialEdgeLeftIN
        materialEdgeRight = materialEdgeRightIN

        ' Thickness restarts from 0 and each counted layer adds to it. Example: panel 19, inside
        ' veneer named with 0.6, outside veneer with an empty name and 0.6, surfaces Nothing gives
        ' 19.6, because the unnamed veneer adds nothing.
        materialPanelThickness = 0
        If Not IsNothing(materialPanelIN) Then
            ' Texture is last-one-wins in this order: panel, inside veneer, outside veneer,
            ' outside surface, inside surface. Each non-empty texture overwrites the one before. A
            ' Nothing texture compares equal to "" in Visual Basic and is skipped, and if no layer
            ' has a texture the field stays Nothing.
            If materialPanelIN.panelTexture <> "" Then
                materialPanelTexture = materialPanelIN.panelTexture
            End If
            ' The panel adds its thickness whether or not it has a name, unlike the veneers and
            ' surfaces below.
            materialPanelThickness += materialPanelIN.panelThickness
        End If
        If Not IsNothing(materialVeneerInsideIN) Then
            If materialVeneerInsideIN.veneerTexture <> "" Then
                materialPanelTexture = materialVeneerInsideIN.veneerTexture
            End If
            ' A veneer needs a non-empty name to add thickness, but its texture is taken even when
            ' the name is empty, so an unnamed layer can still change the texture.
            If Not IsNothing(materialVeneerInsideIN.veneerName) AndAlso materialVeneerInsideIN.veneerName <> "" Then
                materialPanelThickness += materialVeneerInsideIN.veneerThickness
            End If
        End If
        If Not IsNothing(materialVeneerOutsideIN) Then
            If materialVeneerOutsideIN.veneerTexture <> "" Then
                materialPanelTexture = materialVeneerOutsideIN.veneerTexture
            End If
            If Not IsNothing(materialVeneerOutsideIN.veneerName) AndAlso materialVeneerOutsideIN.veneerName <> "" Then
                materialPanelThickness += materialVeneerOutsideIN.veneerThickness
            End If
        End If
        ' The outside surface is checked before the inside one, so when both have a texture the
        ' inside one wins. Example: outside "A", inside "B" gives "B".
        If Not IsNothing(materialSurfaceOutsideIN) Then
            If materialSurfaceOutsideIN.surfaceTexture <> "" Then
                materialPanelTexture = materialSurfaceOutsideIN.surfaceTexture
            End If
            If Not IsNothing(materialSurfaceOutsideIN.surfaceName) AndAlso materialSurfaceOutsideIN.surfaceName <> "" Then
                materialPanelThickness += materialSurfaceOutsideIN.surfaceThickness
            End If
        End If
        If Not IsNothing(materialSurfaceInsideIN) Then
            If materialSurfaceInsideIN.surfaceTexture <> "" Then
                materialPanelTexture = materialSurfaceInsideIN.surfaceTexture
            End If
            If Not IsNothing(materialSurfaceInsideIN.surfaceName) AndAlso materialSurfaceInsideIN.surfaceName <> "" Then
                materialPanelThickness += materialSurfaceInsideIN.surfaceThickness
            End If
        End If
    End Sub

End Class

<Serializable>
Public Class PartTypes 'class for part types in the part type db
    Public partTypeID As Integer
    Public partTypeGroupID As Integer
    Public partTypeName As String
    Public partTypeMaterialName As String
    Public partTypeTexture As String
    Public partTypeRGB As Drawing.Color
    Public partTypeThickness As Double
    Public partTypeThicknessGes As Double
    Public partTypeGrainRotated As Boolean
    Public partTypeExportPartlist As Boolean = True
    Public partTypeExportCNC As Boolean = True
    Public partTypePanel As Panels
    Public partTypeVeneerOutside As Veneers
    Public partTypeVeneerInside As Veneers
    Public partTypeSurfaceOutside As Surfaces
    Public partTypeSurfaceInside As Surfaces
    Public partTypeEdgeFront As Edges
    Public partTypeEdgeBack As Edges
    Public partTypeEdgeLeft As Edges
    Public partTypeEdgeRight As Edges
    Public partTypeEdgeInfoFront As String
    Public partTypeEdgeInfoBack As String
    Public partTypeEdgeInfoLeft As String
    Public partTypeEdgeInfoRight As String

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Builds a part type from the first panel, veneer and surface in the shared lists and chosen
    ''' edge entries, then computes its thickness. partTypeTextureIN is stored as given and is never
    ''' replaced by a layer texture. partTypeRGB and partTypeMaterialName are not set and keep their
    ''' defaults.
    ''' </summary>
    Public Sub New(ByVal partTypeIDIN As Integer, 'used for preloaded default types!
                   ByVal partTypeNameIN As String,
                   ByVal partTypeTextureIN As String,
                   ByVal partTypeThicknessIN As Double,
                   ByVal partTypeGroupIDIN As Integer)

        partTypeID = partTypeIDIN
        partTypeName = partTypeNameIN
        partTypeTexture = partTypeTextureIN
        partTypeGroupID = partTypeGroupIDIN

        ' With an empty panel list no layer or edge is set and partTypeThickness stays 0, so the
        ' fallback below uses partTypeThicknessIN.
        If cabPanelList.Count > 0 Then
            ' Copies only name, thickness and texture into a new Panels with ID 0 and RGB White.
            ' Prices, edges and other fields of the list entry are not carried over.
            partTypePanel = New Panels(cabPanelList.Item(0).panelName, cabPanelList.Item(0).panelThickness, cabPanelList.Item(0).panelTexture, 0)
            ' Veneers and surfaces each have their own Try. If a lookup throws, for example on an
            ' empty list, only those layers are left as Nothing and count as 0 thickness.
            Try
                ' Inside and outside get two separate objects built from the same first list
                ' entry, so changing one later leaves the other untouched.
                partTypeVeneerInside = New Veneers(cabVeneerList.Item(0).veneerName, cabVeneerList.Item(0).veneerThickness, cabVeneerList.Item(0).veneerTexture, 0)
                partTypeVeneerOutside = New Veneers(cabVeneerList.Item(0).veneerName, cabVeneerList.Item(0).veneerThickness, cabVeneerList.Item(0).veneerTexture, 0)
            Catch ex As Exception
            End Try
            Try
                partTypeSurfaceInside = New Surfaces(cabSurfaceList.Item(0).surfaceName, cabSurfaceList.Item(0).surfaceThickness, cabSurfaceList.Item(0).surfaceTexture, 0)
                partTypeSurfaceOutside = New Surfaces(cabSurfaceList.Item(0).surfaceName, cabSurfaceList.Item(0).surfaceThickness, cabSurfaceList.Item(0).surfaceTexture, 0)
            Catch ex As Exception
            End Try
            Try
                ' Front and back take list entry 2, and left and right take entry 1. A list with
                ' fewer than three entries throws on this first line before any edge is set.
                partTypeEdgeFront = New Edges(cabEdgeList.Item(2).edgeName, cabEdgeList.Item(2).edgeThickness, cabEdgeList.Item(2).edgeTexture, 0)
                partTypeEdgeBack = New Edges(cabEdgeList.Item(2).edgeName, cabEdgeList.Item(2).edgeThickness, cabEdgeList.Item(2).edgeTexture, 0)
                partTypeEdgeLeft = New Edges(cabEdgeList.Item(1).edgeName, cabEdgeList.Item(1).edgeThickness, cabEdgeList.Item(1).edgeTexture, 0)
                partTypeEdgeRight = New Edges(cabEdgeList.Item(1).edgeName, cabEdgeList.Item(1).edgeThickness, cabEdgeList.Item(1).edgeTexture, 0)
            Catch ex As Exception
                ' Only the front edge is retried, and only when the list has more than two
                ' entries. Edges set before the exception stay set, and the rest stay Nothing.
                If cabEdgeList.Count > 2 Then
                    partTypeEdgeFront = New Edges(cabEdgeList.Item(2).edgeName, cabEdgeList.Item(2).edgeThickness, cabEdgeList.Item(2).edgeTexture, 0)
                End If
            End Try
            ' These are Doubles, so each veneer and surface thickness keeps its fraction, like the
            ' panel thickness. Example: panel 19 with 0.6 veneer on both sides gives 20.2.
            Dim outsideVeneerThickness As Double = 0
            Dim insideVeneerThickness As Double = 0
            Dim outsideSurfaceThickness As Double = 0
            Dim insideSurfaceThickness As Double = 0
            If Not IsNothing(partTypeVeneerOutside) Then
                outsideVeneerThickness = partTypeVeneerOutside.veneerThickness
            End If
            If Not IsNothing(partTypeVeneerInside) Then
                insideVeneerThickness = partTypeVeneerInside.veneerThickness
            End If
            If Not IsNothing(partTypeSurfaceInside) Then
                insideSurfaceThickness = partTypeSurfaceInside.surfaceThickness
            End If
            If Not IsNothing(partTypeSurfaceOutside) Then
                outsideSurfaceThickness = partTypeSurfaceOutside.surfaceThickness
            End If
            ' Edges add nothing to this sum. Example: panel 19, veneers 0.6 each and surfaces 0.2
            ' each gives 19 + 0.6 + 0.6 + 0.2 + 0.2 = 20.6.
            partTypeThickness = partTypePanel.panelThickness + insideVeneerThickness + outsideVeneerThickness + insideSurfaceThickness + outsideSurfaceThickness
        End If
        ' A missing panel or a layer sum of zero or less falls back to the passed thickness.
        ' Example: with an empty cabPanelList and partTypeThicknessIN 19 the result is 19. A panel
        ' of 19 in the list makes the argument ignored.
        If partTypeThickness <= 0 Then
            partTypeThickness = partTypeThicknessIN
        End If
        ' Starts equal to partTypeThickness; nothing in this constructor makes the two differ.
        partTypeThicknessGes = partTypeThickness
        ' Edge info strings start empty rather than Nothing.
        partTypeEdgeInfoFront = ""
        partTypeEdgeInfoBack = ""
        partTypeEdgeInfoLeft = ""
        partTypeEdgeInfoRight = ""
        Me.partTypeExportPartlist = True
        Me.partTypeExportCNC = True

    End Sub

End Class

''' <summary>
''' Holds one panel core material with stock size, price, density and edge data. The constructors
''' set only name, thickness, texture, RGB and ID; all other fields are filled field by field.
''' </summary>
<Serializable>
Public Class Panels
    Public panelID As Integer
    Public panelEAN As Integer
    Public panelArtikelID As Integer
    Public panelUnit As Integer
    Public panelName As String
    Public panelDescription As String
    Public panelThickness As Double
    Public panelPriceSQM As Double
    Public panelPriceM3 As Double
    Public panelPricePerUnit As Double
    Public panelDensity As Double
    Public panelRotateable As Integer
    Public panelRawLength As Double
    Public panelRawWidth As Double
    Public panelTexture As String
    Public panelRGB As Drawing.Color
    ''' <summary>
    ''' No constructor here sets these four edge references, so they stay Nothing until assigned.
    ''' </summary>
    Public panelEdgeThin As Edges
    Public panelEdgeMedium As Edges
    Public panelEdgeThick As Edges
    Public panelEdgeMassive As Edges
    Public panelWastePercentage As Double
    Public panelOrderMat As Boolean = False
    Public panelFormatCNC As Boolean = True
    Public panelAlsaViaMat As Boolean = True

    ''' <summary>
    ''' Leaves panelRGB at Color.Empty, while both other constructors set a color.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Sub New(ByVal panelNameIn As String,
                   ByVal panelPanelThicknessIN As Double,
                   ByVal panelPanelTextureIN As String,
                   ByVal panelPanelIDIN As Integer,
                   ByVal panelPanelRGBIN As Drawing.Color)
        panelName = panelNameIn
        panelThickness = panelPanelThicknessIN
        panelTexture = panelPanelTextureIN
        panelRGB = panelPanelRGBIN
        panelID = panelPanelIDIN

    End Sub

    ''' <summary>
    ''' Same as the five-argument constructor, but with White as the color.
    ''' </summary>
    Public Sub New(ByVal panelNameIn As String,
                   ByVal panelPanelThicknessIN As Double,
                   ByVal panelPanelTextureIN As String,
                   ByVal panelPanelIDIN As Integer)
        panelName = panelNameIn
        panelThickness = panelPanelThicknessIN
        panelTexture = panelPanelTextureIN
        panelRGB = Drawing.Color.White
        panelID = panelPanelIDIN

    End Sub

End Class

''' <summary>
''' Holds a veneer layer. In the Materialsets layered constructor its thickness counts only when
''' veneerName is non-empty, while its texture counts either way.
''' </summary>
<Serializable>
Public Class Veneers
    Public veneerID As Integer
    Public veneerEAN As Integer
    Public veneerArtikelID As Integer
    Public veneerName As String
    Public veneerDescription As String
    Public veneerThickness As Double
    Public veneerRotateable As Integer
    Public veneerRawLength As Double
    Public veneerRawWidth As Double
    Public veneerPriceSQM As Double
    Public veneerDensity As Double
    Public veneerTexture As String
    Public veneerRGB As Drawing.Color

    ''' <summary>
    ''' Leaves veneerRGB at Color.Empty and all strings Nothing.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Sub New(ByVal veneerNameIn As String,
                   ByVal veneerveneerThicknessIN As Double,
                   ByVal veneerveneerTextureIN As String,
                   ByVal veneerIDIN As Integer,
                   ByVal veneerveneerRGBIN As Drawing.Color)
        veneerName = veneerNameIn
        veneerThickness = veneerveneerThicknessIN
        veneerTexture = veneerveneerTextureIN
        veneerRGB = veneerveneerRGBIN
        veneerID = veneerIDIN

    End Sub

    ''' <summary>
    ''' Same as the five-argument constructor, but with White as the color.
    ''' </summary>
    Public Sub New(ByVal veneerNameIn As String,
                   ByVal veneerveneerThicknessIN As Double,
                   ByVal veneerveneerTextureIN As String,
                   ByVal veneerIDIN As Integer)

        veneerName = veneerNameIn
        veneerThickness = veneerveneerThicknessIN
        veneerTexture = veneerveneerTextureIN
        veneerRGB = Drawing.Color.White
        veneerID = veneerIDIN

    End Sub

End Class

''' <summary>
''' Holds a surface layer, with the same name rule as veneers: thickness counts in Materialsets only
''' for a non-empty surfaceName.
''' </summary>
<Serializable>
Public Class Surfaces
    Public surfaceID As Integer
    Public surfaceEAN As Integer
    Public surfaceArtikelID As Integer
    Public surfaceName As String
    Public surfaceDescription As String
    Public surfaceThickness As Double
    Public surfacePriceSQM As Double
    Public surfaceTexture As String
    Public surfaceRGB As Drawing.Color

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Unlike the other classes here, the four-argument constructor comes first; it uses White as
    ''' the color.
    ''' </summary>
    Public Sub New(ByVal surfaceNameIn As String,
                   ByVal surfacesurfaceThicknessIN As Double,
                   ByVal surfacesurfaceTextureIN As String,
                   ByVal surfaceIDIN As Integer)

        surfaceName = surfaceNameIn
        surfaceThickness = surfacesurfaceThicknessIN
        surfaceTexture = surfacesurfaceTextureIN
        surfaceRGB = Drawing.Color.White
        surfaceID = surfaceIDIN

    End Sub

    Public Sub New(ByVal surfaceNameIn As String,
                   ByVal surfacesurfaceThicknessIN As Double,
                   ByVal surfacesurfaceTextureIN As String,
                   ByVal surfaceIDIN As Integer,
                   ByVal surfacesurfaceRGBIN As Drawing.Color)

        surfaceName = surfaceNameIn
        surfaceThickness = surfacesurfaceThicknessIN
        surfaceTexture = surfacesurfaceTextureIN
        surfaceRGB = surfacesurfaceRGBIN
        surfaceID = surfaceIDIN

    End Sub

End Class

''' <summary>
''' Holds an edge band. edgeWidth, edgeMinWidth, edgeMaxWidth and edgePricePM are set by no
''' constructor here, and edge thickness is part of no thickness sum in this file.
''' </summary>
<Serializable>
Public Class Edges
    Public edgeID As Integer
    Public edgeEAN As Integer
    Public edgeArtikelID As Integer
    Public edgeName As String
    Public edgeDescription As String
    Public edgeThickness As Double
    Public edgeWidth As Double
    Public edgeMinWidth As Double
    Public edgeMaxWidth As Double
    Public edgePricePM As Double
    Public edgeTexture As String
    Public edgeRGB As Drawing.Color

    Public Sub New()

    End Sub

    Public Sub New(ByVal edgeNameIn As String,
                   ByVal edgeedgeThicknessIN As Double,
                   ByVal edgeedgeTextureIN As String,
                   ByVal edgeIDIN As Integer,
                   ByVal edgeedgeRGBIN As Drawing.Color)
        edgeName = edgeNameIn
        edgeThickness = edgeedgeThicknessIN
        edgeTexture = edgeedgeTextureIN
        edgeRGB = edgeedgeRGBIN
        edgeID = edgeIDIN

    End Sub

    ''' <summary>
    ''' Same as the five-argument constructor, but with White as the color.
    ''' </summary>
    Public Sub New(ByVal edgeNameIn As String,
                   ByVal edgeedgeThicknessIN As Double,
                   ByVal edgeedgeTextureIN As String,
                   ByVal edgeIDIN As Integer)
        edgeName = edgeNameIn
        edgeThickness = edgeedgeThicknessIN
        edgeTexture = edgeedgeTextureIN
        edgeRGB = Drawing.Color.White
        edgeID = edgeIDIN

    End Sub

End Class

''' <summary>
''' Holds one named price entry. Neither constructor sets priceID, so it stays 0 until assigned.
''' </summary>
<Serializable>
Public Class pricing
    Public priceID As Integer
    Public priceName As String
    Public priceDescription As String
    Public pricePrice As Double
    Public priceKST As String 'Kostenträger
    Public priceCurrency As String
    Public priceFormula As String

    Public Sub New()

    End Sub

    Public Sub New(ByVal priceNameIN As String,
                   ByVal priceDescriptionIN As String,
                   ByVal pricePriceIN As Double,
                   ByVal priceKSTIN As String,
                   ByVal priceCurrencyIN As String)
        priceName = priceNameIN
        priceDescription = priceDescriptionIN
        pricePrice = pricePriceIN
        priceKST = priceKSTIN
        priceCurrency = priceCurrencyIN
        ' Starts as an empty string, so after this constructor priceFormula is never Nothing,
        ' while the parameterless constructor leaves it Nothing.
        priceFormula = ""
    End Sub

End Class
