Option Strict Off
Option Explicit On
''' <summary>
''' Holds the program-wide fixed values and the run-time text slots in one Visual Basic module, so
''' every member exists once for the whole application and can be used without qualification inside
''' the namespace. The Const members are compiled into the code that reads them, so a changed value
''' takes effect only after that code is rebuilt. These cover the version numbers, direction and
''' hole-type codes, edge letters, marker names and part-type IDs. The String fields below them
''' start as Nothing and stay that way until other code assigns them for the chosen language. They
''' are plain variables even where their names end in Const. The part-type IDs and maxPartType set
''' the bounds of the two part-list header arrays near the end.
''' </summary>
Module cabConstants
    ' constants
    Public Const versionMainNo As Integer = 2026
    ''' <summary>
    ''' The sub number is stored twice, as this Integer and as the String below, and nothing in the
    ''' code links 19 to "19", so both literals have to be edited together.
    ''' </summary>
    Public Const versionSubNo As Integer = 19
    ''' <summary>
    ''' Because the text form is ready-made, it can be joined without conversion; for example
    ''' versionMainNo &amp; "." &amp; versionSubNoStr gives "2026.19", with &amp; converting the
    ''' Integer to text.
    ''' </summary>
    Public Const versionSubNoStr As String = "19"
    '
    Public Const noDirection As Integer = 0
    ''' <summary>
    ''' noDirection is 0, which is also the value of any Integer field or variable that was never
    ''' assigned, so an unset direction reads as no direction; vertical is 1 and horizontal is 2.
    ''' </summary>
    Public Const verticalDirection As Integer = 1
    Public Const horizontalDirection As Integer = 2
    '
    Public Const displayTimer As Integer = 3000
    ''' <summary>
    ''' This is the only negative Integer constant in the module; every other one is zero or above,
    ''' so it can never equal any of them.
    ''' </summary>
    Public Const useGlobalVars As Integer = -9999
    '
    Public Const levelOverlap As Integer = 5
    ''' <summary>
    ''' The column and row limits are both 200; if both apply at once, the grid they bound has 200 ×
    ''' 200 = 40000 cells.
    ''' </summary>
    Public Const deepIDColumnMax As Integer = 200
    Public Const deepIDRowMax As Integer = 200
    '
    Public Const partTypeLShapeLeft As Integer = 1
    ''' <summary>
    ''' Left 1 and right 2 are separate bits, and LeftRight 3 equals 1 Or 2. So
    ''' (partTypeLShapeLeftRight And partTypeLShapeLeft) and (partTypeLShapeLeftRight And
    ''' partTypeLShapeRight) are both nonzero, while partTypeLShapeLeft And partTypeLShapeRight is
    ''' 0.
    ''' </summary>
    Public Const partTypeLShapeRight As Integer = 2
    Public Const partTypeLShapeLeftRight As Integer = 3
    '
    Public Const holeTypeHorizontal As Integer = 1
    ''' <summary>
    ''' No hole-type constant in this module has the value 4, so the codes jump from holeTypeFree 3
    ''' to holeTypePartXY 5.
    ''' </summary>
    Public Const holeTypeVertical As Integer = 2
    Public Const holeTypeFree As Integer = 3
    ''' <summary>
    ''' The six codes 5 to 10 give one code to each ordered pair of two different axes from X, Y and
    ''' Z (3 × 2 = 6). Each pair and its reverse sit on neighbouring numbers, for example XY 5 and
    ''' YX 6, or YZ 9 and ZY 10.
    ''' </summary>
    Public Const holeTypePartXY As Integer = 5
    Public Const holeTypePartYX As Integer = 6
    Public Const holeTypePartXZ As Integer = 7
    Public Const holeTypePartZX As Integer = 8
    Public Const holeTypePartYZ As Integer = 9
    Public Const holeTypePartZY As Integer = 10
    ''' <summary>
    ''' Nut 11 and Tasche 12 follow the part-plane codes, which makes 12 the highest hole code
    ''' defined here.
    ''' </summary>
    Public Const holeTypeNut As Integer = 11
    Public Const holeTypeTasche As Integer = 12
    '
    Public Const edgePosFront As String = "v"
    ''' <summary>
    ''' Each edge position is a single lower-case letter. The file sets no Option Compare, so the
    ''' default binary comparison applies and "H" does not equal edgePosBack. Comparing against
    ''' these constants avoids retyping the letters.
    ''' </summary>
    Public Const edgePosBack As String = "h"
    Public Const edgePosLeft As String = "l"
    Public Const edgePosRight As String = "r"
    '
    Public Const nameIDArea As String = "CA"
    ''' <summary>
    ''' Both area IDs are two characters long and start with the same letter, so only the second
    ''' character or a full comparison tells them apart.
    ''' </summary>
    Public Const nameIDInteriorArea As String = "CI"
    Public Const namePick As String = "Pick"
    '
    Public Const nameIDslHeight As String = "ArrowSLHeight"
    ''' <summary>
    ''' Every arrow value here and in the groups that follow begins with "Arrow", so a prefix test
    ''' on "Arrow" matches all of them at once.
    ''' </summary>
    Public Const nameIDslWidth As String = "ArrowSLWidth"
    Public Const nameIDsrHeight As String = "ArrowSRHeight"
    Public Const nameIDsrWidth As String = "ArrowSRWidth"
    '
    Public Const nameIDAreaPosY As String = "ArrowAreaPosY"
    ''' <summary>
    ''' The stored text is "ArrowAreaDepth", which does not follow this constant's identifier.
    ''' Matching by text therefore has to use the value, not a string built from the name.
    ''' </summary>
    Public Const nameIDAreaBackDepth As String = "ArrowAreaDepth"
    Public Const nameIDAreaTopDepth As String = "ArrowAreaTopDepth"
    Public Const nameIDAreaHeight As String = "ArrowAreaHeight"
    Public Const nameIDAreaPosZ As String = "ArrowAreaPosZ"
    '
    Public Const nameIDCabDepth As String = "ArrowCabDepth"
    Public Const nameIDCabHeight As String = "ArrowCabHeight"
    Public Const nameIDCabWidth As String = "ArrowCabWidth"
    ''' <summary>
    ''' "ArrowCabEndLeft" is a prefix of the three AngleDist values, and "ArrowCabEndLeftAngleDist"
    ''' is a prefix of the two after it. Only an exact equality test tells them apart; a StartsWith
    ''' on nameIDCabEndLeft would match all four.
    ''' </summary>
    Public Const nameIDCabEndLeft As String = "ArrowCabEndLeft"
    Public Const nameIDCabEndLeftAngleDist As String = "ArrowCabEndLeftAngleDist"
    ''' <summary>
    ''' Visual Basic identifiers ignore case, so nameIDCabEndLeftAngleDistLeft and this spelling
    ''' with a lower-case c name the same constant.
    ''' </summary>
    Public Const nameIDcabEndLeftAngleDistLeft As String = "ArrowCabEndLeftAngleDistLeft"
    Public Const nameIDCabEndLeftAngleDistBack As String = "ArrowCabEndLeftAngleDistBack"
    ''' <summary>
    ''' The right-end names mirror the left-end ones with Right in place of Left, and their values
    ''' nest by prefix in the same way, so they need the same exact comparison.
    ''' </summary>
    Public Const nameIDCabEndRight As String = "ArrowCabEndRight"
    Public Const nameIDCabEndRightAngleDist As String = "ArrowCabEndRightAngleDist"
    Public Const nameIDCabEndRightAngleDistRight As String = "ArrowCabEndRightAngleDistRight"
    Public Const nameIDCabEndRightAngleDistBack As String = "ArrowCabEndRightAngleDistBack"
    '
    Public Const namePartXMin As String = "ArrowPartXmin"
    ''' <summary>
    ''' The stored values end in lower-case "min" and "max", while the identifiers use XMin and
    ''' XMax. Under binary comparison only the stored spelling matches.
    ''' </summary>
    Public Const namePartXMax As String = "ArrowPartXmax"
    Public Const namePartYMin As String = "ArrowPartYmin"
    Public Const namePartYMax As String = "ArrowPartYmax"
    Public Const namePartZMin As String = "ArrowPartZmin"
    Public Const namePartZMax As String = "ArrowPartZmax"
    '
    Public Const nameCubeBLF As String = "cubeULV"
    ''' <summary>
    ''' The cube values do not repeat the letters of their identifiers, so any test on marker text
    ''' has to compare with these constants, not with strings put together from identifier letters.
    ''' </summary>
    Public Const nameCubeBRF As String = "cubeURV"
    Public Const nameCubeBMF As String = "cubeUMV"
    Public Const nameCubeBML As String = "cubeUML"
    Public Const nameCubeBLB As String = "cubeULH"
    Public Const nameCubeBRB As String = "cubeURH"
    Public Const nameCubeBMH As String = "cubeUMH"
    Public Const nameCubeBMR As String = "cubeUMR"
    '
    Public Const nameCubeTLF As String = "cubeOLV"
    Public Const nameCubeTRF As String = "cubeORV"
    Public Const nameCubeTMF As String = "cubeOMV"
    Public Const nameCubeTML As String = "cubeOML"
    Public Const nameCubeTLB As String = "cubeOLH"
    Public Const nameCubeTRB As String = "cubeORH"
    Public Const nameCubeTMH As String = "cubeOMH"
    Public Const nameCubeTMR As String = "cubeOMR"
    '
    Public Const nameCubeMLB As String = "cubeMLH"
    ''' <summary>
    ''' Every cube value, including cubeCabinet, cubeArea and cubeFront below, starts with "cube",
    ''' so a prefix test on "cube" matches all of the cube groups together.
    ''' </summary>
    Public Const nameCubeMRB As String = "cubeMRH"
    Public Const nameCubeMLF As String = "cubeMLV"
    Public Const nameCubeMRF As String = "cubeMRV"
    '
    Public Const nameCubeCabinet As String = "cubeCabinet"
    Public Const nameCubeArea As String = "cubeArea"
    Public Const nameCubeFront As String = "cubeFront"
    '
    Public Const nameCubeBRFCR As String = "cubeURVCR"
    ''' <summary>
    ''' Each CR value is the matching right-side cube value with "CR" appended; for example,
    ''' nameCubeBRF "cubeURV" &amp; "CR" gives "cubeURVCR". This means a StartsWith test on a base
    ''' value also matches its CR variant.
    ''' </summary>
    Public Const nameCubeBRBCR As String = "cubeURHCR"
    Public Const nameCubeTRFCR As String = "cubeORVCR"
    Public Const nameCubeTRBCR As String = "cubeORHCR"
    '
    Public Const nameCubeBLFCL As String = "cubeULVCL"
    ''' <summary>
    ''' Likewise, each CL value is a left-side cube value plus "CL", so "cubeULV" &amp; "CL" gives
    ''' "cubeULVCL". Only left-side cubes have a CL form, and only right-side cubes have a CR form.
    ''' </summary>
    Public Const nameCubeBLBCL As String = "cubeULHCL"
    Public Const nameCubeTLFCL As String = "cubeOLVCL"
    Public Const nameCubeTLBCL As String = "cubeOLHCL"
    ' hardware
    Public Const nameHaengeschrankbeschlag As String = "Haengeschrankbeschlag"
    Public Const nameSchloss As String = "Schloss"
    ' counter
    Public Const nameCounter As String = "COUNTER_"
    ' bed
    Public Const nameBed As String = "BED_"
    ' true constants, language independent
    ' Begin: part list
    Public Const nameBodenObenID As Integer = 1
    ''' <summary>
    ''' The part-type IDs run from 1 to 64 without gaps, one per part kind, so any array with an
    ''' upper bound of at least 64 can be indexed directly by ID.
    ''' </summary>
    Public Const nameBodenUntenID As Integer = 2
    Public Const nameZwischenBodenID As Integer = 3
    Public Const nameFachBodenID As Integer = 4
    Public Const nameSeiteLinksID As Integer = 5
    Public Const nameSeiteRechtsID As Integer = 6
    Public Const nameSeiteID As Integer = 7
    Public Const nameMittelSeiteID As Integer = 8
    Public Const nameRWID As Integer = 9
    Public Const nameBlendeObenID As Integer = 10
    Public Const nameSockelID As Integer = 11
    Public Const nameDoorLeftID As Integer = 12
    Public Const nameDoorRightID As Integer = 13
    Public Const nameDrawerFrontID As Integer = 14
    Public Const nameSideThickID As Integer = 15
    Public Const nameBenchtopID As Integer = 16
    Public Const nameFillingID As Integer = 17
    Public Const nameClothRailID As Integer = 18
    Public Const nameClothLiftID As Integer = 19
    Public Const nameDrawerboxFrontID As Integer = 20
    Public Const nameDrawerboxSideLeftID As Integer = 21
    Public Const nameDrawerboxSideRightID As Integer = 22
    Public Const nameDrawerboxBackID As Integer = 23
    Public Const nameDrawerboxBottomID As Integer = 24
    Public Const nameDrawerBackID As Integer = 25
    Public Const nameDrawerBottomID As Integer = 26
    Public Const nameRWThickID As Integer = 27
    Public Const nameRailID As Integer = 28
    Public Const nameSeiteInnenLinksID As Integer = 29
    Public Const nameSeiteInnenRechtsID As Integer = 30
    Public Const nameProfileID As Integer = 31
    Public Const nameHandleID As Integer = 32
    Public Const nameDrawerBoxID As Integer = 33
    Public Const nameInteriorDrawerBoxID As Integer = 34
    Public Const nameSystemDrawerboxFrontID As Integer = 35
    Public Const nameSystemDrawerboxSideLeftID As Integer = 36
    Public Const nameSystemDrawerboxSideRightID As Integer = 37
    Public Const nameSystemDrawerboxBackID As Integer = 38
    Public Const nameSystemDrawerboxBottomID As Integer = 39
    Public Const nameCoverUpID As Integer = 40
    Public Const nameSlidingDoorID As Integer = 41
    Public Const nameSlidingDoorFrameID As Integer = 42
    Public Const nameSlidingDoorFillingID As Integer = 43
    Public Const nameFrontBlendeID As Integer = 44
    Public Const nameBlendeLinksID As Integer = 45
    Public Const nameBlendeRechtsID As Integer = 46
    Public Const nameBlendeUntenID As Integer = 47
    Public Const nameSockelplatteID As Integer = 48
    Public Const nameSichtseiteLinksID As Integer = 49
    Public Const nameSichtseiteRechtsID As Integer = 50
    Public Const nameSichtRückwandID As Integer = 51
    Public Const nameAbstandhalterID As Integer = 52
    Public Const nameKlappeID As Integer = 53
    Public Const nameOfenID As Integer = 54
    Public Const nameMikrowelleID As Integer = 55
    Public Const nameSpuehlmaschineID As Integer = 56
    Public Const nameKuehlschrankID As Integer = 57
    Public Const nameSpueleID As Integer = 58
    Public Const nameHerdID As Integer = 59
    Public Const nameFrameID As Integer = 60
    Public Const nameDrawerDistID As Integer = 61
    Public Const nameFaceFrameID As Integer = 62
    Public Const nameRollladenID As Integer = 63
    Public Const nameMirrorID As Integer = 64
    ''' <summary>
    ''' Sockelfuss uses 0, the only ID outside the 1 to 64 run. Because 0 is also the value of an
    ''' unassigned Integer, a part type that was never set reads as this ID.
    ''' </summary>
    Public Const nameSockelfussID As Integer = 0
    ''' <summary>
    ''' maxPartType is one above the highest ID, 64, so every ID from 0 to 64 is less than it. A new
    ''' part kind would take ID 65 and need maxPartType raised to 66, which also enlarges the header
    ''' arrays sized from it.
    ''' </summary>
    Public Const maxPartType As Integer = 65

    ' for now language dependent constants
    Public nameBodenOben As String
    ''' <summary>
    ''' These are the language-dependent part names, one per part-type ID, with room-element names
    ''' further down. As plain String fields they are Nothing until assigned. The = operator and Len
    ''' treat Nothing like an empty string, but calling a member such as .Length on it throws
    ''' NullReferenceException.
    ''' </summary>
    Public nameBodenUnten As String
    Public nameZwischenBoden As String
    Public nameFachBoden As String
    Public nameSeiteLinks As String
    Public nameSeiteRechts As String
    Public nameSeite As String
    Public nameMittelSeite As String
    Public nameRW As String
    Public nameBlendeOben As String
    Public nameSockel As String
    Public nameDoorLeft As String
    Public nameDoorRight As String
    Public nameDrawerFront As String
    Public nameSideThick As String
    Public nameBenchtop As String
    Public nameFilling As String
    Public nameClothRail As String
    Public nameClothLift As String
    Public nameDrawerboxFront As String
    Public nameDrawerboxSideLeft As String
    Public nameDrawerboxSideRight As String
    Public nameDrawerboxBack As String
    Public nameDrawerboxBottom As String
    Public nameDrawerBack As String
    Public nameDrawerBottom As String
    Public nameRWThick As String
    Public nameRail As String
    Public nameSeiteInnenLinks As String
    Public nameSeiteInnenRechts As String
    Public nameProfile As String
    Public nameHandle As String
    Public nameDrawerBox As String
    Public nameInteriorDrawerBox As String
    Public nameSystemDrawerboxFront As String
    Public nameSystemDrawerboxSideLeft As String
    Public nameSystemDrawerboxSideRight As String
    Public nameSystemDrawerboxBack As String
    Public nameSystemDrawerboxBottom As String
    Public nameCoverUp As String
    Public nameSlidingDoor As String
    Public nameSlidingDoorFrame As String
    Public nameSlidingDoorFilling As String
    Public nameFrontBlende As String
    Public nameBlendeLinks As String
    Public nameBlendeRechts As String
    Public nameBlendeUnten As String
    Public nameSockelplatte As String
    Public nameSichtseiteLinks As String
    Public nameSichtseiteRechts As String
    Public nameSichtRückwand As String
    Public nameAbstandhalter As String
    Public nameKlappe As String
    Public nameOfen As String
    Public nameMikrowelle As String
    Public nameSpuehlmaschine As String
    Public nameKuehlschrank As String
    Public nameSpuele As String
    Public nameHerd As String
    Public nameFrame As String
    ''' <summary>
    ''' nameSockelfuss is declared here even though its ID 0 comes first in the ID list. Field order
    ''' has no link to the IDs, so a name has to be paired with its ID by name, not by position.
    ''' </summary>
    Public nameSockelfuss As String
    Public nameDrawerDist As String
    Public nameFaceFrame As String
    Public nameRollladen As String
    Public nameMirror As String
    ''' <summary>
    ''' Ceiling, wall, window, door, socket and floor have name fields here but no matching ID
    ''' constant anywhere in this module.
    ''' </summary>
    Public nameCeiling As String
    Public nameWall As String
    Public nameWindow As String
    Public nameDoor As String
    Public nameSocket As String
    Public nameFloor As String
    '
    Public labelRoomWidth As String
    ''' <summary>
    ''' Assigning a new text to one of these label fields changes only the field. Strings are
    ''' immutable, so text already copied onto a control stays there until that control is set
    ''' again.
    ''' </summary>
    Public labelRoomDepth1 As String
    Public labelRoomDepth2 As String
    Public labelRoomHeight As String
    Public labelDimSLSX As String
    Public labelDimSLSZ As String
    Public labelDimSLA As String
    Public labelDimSRSX As String
    Public labelDimSRSZ As String
    Public labelDimSRA As String
    Public labelCabWidth As String
    Public labelCabHeight As String
    Public labelCabDepth As String
    Public labelCabPosX As String
    Public labelCabPosY As String
    Public labelCabPosZ As String
    Public labelCabPosAngle As String
    Public labelWall As String
    Public labelCabLeftAngleDistDepth As String
    Public labelCabLeftAngleDistWidth As String
    Public labelCabRightAngleDistDepth As String
    Public labelCabRightAngleDistWidth As String
    Public labelCabLeftAngleDistDepthLeft As String
    Public labelCabLeftAngleDistWidthLeft As String
    Public labelCabEndLeftLength As String
    Public labelCabEndLeftAngle As String
    Public labelCabrightAngleDistDepthright As String
    Public labelCabrightAngleDistWidthright As String
    Public labelCabEndrightLength As String
    Public labelCabEndrightAngle As String
    Public labelAreaHeight As String
    Public labelAreaWidth As String
    Public labelAreaZDiffTop As String
    Public labelAreaZDiffBottom As String
    Public labelAreaYDiffFront As String
    Public labelAreaYDiffBack As String
    Public labelAreaYDiffTopFront As String
    Public labelHorizontalYDiffTopFront As String
    Public labelHorizontalYDiffTopBack As String
    Public labelVerticalYDiffTopFront As String
    Public labelVerticalYDiffTopBack As String
    Public labelVerticalYDiffTopTop As String
    Public labelVerticalYDiffTopBottom As String
    Public labelHorizontalXDiffLeft As String
    Public labelHorizontalXDiffRight As String
    Public labelHorizontalXDiffBottomLeft As String
    Public labelHorizontalXDiffBottomRight As String
    Public labelBackDiffTopTop As String
    Public labelBackDiffTopBottom As String
    Public labelBackDiffTopLeft As String
    Public labelBackDiffTopRight As String
    Public labelOverlapTopFront As String
    Public labelOverlapBottomFront As String
    Public labelOverlapTopBack As String
    Public labelOverlapBottomBack As String
    Public labelOverlapSideFront As String
    Public labelOverlapTopLeft As String
    Public labelOverlapTopRight As String
    Public labelOverlapBottomLeft As String
    Public labelOverlapBottomRight As String
    Public labelOverlapLeftSideFront As String
    Public labelOverlapLeftSideBack As String
    Public labelOverlapRightSideFront As String
    Public labelOverlapRightSideBack As String
    Public labelAreaOffsetParts As String
    Public labelAreaOffsetInterior As String
    Public labelAreaOffsetback As String
    Public labelFrontOverlapTop As String
    Public labelFrontOverlapBottom As String
    Public labelFrontOverlapLeft As String
    Public labelFrontOverlapRight As String
    Public labelFrontHeight As String
    Public labelInteriorHeight As String
    Public labelInteriorDepth As String
    Public labelInteriorOverlapTop As String
    Public labelInteriorOverlapBottom As String
    Public labelInteriorOverlapLeft As String
    Public labelInteriorOverlapRight As String
    Public labelRoomElementWidth As String
    Public labelRoomElementHeight As String
    Public labelRoomElementDepth As String
    Public labelRoomElementDistLeft As String
    Public labelRoomElementDistBottom As String
    Public labelOverlapPartFront As String
    Public labelOverlapPartBack As String
    Public labelOverlapPartLeft As String
    Public labelOverlapPartRight As String
    Public labelOverlapPartTop As String
    Public labelOverlapPartBottom As String
    Public treeviewConnectedParts As String
    Public treeviewTop As String
    Public treeviewBottom As String
    Public treeviewLeft As String
    Public treeviewRight As String
    Public treeviewFront As String
    Public treeviewBack As String
    Public MessageSupport1 As String
    Public MessageSupport2 As String
    Public MessageSupport3 As String
    Public MessageSupport4 As String
    Public MessageSupport5 As String
    Public MessageErwerben As String
    ''' <summary>
    ''' The message fields hold display texts only; unlike most of the settings texts further down,
    ''' none of them ends in Const.
    ''' </summary>
    Public msgKeineLizenz As String
    Public msgNoch As String
    Public msgNichtGefunden As String
    Public msgCNCNichtGefunden As String
    Public msgVerzeichnisAnzeigen As String
    Public msgExportIn As String
    Public msgFehlerOBJExport As String
    Public msgLoeschenJN As String
    Public msgCNCExportJN As String
    Public msgTPVerfuegbar As String
    Public msgTPNutzen As String
    Public msgTPBenoetigt As String
    Public msgTPAufladen As String
    Public msgUeberschreibenJN As String
    Public msgFormAnpassen As String
    Public msgAktuell As String
    Public msgTPUebrig As String
    Public msgTPSchreibgeschuetzt As String
    Public msgKeineExporte As String
    Public msgUpdateVerfuegbar As String
    Public msgIhreVersion As String
    Public msgUpdateRunterladen As String
    Public msgSeiteNichtGeoeffnet As String
    Public msgAdresseEingeben As String
    Public msgEMailGueltig As String
    Public msgSichernJN As String
    Public msgWaehlenSieEineListe As String
    Public msgPointsBenutzen As String
    Public msgPointsBestellen As String
    Public msgJa As String
    Public msgNein As String
    Public msgOben As String
    Public msgUnten As String
    Public msgMaterial As String
    Public msgVerbinder As String
    Public msgBohrungen As String
    Public msgKante As String
    Public labelRadius As String
    Public labelDX As String
    Public ButtonDatenExport As String
    Public ButtonDatenBib As String
    Public ButtonItems As String
    '
    Public SettingsAreaText_RuecksprungVornConst As String
    ''' <summary>
    ''' Most settings texts come as a caption field ending in Const and a help field ending in
    ''' Hilfe1Const. Despite the suffix these are ordinary assignable variables, so a language
    ''' change can reload them at run time.
    ''' </summary>
    Public SettingsAreaText_RuecksprungVornHilfe1Const As String
    Public SettingsAreaText_RuecksprungHintenConst As String
    Public SettingsAreaText_RuecksprungHintenHilfe1Const As String
    Public SettingsAreaText_RuecksprungObenConst As String
    Public SettingsAreaText_RuecksprungObenHilfe1Const As String
    Public SettingsAreaText_AbstBodenConst As String
    Public SettingsAreaText_AbstBodenHilfe1Const As String
    Public SettingsAreaText_AbstOberkanteConst As String
    Public SettingsAreaText_AbstOberkanteHilfe1Const As String
    Public SettingsAreaText_BreiteConst As String
    Public SettingsAreaText_BreiteHilfe1Const As String
    Public SettingsAreaText_UeberstandSeiteVornConst As String
    Public SettingsAreaText_UeberstandSeiteVornHilfe1Const As String
    Public SettingsAreaText_UeberstandSeiteHintenConst As String
    Public SettingsAreaText_UeberstandSeiteHintenHilfe1Const As String
    Public SettingsAreaText_HoeheConst As String
    Public SettingsAreaText_HoeheHilfe1Const As String
    Public SettingsAreaText_UeberstandBodenVornConst As String
    Public SettingsAreaText_UeberstandBodenVornHilfe1Const As String
    Public SettingsAreaText_UeberstandBodenHintenConst As String
    Public SettingsAreaText_UeberstandBodenHintenHilfe1Const As String
    Public SettingsAreaText_AbstandRWConst As String
    Public SettingsAreaText_AbstandRWHilfe1Const As String
    Public SettingsAreaText_RuecksprungTeilConst As String
    Public SettingsAreaText_RuecksprungTeilHilfe1Const As String
    Public SettingsAreaText_RuecksprungInnenConst As String
    Public SettingsAreaText_RuecksprungInnenHilfe1Const As String
    Public SettingsAreaText_AnzahlMSConst As String
    Public SettingsAreaText_AnzahlMSHilfe1Const As String
    Public SettingsAreaText_AnzahlZBConst As String
    Public SettingsAreaText_AnzahlZBHilfe1Const As String
    Public SettingsAreaText_AnzahlFBConst As String
    Public SettingsAreaText_AnzahlFBHilfe1Const As String
    Public SettingsAreaText_BodenUntenConst As String
    ''' <summary>
    ''' The BodenUnten and BodenOben captions have no Hilfe1 partner; their help texts are the
    ''' numbered Hilfe fields declared further down.
    ''' </summary>
    Public SettingsAreaText_BodenObenConst As String
    Public SettingsAreaText_TraverseVornConst As String
    Public SettingsAreaText_BreiteTraverseVornConst As String
    Public SettingsAreaText_BreiteTraverseVornHilfe1Const As String
    Public SettingsAreaText_TraverseHintenConst As String
    Public SettingsAreaText_BreiteTraverseHintenConst As String
    Public SettingsAreaText_BreiteTraverseHintenHilfe1Const As String
    ''' <summary>
    ''' Fronttyp also has no Hilfe1 partner; its help texts are numbered 0, 2 and 3 and declared
    ''' further down.
    ''' </summary>
    Public SettingsAreaText_FronttypConst As String
    Public SettingsAreaText_UeberstandFrontObenConst As String
    Public SettingsAreaText_UeberstandFrontObenHilfe1Const As String
    Public SettingsAreaText_UeberstandFrontUntenConst As String
    Public SettingsAreaText_UeberstandFrontUntenHilfe1Const As String
    Public SettingsAreaText_UeberstandFrontRechtsConst As String
    Public SettingsAreaText_UeberstandFrontRechtsHilfe1Const As String
    Public SettingsAreaText_UeberstandFrontLinksConst As String
    Public SettingsAreaText_UeberstandFrontLinksHilfe1Const As String
    Public SettingsAreaText_SchubladenbeschlagConst As String
    Public SettingsAreaText_SchubladenbeschlagHilfe1Const As String
    Public SettingsAreaText_NameBereichConst As String
    Public SettingsAreaText_NameBereichHilfe1Const As String
    '
    Public SettingsCabinetText_WandConst As String
    Public SettingsCabinetText_AbstLinksConst As String
    Public SettingsCabinetText_AbstLinksHilfe1Const As String
    ''' <summary>
    ''' Abstunten is spelled with a lower-case u, but identifiers ignore case, so writing AbstUnten
    ''' in code reaches the same field.
    ''' </summary>
    Public SettingsCabinetText_AbstuntenConst As String
    Public SettingsCabinetText_AbstuntenHilfe1Const As String
    Public SettingsCabinetText_AbstHintenConst As String
    Public SettingsCabinetText_AbstHintenHilfe1Const As String
    Public SettingsCabinetText_BreiteConst As String
    Public SettingsCabinetText_BreiteHilfe1Const As String
    Public SettingsCabinetText_HoeheConst As String
    Public SettingsCabinetText_HoeheHilfe1Const As String
    Public SettingsCabinetText_TiefeConst As String
    Public SettingsCabinetText_TiefeHilfe1Const As String
    Public SettingsCabinetText_KonstruktionEckConst As String
    Public SettingsCabinetText_UeberstandEckConst As String
    Public SettingsCabinetText_UeberstandEckHilfe1Const As String
    Public SettingsCabinetText_UeberstandVornConst As String
    Public SettingsCabinetText_UeberstandVornHilfe1Const As String
    Public SettingsCabinetText_UeberstandHintenConst As String
    Public SettingsCabinetText_UeberstandHintenHilfe1Const As String
    Public SettingsCabinetText_SockelConst As String
    Public SettingsCabinetText_HoeheSockelConst As String
    Public SettingsCabinetText_HoeheSockelHilfe1Const As String
    '
    Public SettingsEndOfCabinetText_FormConst As String
    Public SettingsEndOfCabinetText_LaengeSchenkelConst As String
    Public SettingsEndOfCabinetText_LaengeSchenkelHilfe1Const As String
    Public SettingsEndOfCabinetText_TiefeSchenkelConst As String
    Public SettingsEndOfCabinetText_TiefeSchenkelHilfe1Const As String
    '
    Public SettingsVerticalText_KonstruktionObenConst As String
    Public SettingsVerticalText_KonstruktionUntenConst As String
    Public SettingsVerticalText_AnzahlPlattenConst As String
    Public SettingsVerticalText_AnzahlPlattenHilfe1Const As String
    Public SettingsVerticalText_OffsetAtVerticalConst As String
    ''' <summary>
    ''' This help field ends in HilfeConst with no number, unlike the Hilfe1Const partners around
    ''' it.
    ''' </summary>
    Public SettingsVerticalText_OffsetAtVerticalHilfeConst As String
    '
    Public SettingsFrontText_HeightConst As String
    Public SettingsFrontText_HeightHilfe1Const As String
    Public SettingsFrontText_UeberstandObenConst As String
    Public SettingsFrontText_UeberstandObenHilfe1Const As String
    Public SettingsFrontText_UeberstandUntenConst As String
    Public SettingsFrontText_UeberstandUntenHilfe1Const As String
    Public SettingsFrontText_UeberstandLinksConst As String
    Public SettingsFrontText_UeberstandLinksHilfe1Const As String
    Public SettingsFrontText_UeberstandRechtsConst As String
    Public SettingsFrontText_UeberstandRechtsHilfe1Const As String
    ''' <summary>
    ''' InOnlay and Handle number their help texts from 0: InOnlay has 0 and 1, and Handle has 0 to
    ''' 4.
    ''' </summary>
    Public SettingsFrontText_InOnlayConst As String
    Public SettingsFrontText_InOnlayHilfe0Const As String
    Public SettingsFrontText_InOnlayHilfe1Const As String
    Public SettingsFrontText_HandleConst As String
    Public SettingsFrontText_HandleHilfe0Const As String
    Public SettingsFrontText_HandleHilfe1Const As String
    Public SettingsFrontText_HandleHilfe2Const As String
    Public SettingsFrontText_HandleHilfe3Const As String
    Public SettingsFrontText_HandleHilfe4Const As String
    Public SettingsFrontText_HandleSizeConst As String
    Public SettingsFrontText_HandleSizeHilfe1Const As String
    '
    Public SettingsFrontText_HandleDistHorizontalConst As String
    Public SettingsFrontText_HandleDistHorizontalHilfe1Const As String
    Public SettingsFrontText_HandleDistVerticalConst As String
    Public SettingsFrontText_HandleDistVerticalHilfe1Const As String
    '
    '
    Public SettingsAreaText_BodenObenHilfe0Const As String
    ''' <summary>
    ''' The BodenOben help texts are numbered 0 and 2 to 8, with no 1. BodenUnten uses the same
    ''' numbers, TraverseVorn stops at 5, TraverseHinten at 4 and Fronttyp at 3, so code that walks
    ''' these by number has to follow each group's own set.
    ''' </summary>
    Public SettingsAreaText_BodenObenHilfe2Const As String
    Public SettingsAreaText_BodenObenHilfe3Const As String
    Public SettingsAreaText_BodenObenHilfe4Const As String
    Public SettingsAreaText_BodenObenHilfe5Const As String
    Public SettingsAreaText_BodenObenHilfe6Const As String
    Public SettingsAreaText_BodenObenHilfe7Const As String
    Public SettingsAreaText_BodenObenHilfe8Const As String
    Public SettingsAreaText_BodenUntenHilfe0Const As String
    Public SettingsAreaText_BodenUntenHilfe2Const As String
    Public SettingsAreaText_BodenUntenHilfe3Const As String
    Public SettingsAreaText_BodenUntenHilfe4Const As String
    Public SettingsAreaText_BodenUntenHilfe5Const As String
    Public SettingsAreaText_BodenUntenHilfe6Const As String
    Public SettingsAreaText_BodenUntenHilfe7Const As String
    Public SettingsAreaText_BodenUntenHilfe8Const As String
    Public SettingsAreaText_TraverseVornHilfe0Const As String
    Public SettingsAreaText_TraverseVornHilfe2Const As String
    Public SettingsAreaText_TraverseVornHilfe3Const As String
    Public SettingsAreaText_TraverseVornHilfe4Const As String
    Public SettingsAreaText_TraverseVornHilfe5Const As String
    Public SettingsAreaText_TraverseHintenHilfe0Const As String
    Public SettingsAreaText_TraverseHintenHilfe2Const As String
    Public SettingsAreaText_TraverseHintenHilfe3Const As String
    Public SettingsAreaText_TraverseHintenHilfe4Const As String
    Public SettingsAreaText_FronttypHilfe0Const As String
    Public SettingsAreaText_FronttypHilfe2Const As String
    Public SettingsAreaText_FronttypHilfe3Const As String
    '
    Public SettingsCabinetText_WandHilfe0Const As String
    ''' <summary>
    ''' In the cabinet groups, Wand and KonstruktionEck use help numbers 0 and 2 to 4, and Sockel
    ''' uses 0 and 2 to 6; none of the three has a 1.
    ''' </summary>
    Public SettingsCabinetText_WandHilfe2Const As String
    Public SettingsCabinetText_WandHilfe3Const As String
    Public SettingsCabinetText_WandHilfe4Const As String
    Public SettingsCabinetText_KonstruktionEckHilfe0Const As String
    Public SettingsCabinetText_KonstruktionEckHilfe2Const As String
    Public SettingsCabinetText_KonstruktionEckHilfe3Const As String
    Public SettingsCabinetText_KonstruktionEckHilfe4Const As String
    Public SettingsCabinetText_SockelHilfe0Const As String
    Public SettingsCabinetText_SockelHilfe2Const As String
    Public SettingsCabinetText_SockelHilfe3Const As String
    Public SettingsCabinetText_SockelHilfe4Const As String
    Public SettingsCabinetText_SockelHilfe5Const As String
    Public SettingsCabinetText_SockelHilfe6Const As String
    '
    Public SettingsEndOfCabinetText_FormHilfe0Const As String
    ''' <summary>
    ''' The Form help texts follow the same pattern, 0 and 2 to 4.
    ''' </summary>
    Public SettingsEndOfCabinetText_FormHilfe2Const As String
    Public SettingsEndOfCabinetText_FormHilfe3Const As String
    Public SettingsEndOfCabinetText_FormHilfe4Const As String
    '
    Public SettingsVerticalText_KonstruktionObenHilfe0Const As String
    Public SettingsVerticalText_KonstruktionObenHilfe2Const As String
    Public SettingsVerticalText_KonstruktionObenHilfe3Const As String
    Public SettingsVerticalText_KonstruktionObenHilfe4Const As String
    ''' <summary>
    ''' This group spells hilfe with a lower-case h. Because identifiers ignore case,
    ''' SettingsVerticalText_KonstruktionUntenHilfe0Const reaches the same field.
    ''' </summary>
    Public SettingsVerticalText_KonstruktionUntenhilfe0Const As String
    Public SettingsVerticalText_KonstruktionUntenhilfe2Const As String
    Public SettingsVerticalText_KonstruktionUntenhilfe3Const As String
    Public SettingsVerticalText_KonstruktionUntenhilfe4Const As String
    '
    Public SettingsEndOfCabinetText_DistSeiteConst As String
    ''' <summary>
    ''' DistSeite belongs to the EndOfCabinet texts even though it is declared next to area and
    ''' front fields; the prefix, not the position, shows which group a field is in.
    ''' </summary>
    Public SettingsEndOfCabinetText_DistSeiteHilfe1Const As String
    Public SettingsAreaText_RWwegConst As String
    Public SettingsAreaText_RWwegHilfe0Const As String
    Public SettingsAreaText_RWwegHilfe2Const As String
    Public SettingsAreaText_RWwegHilfe3Const As String
    Public SettingsFrontText_HingeDistBottomConst As String
    Public SettingsFrontText_HingeDistBottomHilfe1Const As String
    Public SettingsFrontText_HingeDistTopConst As String
    Public SettingsFrontText_HingeDistTopHilfe1Const As String
    Public SettingsFrontText_HingeMaxDistConst As String
    Public SettingsFrontText_HingeMaxDistHilfe1Const As String
    Public SettingsFrontText_HingeAddedWidthConst As String
    Public SettingsFrontText_HingeAddedWidthHilfe1Const As String
    Public SettingsFrontText_HingeMoveZConst As String
    Public SettingsFrontText_HingeMoveZHilfe1Const As String
    Public SettingsFrontText_DrawerWoodTypeConst As String
    ''' <summary>
    ''' DrawerWoodType has help texts 0 to 4, and unlike the groups above it includes a 1.
    ''' </summary>
    Public SettingsFrontText_DrawerWoodTypeHilfe0Const As String
    Public SettingsFrontText_DrawerWoodTypeHilfe1Const As String
    Public SettingsFrontText_DrawerWoodTypeHilfe2Const As String
    Public SettingsFrontText_DrawerWoodTypeHilfe3Const As String
    Public SettingsFrontText_DrawerWoodTypeHilfe4Const As String
    ''' <summary>
    ''' The six gap captions come first, and their Hilfe1 texts follow as a block in the same order:
    ''' Bottom, Top, Left, Right, Inside, Inside2MS.
    ''' </summary>
    Public SettingsFrontText_GapBottomConst As String
    Public SettingsFrontText_GapTopConst As String
    Public SettingsFrontText_GapLeftConst As String
    Public SettingsFrontText_GapRightConst As String
    Public SettingsFrontText_GapInsideConst As String
    Public SettingsFrontText_GapInside2MSConst As String
    Public SettingsFrontText_GapBottomHilfe1Const As String
    Public SettingsFrontText_GapTopHilfe1Const As String
    Public SettingsFrontText_GapLeftHilfe1Const As String
    Public SettingsFrontText_GapRightHilfe1Const As String
    Public SettingsFrontText_GapInsideHilfe1Const As String
    Public SettingsFrontText_GapInside2MSHilfe1Const As String
    Public SettingsFrontText_HandleMaxPosZConst As String
    Public SettingsFrontText_HandleMaxPosZHilfe1Const As String
    Public SettingsFrontText_HandleMaxWidthDrawerConst As String
    Public SettingsFrontText_HandleMaxWidthDrawerHilfe1Const As String
    '
    Public SettingsCabinetText_RoHDistBottomConst As String
    Public SettingsCabinetText_RoHDistBottomHilfe1Const As String
    Public SettingsCabinetText_RoHDistTopConst As String
    Public SettingsCabinetText_RoHDistTopHilfe1Const As String
    Public SettingsCabinetText_RoHDistFrontConst As String
    Public SettingsCabinetText_RoHDistFrontHilfe1Const As String
    Public SettingsCabinetText_RoHDistBackConst As String
    Public SettingsCabinetText_RoHDistBackHilfe1Const As String
    Public SettingsCabinetText_RoHDepthConst As String
    Public SettingsCabinetText_RoHDepthHilfe1Const As String
    Public SettingsCabinetText_RoHDiameterConst As String
    Public SettingsCabinetText_RoHDiameterHilfe1Const As String
    Public SettingsCabinetText_RoHMaxDepthConst As String
    Public SettingsCabinetText_RoHMaxDepthHilfe1Const As String
    Public SettingsCabinetText_RoHPosRow3Const As String
    Public SettingsCabinetText_RoHPosRow3Hilfe1Const As String
    ''' <summary>
    ''' The InBack caption ends in Width with no Const, while its help field is
    ''' RoHInBackHilfe1Const. The ReftoBottom caption likewise has no Const. Each pair therefore
    ''' differs by more than the Hilfe1 part, and each name has to be used as declared.
    ''' </summary>
    Public SettingsCabinetText_RoHInBackWidth As String
    Public SettingsCabinetText_RoHInBackHilfe1Const As String
    Public SettingsCabinetText_RoHReftoBottom As String
    Public SettingsCabinetText_RoHRefToBottomHilfe1Const As String
    Public SettingsCabinetText_RoHEqualDistConst As String
    ''' <summary>
    ''' This help field ends in Hilfe1 with no Const, unlike its caption RoHEqualDistConst.
    ''' </summary>
    Public SettingsCabinetText_RoHEqualDistHilfe1 As String
    '
    Public SettingsFrontText_DrawerWoodHeightConst As String
    ''' <summary>
    ''' The help fields in the drawer wood group leave out Wood and use Hilfe0.
    ''' DrawerHeightHilfe0Const goes with DrawerWoodHeightConst, and the same holds for Depth,
    ''' MaxHeight and DistBottom.
    ''' </summary>
    Public SettingsFrontText_DrawerHeightHilfe0Const As String
    Public SettingsFrontText_DrawerWoodDepthConst As String
    Public SettingsFrontText_DrawerDepthHilfe0Const As String
    Public SettingsFrontText_DrawerWoodMaxHeightConst As String
    Public SettingsFrontText_DrawerMaxHeightHilfe0Const As String
    Public SettingsFrontText_DrawerWoodDistBottomConst As String
    Public SettingsFrontText_DrawerDistBottomHilfe0Const As String
    '
    '
    Public SettingsPlinth_HeightConst As String
    ''' <summary>
    ''' The plinth texts give Dist and Part fields for Left, Right, Front and Back, and each one has
    ''' a Hilfe1 partner.
    ''' </summary>
    Public SettingsPlinth_HeightHilfe1Const As String
    Public SettingsPlinth_DistLeftConst As String
    Public SettingsPlinth_DistLeftHilfe1Const As String
    Public SettingsPlinth_DistRightConst As String
    Public SettingsPlinth_DistRightHilfe1Const As String
    Public SettingsPlinth_DistFrontConst As String
    Public SettingsPlinth_DistFrontHilfe1Const As String
    Public SettingsPlinth_DistBackConst As String
    Public SettingsPlinth_DistBackHilfe1Const As String
    Public SettingsPlinth_PartLeftConst As String
    Public SettingsPlinth_PartLeftHilfe1Const As String
    Public SettingsPlinth_PartRightConst As String
    Public SettingsPlinth_PartRightHilfe1Const As String
    Public SettingsPlinth_PartFrontConst As String
    Public SettingsPlinth_PartFrontHilfe1Const As String
    Public SettingsPlinth_PartBackConst As String
    Public SettingsPlinth_PartBackHilfe1Const As String
    Public SettingsPlinthlegsConst As String
    Public SettingsPlinthlegsHilfe1Const As String
    ''' <summary>
    ''' The plinth-leg distances repeat the four sides, and the corner fields after them combine
    ''' front or back with left or right, each with one Hilfe1 text.
    ''' </summary>
    Public SettingsPlinthleg_DistLeftConst As String
    Public SettingsPlinthleg_DistLeftHilfe1Const As String
    Public SettingsPlinthleg_DistRightConst As String
    Public SettingsPlinthleg_DistRightHilfe1Const As String
    Public SettingsPlinthleg_DistFrontConst As String
    Public SettingsPlinthleg_DistFrontHilfe1Const As String
    Public SettingsPlinthleg_DistBackConst As String
    Public SettingsPlinthleg_DistBackHilfe1Const As String
    Public SettingsPlinthleg_FrontLeftConst As String
    Public SettingsPlinthleg_FrontLeftHilfe1Const As String
    Public SettingsPlinthleg_FrontRightConst As String
    Public SettingsPlinthleg_FrontRightHilfe1Const As String
    Public SettingsPlinthleg_BackRightConst As String
    Public SettingsPlinthleg_BackRightHilfe1Const As String
    Public SettingsPlinthleg_BackLeftConst As String
    Public SettingsPlinthleg_BackLeftHilfe1Const As String
    ''' <summary>
    ''' CenterFrom carries two help texts, numbered 1 and 2, and LegUnderVertical carries three,
    ''' numbered 1 to 3.
    ''' </summary>
    Public SettingsPlinthleg_CenterFromConst As String
    Public SettingsPlinthleg_CenterFromHilfe1Const As String
    Public SettingsPlinthleg_CenterFromHilfe2Const As String
    Public SettingsPlinthleg_DistMSConst As String
    Public SettingsPlinthleg_DistMSHilfe1Const As String
    Public SettingsPlinthleg_LegUnderVerticalConst As String
    Public SettingsPlinthleg_LegUnderVerticalHilfe1Const As String
    Public SettingsPlinthleg_LegUnderVerticalHilfe2Const As String
    Public SettingsPlinthleg_LegUnderVerticalHilfe3Const As String
    '
    Public SettingsAreaText_offsetBackTopConst As String
    Public SettingsAreaText_offsetBackTopHilfe1Const As String
    Public SettingsAreaText_offsetBackBottomConst As String
    Public SettingsAreaText_offsetBackBottomHilfe1Const As String
    Public SettingsAreaText_offsetBackLeftConst As String
    Public SettingsAreaText_offsetBackLeftHilfe1Const As String
    Public SettingsAreaText_offsetBackRightConst As String
    Public SettingsAreaText_offsetBackRightHilfe1Const As String
    ''' <summary>
    ''' openArea, like RWweg and LRweg, has help texts 0, 2 and 3, the same numbering as the other
    ''' groups that have no 1.
    ''' </summary>
    Public SettingsAreaText_openAreaConst As String
    Public SettingsAreaText_openAreaHilfe0Const As String
    Public SettingsAreaText_openAreaHilfe2Const As String
    Public SettingsAreaText_openAreaHilfe3Const As String
    Public SettingsCabinetText_RoHDistConst As String
    Public SettingsCabinetText_RoHDistHilfe1Const As String
    Public SettingsFrontText_DistInlayFrontConst As String
    Public SettingsFrontText_DistInlayFrontHilfe1Const As String
    Public SettingsAreaText_LRwegConst As String
    Public SettingsAreaText_LRwegHilfe0Const As String
    Public SettingsAreaText_LRwegHilfe2Const As String
    Public SettingsAreaText_LRwegHilfe3Const As String
    Public SettingsAreaText_addBackLevelConst As String
    Public SettingsAreaText_addBackLevelHilfe1Const As String
    Public SettingVerticalAbbrechenConst As String
    Public SettingVerticalSichernConst As String
    '
    Public SettingsExportPartListTitleConst As String
    ''' <summary>
    ''' The export title uses the Settings prefix, while the four export texts after it start with
    ''' Setting in the singular.
    ''' </summary>
    Public SettingExportPartListNachObenConst As String
    Public SettingExportPartListNachUntenConst As String
    Public SettingExportPartListBestellteileConst As String
    Public SettingExportPartListBeschlaegeConst As String
    '
    Public SettingsEndOfCabinetTitleConst As String
    Public SettingsCabinetTitleConst As String
    Public SettingsBackTitleConst As String
    Public SettingsAreaTitleConst As String
    '
    Public SettingsFrontText_NameHWConst As String
    Public SettingsFrontText_NameHWHilfe1Const As String
    Public SettingsFrontText_FrameFrontConst As String
    Public SettingsFrontText_FrameFrontHilfe1Const As String
    Public SettingsFrontText_FrameWidthConst As String
    Public SettingsFrontText_FrameWidthHilfe1Const As String
    Public SettingsFrontText_FrameMinSizeConst As String
    Public SettingsFrontText_FrameMinSizeHilfe1Const As String
    Public SettingsFrontText_FrameFillingOverlapConst As String
    Public SettingsFrontText_FrameFillingOverlapHilfe1Const As String
    ''' <summary>
    ''' FrameType has eight help texts numbered 1 to 8, unlike the groups that start at 0.
    ''' </summary>
    Public SettingsFrontText_FrameTypeConst As String
    Public SettingsFrontText_FrameTypeHilfe1Const As String
    Public SettingsFrontText_FrameTypeHilfe2Const As String
    Public SettingsFrontText_FrameTypeHilfe3Const As String
    Public SettingsFrontText_FrameTypeHilfe4Const As String
    Public SettingsFrontText_FrameTypeHilfe5Const As String
    Public SettingsFrontText_FrameTypeHilfe6Const As String
    Public SettingsFrontText_FrameTypeHilfe7Const As String
    Public SettingsFrontText_FrameTypeHilfe8Const As String
    Public SettingsCabinetText_ShelfDistConst As String
    Public SettingsCabinetText_ShelfDistHilfe1Const As String
    '
    Public SettingsCabinetText_EdgeAutomaticsConst As String
    Public SettingsCabinetText_EdgeAutomaticsHilfe1Const As String
    '
    Public SettingsCabinetText_OffsetPartsConst As String
    Public SettingsCabinetText_OffsetPartsHilfe1Const As String
    '
    Public SettingsCabinetText_NoAngleOnVerticals As String
    Public SettingsCabinetText_NoAngleOnVerticalsHilfe1Const As String
    '
    Public SettingsCabinetText_NameConst As String
    Public SettingsCabinetText_NameHilfe1Const As String
    '
    Public SettingsPlinthConnectorsTopConst As String
    Public SettingsPlinthConnectorsTopHilfe1Const As String
    Public SettingsPlinthDistBottomConst As String
    Public SettingsPlinthDistBottomHilfe1Const As String
    Public SettingsPlinthMaxDistConst As String
    Public SettingsPlinthMaxDistHilfe1Const As String
    '
    Public HelpWebformConst As String
    ''' <summary>
    ''' DrawerType has six help texts, numbered 1 to 6.
    ''' </summary>
    Public SettingsDrawerDrawerTypeConst As String
    Public SettingsDrawerDrawerTypeHilfe1Const As String
    Public SettingsDrawerDrawerTypeHilfe2Const As String
    Public SettingsDrawerDrawerTypeHilfe3Const As String
    Public SettingsDrawerDrawerTypeHilfe4Const As String
    Public SettingsDrawerDrawerTypeHilfe5Const As String
    Public SettingsDrawerDrawerTypeHilfe6Const As String
    Public SettingsDrawerDistBottomConst As String
    Public SettingsDrawerDistBottomHilfe1Const As String
    Public SettingsDrawerOverlapBottomConst As String
    Public SettingsDrawerOverlapBottomHilfe1Const As String
    Public SettingsDrawerDistBackTopConst As String
    Public SettingsDrawerDistBackTopHilfe1Const As String
    Public SettingsDrawerDistBackBottomConst As String
    Public SettingsDrawerDistBackBottomHilfe1Const As String
    Public SettingsDrawerDistFrontTopConst As String
    ''' <summary>
    ''' The English field sits between DistFrontTop and that field's help text and has no help
    ''' partner of its own.
    ''' </summary>
    Public SettingsDrawerDistFrontEnglishConst As String
    Public SettingsDrawerDistFrontTopHilfe1Const As String
    Public SettingsDrawerDistFrontBottomConst As String
    Public SettingsDrawerDistFrontBottomHilfe1Const As String
    Public SettingsDrawerDistFrontLeftConst As String
    Public SettingsDrawerDistFrontLeftHilfe1Const As String
    Public SettingsDrawerDistFrontRightConst As String
    Public SettingsDrawerDistFrontRightHilfe1Const As String
    Public SettingsDrawerAmountFrontFixConst As String
    Public SettingsDrawerAmountFrontFixHilfe1Const As String
    Public SettingsDrawerDistFrontFixConst As String
    Public SettingsDrawerDistFrontFixHilfe1Const As String
    ''' <summary>
    ''' DistFrontFix has two help texts; AmountFrontFix, RadiusFrontFix and DepthFrontFix have one
    ''' each.
    ''' </summary>
    Public SettingsDrawerDistFrontFixHilfe2Const As String
    Public SettingsDrawerRadiusFrontFixConst As String
    Public SettingsDrawerRadiusFrontFixHilfe1Const As String
    Public SettingsDrawerRadiusFrontFixFrontConst As String
    Public SettingsDrawerRadiusFrontFixFrontHilfe1Const As String
    Public SettingsDrawerDepthFrontFixConst As String
    Public SettingsDrawerDepthFrontFixHilfe1Const As String
    ''' <summary>
    ''' MinHeight4Fix has a caption but no help field.
    ''' </summary>
    Public SettingsDrawerMinHeight4FixConst As String
    ''' <summary>
    ''' The caption is the singular noConnectorConst, while its help fields use the plural
    ''' noConnectorsHilfe1 to 3, so both spellings have to be used exactly as declared.
    ''' </summary>
    Public SettingsAreaText_noConnectorConst As String
    Public SettingsAreaText_noConnectorsHilfe1Const As String
    Public SettingsAreaText_noConnectorsHilfe2Const As String
    Public SettingsAreaText_noConnectorsHilfe3Const As String

    '
    Public SettingsAreaText_areaEqualHeightFrontConst As String
    ''' <summary>
    ''' areaEqualHeightFront has three help texts, 1 to 3, and the areaEqualHeightDrawer group below
    ''' repeats that numbering.
    ''' </summary>
    Public SettingsAreaText_areaEqualHeightFrontHilfe1Const As String
    Public SettingsAreaText_areaEqualHeightFrontHilfe2Const As String
    Public SettingsAreaText_areaEqualHeightFrontHilfe3Const As String

    Public SettingsDrawerSafetyDistTopConst As String
    Public SettingsDrawerSafetyDistTopHilfe1Const As String
    Public SettingsDrawerSafetyDistBottomConst As String
    Public SettingsDrawerSafetyDistBottomHilfe1Const As String

    Public SettingsAreaText_areaEqualHeightDrawerConst As String
    Public SettingsAreaText_areaEqualHeightDrawerHilfe1Const As String
    Public SettingsAreaText_areaEqualHeightDrawerHilfe2Const As String
    Public SettingsAreaText_areaEqualHeightDrawerHilfe3Const As String

    Public SettingsFrontText_FaceFrameConst As String
    ''' <summary>
    ''' FaceFrame has two help texts, and so does DrawerOneFront further down.
    ''' </summary>
    Public SettingsFrontText_FaceFrameHilfe1Const As String
    Public SettingsFrontText_FaceFrameHilfe2Const As String
    Public SettingsFrontText_FaceFrameWidthConst As String
    Public SettingsFrontText_FaceFrameWidthHilfe1Const As String
    '
    Public SettingsFrontText_FrameDividerConst As String
    Public SettingsFrontText_FrameDividerHilfe1Const As String
    '
    Public SettingsFrontText_FrameDepthShakerPocketConst As String
    Public SettingsFrontText_FrameDepthShakerPocketHilfe1Const As String
    '
    Public SettingsDrawerOneFrontConst As String
    Public SettingsDrawerOneFrontHilfe1Const As String
    Public SettingsDrawerOneFrontHilfe2Const As String
    '
    Public SettingsTrim_ConnectionPanelWidthConst As String
    ''' <summary>
    ''' The trim texts pair each caption with a single Hilfe1 help text.
    ''' </summary>
    Public SettingsTrim_ConnectionPanelWidthHilfe1Const As String
    Public SettingsTrim_ConnectionPanelConst As String
    Public SettingsTrim_ConnectionPanelHilfe1Const As String
    Public SettingsTrim_ConnectionConst As String
    Public SettingsTrim_ConnectionHilfe1Const As String
    '
    Public calcTeil As String
    ''' <summary>
    ''' Calculation entries come in pairs of a value field and a matching Text field, and all of
    ''' them are String, so any arithmetic needs a conversion. With Option Strict Off an implicit
    ''' String-to-Double conversion is allowed and follows the current culture, so "1,5" and "1.5"
    ''' can give different numbers on different machines.
    ''' </summary>
    Public calcTeilText As String
    Public calcSetupNut As String
    Public calcSetupNutText As String
    Public calcWinkelzuschnitt As String
    Public calcWinkelzuschnittText As String
    Public calcMittelseite As String
    Public calcMittelseiteText As String
    Public calcSchraegTeilMKante As String
    Public calcSchraegTeilMKanteText As String
    Public calcSchraegTeilOKante As String
    Public calcSchraegTeilOKanteText As String
    Public calcSetupKante As String
    Public calcSetupKanteText As String
    Public calcLochLR As String
    Public calcLochLRText As String
    Public calcLoch As String
    Public calcLochText As String
    Public calcNutPM As String
    Public calcNutPMText As String
    Public calcFormatPM As String
    Public calcFormatPMText As String
    Public calcKantePM As String
    Public calcKantePMText As String
    Public calcZeitProzent As String
    Public calcZeitProzentText As String
    Public calcGemeinProzent As String
    ''' <summary>
    ''' Two Text partners end in PMText instead of Text: calcGemeinProzentPMText here and
    ''' calcClamexPMText below.
    ''' </summary>
    Public calcGemeinProzentPMText As String
    Public calcGewinnProzent As String
    Public calcGewinnProzentText As String
    Public calcClamex As String
    Public calcClamexPMText As String
    Public calcAnschlagpufferText As String
    ''' <summary>
    ''' This is the only non-String member of the calc block, and it has a Text field but no String
    ''' value field. An unassigned Double is 0.0, so any price computed from it counts as zero until
    ''' it is set.
    ''' </summary>
    Public calcAnschlagpufferPrice As Double

    '
    Public partListHeader(maxPartType * 2) As String
    ''' <summary>
    ''' Both header arrays are declared with an upper bound of maxPartType * 2 = 130, so each holds
    ''' 131 elements, indices 0 to 130, all Nothing at start. Twice the highest ID plus one, 2 × 64
    ''' + 1 = 129, is still within range. Because the bounds are the same, copying one array into
    ''' the other index by index never goes out of range.
    ''' </summary>
    Public partListHeaderOriginal(maxPartType * 2) As String
    '

    Public defFoot As Double = 304.8
    ''' <summary>
    ''' By the standard definitions an inch is 25.4 mm and a foot is 304.8 mm, which is 12 × 25.4.
    ''' For example, 3048 / defFoot = 10. Both are fields rather than Const, so other code can
    ''' reassign them.
    ''' </summary>
    Public defInch As Double = 25.4
    '
    Public pelratoSchubkastenTeil As String = "PelraToSchub"
    ''' <summary>
    ''' These names are ordinary fields with initializers, so they hold their text from the first
    ''' use of the module. Unlike the Const names at the top, they can be reassigned at run time.
    ''' </summary>
    Public pelratoSchubDist As String = "PelraTo Distanz Innenschub"
    '
    Public nameDashDash As String = "DashDash"
End Module
