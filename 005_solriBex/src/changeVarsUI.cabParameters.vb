' Writes single settings from the UI into the cabinet parameter record selected by
' cabParameterActive within cabParameterList, with one public Sub per setting. Every Sub indexes
' cabParameterList(cabParameterActive), so that index must point at an existing entry before any
' of them is called. Only the amount setter returns early when the list is empty. Most Subs store
' their argument unchanged, but a few derive the value: the amount is parsed and floored, the two
' angle-width settings are capped by the width of area 0, the bottom-division and plinth-leg flags
' cascade into related flags, and one setter reads a form checkbox instead of its argument. The
' two area-parameter setters at the end also call cabParameterBackup after changing an area.
Partial Public Module changeVarsUI
    ''' <summary>
    ''' Every setter reads cabParameterActive at call time, so changing the active index between
    ''' calls sends later values to a different cabinet entry.
    ''' </summary>
    Public Sub cabParameterList_cabEdgeAutomatics(valVar As Boolean)
        cabParameterList(cabParameterActive).cabDetailEdgeAutomatics = valVar
    End Sub
    Public Sub cabParameterList_cabConnectorsInsideBack(valVar As Boolean)

        ' The setter says Connectors, but the field it writes is cabConnectionInsideBack.
        cabParameterList(cabParameterActive).cabConnectionInsideBack = valVar

    End Sub
    Public Sub cabParameterList_cabHandleDrillHole(valVar As Boolean)

        cabParameterList(cabParameterActive).cabHandleDrillHoles = valVar

    End Sub
    ''' <summary>
    ''' Writes the same cabPufferDrill field as cabParameterList_cabPufferDrill further down, so
    ''' either Sub sets that flag.
    ''' </summary>
    Public Sub cabParameterList_cabPufferDrillHole(valVar As Boolean)

        cabParameterList(cabParameterActive).cabPufferDrill = valVar

    End Sub
    Public Sub cabParameterList_cabDetailMS(valVar As Integer)

        ' The Integer is stored without a range check, as in the other Integer setters here.
        cabParameterList(cabParameterActive).cabDetailMS = valVar

    End Sub
    Public Sub cabParameterList_cabDivideBackLevel(ByVal valVar As Integer)

        cabParameterList(cabParameterActive).cabDivideBackLevel = valVar

    End Sub
    Public Sub cabParameterList_cabBackMinThicknessDivider(ByVal valVar As Integer)

        cabParameterList(cabParameterActive).cabBackMinThicknessDivider = valVar

    End Sub
    Public Sub cabParameterList_cabDrawerName(ByVal valVar As String)

        ' The string is stored as is; an empty string or Nothing is written through without any
        ' check or trimming.
        cabParameterList(cabParameterActive).cabDrawerName = valVar

    End Sub
    Public Sub cabParameterList_cabDrawerInteriorName(ByVal valVar As String)

        cabParameterList(cabParameterActive).cabDrawerInteriorName = valVar

    End Sub
    Public Sub cabParameterList_cabConnectionAdjShelves(ByVal valVar As String)

        cabParameterList(cabParameterActive).cabConnectionAdjShelves = valVar

    End Sub
    Public Sub cabParameterList_cabAmount(ByVal valVar As String)
        ' This is the only setter here that guards against an empty cabParameterList; with no
        ' entries it changes nothing instead of indexing.
        If cabParameterList.Count = 0 Then Exit Sub

        ' cabMath.valFromString turns the text into a number and Int then floors it, so a parsed
        ' 3.9 stores 3 and a parsed -2.5 stores -3 rather than rounding.
        cabParameterList(cabParameterActive).cabAmount = Int(cabMath.valFromString(valVar))
    End Sub
    Public Sub cabParameterList_cabConnection(ByVal valVar As String)

        cabParameterList(cabParameterActive).cabConnection = valVar

    End Sub
    Public Sub cabParameterList_cabConnectionDS(ByVal valVar As String)

        cabParameterList(cabParameterActive).cabConnectionDS = valVar

    End Sub
    Public Sub cabParameterList_cabConnectionMitre(ByVal valVar As String)

        cabParameterList(cabParameterActive).cabConnectionMitre = valVar

    End Sub
    Public Sub cabParameterList_cabConnectionRail(ByVal valVar As String)

        cabParameterList(cabParameterActive).cabConnectionRail = valVar

    End Sub
    Public Sub cabParameterList_cabConnectionDrawer(ByVal valVar As String)

        ' The field name is plural, cabConnectionDrawers, unlike the setter.
        cabParameterList(cabParameterActive).cabConnectionDrawers = valVar

    End Sub
    Public Sub cabParameterList_cabConnectionDrawerBottom(ByVal valVar As String)

        cabParameterList(cabParameterActive).cabConnectionDrawerBottom = valVar

    End Sub
    Public Sub cabParameterList_cabHalfOnlay(ByVal valVar As Boolean)

        cabParameterList(cabParameterActive).cabHalfOnlay = valVar

    End Sub
    Public Sub cabParameterList_partType_partTypeThicknessGes(ByVal valVar1 As Integer, ByVal valVar2 As Double)

        ' valVar1 selects the part type by index, and that index is not range-checked.
        With cabParameterList(cabParameterActive).partType(valVar1)

            ' Only the Ges thickness changes here; partTypeThickness, which the left angle-width
            ' cap below reads from partType(5), is left as it was.
            .partTypeThicknessGes = valVar2

        End With

    End Sub
    Public Sub cabParameterList_cabDividePlinth(ByVal valVar As Boolean)

        cabParameterList(cabParameterActive).cabDividePlinth = valVar

    End Sub
    Public Sub cabParameterList_cabDivideBottom(ByVal valVar As Boolean)

        cabParameterList(cabParameterActive).cabDivideBottom = valVar

        ' Turning the bottom division off also turns the plinth division off, through its own
        ' setter. Turning it on leaves cabDividePlinth untouched, so the plinth must be switched
        ' on separately.
        If valVar = False Then

            cabParameterList_cabDividePlinth(valVar)

        End If

    End Sub
    Public Sub cabParameterList_cabPlinthType(valVar As Integer)

        ' The plinth type code is stored without checking that it is a known value.
        cabParameterList(cabParameterActive).cabPlinthType = valVar

    End Sub
    Public Sub cabParameterList_cabPlinthHeight(ByVal valVar As Double)

        ' The plinth height and the four offsets below are Doubles stored without clamping, so
        ' negative values pass through unchanged.
        cabParameterList(cabParameterActive).cabPlinthHeight = valVar

    End Sub
    Public Sub cabParameterList_cabPlinthPanelFront(ByVal valVar As Boolean)

        ' The four plinth panel flags are independent; setting one side changes none of the
        ' others.
        cabParameterList(cabParameterActive).cabPlinthPanelFront = valVar

    End Sub
    Public Sub cabParameterList_cabPlinthPanelBack(ByVal valVar As Boolean)

        cabParameterList(cabParameterActive).cabPlinthPanelBack = valVar

    End Sub
    Public Sub cabParameterList_cabPlinthPanelLeft(ByVal valVar As Boolean)

        cabParameterList(cabParameterActive).cabPlinthPanelLeft = valVar

    End Sub
    Public Sub cabParameterList_cabPlinthPanelRight(ByVal valVar As Boolean)

        cabParameterList(cabParameterActive).cabPlinthPanelRight = valVar

    End Sub
    Public Sub cabParameterList_cabPlinthOffsetFront(ByVal valVar As Double)

        cabParameterList(cabParameterActive).cabPlinthOffsetFront = valVar

    End Sub
    Public Sub cabParameterList_cabPlinthOffsetBack(ByVal valVar As Double)

        cabParameterList(cabParameterActive).cabPlinthOffsetBack = valVar

    End Sub
    Public Sub cabParameterList_cabPlinthOffsetLeft(ByVal valVar As Double)

        cabParameterList(cabParameterActive).cabPlinthOffsetLeft = valVar

    End Sub
    Public Sub cabParameterList_cabPlinthOffsetRight(ByVal valVar As Double)

        cabParameterList(cabParameterActive).cabPlinthOffsetRight = valVar

    End Sub
    Public Sub cabParameterList_cabTrimLeftType(ByVal valVar As Integer)

        cabParameterList(cabParameterActive).cabTrimLeftType = valVar

    End Sub
    Public Sub cabParameterList_cabTrimLeftHeight(ByVal valVar As Double)

        cabParameterList(cabParameterActive).cabTrimLeftHeight = valVar

    End Sub
    ''' <summary>
    ''' The name order differs from the field: this setter writes cabTrimLeftOffsetFront. The
    ''' right-side and bottom-offset setters below follow the same swap, for example
    ''' OffsetBottomRight writes cabTrimRightOffsetBottom.
    ''' </summary>
    Public Sub cabParameterList_cabTrimOffsetFrontLeft(ByVal valVar As Double)

        cabParameterList(cabParameterActive).cabTrimLeftOffsetFront = valVar

    End Sub
    Public Sub cabParameterList_cabTrimRightType(ByVal valVar As Integer)

        cabParameterList(cabParameterActive).cabTrimRightType = valVar

    End Sub
    Public Sub cabParameterList_cabTrimRightHeight(ByVal valVar As Double)

        cabParameterList(cabParameterActive).cabTrimRightHeight = valVar

    End Sub
    Public Sub cabParameterList_cabTrimOffsetFrontRight(ByVal valVar As Double)

        cabParameterList(cabParameterActive).cabTrimRightOffsetFront = valVar

    End Sub
    Public Sub cabParameterList_cabTrimOffsetBottomRight(ByVal valVar As Double)

        cabParameterList(cabParameterActive).cabTrimRightOffsetBottom = valVar

    End Sub
    Public Sub cabParameterList_cabTrimOffsetBottomLeft(ByVal valVar As Double)

        cabParameterList(cabParameterActive).cabTrimLeftOffsetBottom = valVar

    End Sub
    Public Sub cabParameterList_cabTrimTopType(ByVal valVar As Integer)

        ' The top-trim type code is stored without a range check, like the left and right trim
        ' types above.
        cabParameterList(cabParameterActive).cabTrimTopType = valVar

    End Sub
    Public Sub cabParameterList_cabTrimTopHeight(ByVal valVar As Double)

        cabParameterList(cabParameterActive).cabTrimTopHeight = valVar

    End Sub
    ''' <summary>
    ''' The setters named cabTrimPanelFront, Back, Left and Right all write the top trim's panel
    ''' flags (cabTrimTopPanel...), not the side trims.
    ''' </summary>
    Public Sub cabParameterList_cabTrimPanelFront(ByVal valVar As Boolean)

        cabParameterList(cabParameterActive).cabTrimTopPanelFront = valVar

    End Sub
    Public Sub cabParameterList_cabTrimPanelBack(ByVal valVar As Boolean)

        cabParameterList(cabParameterActive).cabTrimTopPanelBack = valVar

    End Sub
    Public Sub cabParameterList_cabTrimPanelLeft(ByVal valVar As Boolean)

        cabParameterList(cabParameterActive).cabTrimTopPanelLeft = valVar

    End Sub
    Public Sub cabParameterList_cabTrimPanelRight(ByVal valVar As Boolean)

        cabParameterList(cabParameterActive).cabTrimTopPanelRight = valVar

    End Sub
    Public Sub cabParameterList_cabTrimPanelRightSideBack(ByVal valVar As Boolean)

        ' These two write the side trims' back panels: RightSideBack goes to cabTrimRightPanelBack
        ' and LeftSideBack goes to cabTrimLeftPanelBack.
        cabParameterList(cabParameterActive).cabTrimRightPanelBack = valVar

    End Sub
    Public Sub cabParameterList_cabTrimPanelLeftSideBack(ByVal valVar As Boolean)

        cabParameterList(cabParameterActive).cabTrimLeftPanelBack = valVar

    End Sub
    Public Sub cabParameterList_cabTrimOffsetFront(ByVal valVar As Double)

        ' cabTrimOffsetFront writes the top trim's front offset. The Back, Left and Right offset
        ' setters further down likewise write cabTrimTopOffset fields.
        cabParameterList(cabParameterActive).cabTrimTopOffsetFront = valVar

    End Sub
    Public Sub cabParameterList_cabTrimPanelTopOverlapFront(ByVal valVar As Double)

        ' Each of the four top trim panel overlaps is a separate Double, and no relation between
        ' them is enforced here.
        cabParameterList(cabParameterActive).cabTrimPanelTopOverlapFront = valVar

    End Sub
    Public Sub cabParameterList_cabTrimPanelTopOverlapBack(ByVal valVar As Double)

        cabParameterList(cabParameterActive).cabTrimPanelTopOverlapBack = valVar

    End Sub
    Public Sub cabParameterList_cabTrimPanelTopOverlapLeft(ByVal valVar As Double)

        cabParameterList(cabParameterActive).cabTrimPanelTopOverlapLeft = valVar

    End Sub
    Public Sub cabParameterList_cabTrimPanelTopOverlapRight(ByVal valVar As Double)

        cabParameterList(cabParameterActive).cabTrimPanelTopOverlapRight = valVar

    End Sub
    Public Sub cabParameterList_cabTrimTopOverlapLeft(ByVal valVar As Double)

        ' The cabTrimTopOverlap fields are separate from the cabTrimPanelTopOverlap fields above,
        ' so setting one group leaves the other unchanged.
        cabParameterList(cabParameterActive).cabTrimTopOverlapLeft = valVar

    End Sub
    Public Sub cabParameterList_cabTrimTopOverlapRight(ByVal valVar As Double)

        cabParameterList(cabParameterActive).cabTrimTopOverlapRight = valVar

    End Sub
    Public Sub cabParameterList_cabTrimTopOverlapTop(ByVal valVar As Double)

        cabParameterList(cabParameterActive).cabTrimTopOverlapTop = valVar

    End Sub
    Public Sub cabParameterList_cabTrimTopOverlapBottom(ByVal valVar As Double)

        cabParameterList(cabParameterActive).cabTrimTopOverlapBottom = valVar

    End Sub
    Public Sub cabParameterList_cabTrimFlushToFront(ByVal valVar As Boolean)

        ' The flush-to-front flag and its overlap are stored independently; setting the flag to
        ' False does not reset cabTrimFlushToFrontOverlap.
        cabParameterList(cabParameterActive).cabTrimFlushToFront = valVar

    End Sub
    Public Sub cabParameterList_cabTrimFlushToFrontOverlap(ByVal valVar As Double)

        cabParameterList(cabParameterActive).cabTrimFlushToFrontOverlap = valVar

    End Sub
    Public Sub cabParameterList_cabTrimLeftOverlapLeft(ByVal valVar As Double)

        ' The left trim's four overlaps are stored per side without bounds; the right trim's
        ' setters below mirror them field for field.
        cabParameterList(cabParameterActive).cabTrimLeftOverlapLeft = valVar

    End Sub
    Public Sub cabParameterList_cabTrimLeftOverlapRight(ByVal valVar As Double)

        cabParameterList(cabParameterActive).cabTrimLeftOverlapRight = valVar

    End Sub
    Public Sub cabParameterList_cabTrimLeftOverlapTop(ByVal valVar As Double)

        cabParameterList(cabParameterActive).cabTrimLeftOverlapTop = valVar

    End Sub
    Public Sub cabParameterList_cabTrimLeftOverlapBottom(ByVal valVar As Double)

        cabParameterList(cabParameterActive).cabTrimLeftOverlapBottom = valVar

    End Sub
    Public Sub cabParameterList_cabTrimRightOverlapLeft(ByVal valVar As Double)

        cabParameterList(cabParameterActive).cabTrimRightOverlapLeft = valVar

    End Sub
    Public Sub cabParameterList_cabTrimRightOverlapRight(ByVal valVar As Double)

        cabParameterList(cabParameterActive).cabTrimRightOverlapRight = valVar

    End Sub
    Public Sub cabParameterList_cabTrimRightOverlapTop(ByVal valVar As Double)

        cabParameterList(cabParameterActive).cabTrimRightOverlapTop = valVar

    End Sub
    Public Sub cabParameterList_cabTrimRightOverlapBottom(ByVal valVar As Double)

        cabParameterList(cabParameterActive).cabTrimRightOverlapBottom = valVar

    End Sub
    Public Sub cabParameterList_cabTrimOffsetBack(ByVal valVar As Double)

        ' This offset and the Left and Right ones that follow belong to the top trim, matching
        ' cabTrimTopOffsetFront.
        cabParameterList(cabParameterActive).cabTrimTopOffsetBack = valVar

    End Sub
    Public Sub cabParameterList_cabTrimOffsetLeft(ByVal valVar As Double)

        cabParameterList(cabParameterActive).cabTrimTopOffsetLeft = valVar

    End Sub
    Public Sub cabParameterList_cabTrimOffsetRight(ByVal valVar As Double)

        cabParameterList(cabParameterActive).cabTrimTopOffsetRight = valVar

    End Sub
    Public Sub cabParameterList_cabTrimPanelLeftOverlapTop(ByVal valVar As Double)

        ' The left and right trim panel overlaps are one Double per side and direction, stored
        ' unchanged.
        cabParameterList(cabParameterActive).cabTrimPanelLeftOverlapTop = valVar

    End Sub
    Public Sub cabParameterList_cabTrimPanelLeftOverlapBottom(ByVal valVar As Double)

        cabParameterList(cabParameterActive).cabTrimPanelLeftOverlapBottom = valVar

    End Sub
    Public Sub cabParameterList_cabTrimPanelLeftOverlapFront(ByVal valVar As Double)

        cabParameterList(cabParameterActive).cabTrimPanelLeftOverlapFront = valVar

    End Sub
    Public Sub cabParameterList_cabTrimPanelLeftOverlapBack(ByVal valVar As Double)

        cabParameterList(cabParameterActive).cabTrimPanelLeftOverlapBack = valVar

    End Sub
    Public Sub cabParameterList_cabTrimPanelRightOverlapTop(ByVal valVar As Double)

        cabParameterList(cabParameterActive).cabTrimPanelRightOverlapTop = valVar

    End Sub
    Public Sub cabParameterList_cabTrimPanelRightOverlapBottom(ByVal valVar As Double)

        cabParameterList(cabParameterActive).cabTrimPanelRightOverlapBottom = valVar

    End Sub
    Public Sub cabParameterList_cabTrimPanelRightOverlapFront(ByVal valVar As Double)

        cabParameterList(cabParameterActive).cabTrimPanelRightOverlapFront = valVar

    End Sub
    Public Sub cabParameterList_cabTrimPanelRightOverlapBack(ByVal valVar As Double)

        cabParameterList(cabParameterActive).cabTrimPanelRightOverlapBack = valVar

    End Sub
    Public Sub cabParameterList_cabFrontFrame(ByVal valVar As Boolean)

        cabParameterList(cabParameterActive).cabFrontFrame = valVar

    End Sub
    Public Sub cabParameterList_cabPlaceHorizontalInRowOfHoles(ByVal valVar As Boolean)

        cabParameterList(cabParameterActive).cabPlaceHorizontalInRowOfHoles = valVar

    End Sub
    ''' <summary>
    ''' The stored value is taken from CheckBoxItem111 on TelteDex2017, not from valVar. That form
    ''' item must exist whenever this runs.
    ''' </summary>
    Public Sub cabParameterList_cabUseDurchgangsverbinder(ByVal valVar As Boolean)
        ' Val turns the checkbox's CheckState enum into its underlying number, so the stored
        ' Integer follows the state code rather than a True/False value.
        Dim cabUseDurchgangsverbinderInt As Integer = Val(TelteDex2017.CheckBoxItem111.CheckState)

        cabParameterList(cabParameterActive).cabUseDurchgangsverbinder = cabUseDurchgangsverbinderInt

    End Sub
    Public Sub cabParameterList_cabFrontMitre(ByVal valVar As Boolean)

        cabParameterList(cabParameterActive).cabFrontMitre = valVar

    End Sub

    Public Sub cabParameterList_cabHandleDistHorizontal(ByVal valVar As Double)

        ' The handle distance setters write fields named cabHandleDistHandle...; these and the
        ' hole sizes below are stored as given, with no unit conversion.
        cabParameterList(cabParameterActive).cabHandleDistHandleHorizontal = valVar

    End Sub
    Public Sub cabParameterList_cabHandleDistVertical(ByVal valVar As Double)

        cabParameterList(cabParameterActive).cabHandleDistHandleVertical = valVar

    End Sub
    Public Sub cabParameterList_cabHandleDiaHole(ByVal valVar As Double)

        cabParameterList(cabParameterActive).cabHandleDiaHole = valVar

    End Sub
    Public Sub cabParameterList_cabHandleDistHoles(ByVal valVar As Double)

        cabParameterList(cabParameterActive).cabHandleDistHoles = valVar

    End Sub
    Public Sub cabParameterList_cabHandleDepthHole(ByVal valVar As Double)

        cabParameterList(cabParameterActive).cabHandleDepthHole = valVar

    End Sub
    Public Sub cabParameterList_cabPufferDrill(ByVal valVar As Boolean)

        ' Shares its target field with cabParameterList_cabPufferDrillHole, so whichever runs last
        ' decides the flag.
        cabParameterList(cabParameterActive).cabPufferDrill = valVar

    End Sub
    Public Sub cabParameterList_cabPufferDist(ByVal valVar As Double)

        ' The puffer distances, diameter and depth are plain Doubles with no lower bound applied
        ' here.
        cabParameterList(cabParameterActive).cabPufferDist = valVar

    End Sub
    Public Sub cabParameterList_cabPufferDistY(ByVal valVar As Double)

        cabParameterList(cabParameterActive).cabPufferDistY = valVar

    End Sub
    Public Sub cabParameterList_cabPufferDia(ByVal valVar As Double)

        cabParameterList(cabParameterActive).cabPufferDia = valVar

    End Sub
    Public Sub cabParameterList_cabPufferDepth(ByVal valVar As Double)

        cabParameterList(cabParameterActive).cabPufferDepth = valVar

    End Sub
    Public Sub cabParameterList_cabProfileLWidth(ByVal valVar As Double)

        ' The ProfileL setters drop the L in the field names and write cabProfileWidth,
        ' cabProfileOverlap and their Middle variants.
        cabParameterList(cabParameterActive).cabProfileWidth = valVar

    End Sub
    Public Sub cabParameterList_cabProfileLOverlap(ByVal valVar As Double)

        cabParameterList(cabParameterActive).cabProfileOverlap = valVar

    End Sub
    Public Sub cabParameterList_cabProfileLWidthMiddle(ByVal valVar As Double)

        cabParameterList(cabParameterActive).cabProfileWidthMiddle = valVar

    End Sub
    Public Sub cabParameterList_cabProfileLOverlapMiddle(ByVal valVar As Double)

        cabParameterList(cabParameterActive).cabProfileOverlapMiddle = valVar

    End Sub
    Public Sub cabParameterList_cabDrawerRailWidth(ByVal valVar As Double)

        cabParameterList(cabParameterActive).cabDrawerRailWidth = valVar

    End Sub
    Public Sub cabParameterList_cabDetailBack(ByVal valVar As Integer)

        ' The back detail code is stored as an Integer without checking that it is a known value.
        cabParameterList(cabParameterActive).cabDetailBack = valVar

    End Sub
    Public Sub cabParameterList_cabDistanceBack(ByVal valVar As Double)

        cabParameterList(cabParameterActive).cabDistanceBack = valVar

    End Sub
    Public Sub cabParameterList_cabGrooveDepth(ByVal valVar As Double)

        ' The groove, rebate and flat-distance setters write fields with a cabBack prefix.
        cabParameterList(cabParameterActive).cabBackGrooveDepth = valVar

    End Sub
    Public Sub cabParameterList_cabMaxGrooveWidth(ByVal valVar As Double)

        cabParameterList(cabParameterActive).cabBackMaxGrooveWidth = valVar

    End Sub
    Public Sub cabParameterList_cabGrooveDist(ByVal valVar As Double)

        cabParameterList(cabParameterActive).cabBackGrooveDist = valVar

    End Sub
    Public Sub cabParameterList_cabGrooveDistTyp4(ByVal valVar As Double)

        ' The Typ4 and Typ5 groove values are separate fields from the general groove distance and
        ' depth, so each must be set on its own.
        cabParameterList(cabParameterActive).cabBackGrooveDistTyp4 = valVar

    End Sub
    Public Sub cabParameterList_cabGrooveDistTyp5(ByVal valVar As Double)

        cabParameterList(cabParameterActive).cabBackGrooveDistTyp5 = valVar

    End Sub
    Public Sub cabParameterList_cabGrooveDepthTyp5(ByVal valVar As Double)

        cabParameterList(cabParameterActive).cabBackGrooveDepthTyp5 = valVar

    End Sub
    Public Sub cabParameterList_cabRebateDepth(ByVal valVar As Double)

        cabParameterList(cabParameterActive).cabBackRebateDepth = valVar

    End Sub
    Public Sub cabParameterList_cabRebateDist(ByVal valVar As Double)

        cabParameterList(cabParameterActive).cabBackRebateDist = valVar

    End Sub
    Public Sub cabParameterList_cabFlatDist(ByVal valVar As Double)

        cabParameterList(cabParameterActive).cabBackFlatDist = valVar

    End Sub
    Public Sub cabParameterList_cabEndLeftLengthprop(ByVal valVar As Double)

        cabParameterList(cabParameterActive).cabEndLeftLengthprop = valVar

    End Sub
    Public Sub cabParameterList_cabEndLeftLengthCornerCabinet(ByVal valVar As Double)

        cabParameterList(cabParameterActive).cabEndLeftLengthCornerCabinet = valVar

    End Sub
    Public Sub cabParameterList_cabEndLeftprop(ByVal valVar As Integer)

        ' The left end type is an Integer code stored without validation, like its right-hand
        ' counterpart.
        cabParameterList(cabParameterActive).cabEndLeftprop = valVar

    End Sub
    Public Sub cabParameterList_cabEndLeftAngleDistDepthprop(ByVal valVar As Double)

        cabParameterList(cabParameterActive).cabEndLeftAngleDistDepthprop = valVar

    End Sub
    Public Sub cabParameterList_cabEndLeftAngleDistDepthBackprop(ByVal valVar As Double)

        cabParameterList(cabParameterActive).cabEndLeftAngleDistDepthBackprop = valVar

    End Sub
    Public Sub cabParameterList_cabEndLeftAngleDistWidthprop(ByVal valVar As Double)

        ' The first cap is the width of area 0 plus the thickness of part type 5, so both
        ' cabAreaList(0) and partType(5) must exist when this runs.
        Dim widthAreaBack = cabParameterList(cabParameterActive).cabAreaList(0).widthprop + cabParameterList(cabParameterActive).partType(5).partTypeThickness

        If valVar > widthAreaBack Then valVar = widthAreaBack

        ' The second cap is the plain width of area 0, so with a non-negative thickness the result
        ' never exceeds widthprop. For example, with widthprop 600 and thickness 19, an input of
        ' 700 becomes 619 and then 600, and 610 passes the first cap but becomes 600. Nothing
        ' limits the value from below.
        If valVar > cabParameterList(cabParameterActive).cabAreaList(0).widthprop Then _
          valVar = cabParameterList(cabParameterActive).cabAreaList(0).widthprop

        cabParameterList(cabParameterActive).cabEndLeftAngleDistWidthprop = valVar

    End Sub
    Public Sub cabParameterList_cabEndLeftAngleDistWidthBackprop(ByVal valVar As Double)

        cabParameterList(cabParameterActive).cabEndLeftAngleDistWidthBackprop = valVar

    End Sub
    Public Sub cabParameterList_firstAreaIDLeft(ByVal valVar As Integer)

        ' The area ID is stored without checking that an area with that ID exists.
        cabParameterList(cabParameterActive).firstAreaIDLeft = valVar

    End Sub
    Public Sub cabParameterList_cabEndRightLengthprop(ByVal valVar As Double)

        cabParameterList(cabParameterActive).cabEndRightLengthprop = valVar

    End Sub
    Public Sub cabParameterList_cabEndRightLengthCornerCabinet(ByVal valVar As Double)

        cabParameterList(cabParameterActive).cabEndRightLengthCornerCabinet = valVar

    End Sub
    Public Sub cabParameterList_cabEndRightprop(ByVal valVar As Integer)

        cabParameterList(cabParameterActive).cabEndRightprop = valVar

    End Sub
    Public Sub cabParameterList_cabEndRightAngleDistDepthprop(ByVal valVar As Double)

        cabParameterList(cabParameterActive).cabEndRightAngleDistDepthprop = valVar

    End Sub
    Public Sub cabParameterList_cabEndRightAngleDistDepthBackprop(ByVal valVar As Double)

        cabParameterList(cabParameterActive).cabEndRightAngleDistDepthBackprop = valVar

    End Sub
    Public Sub cabParameterList_cabEndRightAngleDistWidthprop(ByVal valVar As Double)

        ' Only the plain width of area 0 caps the right side. With widthprop 600, an input of 650
        ' stores 600, while 550 or any negative value is kept as given.
        If valVar > cabParameterList(cabParameterActive).cabAreaList(0).widthprop Then
            valVar = cabParameterList(cabParameterActive).cabAreaList(0).widthprop
        End If

        cabParameterList(cabParameterActive).cabEndRightAngleDistWidthprop = valVar

    End Sub
    Public Sub cabParameterList_cabEndRightAngleDistWidthBackprop(ByVal valVar As Double)

        cabParameterList(cabParameterActive).cabEndRightAngleDistWidthBackprop = valVar

    End Sub
    Public Sub cabParameterList_firstAreaIDRight(ByVal valVar As Integer)

        cabParameterList(cabParameterActive).firstAreaIDRight = valVar

    End Sub
    Public Sub cabParameterList_cabDivideTop(ByVal valVar As Boolean)

        cabParameterList(cabParameterActive).cabDivideTop = valVar

    End Sub

    Public Sub cabParameterList_leftDeleted(ByVal valVar As Boolean)

        ' Each side's deleted flag is stored on its own; setting one does not change the other
        ' sides or any divide flags.
        cabParameterList(cabParameterActive).leftDeleted = valVar

    End Sub
    Public Sub cabParameterList_rightDeleted(ByVal valVar As Boolean)

        cabParameterList(cabParameterActive).rightDeleted = valVar

    End Sub
    Public Sub cabParameterList_topDeleted(ByVal valVar As Boolean)

        cabParameterList(cabParameterActive).topDeleted = valVar

    End Sub
    Public Sub cabParameterList_bottomDeleted(ByVal valVar As Boolean)

        cabParameterList(cabParameterActive).bottomDeleted = valVar

    End Sub
    Public Sub cabParameterList_bottomBehindBack(ByVal valVar As Boolean)

        cabParameterList(cabParameterActive).bottomBehindBack = valVar

    End Sub
    Public Sub cabParameterList_VisibleBackPanel(ByVal valVar As Boolean)

        cabParameterList(cabParameterActive).visibleBackPanel = valVar

    End Sub
    Public Sub cabParameterList_VisibleBackOverlapLeft(ByVal valVar As Double)

        ' The overlaps are stored even while visibleBackPanel is False; nothing here ties them to
        ' that flag.
        cabParameterList(cabParameterActive).visibleBackOverlapLeft = valVar

    End Sub
    Public Sub cabParameterList_VisibleBackOverlapRight(ByVal valVar As Double)

        cabParameterList(cabParameterActive).visibleBackOverlapRight = valVar

    End Sub
    Public Sub cabParameterList_VisibleBackOverlapTop(ByVal valVar As Double)

        cabParameterList(cabParameterActive).visibleBackOverlapTop = valVar

    End Sub
    Public Sub cabParameterList_VisibleBackOverlapBottom(ByVal valVar As Double)

        cabParameterList(cabParameterActive).visibleBackOverlapBottom = valVar

    End Sub
    Public Sub cabParameterList_topBehindBack(ByVal valVar As Boolean)

        cabParameterList(cabParameterActive).topBehindBack = valVar

    End Sub
    Public Sub cabParameterList_plinthlegs(ByVal valVar As Boolean)

        cabParameterList(cabParameterActive).cabPlinthLegs = valVar

    End Sub
    Public Sub cabParameterList_plinthlegsTrim(ByVal valVar As Boolean)

        cabParameterList(cabParameterActive).cabPlinthLegsTrim = valVar

    End Sub
    ''' <summary>
    ''' Switching legs under verticals off also switches off the LR variant. Switching it on copies
    ''' to LR only while startPelraTo is set; otherwise LR keeps its previous value.
    ''' </summary>
    Public Sub cabParameterList_plinthlegsUnderVertical(ByVal valVar As Boolean)

        cabParameterList(cabParameterActive).cabPlinthLegsUnderVertical = valVar

        If valVar = False Then
            cabParameterList(cabParameterActive).cabPlinthLegsUnderVerticalLR = valVar
        Else
            ' When startPelraTo is False, an earlier LR value stays in place even though the main
            ' flag is now True.
            If valVar = True And startPelraTo Then
                cabParameterList(cabParameterActive).cabPlinthLegsUnderVerticalLR = valVar
            End If
        End If


    End Sub

    Public Sub cabParameterList_TrimMitre(ByVal valVar As Boolean)

        cabParameterList(cabParameterActive).cabTrimMitre = valVar

    End Sub
    Public Sub cabParameterList_TrimDivide(ByVal valVar As Boolean)

        cabParameterList(cabParameterActive).cabTrimDivide = valVar

    End Sub
    Public Sub cabParameterList_DistBenchtop(ByVal valVar As Boolean)

        cabParameterList(cabParameterActive).cabDistBenchtop = valVar

    End Sub
    Public Sub cabParameterList_FrameBenchtop(ByVal valVar As Boolean)

        cabParameterList(cabParameterActive).cabFrameBenchtop = valVar

    End Sub
    Public Sub cabParameterList_plinthlegFrontLeft(ByVal valVar As Boolean)

        ' The per-corner leg flags are set independently of cabPlinthLegs; turning a corner on
        ' here does not turn on the main leg flag.
        cabParameterList(cabParameterActive).cabPlinthLegsFrontLeft = valVar

    End Sub
    Public Sub cabParameterList_plinthlegFrontRight(ByVal valVar As Boolean)

        cabParameterList(cabParameterActive).cabPlinthLegsFrontRight = valVar

    End Sub
    Public Sub cabParameterList_plinthlegBackLeft(ByVal valVar As Boolean)

        cabParameterList(cabParameterActive).cabPlinthLegsBackLeft = valVar

    End Sub
    Public Sub cabParameterList_plinthlegBackRight(ByVal valVar As Boolean)

        cabParameterList(cabParameterActive).cabPlinthLegsBackRight = valVar

    End Sub
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_TypeOfTop(ByVal valVar1 As Integer, ByVal valVar2 As Double, entSelectedPD_partIDprop As Integer, entSelectedPD_partAreaIDprop As Integer)

        ' 99 is a toggle request rather than a type: a current type of 1 becomes 2, and any other
        ' current value, including 2 or 0, becomes 1.
        If valVar2 = 99 Then

            If cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.typeOfTop = 1 Then

                cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.typeOfTop = 2

            Else

                cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.typeOfTop = 1

            End If

        Else

            ' CInt rounds half to even, so 2.5 stores 2 and 3.5 stores 4; no range check is
            ' applied to the resulting type.
            cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters.typeOfTop = CInt(valVar2)

        End If

        ' The backup runs after every change, whether toggled or set directly. Column, row,
        ' sub-area and level come from area entSelectedPD_partIDprop, the fourth argument is fixed
        ' at 0, and the area ID string comes from area entSelectedPD_partAreaIDprop. Neither index
        ' has to equal valVar1.
        cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)

    End Sub
    Public Sub cabParameterList_cabAreaList_cabAreaParameters_areaHeight(ByVal valVar1 As Integer, ByVal valVar2 As Double, entSelectedPD_partIDprop As Integer, entSelectedPD_partAreaIDprop As Integer)

        ' A negative area index returns before anything is written, so neither the height nor the
        ' backup happens; an index past the end is not caught here.
        If valVar1 < 0 Then Exit Sub

        With cabParameterList(cabParameterActive).cabAreaList(valVar1).cabAreaParameters

            ' The height is stored as given, with no lower or upper bound.
            .areaHeight = valVar2

            ' This call sits inside the With block but uses none of its members. Its arguments
            ' come from the two entSelectedPD indices, exactly as in the typeOfTop setter.
            cabParameterBackup(entSelectedPD_partIDprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idRowprop, 0, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partIDprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(entSelectedPD_partAreaIDprop).cabAreaParameters.areaIDString)

        End With

    End Sub
End Module
