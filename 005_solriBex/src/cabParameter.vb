Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports devDept.Eyeshot
''' <summary>
''' The Serializable attribute lets runtime binary serialization write every field to a stream,
''' private ones included. Each field type it holds must also be serializable, or serialization
''' throws; that covers vec3DTC, cabArea, cabParts, connectionAreas and PartTypes. Binary
''' deserialization rebuilds the fields from the stream and runs neither constructor nor any field
''' initializer. The defaults written in this class therefore apply only to objects created with
''' New.
''' </summary>
<Serializable>
Public Class cabParameter
    ''' <summary>
    ''' Field initializers like this one run at the start of both constructors, before the
    ''' constructor body, wherever the field is declared in the class. The parameterized constructor
    ''' body runs after them and can overwrite any of them.
    ''' </summary>
    Public cabName As String = "Cabinet"
    Public cabAmount As Integer = 1
    Public cabPrice As Double = 0.0
    Public cabNoItems As Double = 0.0
    ''' <summary>
    ''' Both checksum strings start as empty strings, not Nothing, so comparisons and Length calls
    ''' work on a new object before anything is stored.
    ''' </summary>
    Public cabCheckSum As String = ""
    Public cabCheckIDs As String = ""
    Public cablastCNCPath As String = ""
    ''' <summary>
    ''' The list is created inline, so it exists after either constructor. After binary
    ''' deserialization it holds whatever the stream held instead.
    ''' </summary>
    Public cablastCNCFiles As New List(Of String)
    ''' <summary>
    ''' Neither part ID has an initializer. The parameterized constructor sets both to -1, while the
    ''' parameterless constructor leaves both at 0.
    ''' </summary>
    Public cabFirstPartID As Integer
    Public cabLastPartID As Integer
    ''' <summary>
    ''' New Integer(1) {} creates two elements, indices 0 and 1, both 0. The parameterized
    ''' constructor sets both elements to -1 in this array and in the seven arrays below it. The
    ''' parameterless constructor leaves them at 0, so the two constructors start these IDs with
    ''' different values.
    ''' </summary>
    Public cabIDAttachedToSnapArea As Integer() = New Integer(1) {}
    Public cabIDAttachedToSnapAreaWidthRight As Integer() = New Integer(1) {}
    Public cabIDAttachedToSnapAreaLeftTopBack As Integer() = New Integer(1) {}
    Public cabIDAttachedToSnapAreaLeftTopFront As Integer() = New Integer(1) {}
    Public cabIDAttachedToSnapAreaRightTopBack As Integer() = New Integer(1) {}
    Public cabIDAttachedToSnapAreaRightTopFront As Integer() = New Integer(1) {}
    Public cabIDAttachedToSnapLeft As Integer() = New Integer(1) {}
    Public cabIDAttachedToSnapRight As Integer() = New Integer(1) {}
    ''' <summary>
    ''' The two centre snap IDs behave the same way as the arrays above: -1 after the parameterized
    ''' constructor and 0 after the parameterless one.
    ''' </summary>
    Public cabIDAttachedToSnapRightCenter As Integer
    Public cabIDAttachedToSnapTopCenter As Integer
    ''' <summary>
    ''' Unlike the snap arrays, this ID has an initializer of -1, so it is -1 after either
    ''' constructor.
    ''' </summary>
    Public cabIDAttachedToSnapWidthRight As Integer = -1
    ''' <summary>
    ''' The outer size is held privately and reached only through the cabPara...prop properties. The
    ''' parameterized constructor takes these values in the order width, height, depth, while the
    ''' fields are declared as height, width, depth.
    ''' </summary>
    Private cabParaHeight As Double
    Private cabParaWidth As Double
    Private cabParaDepth As Double
    ''' <summary>
    ''' cabPosAngle is a public field with no property. Neither constructor assigns it, so it starts
    ''' at 0, as does the private cabAngleZ further down.
    ''' </summary>
    Public cabPosAngle As Double
    ''' <summary>
    ''' The position fields start at 0 from either constructor. The parameterized constructor also
    ''' writes 0 explicitly.
    ''' </summary>
    Private cabPosX As Double
    Private cabPosY As Double
    Private cabPosZ As Double
    ''' <summary>
    ''' None of the text fields is assigned by either constructor, so each starts as Nothing, not as
    ''' an empty string.
    ''' </summary>
    Public cabPosRotText As String
    Public cabPosXText As String
    Public cabPosYText As String
    Public cabPosZText As String
    Public cabWidthText As String
    Public cabDepthText As String
    Public cabHeightText As String
    ''' <summary>
    ''' The left end settings are private, each reached through a matching ...prop property, and the
    ''' right end block below mirrors them. The parameterized constructor sets the end type and both
    ''' counts to 0, and copies the depth argument into both length and depth. A 560 deep cabinet
    ''' therefore starts with end length 560 and end depth 560 on each side. cabEndLeftLeft and
    ''' every Angle and Dist field are not assigned and stay 0.
    ''' </summary>
    Private cabEndLeft As Integer
    Private cabEndLeftLeft As Integer
    Private cabEndLeftNoVerticals As Integer
    Private cabEndLeftNoHorizontals As Integer
    Private cabEndLeftLength As Double
    ''' <summary>
    ''' This corner length is a public field without a property, unlike its private neighbours. The
    ''' parameterized constructor sets it to 0.
    ''' </summary>
    Public cabEndLeftLengthCornerCabinet As Double
    Private cabEndLeftDepth As Double
    Private cabEndLeftAngle As Double
    Private cabEndLeftDistSide As Double
    Private cabEndLeftAngleDistDepth As Double
    Private cabEndLeftAngleDistWidth As Double
    Private cabEndLeftAngleDistDepthBack As Double
    Private cabEndLeftAngleDistWidthBack As Double
    Private cabEndLeftAngleDistDepthLeft As Double
    Private cabEndLeftAngleDistWidthLeft As Double
    Private cabEndLeftAngleDistDepthLeftBack As Double
    Private cabEndLeftAngleDistWidthLeftBack As Double
    ''' <summary>
    ''' The right end mirrors the left one field for field. cabEndRightRight pairs with
    ''' cabEndLeftLeft, and the Right/RightBack angle distances pair with the Left/LeftBack ones.
    ''' </summary>
    Private cabEndRight As Integer
    Private cabEndRightRight As Integer
    Private cabEndRightNoVerticals As Integer
    Private cabEndRightNoHorizontals As Integer
    Private cabEndRightLength As Double
    Public cabEndRightLengthCornerCabinet As Double
    Private cabEndRightDepth As Double
    Private cabEndRightAngle As Double
    Private cabEndRightDistSide As Double
    Private cabEndRightAngleDistDepth As Double
    Private cabEndRightAngleDistWidth As Double
    Private cabEndRightAngleDistDepthBack As Double
    Private cabEndRightAngleDistWidthBack As Double
    Private cabEndRightAngleDistDepthRight As Double
    Private cabEndRightAngleDistWidthRight As Double
    Private cabEndRightAngleDistDepthRightBack As Double
    Private cabEndRightAngleDistWidthRightBack As Double
    ''' <summary>
    ''' Edge automatics are off and their distance is 0.0 after either constructor.
    ''' </summary>
    Public cabDetailEdgeAutomatics As Boolean
    Public cabDistanceEdgeAutomatics As Double = 0.0
    Private cabAngleZ As Double
    Public cabWall As Integer
    ''' <summary>
    ''' The parameterized constructor sets cabWall to 0 but never assigns cabWallOrigin.
    ''' </summary>
    Public cabWallOrigin As vec3DTC
    ''' <summary>
    ''' The division counts and the HFirst flag come only from the parameterized constructor's
    ''' arguments. The parameterless constructor leaves them at 0 and False.
    ''' </summary>
    Private cabParaNoVD As Integer
    Private cabParaNoHD As Integer
    Private cabParaHFirst As Boolean
    ''' <summary>
    ''' cabDetailMS becomes 1 near the end of the parameterized constructor and stays 0 after the
    ''' parameterless one.
    ''' </summary>
    Public cabDetailMS As Integer
    Public cabCornerDistanceBack As Double
    ''' <summary>
    ''' The parameterized constructor sets all four corner details to 1. The parameterless one
    ''' leaves them at 0.
    ''' </summary>
    Private cabDetailTopLeft As Integer
    Private cabDetailTopRight As Integer
    Private cabDetailBottomLeft As Integer
    Private cabDetailBottomRight As Integer
    ''' <summary>
    ''' Every overlap here starts at 0 after either constructor. The parameterized constructor
    ''' writes 0 explicitly to the front/back and side overlaps. TopLeft, TopRight, BottomLeft,
    ''' BottomRight, BottomLeftLeft and BottomRightRight are never assigned and keep the Double
    ''' default of 0.
    ''' </summary>
    Public cabOverlapTopFront As Double
    Public cabOverlapTopBack As Double
    Public cabOverlapTopLeft As Double
    Public cabOverlapTopRight As Double
    Public cabOverlapBottomFront As Double
    Public cabOverlapBottomBack As Double
    Public cabOverlapBottomLeft As Double
    Public cabOverlapBottomRight As Double
    Public cabOverlapBottomLeftLeft As Double
    Public cabOverlapBottomRightRight As Double
    Public cabOverlapLeftSideFront As Double
    Public cabOverlapLeftSideBack As Double
    Public cabOverlapRightSideFront As Double
    Public cabOverlapRightSideBack As Double
    Public cabNoAngleOnVerticals As Integer = 0
    Public cabHalfOnlay As Boolean
    Public cabDistInlayFront As Integer
    ''' <summary>
    ''' The gaps are private and reached through the cabGap...prop properties. The parameterized
    ''' constructor sets left 2, right 4, top 6, bottom 8, inside 10 and interior 10. The
    ''' parameterless constructor leaves all six at 0.
    ''' </summary>
    Private cabGapLeft As Double
    Private cabGapRight As Double
    Private cabGapTop As Double
    Private cabGapBottom As Double
    Private cabGapInside As Double
    ''' <summary>
    ''' These two gaps default to -1.0 rather than 0. The parameterized constructor writes -1.0 into
    ''' cabGapInsideZ again, so both constructors give -1.0 here.
    ''' </summary>
    Public cabGapInsideZ As Double = -1.0
    Public cabGapInside2MS As Double = -1.0
    Private cabGapInterior As Double
    Public cabEqualFronts As Boolean = False
    ''' <summary>
    ''' Both front blende gaps start at -1.0 from either constructor, since neither constructor body
    ''' touches them.
    ''' </summary>
    Public cabGapTopFrontblende As Double = -1.0
    Public cabGapBottomFrontblende As Double = -1.0
    ''' <summary>
    ''' The parameterized constructor sets both interior offsets to 15. They stay 0 after the
    ''' parameterless one.
    ''' </summary>
    Public cabOffsetInterior As Double
    Public cabOffsetInteriorDrawer As Double
    Public cabDivideTop As Boolean
    Public cabDivideBottom As Boolean
    Public cabDividePlinth As Boolean
    Public cabDivideTrimTop As Boolean
    Public cabzDiffIsSet As Boolean
    Public cabFrontMitre As Boolean
    Public cabFrontFrame As Boolean
    ''' <summary>
    ''' The parameterized constructor sets the frame width to 50 and the filling overlap to 10. It
    ''' leaves cabFrontFrameMinSize and cabFrontFrameType at 0, and the two frame strings at
    ''' Nothing.
    ''' </summary>
    Public cabFrontFrameWidth As Integer
    Public cabFrontFrameMinSize As Integer
    Public cabFrontFrameFillingOverlap As Integer
    Public cabFrontFrameType As Integer
    Public cabFrontFrameDivider As String
    Public cabFrontFrameDepthShakerPocket As String
    ''' <summary>
    ''' The corner radius starts at 0.0 after either constructor.
    ''' </summary>
    Public cabFrontCornerRadius As Double = 0.0
    ''' <summary>
    ''' The parameterized constructor sets cabRowOfHolesDistBottom and DistTop to 55, Diameter to 5,
    ''' cabRowOfHolesDist to 32, Depth to 5, Type to 0 and EqualDist to False. Front, back, max
    ''' depth, row 3 position, back width and group count are left at 0 by both constructors.
    ''' </summary>
    Public cabRowOfHolesDistBottom As Double
    Public cabRowOfHolesDistTop As Double
    Public cabRowOfHolesDistFront As Double
    Public cabRowOfHolesDistBack As Double
    Public cabRowOfHolesDiameter As Double
    Public cabRowOfHolesDist As Double
    Public cabRowOfHolesDepth As Double
    Public cabRowOfHolesType As Integer
    Public cabRowOfHolesMaxDepth As Double
    Public cabRowOfHolesPosRow3 As Double
    Public cabRowOfHolesInBackWidth As Double
    Public cabRowOfHolesNoInGroup As Integer
    Public cabRowOfHolesEqualDist As Boolean
    ''' <summary>
    ''' StayInDist is False after either constructor.
    ''' </summary>
    Public cabRowOfHolesStayInDist As Boolean = False
    Public cabShelfDist As Double
    ''' <summary>
    ''' The parameterized constructor sets each first/last pair to 0 and -1. With those values first
    ''' exceeds last, and a loop such as For i = firstAreaIDMiddle To lastAreaIDMiddle runs no pass.
    ''' The parameterless constructor leaves both at 0, where the same loop runs once with i = 0.
    ''' </summary>
    Public firstAreaIDMiddle As Integer
    Public lastAreaIDMiddle As Integer
    Public firstAreaIDLeft As Integer
    Public lastAreaIDLeft As Integer
    Public firstAreaIDRight As Integer
    Public lastAreaIDRight As Integer
    ''' <summary>
    ''' All of these collections are created inline, so they are empty but not Nothing after either
    ''' constructor.
    ''' </summary>
    Public cabAreaList As New List(Of cabArea)
    Public cabPartList As New List(Of cabParts)
    Public cabConnectionAreas As New List(Of connectionAreas)
    Public cabPlinthPath As New List(Of vec3DTC)
    Public cabTrimPath As New List(Of vec3DTC)
    Public cabIDsTopPanel As New List(Of Integer)
    Public cabIDsBottomPanel As New List(Of Integer)
    Public cabIDsSideLeftPanel As New List(Of Integer)
    Public cabIDsSideRightPanel As New List(Of Integer)
    Public cabIndividualPartsList As New List(Of String)
    ''' <summary>
    ''' Of the connection strings, the parameterized constructor sets only cabConnection, to an
    ''' empty string. cabConnectionDrawerBottom is an empty string from its initializer. Every other
    ''' connection string starts as Nothing, so code that reads one should allow for both Nothing
    ''' and an empty string.
    ''' </summary>
    Public cabConnection As String
    Public cabConnectionVerticals As String
    Public cabConnectionHorizontals As String
    Public cabConnectionAdjShelves As String
    Public cabConnectionSlopedParts As String
    Public cabConnectionDrawers As String
    Public cabConnectionDrawerBottom As String = ""
    Public cabConnectionBack As String
    Public cabConnectionPlinth As String
    Public cabConnectionPlinthLegs As String
    Public cabConnectionTrim As String
    Public cabConnectionBlind As String
    Public cabConnectionSlidingDoor As String
    Public cabConnectionRail As String
    Public cabConnectionDS As String
    Public cabConnectionMitre As String
    Public cabConnectionInsideBack As Boolean
    ''' <summary>
    ''' The vertical connection offset starts at 0.0 after either constructor.
    ''' </summary>
    Public cabConnectionOffsetAtVertical As Double = 0.0
    Public cabConnectionP2P As String
    Public cabPlaceHorizontalInRowOfHoles As Boolean = False
    Public cabUseDurchgangsverbinder As Integer = 0
    ''' <summary>
    ''' The initializer 4 holds only after the parameterless constructor. The parameterized
    ''' constructor replaces it with its INcabDetailBack argument.
    ''' </summary>
    Public cabDetailBack As Integer = 4
    ''' <summary>
    ''' The initializer gives 10.0, but the parameterized constructor later writes 12. A cabinet
    ''' built with the parameterless constructor therefore has 10 and one built with the
    ''' parameterized constructor has 12.
    ''' </summary>
    Public cabDistanceBack As Double = 10.0
    Public cabDivideBackLevel As Integer = 1
    ''' <summary>
    ''' Neither constructor body touches the groove, rebate, flat and divider back values. They keep
    ''' these initializer values whichever constructor runs.
    ''' </summary>
    Public cabBackGrooveDepth As Double = 10.0
    Public cabBackMaxGrooveWidth As Double = 0.0
    Public cabBackGrooveDist As Double = 12.0
    Public cabBackGrooveDistTyp4 As Double = 12.0
    Public cabBackGrooveDepthTyp5 As Double = 10.0
    Public cabBackGrooveDistTyp5 As Double = 12.0
    Public cabBackRebateDepth As Double = 10.0
    Public cabBackRebateDist As Double = 12.0
    Public cabBackFlatDist As Double = 5.0
    Public cabBackMinThicknessDivider As Double = 5.0
    Public cabBackWallMount As String = ""
    ''' <summary>
    ''' Both totals start at 19 from their initializers, whichever constructor runs.
    ''' </summary>
    Public msThicknessGes As Double = 19
    Public zbThicknessGes As Double = 19
    ''' <summary>
    ''' The parameterized constructor writes False to all four flags explicitly, the same value the
    ''' Boolean default already gives.
    ''' </summary>
    Public topDeleted As Boolean
    Public bottomDeleted As Boolean
    Public leftDeleted As Boolean
    Public rightDeleted As Boolean
    Public topBehindBack As Boolean
    Public bottomBehindBack As Boolean
    ''' <summary>
    ''' The visible back panel is off and all four of its overlaps are 0 after either constructor.
    ''' </summary>
    Public visibleBackPanel As Boolean
    Public visibleBackOverlapLeft As Double
    Public visibleBackOverlapRight As Double
    Public visibleBackOverlapTop As Double
    Public visibleBackOverlapBottom As Double
    ''' <summary>
    ''' The list starts empty, and only the parameterized constructor fills it. After the
    ''' parameterless constructor it has zero entries, so partType(0) would throw
    ''' ArgumentOutOfRangeException.
    ''' </summary>
    Public partType As New List(Of PartTypes)
    ''' <summary>
    ''' Runs the field initializers, then calls fillPartTypes on a form's default instance through
    ''' My.Forms. My.Forms creates that form if it does not exist yet, and default instances are
    ''' kept per thread. The constructor sets none of the size, gap, plinth, trim, handle or profile
    ''' values the other constructor writes, and it does not add to partType.
    ''' </summary>
    Public Sub New()
        My.Forms.TelteDex2017.fillPartTypes()
    End Sub
    ''' <summary>
    ''' Copies the outer size, the two division counts, the HFirst flag and the back type, then
    ''' writes a full default set. It fills partType itself and does not call fillPartTypes. For
    ''' example, New cabParameter(600, 720, 560, 1, 2, True, 4) gives width 600, height 720, depth
    ''' 560, end lengths and depths of 560, gaps of 2/4/6/8/10 and a plinth of height 100.
    ''' </summary>
    Public Sub New(INcabParaWidth As Double, INcabParaHeight As Double, INcabParaDepth As Double, ByVal INcabParaNoVD As Integer, ByVal INcabParaNoHD As Integer, ByVal INcabParaHFirst As Boolean, ByVal INcabDetailBack As Integer)
        cabParaHeight = INcabParaHeight
        cabParaWidth = INcabParaWidth
        cabParaDepth = INcabParaDepth
        cabParaNoVD = INcabParaNoVD
        cabParaNoHD = INcabParaNoHD
        cabParaHFirst = INcabParaHFirst
        cabDetailBack = INcabDetailBack
        cabPosX = 0
        cabPosY = 0
        cabPosZ = 0
        cabEndLeft = 0
        cabEndLeftNoVerticals = 0
        cabEndLeftNoHorizontals = "0"
        ' End length and end depth both follow the depth argument, not the width.
        cabEndLeftLength = INcabParaDepth
        cabEndLeftLengthCornerCabinet = 0
        cabEndLeftDepth = INcabParaDepth
        cabEndRight = 0
        cabEndRightNoVerticals = 0
        cabEndRightNoHorizontals = "0"
        cabEndRightLength = INcabParaDepth
        cabEndRightLengthCornerCabinet = 0
        cabEndRightDepth = INcabParaDepth
        ' Rotation and wall index start at 0. cabWallOrigin is not assigned here.
        cabAngleZ = 0
        cabWall = 0
        cabGapLeft = 2
        cabGapRight = 4
        cabGapTop = 6
        cabGapBottom = 8
        cabGapInside = 10
        cabGapInsideZ = -1.0  'neue Zuweisung zum Errechnen
        cabGapInterior = 10
        ' The interior and interior drawer offsets both start at 15 in this constructor.
        cabOffsetInterior = 15
        cabOffsetInteriorDrawer = 15

        cabzDiffIsSet = False
        cabRowOfHolesDistBottom = 55
        cabRowOfHolesDistTop = 55
        cabRowOfHolesDiameter = 5
        cabRowOfHolesDist = 32
        cabRowOfHolesDepth = 5
        cabRowOfHolesType = 0
        cabRowOfHolesEqualDist = False

        ' Both part IDs become -1 here, while the parameterless constructor leaves them at 0.
        cabFirstPartID = -1
        cabLastPartID = -1

        ' The array initializers have already created two elements in each snap array, so indices
        ' 0 and 1 exist and can be written here.
        cabIDAttachedToSnapArea(0) = -1
        cabIDAttachedToSnapArea(1) = -1

        cabIDAttachedToSnapAreaWidthRight(0) = -1
        cabIDAttachedToSnapAreaWidthRight(1) = -1

        cabIDAttachedToSnapAreaLeftTopFront(0) = -1
        cabIDAttachedToSnapAreaLeftTopFront(1) = -1

        cabIDAttachedToSnapAreaRightTopFront(0) = -1
        cabIDAttachedToSnapAreaRightTopFront(1) = -1

        cabIDAttachedToSnapAreaLeftTopBack(0) = -1
        cabIDAttachedToSnapAreaLeftTopBack(1) = -1

        cabIDAttachedToSnapAreaRightTopBack(0) = -1
        cabIDAttachedToSnapAreaRightTopBack(1) = -1

        cabIDAttachedToSnapLeft(0) = -1
        cabIDAttachedToSnapLeft(1) = -1

        cabIDAttachedToSnapRight(0) = -1
        cabIDAttachedToSnapRight(1) = -1

        cabIDAttachedToSnapRightCenter = -1
        cabIDAttachedToSnapTopCenter = -1
        ' Each first/last pair is set to 0 and -1, an empty range until real area indices are
        ' stored.
        firstAreaIDMiddle = 0
        lastAreaIDMiddle = -1
        firstAreaIDLeft = 0
        lastAreaIDLeft = -1
        firstAreaIDRight = 0
        lastAreaIDRight = -1

        cabDetailTopLeft = 1
        cabDetailTopRight = 1
        cabDetailBottomLeft = 1
        cabDetailBottomRight = 1

        ' This overrides the 10.0 initializer, so cabinets from this constructor start with 12.
        cabDistanceBack = 12

        ' cabCornerDistanceBack has no initializer, so it is 10 only after this constructor and 0
        ' after the parameterless one.
        cabCornerDistanceBack = 10

        '15.10.2014
        cabOverlapTopFront = 0
        cabOverlapTopBack = 0
        cabOverlapBottomFront = 0
        cabOverlapBottomBack = 0

        cabOverlapLeftSideFront = 0
        cabOverlapLeftSideBack = 0
        cabOverlapRightSideFront = 0
        cabOverlapRightSideBack = 0

        ' The plinth fields are declared after the properties, but their initializers have already
        ' run by this point, so these assignments win. The results are type 2, height 100,
        ' cabPlinthMaxDistBetween 800 and all four offsets 20. cabPlinthMaxDistBetweenStr is not
        ' set and stays Nothing, even though the integer value is 800.
        cabPlinthType = 2
        cabPlinthHeight = 100
        cabPlinthMaxDistBetween = 800
        cabPlinthOffsetFront = 20
        cabPlinthOffsetLeft = 20
        cabPlinthOffsetBack = 20
        cabPlinthOffsetRight = 20

        ' The front frame is off, with a filling overlap of 10 and a width of 50.
        ' cabFrontFrameMinSize is not assigned.
        cabFrontFrame = False
        cabFrontFrameFillingOverlap = 10
        cabFrontFrameWidth = 50

        ' The top, left and right trims get type 0, height 150 and a front offset of 20. The left
        ' and right trims also get a bottom offset of 0. The bottom trim type, height and front
        ' offset are not set here and stay 0.
        cabTrimTopType = 0
        cabTrimTopHeight = 150
        cabTrimTopOffsetFront = 20
        cabTrimLeftType = 0
        cabTrimLeftHeight = 150
        cabTrimLeftOffsetFront = 20
        cabTrimLeftOffsetBottom = 0
        cabTrimRightType = 0
        cabTrimRightHeight = 150
        cabTrimRightOffsetFront = 20
        cabTrimRightOffsetBottom = 0

        cabHalfOnlay = False
        ' The handle distances are 50 horizontally and vertically, with 96 between holes and a
        ' maximum Z position of 1050. Only this constructor sets them; the parameterless one
        ' leaves all four at 0.
        cabHandleDistHandleHorizontal = 50
        cabHandleDistHandleVertical = 50
        cabHandleDistHoles = 96
        cabHandlePosHandleZMax = 1050

        topDeleted = False
        bottomDeleted = False
        leftDeleted = False
        rightDeleted = False
        ' Only cabConnection becomes an empty string. The other connection strings keep Nothing.
        cabConnection = ""
        ' The list is filled in order. Entry 0 has an empty name, and the entries up to the one
        ' with first argument 60 each sit at the list position equal to their first argument, so
        ' partType(5) is the entry built with 5.
        partType.Add(New PartTypes(0, "", "", 0, 0))
        partType.Add(New PartTypes(1, nameBodenOben, "", 19, 2))
        partType.Add(New PartTypes(2, nameBodenUnten, "", 19, 2))
        partType.Add(New PartTypes(3, nameZwischenBoden, "", 19, 2))
        partType.Add(New PartTypes(4, nameFachBoden, "", 19, 2))
        partType.Add(New PartTypes(5, nameSeiteLinks, "", 19, 2))
        partType.Add(New PartTypes(6, nameSeiteRechts, "", 19, 2))
        partType.Add(New PartTypes(7, nameSeite, "", 19, 2))
        partType.Add(New PartTypes(8, nameMittelSeite, "", 19, 2))
        partType.Add(New PartTypes(9, nameRW, "", 8, 1))
        partType.Add(New PartTypes(10, nameBlendeOben, "", 19, 4))
        partType.Add(New PartTypes(11, nameSockel, "", 19, 4))
        partType.Add(New PartTypes(12, nameDoorLeft, "", 19, 3))
        partType.Add(New PartTypes(13, nameDoorRight, "", 19, 3))
        partType.Add(New PartTypes(14, nameDrawerFront, "", 19, 3))
        partType.Add(New PartTypes(15, nameSideThick, "", 19, 2))
        partType.Add(New PartTypes(16, nameBenchtop, "", 19, 5))
        partType.Add(New PartTypes(17, nameFilling, "", 19, 8))
        partType.Add(New PartTypes(18, nameClothRail, "", 19, 0))
        partType.Add(New PartTypes(19, nameClothLift, "", 19, 0))
        partType.Add(New PartTypes(20, nameDrawerboxFront, "", 16, 6))
        partType.Add(New PartTypes(21, nameDrawerboxSideLeft, "", 16, 6))
        partType.Add(New PartTypes(22, nameDrawerboxSideRight, "", 16, 6))
        partType.Add(New PartTypes(23, nameDrawerboxBack, "", 16, 6))
        partType.Add(New PartTypes(24, nameDrawerboxBottom, "", 8, 7))
        partType.Add(New PartTypes(25, nameDrawerBack, "", 16, 6))
        partType.Add(New PartTypes(26, nameDrawerBottom, "", 16, 7))
        partType.Add(New PartTypes(27, nameRWThick, "", 19, 2))
        partType.Add(New PartTypes(28, nameRail, "", 19, 2))
        partType.Add(New PartTypes(29, nameSeiteInnenLinks, "", 19, 2))
        partType.Add(New PartTypes(30, nameSeiteInnenRechts, "", 19, 2))
        partType.Add(New PartTypes(31, nameProfile, "", 19, 0))
        partType.Add(New PartTypes(32, nameHandle, "", 19, 0))
        partType.Add(New PartTypes(33, nameDrawerBox, "", 19, 0))
        partType.Add(New PartTypes(34, nameInteriorDrawerBox, "", 19, 0))
        partType.Add(New PartTypes(35, nameSystemDrawerboxFront, "", 16, 6))
        partType.Add(New PartTypes(36, nameSystemDrawerboxSideLeft, "", 16, 0))
        partType.Add(New PartTypes(37, nameSystemDrawerboxSideRight, "", 16, 0))
        partType.Add(New PartTypes(38, nameSystemDrawerboxBack, "", 16, 6))
        partType.Add(New PartTypes(39, nameSystemDrawerboxBottom, "", 8, 7))
        partType.Add(New PartTypes(40, nameCoverUp, "", 19, 2))
        partType.Add(New PartTypes(41, nameSlidingDoor, "", 19, 3))
        partType.Add(New PartTypes(42, nameSlidingDoorFrame, "", 19, 0))
        partType.Add(New PartTypes(43, nameSlidingDoorFilling, "", 19, 8))
        partType.Add(New PartTypes(44, nameFrontBlende, "", 19, 3))
        partType.Add(New PartTypes(45, nameBlendeLinks, "", 19, 4))
        partType.Add(New PartTypes(46, nameBlendeRechts, "", 19, 4))
        partType.Add(New PartTypes(47, nameBlendeUnten, "", 19, 4))
        partType.Add(New PartTypes(48, nameSockelplatte, "", 25, 5))
        partType.Add(New PartTypes(49, nameSichtseiteLinks, "", 25, 5))
        partType.Add(New PartTypes(50, nameSichtseiteRechts, "", 19, 5))
        partType.Add(New PartTypes(51, nameSichtRückwand, "", 19, 5))
        partType.Add(New PartTypes(52, nameAbstandhalter, "", 19, 0))
        partType.Add(New PartTypes(53, nameKlappe, "", 19, 3))
        partType.Add(New PartTypes(54, nameOfen, "", 19, 0))
        partType.Add(New PartTypes(55, nameMikrowelle, "", 19, 0))
        partType.Add(New PartTypes(56, nameSpuehlmaschine, "", 19, 0))
        partType.Add(New PartTypes(57, nameKuehlschrank, "", 19, 0))
        partType.Add(New PartTypes(58, nameSpuele, "", 19, 0))
        partType.Add(New PartTypes(59, nameHerd, "", 19, 0))
        partType.Add(New PartTypes(60, nameFrame, "", 19, 3))
        ' This entry also passes 0 as its first argument, but it sits at list position 61. Every
        ' entry after it sits one position above its first argument: the entry with 61 is at
        ' position 62, and the one with 64 is at position 65. A lookup by list position and a
        ' lookup by the first argument therefore give different entries from here on.
        partType.Add(New PartTypes(0, nameSockelfuss, "", 25, 0))
        partType.Add(New PartTypes(61, nameDrawerDist, "", 19, 0))
        partType.Add(New PartTypes(62, nameFaceFrame, "", 19, 4))
        partType.Add(New PartTypes(63, nameRollladen, "", 19, 0))
        partType.Add(New PartTypes(64, nameMirror, "", 10, 0))
        ' cabDetailMS becomes 1 only in this constructor.
        cabDetailMS = 1
        ' The profile width and overlap are 57.5 and 26.5 for the outer profile, and 73 and 22 for
        ' the middle one. They are 0 after the parameterless constructor.
        cabProfileWidth = 57.5
        cabProfileOverlap = 26.5
        cabProfileWidthMiddle = 73
        'Äänderung
        cabProfileOverlapMiddle = 22

    End Sub
    ''' <summary>
    ''' Each property below only reads or writes its private field and performs no check. Zero,
    ''' negative or very large values pass through unchanged, and setting a property has no effect
    ''' on any other field.
    ''' </summary>
    Public Property cabParaHeightprop() As Double
        Get
            Return cabParaHeight
        End Get
        Set(value As Double)
            cabParaHeight = value
        End Set
    End Property
    Public Property cabParaWidthprop() As Double
        Get
            Return cabParaWidth
        End Get
        Set(value As Double)
            cabParaWidth = value
        End Set
    End Property
    Public Property cabParaDepthprop() As Double
        Get
            Return cabParaDepth
        End Get
        Set(value As Double)
            cabParaDepth = value
        End Set
    End Property
    Public Property cabPosXprop() As Double
        Get
            Return cabPosX
        End Get
        Set(value As Double)
            cabPosX = value
        End Set
    End Property
    Public Property cabPosYprop() As Double
        Get
            Return cabPosY
        End Get
        Set(value As Double)
            cabPosY = value
        End Set
    End Property
    Public Property cabPosZprop() As Double
        Get
            Return cabPosZ
        End Get
        Set(value As Double)
            cabPosZ = value
        End Set
    End Property
    ''' <summary>
    ''' The end type properties wrap Integer fields, so a Double assigned through them is rounded to
    ''' a whole number before it is stored.
    ''' </summary>
    Public Property cabEndLeftprop() As Integer
        Get
            Return cabEndLeft
        End Get
        Set(value As Integer)
            cabEndLeft = value
        End Set
    End Property
    Public Property cabEndLeftLeftprop() As Integer
        Get
            Return cabEndLeftLeft
        End Get
        Set(value As Integer)
            cabEndLeftLeft = value
        End Set
    End Property
    Public Property cabEndLeftNoVerticalsprop() As Integer
        Get
            Return cabEndLeftNoVerticals
        End Get
        Set(value As Integer)
            cabEndLeftNoVerticals = value
        End Set
    End Property
    Public Property cabEndLeftNoHorizontalsprop() As Integer
        Get
            Return cabEndLeftNoHorizontals
        End Get
        Set(value As Integer)
            cabEndLeftNoHorizontals = value
        End Set
    End Property
    Public Property cabEndLeftLengthprop() As Double
        Get
            Return cabEndLeftLength
        End Get
        Set(value As Double)
            cabEndLeftLength = value
        End Set
    End Property
    Public Property cabEndLeftDepthprop() As Double
        Get
            Return cabEndLeftDepth
        End Get
        Set(value As Double)
            cabEndLeftDepth = value
        End Set
    End Property
    Public Property cabEndLeftAngleprop() As Double
        Get
            Return cabEndLeftAngle
        End Get
        Set(value As Double)
            cabEndLeftAngle = value
        End Set
    End Property
    Public Property cabEndLeftDistSideprop() As Double
        Get
            Return cabEndLeftDistSide
        End Get
        Set(value As Double)
            cabEndLeftDistSide = value
        End Set
    End Property
    Public Property cabEndLeftAngleDistDepthprop() As Double
        Get
            Return cabEndLeftAngleDistDepth
        End Get
        Set(value As Double)
            cabEndLeftAngleDistDepth = value
        End Set
    End Property
    Public Property cabEndLeftAngleDistDepthBackprop() As Double
        Get
            Return cabEndLeftAngleDistDepthBack
        End Get
        Set(value As Double)
            cabEndLeftAngleDistDepthBack = value
        End Set
    End Property
    Public Property cabEndLeftAngleDistWidthprop() As Double
        Get
            Return cabEndLeftAngleDistWidth
        End Get
        Set(value As Double)
            cabEndLeftAngleDistWidth = value
        End Set
    End Property
    Public Property cabEndLeftAngleDistWidthBackprop() As Double
        Get
            Return cabEndLeftAngleDistWidthBack
        End Get
        Set(value As Double)
            cabEndLeftAngleDistWidthBack = value
        End Set
    End Property
    Public Property cabEndLeftAngleDistDepthLeftprop() As Double
        Get
            Return cabEndLeftAngleDistDepthLeft
        End Get
        Set(value As Double)
            cabEndLeftAngleDistDepthLeft = value
        End Set
    End Property
    Public Property cabEndLeftAngleDistDepthLeftBackprop() As Double
        Get
            Return cabEndLeftAngleDistDepthLeftBack
        End Get
        Set(value As Double)
            cabEndLeftAngleDistDepthLeftBack = value
        End Set
    End Property
    Public Property cabEndLeftAngleDistWidthLeftprop() As Double
        Get
            Return cabEndLeftAngleDistWidthLeft
        End Get
        Set(value As Double)
            cabEndLeftAngleDistWidthLeft = value
        End Set
    End Property
    Public Property cabEndLeftAngleDistWidthLeftBackprop() As Double
        Get
            Return cabEndLeftAngleDistWidthLeftBack
        End Get
        Set(value As Double)
            cabEndLeftAngleDistWidthLeftBack = value
        End Set
    End Property
    Public Property cabEndRightprop() As Integer
        Get
            Return cabEndRight
        End Get
        Set(value As Integer)
            cabEndRight = value
        End Set
    End Property
    Public Property cabEndRightRightprop() As Integer
        Get
            Return cabEndRightRight
        End Get
        Set(value As Integer)
            cabEndRightRight = value
        End Set
    End Property
    Public Property cabEndRightLengthprop() As Double
        Get
            Return cabEndRightLength
        End Get
        Set(value As Double)
            cabEndRightLength = value
        End Set
    End Property
    Public Property cabEndRightDepthprop() As Double
        Get
            Return cabEndRightDepth
        End Get
        Set(value As Double)
            cabEndRightDepth = value
        End Set
    End Property
    Public Property cabEndRightAngleprop() As Double
        Get
            Return cabEndRightAngle
        End Get
        Set(value As Double)
            cabEndRightAngle = value
        End Set
    End Property
    Public Property cabEndRightNoVerticalsprop() As Integer
        Get
            Return cabEndRightNoVerticals
        End Get
        Set(value As Integer)
            cabEndRightNoVerticals = value
        End Set
    End Property
    Public Property cabEndRightNoHorizontalsprop() As Integer
        Get
            Return cabEndRightNoHorizontals
        End Get
        Set(value As Integer)
            cabEndRightNoHorizontals = value
        End Set
    End Property
    Public Property cabEndRightDistSideprop() As Double
        Get
            Return cabEndRightDistSide
        End Get
        Set(value As Double)
            cabEndRightDistSide = value
        End Set
    End Property
    Public Property cabEndRightAngleDistDepthRightprop() As Double
        Get
            Return cabEndRightAngleDistDepthRight
        End Get
        Set(value As Double)
            cabEndRightAngleDistDepthRight = value
        End Set
    End Property
    Public Property cabEndRightAngleDistDepthRightBackprop() As Double
        Get
            Return cabEndRightAngleDistDepthRightBack
        End Get
        Set(value As Double)
            cabEndRightAngleDistDepthRightBack = value
        End Set
    End Property
    Public Property cabEndRightAngleDistWidthRightprop() As Double
        Get
            Return cabEndRightAngleDistWidthRight
        End Get
        Set(value As Double)
            cabEndRightAngleDistWidthRight = value
        End Set
    End Property
    Public Property cabEndRightAngleDistWidthRightBackprop() As Double
        Get
            Return cabEndRightAngleDistWidthRightBack
        End Get
        Set(value As Double)
            cabEndRightAngleDistWidthRightBack = value
        End Set
    End Property
    Public Property cabEndRightAngleDistDepthBackprop() As Double
        Get
            Return cabEndRightAngleDistDepthBack
        End Get
        Set(value As Double)
            cabEndRightAngleDistDepthBack = value
        End Set
    End Property
    Public Property cabEndRightAngleDistDepthprop() As Double
        Get
            Return cabEndRightAngleDistDepth
        End Get
        Set(value As Double)
            cabEndRightAngleDistDepth = value
        End Set
    End Property
    Public Property cabEndRightAngleDistWidthBackprop() As Double
        Get
            Return cabEndRightAngleDistWidthBack
        End Get
        Set(value As Double)
            cabEndRightAngleDistWidthBack = value
        End Set
    End Property
    Public Property cabEndRightAngleDistWidthprop() As Double
        Get
            Return cabEndRightAngleDistWidth
        End Get
        Set(value As Double)
            cabEndRightAngleDistWidth = value
        End Set
    End Property
    Public Property cabAngleZprop() As Double
        Get
            Return cabAngleZ
        End Get
        Set(value As Double)
            cabAngleZ = value
        End Set
    End Property
    ''' <summary>
    ''' The division count properties give the only outside access to the counts passed to the
    ''' parameterized constructor.
    ''' </summary>
    Public Property cabParaNoVDprop() As Integer
        Get
            Return cabParaNoVD
        End Get
        Set(value As Integer)
            cabParaNoVD = value
        End Set
    End Property
    Public Property cabParaNoHDprop() As Integer
        Get
            Return cabParaNoHD
        End Get
        Set(value As Integer)
            cabParaNoHD = value
        End Set
    End Property
    Public Property cabParaHFirstprop() As Boolean
        Get
            Return cabParaHFirst
        End Get
        Set(value As Boolean)
            cabParaHFirst = value
        End Set
    End Property
    Public Property cabDetailTopLeftprop() As Integer
        Get
            Return cabDetailTopLeft
        End Get
        Set(value As Integer)
            cabDetailTopLeft = value
        End Set
    End Property
    Public Property cabDetailTopRightprop() As Integer
        Get
            Return cabDetailTopRight
        End Get
        Set(value As Integer)
            cabDetailTopRight = value
        End Set
    End Property
    Public Property cabDetailBottomLeftprop() As Integer
        Get
            Return cabDetailBottomLeft
        End Get
        Set(value As Integer)
            cabDetailBottomLeft = value
        End Set
    End Property
    Public Property cabDetailBottomRightprop() As Integer
        Get
            Return cabDetailBottomRight
        End Get
        Set(value As Integer)
            cabDetailBottomRight = value
        End Set
    End Property
    ''' <summary>
    ''' The gap properties expose the six private gaps the parameterized constructor sets to 2, 4,
    ''' 6, 8, 10 and 10.
    ''' </summary>
    Public Property cabGapLeftprop() As Double
        Get
            Return cabGapLeft
        End Get
        Set(value As Double)
            cabGapLeft = value
        End Set
    End Property
    Public Property cabGapRightprop() As Double
        Get
            Return cabGapRight
        End Get
        Set(value As Double)
            cabGapRight = value
        End Set
    End Property
    Public Property cabGapTopprop() As Double
        Get
            Return cabGapTop
        End Get
        Set(value As Double)
            cabGapTop = value
        End Set
    End Property
    Public Property cabGapBottomprop() As Double
        Get
            Return cabGapBottom
        End Get
        Set(value As Double)
            cabGapBottom = value
        End Set
    End Property
    Public Property cabGapInsideprop() As Double
        Get
            Return cabGapInside
        End Get
        Set(value As Double)
            cabGapInside = value
        End Set
    End Property
    Public Property cabGapInteriorprop() As Double
        Get
            Return cabGapInterior
        End Get
        Set(value As Double)
            cabGapInterior = value
        End Set
    End Property
    ''' <summary>
    ''' These plinth fields are declared after the properties, but their initializers still run
    ''' before either constructor body. cabPlinthPanelFront and cabPlinthConnectorsTop are True from
    ''' both constructors, while the other panel flags are False.
    ''' </summary>
    Public cabPlinthType As Integer
    Public cabPlinthHeight As Double
    Public cabPlinthOffsetLeft As Double
    Public cabPlinthOffsetRight As Double
    Public cabPlinthOffsetFront As Double
    Public cabPlinthOffsetBack As Double
    Public cabPlinthPanelLeft As Boolean
    Public cabPlinthPanelRight As Boolean
    Public cabPlinthPanelFront As Boolean = True
    Public cabPlinthPanelBack As Boolean
    Public cabPlinthMaxDistBetween As Integer
    Public cabPlinthMaxDistBetweenStr As String
    Public cabPlinthConnectorsTop As Boolean = True
    ''' <summary>
    ''' The bottom distance starts at 0 and the two pallet flags and cabHUSAPaletteVerdoppeltBottom
    ''' start False, whichever constructor runs.
    ''' </summary>
    Public cabPlinthDistBottom As Double = 0
    Public cabKPaletteQuer As Boolean = False
    Public cabKPaletteRutschbrett As Boolean = False
    Public cabHUSAPaletteVerdoppeltBottom As Boolean = False
    Public cabPlinthMitre As Boolean
    ''' <summary>
    ''' All four plinth front and side overlaps start at 0 from their initializers.
    ''' </summary>
    Public cabPlinthFrontOverlapLeft As Double = 0
    Public cabPlinthFrontOverlapRight As Double = 0
    Public cabPlinthRightOverlapBack As Double = 0
    Public cabPlinthLeftOverlapBack As Double = 0
    ''' <summary>
    ''' Legs are off and the leg trim is off by default. The four corner flags are on, legs under
    ''' verticals are on, and the left/right under-vertical flag is off.
    ''' </summary>
    Public cabPlinthLegs As Boolean = False
    Public cabPlinthLegsTrim As Boolean = False
    Public cabPlinthLegsUnderVertical As Boolean = True
    Public cabPlinthLegsUnderVerticalLR As Boolean = False
    Public cabPlinthLegsFrontLeft As Boolean = True
    Public cabPlinthLegsFrontRight As Boolean = True
    Public cabPlinthLegsBackLeft As Boolean = True
    Public cabPlinthLegsBackRight As Boolean = True
    ''' <summary>
    ''' The leg centre and distance settings start at 0. The four leg offsets have no initializer
    ''' and also start at 0, and the leg name starts as Nothing.
    ''' </summary>
    Public cabPlinthLegsCenterFrom As Integer = 0
    Public cabPlinthLegsDistMS As Integer = 0
    Public cabPlinthLegOffsetLeft As Double
    Public cabPlinthLegOffsetRight As Double
    Public cabPlinthLegOffsetFront As Double
    Public cabPlinthLegOffsetBack As Double
    Public cabPlinthLegName As String
    ''' <summary>
    ''' Only the type, height and front offset of the top trim are set, by the parameterized
    ''' constructor. The back, left and right offsets and all panel overlaps stay 0.
    ''' </summary>
    Public cabTrimTopType As Integer
    Public cabTrimTopHeight As Double
    Public cabTrimTopOffsetFront As Double
    Public cabTrimTopOffsetBack As Double
    Public cabTrimTopOffsetLeft As Double
    Public cabTrimTopOffsetRight As Double
    Public cabTrimPanelTopOverlapFront As Double
    Public cabTrimPanelTopOverlapRight As Double
    Public cabTrimPanelTopOverlapBack As Double
    Public cabTrimPanelTopOverlapLeft As Double
    Public cabTrimPanelLeftOverlapTop As Double
    Public cabTrimPanelLeftOverlapBottom As Double
    Public cabTrimPanelLeftOverlapFront As Double
    Public cabTrimPanelLeftOverlapBack As Double
    Public cabTrimPanelRightOverlapTop As Double
    Public cabTrimPanelRightOverlapBottom As Double
    Public cabTrimPanelRightOverlapFront As Double
    Public cabTrimPanelRightOverlapBack As Double
    Public cabTrimTopPanelLeft As Boolean
    Public cabTrimTopPanelRight As Boolean
    ''' <summary>
    ''' cabTrimTopPanelFront is True from its initializer, matching cabPlinthPanelFront. The other
    ''' top trim panels, and the left and right back panels, are False.
    ''' </summary>
    Public cabTrimTopPanelFront As Boolean = True
    Public cabTrimTopPanelBack As Boolean
    Public cabTrimLeftPanelBack As Boolean
    Public cabTrimRightPanelBack As Boolean
    Public cabTrimTopToCeiling As Boolean
    Public cabTrimMitre As Boolean
    Public cabTrimDivide As Boolean
    Public cabDistBenchtop As Boolean
    Public cabFrameBenchtop As Boolean
    ''' <summary>
    ''' The top, left and right trim overlaps have no initializers and start at 0 after either
    ''' constructor.
    ''' </summary>
    Public cabTrimTopOverlapTop As Double
    Public cabTrimTopOverlapRight As Double
    Public cabTrimTopOverlapBottom As Double
    Public cabTrimTopOverlapLeft As Double
    Public cabTrimLeftOverlapTop As Double
    Public cabTrimLeftOverlapRight As Double
    Public cabTrimLeftOverlapBottom As Double
    Public cabTrimLeftOverlapLeft As Double
    Public cabTrimRightOverlapTop As Double
    Public cabTrimRightOverlapRight As Double
    Public cabTrimRightOverlapBottom As Double
    Public cabTrimRightOverlapLeft As Double
    Public cabTrimConnection As String
    ''' <summary>
    ''' The trim connection panel and face frame are off by default. The face frame width starts at
    ''' 50 and the flush-to-front overlap at 0.5, whichever constructor runs.
    ''' </summary>
    Public cabTrimConnectionPanel As Boolean = False
    Public cabTrimConnectionPanelWidth As Double
    Public cabTrimFlushToFront As Boolean
    Public cabTrimFaceFrame As Boolean = False
    Public cabTrimFaceFrameWidth As Double = 50
    Public cabTrimFlushToFrontOverlap As Double = 0.5
    Public cabTrimBottomType As Integer
    Public cabTrimBottomHeight As Double
    Public cabTrimBottomOffsetFront As Double
    ''' <summary>
    ''' All four plinth/trim bottom overlaps start at -1.0 from both constructors, unlike the trim
    ''' overlaps above, which start at 0.
    ''' </summary>
    Public cabPlinthTrimBottomOverlapLeft As Double = -1.0
    Public cabPlinthTrimBottomOverlapRight As Double = -1.0
    Public cabPlinthTrimBottomOverlapTop As Double = -1.0
    Public cabPlinthTrimBottomOverlapBottom As Double = -1.0
    Public cabTrimLeftType As Integer
    Public cabTrimLeftHeight As Double
    Public cabTrimLeftOffsetFront As Double
    Public cabTrimLeftOffsetBottom As Double
    Public cabTrimLeftOnPlinth As Boolean
    Public cabTrimRightType As Integer
    Public cabTrimRightHeight As Double
    Public cabTrimRightOffsetFront As Double
    Public cabTrimRightOffsetBottom As Double
    Public cabTrimRightOnPlinth As Boolean
    ''' <summary>
    ''' The outer drawer types start at 1 and 0. The interior pair further down repeats the same
    ''' values.
    ''' </summary>
    Public cabWoodenDrawerType As Integer = 1
    Public cabSystemDrawerType As Integer = 0
    Public cabDrawerDistFrontType As Double
    Public cabDrawerDistFrontSides As Double
    Public cabDrawerDistBottom As Double
    Public cabDrawerOverlapBottom As Double
    Public cabDrawerDistBackTop As Double
    Public cabDrawerDistBackBottom As Double
    Public cabDrawerDistFrontTop As Double
    Public cabDrawerDistFrontBottom As Double
    Public cabDrawerDistFrontFix As Double
    Public cabDrawerRadiusFrontFix As Double
    ''' <summary>
    ''' This front radius starts at -1.0, while cabDrawerRadiusFrontFix just above starts at 0.
    ''' </summary>
    Public cabDrawerRadiusFrontFixFront As Double = -1.0
    Public cabDrawerDepthFrontFix As Double
    Public cabDrawerDepthBoxFrontFix As Double
    Public cabDrawerAmountFrontFix As Double
    ''' <summary>
    ''' The minimum height for the fixed front is 150.0, the maximum drawer height 2000 and the rail
    ''' width 100.0 after either constructor.
    ''' </summary>
    Public cabDrawerMinHeight4FrontFix As Double = 150.0
    Public cabDrawerMaxHeight As Double = 2000
    Public cabDrawerRailWidth As Double = 100.0
    Public cabDrawerName As String = ""
    Public cabDrawerInteriorName As String
    Public cabWoodenDrawerTypeInterior As Integer = 1
    Public cabSystemDrawerTypeInterior As Integer = 0
    ''' <summary>
    ''' The interior front type distance starts at -1.0, while the outer cabDrawerDistFrontType
    ''' starts at 0.
    ''' </summary>
    Public cabDrawerDistFrontTypeInterior As Double = -1.0
    Public cabDrawerDistFrontSidesInterior As Double
    Public cabDrawerDistBottomInterior As Double
    Public cabDrawerOverlapBottomInterior As Double
    Public cabDrawerDistBackTopInterior As Double
    Public cabDrawerDistBackBottomInterior As Double
    Public cabDrawerDistFrontTopInterior As Double
    Public cabDrawerDistFrontBottomInterior As Double
    Public cabDrawerDistFrontLeftInterior As Double
    Public cabDrawerDistFrontRightInterior As Double
    Public cabDrawerSafetyDistTop As Double
    Public cabDrawerSafetyDistBottom As Double
    ''' <summary>
    ''' The interior safety distances start at -1.0, while the outer cabDrawerSafetyDistTop and
    ''' Bottom start at 0.
    ''' </summary>
    Public cabDrawerSafetyDistTopInterior As Double = -1.0
    Public cabDrawerSafetyDistBottomInterior As Double = -1.0
    Public cabDrawerDistFrontEnglishInterior As Double
    ''' <summary>
    ''' The four interior offsets start at 0.0, and OnePart is True by default.
    ''' </summary>
    Public cabDrawerDistInteriorOffsetFront As Double = 0.0
    Public cabDrawerDistInteriorOffsetBack As Double = 0.0
    Public cabDrawerDistInteriorOffsetTop As Double = 0.0
    Public cabDrawerDistInteriorOffsetBottom As Double = 0.0
    Public cabDrawerDistInteriorOnePart As Boolean = True
    ''' <summary>
    ''' Hinge spacing starts at 600.0 maximum distance and 600.0 maximum width, with 80.0 from the
    ''' top and 55.0 from the bottom. All six hinge name strings start as Nothing.
    ''' </summary>
    Public cabHingeMaxDist As Double = 600.0
    Public cabHingeMaxWidth As Double = 600.0
    Public cabHingeDistTop As Double = 80.0
    Public cabHingeDistBottom As Double = 55.0
    Public cabHingeOnlayNameLid As String
    Public cabHingeOnlayNameLidOpenAngle As String
    Public cabHingeOnlayName As String
    Public cabHingeHalfOnlayName As String
    Public cabHingeInlayName As String
    Public cabHingeMitreName As String
    ''' <summary>
    ''' The Z move at horizontals starts at 0, and the in-area reference flag at False.
    ''' </summary>
    Public cabMoveZHingeAtHorizontal As Integer = 0
    Public cabHingeRefInArea As Boolean = False
    ''' <summary>
    ''' The handle type starts at 0. The pocket starts at diameter 30.0, width and height 0 and
    ''' depth 1. The handle holes start at diameter 5 and depth 1.
    ''' </summary>
    Public cabHandleType As Integer
    Public cabHandlePocketDiameter As Double = 30.0
    Public cabHandlePocketWidth As Double = 0
    Public cabHandlePocketHeight As Double = 0
    Public cabHandlePocketDepth As Double = 1
    Public cabHandleDistHandleVertical As Double
    Public cabHandleDistHandleHorizontal As Double
    Public cabHandleDistHoles As Double
    Public cabHandleDiaHole As Double = 5
    Public cabHandleDepthHole As Double = 1
    Public cabHandleDrillHoles As Boolean
    Public cabHandlePosHandleZMax As Double
    Public cabHandleMaxWidthDrawer As Double
    ''' <summary>
    ''' Buffer drilling is off, with depth 7.0, spacing 4.0 in both directions and diameter 5.0
    ''' ready for when it is enabled.
    ''' </summary>
    Public cabPufferDrill As Boolean
    Public cabPufferDepth As Double = 7.0
    Public cabPufferDist As Double = 4.0
    Public cabPufferDistY As Double = 4.0
    Public cabPufferDia As Double = 5.0
    Public cabClothRailName As String
    ''' <summary>
    ''' The profile values have no initializers. Only the parameterized constructor gives them 57.5,
    ''' 26.5, 73 and 22.
    ''' </summary>
    Public cabProfileWidth As Double
    Public cabProfileOverlap As Double
    Public cabProfileWidthMiddle As Double
    Public cabProfileOverlapMiddle As Double
    ''' <summary>
    ''' The dimension fields are Long. Assigning a Double to one rounds to the nearest whole number
    ''' with ties to even, so 600.5 becomes 600 and 601.5 becomes 602.
    ''' </summary>
    Public dimRoomWidth As Long
    Public dimRoomDepth1 As Long
    Public dimRoomDepth2 As Long
    Public dimRoomHeight As Long
    Public dimCabWidth As Long
    Public dimEndLeftLength As Long
    Public dimEndLeftLengthCornerCabinet As Long
    Public dimEndLeftAngle As Long
    Public dimEndRightLength As Long
    Public dimEndRightLengthCornerCabinet As Long
    Public dimEndRightAngle As Long
    Public dimEndLeftAngleDistDepth As Long
    Public dimEndLeftAngleDistWidth As Long
    Public dimEndRightAngleDistDepth As Long
    Public dimEndRightAngleDistWidth As Long
    Public dimEndLeftAngleDistDepthBack As Long
    Public dimEndLeftAngleDistWidthBack As Long
    Public dimEndRightAngleDistDepthBack As Long
    Public dimEndRightAngleDistWidthBack As Long
    Public dimEndLeftAngleDistDepthLeft As Long
    Public dimEndLeftAngleDistWidthLeft As Long
    Public dimEndRightAngleDistDepthRight As Long
    Public dimEndRightAngleDistWidthRight As Long
    ''' <summary>
    ''' Each per-area dimension list starts empty after either constructor, so reading an index
    ''' before entries are added throws.
    ''' </summary>
    Public dimAreaZDiff As New List(Of Long)
    Public dimAreaZDiffBottom As New List(Of Long)
    Public dimAreaYDiff As New List(Of Long)
    Public dimAreaYDiffBack As New List(Of Long)
    Public dimAreaHorizontalYDiffFront As New List(Of Long)
    Public dimAreaHorizontalYDiffBack As New List(Of Long)
    Public dimAreaVerticalYDiffFront As New List(Of Long)
    Public dimAreaVerticalYDiffBack As New List(Of Long)
    Public dimAreaVerticalYDiffTop As New List(Of Long)
    Public dimAreaVerticalYDiffBottom As New List(Of Long)
    Public dimAreaHorizontalXDiffLeft As New List(Of Long)
    Public dimAreaHorizontalXDiffRight As New List(Of Long)
    Public dimAreaHorizontalXDiffBottomLeft As New List(Of Long)
    Public dimAreaHorizontalXDiffBottomRight As New List(Of Long)
    Public dimAreaBackDiffTop As New List(Of Long)
    Public dimAreaBackDiffBottom As New List(Of Long)
    Public dimAreaBackDiffLeft As New List(Of Long)
    Public dimAreaBackDiffRight As New List(Of Long)
    Public dimAreaYTopDiff As New List(Of Long)
    Public dimAreaWidth As New List(Of Long)
    Public dimAreaHeight As New List(Of Long)
    Public dimAreaWidth1 As New List(Of Long)
    ''' <summary>
    ''' The cabinet and box dimension values start at 0 from both constructors.
    ''' </summary>
    Public dimCabHeight As Long
    Public dimCabdepth As Long
    Public dimCabLeftDepth As Long
    Public dimCabRightDepth As Long
    Public dimCAHeight As Long
    Public dimCabPosX As Long
    Public dimCabPosY As Long
    Public dimCabPosZ As Long
    Public dimBoxHeight As Long
    Public dimBoxHeightI As Long
    Public dimBoxWidth As Long
    Public dimBoxWidthI As Long
    Public dimBoxDepth As Long
    Public dimBoxDepthI As Long
    ''' <summary>
    ''' The point counters start at 0. The four check-change strings start as empty strings rather
    ''' than Nothing.
    ''' </summary>
    Public cabPointsStart As Long
    Public cabPointsSave As Long
    Public cabPointsPartlist As Long
    Public cabPointsCNC As Long
    Public cabPointsDXF As Long
    Public cabPointsOPT As Long
    Public cabPointsCheckChangePartlist As String = ""
    Public cabPointsCheckChangeCNC As String = ""
    Public cabPointsCheckChangeDXF As String = ""
    Public cabPointsCheckChangeOPT As String = ""
    Public cabLineID As Long
    Public cabSideID As Long
    Public cabSN As String
    ''' <summary>
    ''' Sloped mode is off by default, and typeRevegoCab starts at 0.
    ''' </summary>
    Public isSlopedCab As Boolean = False
    Public typeRevegoCab As Integer = 0 'typeRevegoCab = 0 -> normaler CAB -> typeRevegoCab = 1 -> Solid 1 cab ->typeRevegoCab = 2 -> solid 2 cab 
    ''' <summary>
    ''' The polygon and cross-section point lists start empty after either constructor.
    ''' </summary>
    Public cabCounterPolygon As New List(Of vec3DTC)
    Public cabCounterCrossections As New List(Of vec3DTC)
    Public cabAlsaVia24String As New List(Of String)
    Public cabSideLeftPolygon As New List(Of vec3DTC)
    Public cabSideLeftPolygonInside As New List(Of vec3DTC)
    Public cabSideRightPolygon As New List(Of vec3DTC)
    Public cabSideRightPolygonInside As New List(Of vec3DTC)
    ''' <summary>
    ''' All four varMat arrays hold 20 entries, index 0 to 19, so one index reaches the same slot in
    ''' each. For example, index 5 pairs "$K1$" with varMatValue(5), varMatTexture(5) and
    ''' varMatThickness(5).
    ''' </summary>
    Public varMatName As String() = {"$P1$", "$P2$", "$P3$", "$P4$", "$P5$", "$K1$", "$K2$", "$K3$", "$K4$", "$K5$", "$F1$", "$F2$", "$F3$", "$F4$", "$F5$", "$O1$", "$O2$", "$O3$", "$O4$", "$O5$"}
    Public varMatValue As String() = {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
    Public varMatTexture As String() = {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
    ''' <summary>
    ''' New Double(19) {} gives 20 elements, indices 0 to 19, all 0.
    ''' </summary>
    Public varMatThickness As Double() = New Double(19) {}
    ''' <summary>
    ''' The show flag starts True from either constructor.
    ''' </summary>
    Public cabShow As Boolean = True
    ''' <summary>
    ''' The four 2D strings start as empty strings rather than Nothing.
    ''' </summary>
    Public cab2DCutXY As String = ""
    Public cab2DCutXZ As String = ""
    Public cab2DCutYZ As String = ""
    Public cab2DDims As String = ""
End Class
