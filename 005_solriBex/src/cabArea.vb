''' <summary>
''' Holds one rectangular area of a cabinet: its own and parent ids, level, divider count and
''' direction, row and column place, position, size, and per-side element id lists with thicknesses.
''' The constructor copies the given values, then fills the attached cabAreaParameter with gaps from
''' the active entry of cabParameterList. A top-level area (parent id 0) takes every gap straight
''' from those settings, while a child area inherits its edge gaps from its parent at
''' cabAreaList(parent id - 1), so a parent must already be in that list before its children are
''' built. The private fields are reached through matching properties, and the id-list properties
''' hand out the lists themselves, not copies.
''' </summary>
<Serializable>
Public Class cabArea
    ' cabinet area - do not put functions in here!!!!
    Public cabAreaParameters As New cabAreaParameter
    ''' <summary>
    ''' Own id; children find their parent at index idParentCA - 1 of cabAreaList, so an area with
    ''' id n is expected at index n - 1.
    ''' </summary>
    Dim idCA As Integer
    ''' <summary>
    ''' 0 marks a top-level area whose gaps come straight from the cabinet settings; any other value
    ''' must name an area already present in cabAreaList.
    ''' </summary>
    Dim idParentCA As Integer
    ''' <summary>
    ''' At level 1 a last-in-row area marks itself last in the last row, while deeper levels copy
    ''' that flag from their parent; level 0 never gets a divider count from the constructor.
    ''' </summary>
    Dim idLevel As Integer
    Dim noDividers As Integer
    ''' <summary>
    ''' 1 stores the divider count as horizontal dividers and decides whether the top gap is
    ''' inherited; 2 stores it as vertical dividers and decides the right gap; any other value does
    ''' neither.
    ''' </summary>
    Dim directionDividers As Integer
    Dim lastInRow As Boolean
    Dim firstInRow As Boolean
    ''' <summary>
    ''' Not a constructor argument and has no property: it is set only for child areas that are last
    ''' in their row with direction 1 or 2, otherwise stays False, and is read from the parent by
    ''' deeper children.
    ''' </summary>
    Dim lastInLastRow As Boolean
    Dim firstInFirstRow As Boolean
    Dim posX As Double
    Dim posY As Double
    Dim posZ As Double
    Dim width As Double
    Dim depth As Double
    Dim height As Double
    ''' <summary>
    ''' Each side has a list of element ids plus one thickness; the lists start empty, and the
    ''' constructor fills only the thicknesses, leaving every list empty.
    ''' </summary>
    Dim idLeft As New List(Of Integer)
    Dim thicknessLeft As Double
    Dim idRight As New List(Of Integer)
    Dim thicknessRight As Double
    Dim idTop As New List(Of Integer)
    Dim thicknessTop As Double
    ''' <summary>
    ''' Back and front get no constructor arguments, so their ids and thicknesses stay empty or 0
    ''' until set through the properties.
    ''' </summary>
    Dim idBack As New List(Of Integer)
    Dim thicknessBack As Double
    Dim idFront As New List(Of Integer)
    Dim thicknessFront As Double
    Dim idBottom As New List(Of Integer)
    Dim thicknessBottom As Double
    Dim idColumn As Integer
    Dim idRow As Integer
    Dim idSubArea As Integer
    Public idCI As Integer
    ''' <summary>
    ''' The constructor leaves idPart and firstHolePosZ at 0; they are public fields with no
    ''' property wrapper.
    ''' </summary>
    Public idPart As Integer
    Public firstHolePosZ As Double


    ''' <summary>
    ''' Step order matters: the fields are assigned first because the gap and divider steps below
    ''' read idParentCA, idLevel and directionDividers (through its property). It also reads the
    ''' global cabParameterList(cabParameterActive), which must already exist.
    ''' </summary>
    Sub New(INidCA As Integer, INidParentCA As Integer, INidLevel As Integer, INnoDividers As Integer, INdirectionDividers As Integer, INfirstInRow As Boolean, INlastInRow As Boolean, INposX As Double, INposY As Double, INposZ As Double, INwidth As Double, INdepth As Double, INheight As Double, INidLeft As Integer, INthicknessLeft As Double, INidRight As Integer, INthicknessRight As Double, INidTop As Integer, INthicknessTop As Double, INidBottom As Integer, INthicknessBottom As Double, INstrInterior As String, INstrFront As String, INidColumn As Integer, INidRow As Integer, INidSubArea As Integer, INidCI As Integer)
        idCA = INidCA 'current id
        idParentCA = INidParentCA  ' id of potential parent
        idLevel = INidLevel      ' level of area
        noDividers = INnoDividers  ' number dividers needed
        directionDividers = INdirectionDividers    ' direction of dividers
        lastInRow = INlastInRow        ' last in row
        firstInRow = INfirstInRow   ' first in row
        posX = INposX         ' x pos
        posY = INposY          ' y pos
        posZ = INposZ 'z pos
        width = INwidth         'width
        depth = INdepth        ' depth
        height = INheight          'height
        thicknessLeft = INthicknessLeft   ' thickness left cabinet element
        thicknessRight = INthicknessRight 'thickness right cabinet element
        thicknessTop = INthicknessTop 'thickness top cabinet element
        thicknessBottom = INthicknessBottom ' thickness Bottom cabinet element
        ' set inside and interior
        cabAreaParameters.strInterior = INstrInterior ' define interior element top level
        cabAreaParameters.strFront = INstrFront    ' define front element top level
        idColumn = INidColumn
        idRow = INidRow
        idSubArea = INidSubArea
        idCI = INidCI
        ' set gaps
        If idParentCA = 0 Then
            ' outer walls
            cabAreaParameters.gapLeft = cabParameterList(cabParameterActive).cabGapLeftprop
            cabAreaParameters.gapRight = cabParameterList(cabParameterActive).cabGapRightprop
            cabAreaParameters.gapTop = cabParameterList(cabParameterActive).cabGapTopprop
            cabAreaParameters.gapBottom = cabParameterList(cabParameterActive).cabGapBottomprop
            cabAreaParameters.gapInside = cabParameterList(cabParameterActive).cabGapInsideprop
            cabAreaParameters.gapInterior = cabParameterList(cabParameterActive).cabGapInteriorprop
            cabAreaParameters.FronttypeBottom = 4                 ' no front
            cabAreaParameters.FronttypeTop = 4                 ' no front
            cabAreaParameters.FronttypeLeft = 4                 ' no front
            cabAreaParameters.FronttypeRight = 4                 ' no front
            cabAreaParameters.usedFront = 0
        Else
            ' interior areas
            cabAreaParameters.gapInside = cabParameterList(cabParameterActive).cabGapInsideprop
            ' Inside and interior gaps always come from the cabinet settings, never from the
            ' parent; only the edge gaps below are inherited.
            cabAreaParameters.gapInterior = cabParameterList(cabParameterActive).cabGapInteriorprop
            ' left gap - direction not used
            If INidColumn = 1 Then
                ' get from first subarea
                cabAreaParameters.gapLeft = cabParameterList(cabParameterActive).cabAreaList(idParentCA - 1).cabAreaParameters.gapLeft
            End If
            ' bottom gap - direction not used
            If INidRow = 1 Then
                ' get from first subarea
                cabAreaParameters.gapBottom = cabParameterList(cabParameterActive).cabAreaList(idParentCA - 1).cabAreaParameters.gapBottom
            End If

            ' top and right gap - direction in row
            If INlastInRow And INdirectionDividers = 1 Then
                ' Example: with parent id 3 the values come from cabAreaList(2). With direction 1
                ' only the top gap is inherited and gapRight keeps its default 0; direction 2 does
                ' the reverse. Areas that are not last in their row keep both at 0, just as areas
                ' outside column 1 or row 1 keep gapLeft or gapBottom at 0.
                cabAreaParameters.gapTop = cabParameterList(cabParameterActive).cabAreaList(idParentCA - 1).cabAreaParameters.gapTop
                ' last in last row?
                If idLevel = 1 Then
                    ' Because deeper levels copy the parent's flag, it ends up True only along a
                    ' chain of areas that are each last in their row.
                    lastInLastRow = True
                Else
                    lastInLastRow = cabParameterList(cabParameterActive).cabAreaList(idParentCA - 1).lastInLastRow
                End If
            End If
            If INlastInRow And INdirectionDividers = 2 Then
                ' Same inheritance as the top-gap block above, but for direction 2 and the right
                ' edge.
                cabAreaParameters.gapRight = cabParameterList(cabParameterActive).cabAreaList(idParentCA - 1).cabAreaParameters.gapRight
            If idLevel = 1 Then
                    lastInLastRow = True
                Else
                    lastInLastRow = cabParameterList(cabParameterActive).cabAreaList(idParentCA - 1).lastInLastRow
                End If
            End If

        End If
        ' set dividers - current and child
        If directionDividersprop = 1 And idLevel > 0 And noDividers > 0 Then
            ' how many dividers are needed in current or child levels
            cabAreaParameters.noHDivider = noDividers
        ElseIf directionDividersprop = 2 And idLevel > 0 And noDividers > 0 Then
            ' Example: direction 2, level 1 and noDividers 3 give noVDivider = 3 and leave
            ' noHDivider at 0; a level 0 area or a count of 0 sets neither.
            cabAreaParameters.noVDivider = noDividers
        End If
    End Sub

    ' properties

    Public Property idCAprop As Integer
        Get
            Return idCA
        End Get
        Set(value As Integer)
            idCA = value
        End Set
    End Property

    ''' <summary>
    ''' Changing the parent id later does not re-inherit gaps; the parent lookup happens only during
    ''' construction.
    ''' </summary>
    Public Property idParentCAprop As Integer
        Get
            Return idParentCA
        End Get
        Set(value As Integer)
            idParentCA = value
        End Set
    End Property
    Public Property idLevelprop As Integer
        Get
            Return idLevel
        End Get
        Set(value As Integer)
            idLevel = value
        End Set
    End Property

    ''' <summary>
    ''' Setting this later does not rewrite cabAreaParameters.noHDivider or noVDivider, which the
    ''' constructor fills once.
    ''' </summary>
    Public Property noDividersprop As Integer
        Get
            Return noDividers
        End Get
        Set(value As Integer)
            noDividers = value
        End Set
    End Property
    ''' <summary>
    ''' Changing the direction later does not move the divider count between noHDivider and
    ''' noVDivider, and does not redo the top or right gap inheritance.
    ''' </summary>
    Public Property directionDividersprop As Integer
        Get
            Return directionDividers
        End Get
        Set(value As Integer)
            directionDividers = value
        End Set
    End Property
    Public Property firstInRowprop As Boolean
        Get
            Return firstInRow
        End Get
        Set(value As Boolean)
            firstInRow = value
        End Set
    End Property

    ''' <summary>
    ''' Updating this does not recompute lastInLastRow or the inherited top and right gaps.
    ''' </summary>
    Public Property lastInRowprop As Boolean
        Get
            Return lastInRow
        End Get
        Set(value As Boolean)
            lastInRow = value
        End Set
    End Property

    Public Property posXprop As Double
        Get
            Return posX
        End Get
        Set(value As Double)
            posX = value
        End Set
    End Property
    Public Property posYprop As Double
        Get
            Return posY
        End Get
        Set(value As Double)
            posY = value
        End Set
    End Property
    Public Property posZprop As Double
        Get
            Return posZ
        End Get
        Set(value As Double)
            posZ = value
        End Set
    End Property
    Public Property widthprop As Double
        Get
            Return width
        End Get
        Set(value As Double)
            width = value
        End Set
    End Property
    Public Property depthprop As Double
        Get
            Return depth
        End Get
        Set(value As Double)
            depth = value
        End Set
    End Property
    Public Property heightprop As Double


        Get
            Return height
        End Get
        Set(value As Double)
            height = value
        End Set
    End Property
    ''' <summary>
    ''' Returns the live list, so ids a caller adds change this area directly; the setter swaps in
    ''' the given list rather than copying it.
    ''' </summary>
    Public Property idLeftprop As List(Of Integer)
        Get
            Return idLeft
        End Get
        Set(value As List(Of Integer))
            idLeft = value
        End Set
    End Property
    Public Property thicknessLeftprop As Double
        Get
            Return thicknessLeft
        End Get
        Set(value As Double)
            thicknessLeft = value
        End Set
    End Property
    Public Property idRightprop As List(Of Integer)
        Get
            Return idRight
        End Get
        Set(value As List(Of Integer))
            idRight = value
        End Set
    End Property
    Public Property thicknessRightprop As Double
        Get
            Return thicknessRight
        End Get
        Set(value As Double)
            thicknessRight = value
        End Set
    End Property
    Public Property idTopprop As List(Of Integer)
        Get
            Return idTop
        End Get
        Set(value As List(Of Integer))
            idTop = value
        End Set
    End Property
    Public Property thicknessTopprop As Double
        Get
            Return thicknessTop
        End Get
        Set(value As Double)
            thicknessTop = value
        End Set
    End Property
    Public Property idBackprop As List(Of Integer)
        Get
            ' if covers back, then 1 back id, if not (default, default has 0 as it is always cover if first in row)
            Return idBack
        End Get
        Set(value As List(Of Integer))
            idBack = value
        End Set
    End Property
    Public Property thicknessBackprop As Double
        Get
            Return thicknessBack
        End Get
        Set(value As Double)
            thicknessBack = value
        End Set
    End Property
    Public Property idFrontprop As List(Of Integer)
        Get
            ' if not lastinrow, then 0 front id
            Return idFront
        End Get
        Set(value As List(Of Integer))
            idFront = value
        End Set
    End Property
    Public Property thicknessFrontprop As Double
        Get
            Return thicknessFront
        End Get
        Set(value As Double)
            thicknessFront = value
        End Set
    End Property
    Public Property idBottomprop As List(Of Integer)
        Get
            ' if covers bottom, then 1 bottom id, if not (default, default has 0 as it is covers the bottom)
            Return idBottom
        End Get
        Set(value As List(Of Integer))
            idBottom = value
        End Set
    End Property
    Public Property thicknessBottomprop As Double
        Get
            Return thicknessBottom
        End Get
        Set(value As Double)
            thicknessBottom = value
        End Set
    End Property

    ''' <summary>
    ''' A value of 1 at construction inherits the parent's left gap; changing it afterwards has no
    ''' effect on gaps.
    ''' </summary>
    Public Property idColumnprop As Integer
        Get
            Return idColumn
        End Get
        Set(value As Integer)
            idColumn = value
        End Set
    End Property
    ''' <summary>
    ''' As with the column, a value of 1 at construction inherits the parent's bottom gap, and later
    ''' changes leave gaps as they are.
    ''' </summary>
    Public Property idRowprop As Integer
        Get
            Return idRow
        End Get
        Set(value As Integer)
            idRow = value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given; unlike column and row, it plays no part in the constructor's gap logic.
    ''' </summary>
    Public Property idSubAreaprop As Integer
        Get
            Return idSubArea
        End Get
        Set(value As Integer)
            idSubArea = value
        End Set
    End Property




End Class
