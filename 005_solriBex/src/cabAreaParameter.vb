''' <summary>
''' Build settings of one area. Clone below uses MemberwiseClone, which makes a shallow copy. Value
''' fields and strings are independent afterwards, but the copy shares every List with the original:
''' fronts, interiors, freePatterns and all shape polygon and hole lists.
''' </summary>
<Serializable>
Public Class cabAreaParameter
    Implements ICloneable


    Public cabParameterActiveID As Integer
    Public cabIDColumn As Integer
    Public cabIDRow As Integer
    Public cabIDSubArea As Integer
    Public cabIDCI As Integer
    Public cabIDLevel As Integer
    Public cabIDLevel1 As Integer
    Public areaSelected As Integer            ' area is selected
    ''' <summary>
    ''' noHDivider and noVDivider are filled by the cabArea constructor, from directionDividers 1
    ''' and 2 respectively. The constructor sets at most one of them.
    ''' </summary>
    Public noVDivider As Integer                 ' no of vertical dividers
    Public noHDivider As Integer                 ' no of horizontal dividers
    Public noDividerChildArea As Integer       ' no Dividers in childArea
    Public noHDividerInterior As Integer          ' no of horizontal dividers interior

    Public areaWidth As Double                   'width
    Public areaHeight As Double                  'height
    ''' <summary>
    ''' A Clone of this class points to the same list. Adding or removing a front through either
    ''' instance affects both.
    ''' </summary>
    Public fronts As New List(Of front)   ' fronts defined by struct front
    Public interiors As New List(Of interior)   ' fronts defined by struct interior
    Public freePatterns As New List(Of cncFreePattern)        ' free patterns
    Public freePatternsOffset As String = ""
    Public strInterior As String                  ' interior definition on top level
    Public strFront As String                  ' front definition on top level
    Public railFrontType As Integer = 2                      ' type of rail in front  - see rootform procedure cabinetSetTypes to find right vlaue 
    Public railFrontWidth As Integer = 80                    ' width of rail in front
    Public railFrontDist As Integer = 0                    ' distance of rail in front
    Public railBackType As Integer = 2                 ' type of rail in back - see rootform procedure cabinetSetTypes to find right vlaue 
    Public railBackWidth As Integer = 80                 ' width of rail in back
    Public railBackDist As Integer = 0                 ' distance of rail in back

    ' offsets
    ' top
    Public offsetTop As Double
    Public offsetTopFront As Double
    Public offsetTopBack As Double
    ' horizontal
    Public offsetHorizontal As Double
    Public offsetHorizontalFront As Double
    Public offsetHorizontalback As Double
    Public overlapHorizontalFront As Double
    Public overlapHorizontalBack As Double
    Public overlapHorizontalLeft As Double
    Public overlapHorizontalRight As Double
    Public overlapHorizontalBottomFront As Double
    Public overlapHorizontalBottomBack As Double
    Public overlapHorizontalBottomLeft As Double
    Public overlapHorizontalBottomRight As Double
    Public overlapHorizontalTopFront As Double
    Public overlapHorizontalTopBack As Double
    ' vertical
    Public offsetVertical As Double
    Public offsetVerticalFront As Double
    Public offsetVerticalBack As Double
    Public overlapVerticalFront As Double
    Public overlapVerticalBack As Double
    Public overlapVerticalTop As Double
    Public overlapVerticalBottom As Double
    ' bottom
    Public offsetBottom As Double
    Public offsetBottomFront As Double
    Public offsetBottomBack As Double
    ' back
    Public offsetBack As Double
    Public offsetBackTop As Double
    Public offsetBackBottom As Double
    Public offsetBackLeft As Double
    Public offsetBackRight As Double
    ' front offsets
    Public overlapFrontLeft As Double
    Public overlapFrontRight As Double
    Public overlapFrontTop As Double
    Public overlapFrontBottom As Double

    'gaps
    Public gapLeft As Double
    Public gapRight As Double
    Public gapTop As Double
    Public gapBottom As Double
    Public gapInside As Double      ' gap between interior and inside partitions
    Public gapInterior As Double    ' gap between interior parts

    ' front hardware
    Public Fronttype As Integer
    ''' <summary>
    ''' For a top-level area, the cabArea constructor sets all four sides to 4 and usedFront to 0.
    ''' Fronttype itself is not set there.
    ''' </summary>
    Public FronttypeLeft As Integer
    Public FronttypeRight As Integer
    Public FronttypeTop As Integer
    Public FronttypeBottom As Integer
    Public usedFront As Integer             ' no of fronts used
    ' initial firstHolePosZ of front
    Public FrontAreaZMinOn As Double
    Public FrontAreaZMaxOn As Double
    Public FrontAreaXMinOn As Double
    Public FrontAreaXMaxOn As Double
    Public FrontAreaZMinIn As Double
    Public FrontAreaZMaxIn As Double
    Public FrontAreaXMinIn As Double
    Public FrontAreaXMaxIn As Double

    Public offsetInlayFront As Double = 0
    ' interior offsets
    Public offsetInterior As Double
    Public offsetInteriorDrawer As Double
    ' parts offsets
    Public offsetParts As Double

    ' top
    Public typeOfTop As Integer
    ' bottom
    Public typeOfBottom As Integer = 1
    ' area has own top and bottom
    Public divideTop As Boolean
    Public zDiffTop As Double
    Public zDiffBottom As Double
    Public yDiffFront As Double
    Public yDiffTopFront As Double
    Public yDiffBack As Double
    Public yDiffTopBack As Double
    ' area is part or open 	integer = 1 - Full part, = 1 - Shelf, 2 - top, 3 - bottom
    Public msThroughTop As Boolean
    Public msThroughBottom As Boolean
    Public msThroughPlinth As Boolean
    ' area is open
    Public openArea As Boolean = False
    ' area needs no holes
    Public noHoles As Boolean = False
    Public noConnectors As Boolean = False
    Public noConnectorsMSL As Boolean = False
    Public noConnectorsMSR As Boolean = False
    ' cabinet dimensions
    Public width As Double            ' inner width
    Public height As Double            ' inner height
    Public depth As Double            ' inner depth
    ' detail pack row of Holes
    Public detailBack As Integer            ' detail of back - 1: plain, 2: grooves, 3: detail
    Public idAddBackLevel As Integer = 0    ' added back level - if cabinet has no back - no additional back level
    Public backDelete As Boolean        ' delete back because of configurator
    Public backDist As Integer            ' distance of back from back of part
    Public backDetail As Integer            ' detail level for back of part
    Public deepIDColumn As Integer     ' deep ID column
    Public deepIDRow As Integer        ' deep ID row
    Public areaIDString As String      ' string display in rubric
    Public areaNameString As String      ' name of Area for program
    ' shape
    Public shapeID As Integer            ' ID of special shape 0 = No shape
    Public shapeDistLeft As Double            ' dist to left
    Public shapeDistRight As Double           ' dist to right
    Public shapeDepth As Double             ' depth
    Public shapeWidth As Integer             ' width
    Public shapePolygon As New List(Of vec3DTC)
    Public shapePolygonDXFTop As New List(Of vec3DTC)
    Public shapePolygonDXFRail1 As New List(Of vec3DTC)
    Public shapePolygonDXFRail2 As New List(Of vec3DTC)
    Public shapeHolesTop As New List(Of cncHoles)
    Public shapePolygonDXFBottom As New List(Of vec3DTC)
    Public shapeHolesBottom As New List(Of cncHoles)
    Public shapePolygonDXFBenchtop As New List(Of vec3DTC)
    Public shapeHolesBenchtop As New List(Of cncHoles)
    Public shapePolygonDXFPlinthPanel As New List(Of vec3DTC)
    Public shapePolygonDXFLeft As New List(Of vec3DTC)
    Public shapeHolesLeft As New List(Of cncHoles)
    Public shapePolygonDXFRight As New List(Of vec3DTC)
    Public shapeHolesRight As New List(Of cncHoles)
    Public shapePolygonDXFBack As New List(Of vec3DTC)
    Public shapeHolesBack As New List(Of cncHoles)
    Public shapePolygonDXFFront As New List(Of vec3DTC)
    Public shapeHolesFront As New List(Of cncHoles)

    ' cabinet has more than one door (kitchen default) - only for levels < 11
    Public areaEqualFrontHeight As Boolean = False
    Public areaDrawerType As Integer                ' Type of drawer: 0: none, 1: object, 2: drawer units, 3: only sides
    Public areaDrawerDistFrontType As Double        ' clearance front
    Public areaDrawerDistFrontSides As Double       ' clearance sides
    Public areaDrawerDistBottom As Double           ' clearance bottom
    Public areaDrawerMaxHeight As Double            ' max height per drawer
    Public areaDrawerName As String = ""                 ' name of drawer
    Public areaDrawerSameHeight As Boolean = False       ' cabinet has more than one door (kitchen default) - same height or individual with less height 
    Public oneFront As Boolean = False                  'front is One - no divider on top level to create two separated fronts -  single 1 
    Public areaHingeOnlayName As String = ""             ' name of hinge skew
    Public areaHingeHalfOnlayName As String = ""             ' name of hinge skew
    Public areaHingeInlayName As String = ""             ' name of hinge straight
    Public areaHingeMitreName As String = ""             ' name of Mitre hinge
    ' row of holes
    Public areaRowOfHolesDistFront As Double = -1     ' distance between top of front and center of first hole
    Public areaRowOfHolesDistBack As Double = -1       ' distance between bottom of back and center of first hole
    Public areaRowOfHolesDistBottom As Double = -1       ' distance between side of bottom and center of first hole
    Public areaRowOfHolesDistTop As Double = -1       ' distance between side of Top and center of first hole
    Public areaRowOfHolesDepth As Double = -1          ' depth of holes
    Public areaRowOfHolesDiameter As Double = -1       ' drill diameter
    Public areaRowOfHolesMaxDepth As Double = -1       ' max depth of holes
    Public areaRowOfHolesPosRow3 As Double = -1       ' position of additional row of holes
    Public areaRowOfHolesDist As Double = -1           ' distance between holes (center to Center)
    Public areaShelfDist As Double = -1           ' distance beteen shelves
    Public areaShelfconn As String = ""
    ' tip on
    Public areaTipOn As String = ""        ' name of tip on profile 'blue'

    Public angleHorizontal As Double = 0    ' horizontal angle of area needed for tip on fronts
    Public widthStopper As Double = 0    ' width of door stopper

    Public LEDleft As Integer = 0
    Public LEDright As Integer = 0
    Public LEDtop As Integer = 0
    Public LEDbottom As Integer = 0
    Public LEDPassing As Integer = 0
    Public LEDwidth As Double = 0
    Public LEDdepth As Double = 0
    Public LEDdist As Double = 0
    Public LEDdist1 As Double = 0
    Public LEDdist2 As Double = 0

    Public areaIsLShape As Boolean = False

    'interior
    <Serializable>
    Public Class interior
        Implements ICloneable


        'interior
        Public distFront As Double              ' dist from front
        Public distBack As Double               ' dist from back
        Public distBottom As Double             ' dist from bottom
        Public distTop As Double                ' dist from top
        Public heightFix As Double              ' fix height
        Public heightRatio As Double = 1       ' ratio height
        'hardware
        Public typeID As Integer                ' id of hardware element
        Public hardware As String
        Public hardwareType As String           ' type of hardware
        ''' <summary>
        ''' -1 means no limit here, matching the same fields in front.
        ''' </summary>
        Public drawerHeight As Double = -1      ' height of drawer
        Public drawerDepth As Double = -1        ' depth of drawer

        ''' <summary>
        ''' Only the hardware type id is taken. Distances and heightFix start at 0, heightRatio at
        ''' 1, and drawer height and depth at -1.
        ''' </summary>
        Sub New(INtypeID As Integer)
            typeID = INtypeID
        End Sub

        ''' <summary>
        ''' All fields of interior are numbers or strings, so this memberwise copy is fully
        ''' independent of the original.
        ''' </summary>
        Public Function Clone() As Object Implements ICloneable.Clone
            Return MemberwiseClone()
        End Function
    End Class

    'front
    <Serializable>
    Public Class front
        Implements ICloneable

        Public distToArea As Double             ' distance to area - door can  cover more than one area
        ' worktop
        Public position As Integer              ' either top, bottom, left or right of worktop (2 = Front position, 1 = left position)
        Public positionID As Integer = 0              ' id of worktop - needed to know which worktop it belongs to (2 cabinets 1 top - 2 worktops!)


        'door
        ' flap door
        Public doubleDoorWidthLeft As Double = 1          ' multiplicator for width of door when front element (doors) is split in children areas
        Public doubleDoorWidthRight As Double = 1         ' multiplicator for width of door when front element (doors) is split in children areas
        Public doubleDoorHeightLeft As Double = 1         ' multiplicator for width of door when front element (doors) is split in children areas
        Public doubleDoorHeightRight As Double = 1        ' multiplicator for width of door when front element (doors) is split in children areas
        Public doubleDoorHandleLeft As Boolean = True    ' handle left or right
        Public doubleDoorHandleRight As Boolean = True    ' handle left or right
        Public doubleDoorFolding As Boolean = False       ' double door folding
        ' locks
        Public doorLock As Boolean = True              ' lock on or off
        Public doorLockRight As Boolean = False        ' lock right
        Public doorLockLeft As Boolean = True         ' lock left
        Public doorLockName As String = ""           ' name of article
        'hinges
        ' mirror door
        Public doorMirror As Boolean = False                  ' mirror or not?
        Public doorMirrorDL As Double = 0                     ' distance left
        Public doorMirrorDR As Double = 0                     ' distance right
        Public doorMirrorDO As Double = 0                     ' distance up
        Public doorMirrorDU As Double = 0                     ' distance Down
        Public doorMirrorLeft As Boolean = True              ' left mirror
        Public doorMirrorRight As Boolean = False            ' right mirror
        Public doorHingeDistInternalDrawer As Double = 0     ' dist to intenal drawer (left)
        Public doorHingeDistInternalDrawerRight As Double = 0  ' dist to interanl drawer (right - if drawer is isplit)
        ''' <summary>
        ''' An upper bound of 9 gives ten entries, index 0 to 9. The array is one object, so a Clone
        ''' of this front shares it with the original.
        ''' </summary>
        Public doorHingeDistMoveZ(9) As Double               ' mpove z dist hinges based on height
        ' height
        Public height As Double                 ' height
        Public heightFix As Double              ' set to fixed value
        Public heightRatio As Double = 1       ' ratio height
        ' distances to inner area
        Public gapTop As Double                 ' gap top
        Public gapBottom As Double              ' gap bottom
        Public gapLeft As Double                ' gap left
        Public gapRight As Double               ' gap right
        Public gapBetween As Double             ' gap between fronts
        ' type and name of door
        Public typeID As Integer                ' id of door type
        Public hardware As String               ' name of hardware element
        Public hardwareType As String           ' type of hardware element
        Public drawerName As String
        Public hingeName As String
        ' handles
        Public handleType As Integer = -1
        Public distHandleVertical As Double               ' Handle from top or bottom
        Public distHandleHorizontal As Double             ' Handle center or edge
        ' holding holes for Euro hinges
        Public distHoles As Double               ' Holes from side of door
        Public drillHoles As Boolean               ' drill holes
        Public posHandleZMax As Double   ' if the pos of handle exceeds this value the handle is moved down the doors max heigth is this area
        ' position of handle in Inlay doors
        Public posHandleZ As Double                       ' position z
        Public posHandleX As Double                       ' position x (if no vertical divider exists in area of inlay door then x is set to 123456789)
        ' drawer heights and vertical moveDistance
        Public drawerHeight As Double = -1        ' drawerHeight unlimited
        Public drawerDepth As Double = -1         ' drawerDepth unlimited
        Public moveDrawerZ As Double = 0        ' additional height to drawer inserted at the end to get right number of heights beneath each other, when doors are inlay
        Public blindWidth As Double = -1        ' width of door for drawer is calculated in article selection - used for loops
        Public idFrontPartList As String         ' part list for front
        ''' <summary>
        ''' 0, the default, is none of the four listed sides.
        ''' </summary>
        Public drawFrontAsFrame As Integer = 0      ' draw front as frame 1 = right, 2 = left, 3 = top, 4 = bottom
        Public useFrontThickness As Double    ' set value if frontthickness shall be different from deafult value
        Public useFrontPanelName As String      ' set value if front shall be panel (not a drawer) - value is panel name
        Public frontEdgeProfile As String = "///"    ' edge prifile
        ' case sl
        Public lzSideLeft As Double = -1        ' dist of casing panel
        Public lzSideRight As Double = -1       ' dist of casing panel
        ' shelvesDrawer
        Public noShelvesDrawer As Integer = 0  ' sets of shelves
        Public overlapfrontIndividualleft As Double = 0 ' Individual overlap for centering 
        Public overlapfrontIndividualright As Double = 0 ' Individual overlap for centering 

        Public pufferOnOff As Integer = 0


        ''' <summary>
        ''' Reads cabParameterList(cabParameterActive), so an active cabinet must exist when a front
        ''' is created. Edge gaps start from the cabinet's values, and gapBetween from the cabinet's
        ''' inside gap. These are copied values and do not follow later changes to the cabinet.
        ''' </summary>
        Sub New(INtypeID As Integer)
            ' set gaps
            gapTop = cabParameterList(cabParameterActive).cabGapTopprop
            gapBottom = cabParameterList(cabParameterActive).cabGapBottomprop
            gapLeft = cabParameterList(cabParameterActive).cabGapLeftprop
            gapRight = cabParameterList(cabParameterActive).cabGapRightprop
            gapBetween = cabParameterList(cabParameterActive).cabGapInsideprop
            typeID = INtypeID
            ' -1 is the starting value for the handle type, both handle distances, the hole
            ' distance and posHandleZMax. handleType is already -1 from its declaration.
            handleType = -1
            distHandleHorizontal = -1
            distHandleVertical = -1    ' cnc default
            drillHoles = True      ' drill holes
            distHoles = -1       'default
            posHandleZMax = -1   ' Default
        End Sub

        ''' <summary>
        ''' Shallow copy: doorHingeDistMoveZ is shared with the clone. Every other field is a
        ''' number, Boolean or string, so those are independent.
        ''' </summary>
        Public Function Clone() As Object Implements ICloneable.Clone
            Return MemberwiseClone()
        End Function
    End Class

    ''' <summary>
    ''' Shallow copy, as noted on the class. The clone shares all lists with this instance, and the
    ''' front and interior objects inside them too. front and interior each have their own Clone for
    ''' copying single entries.
    ''' </summary>
    Public Function Clone() As Object Implements ICloneable.Clone
        Return MemberwiseClone()
    End Function
End Class
