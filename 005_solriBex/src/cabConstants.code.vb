''' <summary>
''' Angles and part-type indices named by the drawing modules. The part-type indices are the
''' name*ID numbers above; the enums give the codes stored in cabParameter's end, trim and plinth
''' type fields.
''' </summary>
Partial Module cabConstants
    Public Const Pi As Double = Math.PI
    Public Const TwoPi As Double = 2 * Math.PI
    Public Const piHalbe As Double = Math.PI / 2
    Public Const piViertel As Double = Math.PI / 4
    ''' <summary>One degree in radians.</summary>
    Public Const piDegree As Double = Math.PI / 180
    Public Const angle0Grad As Double = 0

    ' part-type indices (partType(...))
    Public Const SidePanelLeft As Integer = nameSeiteLinksID
    Public Const SidePanelRight As Integer = nameSeiteRechtsID
    Public Const divider As Integer = nameMittelSeiteID
    Public Const bottompanel As Integer = nameBodenUntenID
    Public Const backpanelRear As Integer = nameRWID
    Public Const partTypeIDLeft As Integer = nameSeiteLinksID
    Public Const partTypeIDSide As Integer = nameSeiteID
    Public Const partTypeIDSideInsideLeft As Integer = nameSeiteInnenLinksID
    Public Const partTypeIDSideInsideTop As Integer = nameBodenObenID
    Public Const partTypeIDSideInsideBotom As Integer = nameBodenUntenID
    Public Const partTypeIDTopTypeMetal As Integer = nameRailID
    Public Const partTypeIDBottomTypeMetal As Integer = nameRailID
    Public Const partTypeIDRail As Integer = nameRailID

    ' columns of cabParts.partListArray
    Public Const partArrayListID As Integer = 1
    Public Const partArrayListIDLength As Integer = 2
    Public Const partArrayListIDrwList1 As Integer = 40
    Public Const partArrayListIDrwList1A As Integer = 41
    Public Const partArrayListIDrwList1B As Integer = 42
    Public Const partArrayListIDrwList1C As Integer = 43

    ''' <summary>
    ''' Form at the end of the cabinet row (cabEndLeft/cabEndRight, SettingsEndOfCabinet help texts:
    ''' 1 - Gerade, 5 - L-Form, 6 - Diagonal; a new cabinet has 0, straight as well). The L-form is the
    ''' angled end with its leg (end length, DrawcabAreasLeft/Right), the diagonal the free one.
    ''' </summary>
    Public Enum enumCabEnd
        enumCabEndAngleLeft = 5
        enumCabEndAngleRight = 5
        enumCabEndFreeLeft = 6
        enumCabEndFreeRight = 6
    End Enum

    Public Enum EndType
        trimEnd = 5
    End Enum

    Public Enum enumTrimTop
        noTrim = 0
        Bar = 1
        TCLip = 2
    End Enum

    Public Enum enumTrimBottom
        Toe_kick = 2
    End Enum

    Public Enum enumPlinth
        noPlinthSide = 0
    End Enum

    Public Enum PartTypeIndex
        topTrim = nameBlendeObenID
        leftTrim = nameBlendeLinksID
        rightTrim = nameBlendeRechtsID
        bottomTrim = nameBlendeUntenID
        Panel18Right = nameSichtseiteRechtsID
        newTrimPlinthTopPanel = nameSockelplatteID
        newToekickPlinthRight = nameSockelID
    End Enum

    Public Enum PartTyp
        boden = nameBodenUntenID
        seitenbretterOben = nameSeiteLinksID
        seitenbretterObenRechts = nameSeiteRechtsID
        Rueckwand = nameRWID
        rails = nameRailID
        Spiegel = nameMirrorID
    End Enum

    Public Enum cncPartTypes
        virtualPanel = nameRWThickID
    End Enum

    ' part-type indices named in the fronts of the side sections (drawcabFrontPartsLeft)
    Public Const jhCarcass01 As Integer = nameSeiteID
    Public Const jhTrimLeft As Integer = nameBlendeLinksID
    Public Const jhTrimRight As Integer = nameBlendeRechtsID
    Public Const jhFrontTechnical As Integer = nameDoorLeftID
    Public Const jhFlapLid As Integer = nameKlappeID
    Public Const jhCountertop As Integer = nameBenchtopID
    Public Const jhCornice As Integer = nameBlendeObenID
    Public Const jhCookingbolw As Integer = nameHerdID
    Public Const jhSink As Integer = nameSpueleID

    ''' <summary>Kinds of machining on a front (cncHoles.typeID).</summary>
    Public Enum frontID
        pocketP = holeTypeTasche
    End Enum
End Module
