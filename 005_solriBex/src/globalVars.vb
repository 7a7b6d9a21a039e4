' Holds the program's shared state as public module-level variables, with no procedures, so any
' code in the project can read or set these values without qualifying them by the module name. The
' fields cover drawing and selection state, cabinet movement, visibility switches, file and INI
' paths, licence and version flags, export factors, and the lists of cabinet, part, material and
' CNC data. The initializers run once, before the first use of any member of this module, so
' values such as paths built from Application.StartupPath are fixed at that moment. Fields with no
' initializer start at their type's default value.
Imports devDept.Eyeshot
Imports devDept.Geometry
Module globalVars
    ' ***********************************************************************************************************
    ' * Die Variable "idCAc" wird in der Datei "Drawing.vb" für die Identifizierung der Ecken/className verwendet *
    ' * Die Variable "entityIndex" wird in der Datei "Drawing.vb" für die Identifizierung von gezeichneten 
    '   Elementen verwendet                                                                                      *
    ' * Die Variable "drawingDepth" wird für den Mehrwegeschrank verwendet                                       *
    ' ***********************************************************************************************************
    Public goLizenzCode As String
    ''' <summary>
    ''' This array is declared without a size, so it is Nothing until something assigns it; reading
    ''' Length or an element before then throws a NullReferenceException.
    ''' </summary>
    Public newTelteDexInfo As String()
    ''' <summary>
    ''' Both version numbers start at -1 rather than the Integer default of 0, so any comparison
    ''' against them has to allow for -1 until a real number is stored.
    ''' </summary>
    Public newVersionMainNo As Integer = -1
    Public newVersionSubNo As Integer = -1
    Public drawAreas As Boolean
    Public TitleTextStr As String = "TelteDex 20XX"
    Public idCAc As Integer
    Public entityIndex As Integer
    Public entityIndexMouseDown As Integer
    Public entityIndexLast As Integer
    ''' <summary>
    ''' This starts at 130 but is a plain Public variable, not a Const, so any code can change it at
    ''' run time.
    ''' </summary>
    Public partListArrayCount As Integer = 130
    ''' <summary>
    ''' The list is created empty at startup, so callers can Add to it without a Nothing check;
    ''' clearing it in place keeps every reference to it valid, while assigning a new List would
    ''' leave old references pointing at the discarded instance.
    ''' </summary>
    Public entityIndexLastList As New List(Of Integer)
    ''' <summary>
    ''' Color is a structure, so before any assignment this holds Color.Empty, not Nothing.
    ''' </summary>
    Public entityIndexLastColor As System.Drawing.Color
    Public entityIndexLastTexture As String
    Public drawingDepth As Integer
    Public movePlane As devDept.Geometry.Plane
    Public moveDirection As String
    Public moveFrom As Point3D
    Public moveTotal As Point3D
    ''' <summary>
    ''' In VB.NET one As clause applies to every name before it, so height, width and depth are each
    ''' a Double.
    ''' </summary>
    Public cabHeight, cabWidth, cabDepth As Double
    Public cabID As Integer
    Public lastDrawnPartID As Integer
    Public hotspotSelected As String
    Public hotspotAreaSelected As Integer
    Public hotspotCabinetSelected As Integer
    Public entityIndexInPartlist As Integer
    ''' <summary>
    ''' These six dimension values are Long, and the implicit conversions elsewhere in this module
    ''' imply Option Strict Off, so a Double assigned here is rounded to the nearest whole number
    ''' (halves to even), for example 12.5 becomes 12 and 13.5 becomes 14.
    ''' </summary>
    Public dimSLLength As Long
    Public dimSLStartZ As Long
    Public dimSLAngle As Long
    Public dimSRLength As Long
    Public dimSRStartZ As Long
    Public dimSRAngle As Long
    Public cabParameterActive As Integer
    Public maxCab As Integer
    Public cabVerticesSelectedID As Integer
    Public cabVerticesSelected As Boolean
    Public moveFromPick As Point3D
    Public cabCADimShown As Boolean
    Public cabCAShown As Boolean
    Public moveValueFormTextbox As String
    Public moveCabinetXY As Boolean
    Public moveCabinet As Integer
    Public moveSnapLeft0 As Integer
    Public moveSnapLeft1 As Integer
    Public movePosXText As String
    Public movePosYText As String


    ''' <summary>
    ''' None of these visibility switches has an initializer, so each starts False until set.
    ''' </summary>
    Public visibleTCCube As Boolean
    Public visibleTCCubeArea As Boolean
    Public visibleTCCubeFront As Boolean
    Public visibleArrow As Boolean
    Public visibleSmartclicks As Boolean
    Public visibleDimRoom As Boolean
    Public visibleDim As Boolean
    Public visibleDimArea As Boolean
    Public visibleFront As Boolean
    Public visibleFrontDoorsOnly As Boolean
    Public openFront As Boolean
    Public visibleInterior As Boolean

    Public hardwarePathName As String  ' Pfad und Dateiname der Produktliste mit welcher gestartet wurde
    Public materialPathName As String  ' Pfad und Dateiname der Materialliste mit welcher gestartet wurde
    Public texturePathName As String  ' Pfad und Dateiname der Textuen
    Public tcCNCPathName As String  ' Pfad und Dateiname der tcCnc, falls vorhanden
    Public tcINIPathName As String  ' Pfad und Dateiname der tcini, falls vorhanden

    Public hardwareFileName As String  ' Dateiname der Produktliste mit welcher gestartet wurde
    Public materialFileName As String  ' Dateiname der Materialliste mit welcher gestartet wurde

    Public lastFilePathName As String  ' zuletzt geöffnete Datei (2D)
    Public lastFileFileName As String  ' " 
    Public lastFilePathNametc3D As String  ' zuletzt geöffnete Datei (3D)
    Public lastFileFileNametc3D As String  ' " 

    Public tc2DCAD_EXE As String  ' Pfad und Name des 2D-Programms, welcher vom 3D-Programm aus gestartet werden kann

    Public goOnly As Boolean
    Public noCNC As Boolean
    Public noPrint As Boolean
    Public noOPT As Boolean
    Public noExportPoints As Double

    Public startFileNameNet As String
    Public mainLicenseNumber As String
    Public licFileName As String
    Public licFilePath As String
    Public licFileType As String
    ''' <summary>
    ''' A VB array bound of 10 is the upper index, so each of these three arrays has 11 slots, 0
    ''' through 10; a loop over them must run To 10 or To UBound to reach the last one.
    ''' </summary>
    Public licenceAktivated(10) As Boolean
    Public licenceAktivatedStr(10) As String
    Public licenceNextCheckStr(10) As String

    ''' <summary>
    ''' Date fields without an initializer start at Date.MinValue, so an elapsed time measured
    ''' against timerstart0, lastBackupWritten or lastUndoWritten before they are set comes out
    ''' extremely large.
    ''' </summary>
    Public timerstart0 As Date
    Public MsgYN As Integer
    Public redrawActiveOnly As Integer
    Public lastBackupWritten As Date
    Public lastUndoWritten As Date

    Public boxDatum As String
    Public boxAuftrag As String
    Public boxArtikel As String

    Public BearerToken As String
    Public BearerTokenZoho As String
    Public BearerTokenHeyKitchen As String
    Public nameLang As String
    Public useLanguage As language
    Public timeStr As String


    Public iniAddLengthEdge As String
    Public iniCornerContourBack As String
    Public iniIsInch As String
    Public iniAddLength As String
    Public iniAddWidth As String
    Public iniAddLengthAngle As String
    Public iniAddWidthAngle As String
    Public iniCNCFormat As String
    Public iniCNCFormatShape As String
    Public iniCNCPremillEdge As String
    Public iniCNCPremillEdgeMM As String
    Public iniErrorMessage As String
    Public iniConAreas As String
    Public iniGeneralCostHW As String
    Public iniUseArticleno As String
    Public iniReduceLengthByEdge As String
    Public iniFBBrilevel As String
    Public iniHHOSSwapDash As String
    Public iniAzHeightsStr As String
    Public iniDrawOnLostFocus As String
    ''' <summary>
    ''' Unlike the other ini settings around it, which are kept as text, this one is an Integer and
    ''' can be compared numerically without parsing.
    ''' </summary>
    Public iniCheckM3MaxAngle As Integer

    Public addToVeneer As Double

    Public optExtensionsCNC As String
    Public addCharacterToCNC As String

    Public is64bit As Boolean
    Public drawerINI As String
    Public TokenBearerBlum As String

    ''' <summary>
    ''' Without an initializer this array is Nothing until assigned, so its Length cannot be read
    ''' safely before then.
    ''' </summary>
    Public args() As String

    Public drawLast As Boolean = False
    Public drawRoom3D As Integer = 1
    Public hDrillKeepEdge As Integer = 0
    Public angularSawSeparated As Integer = 0

    ''' <summary>
    ''' Every collection in this group is created empty when the module initializes, so the lists
    ''' exist from the first access; their element types come from elsewhere in the project.
    ''' </summary>
    Public cabParameterList As New List(Of cabParameter)
    Public cabAreaParameterBackupList As New List(Of cabAreaParameter)
    Public cabPartsBackupList As New List(Of cabPartsParameter)
    Public cabAreaList As New List(Of cabArea)
    Public cabPartList As New List(Of cabParts)
    Public partList As New List(Of partDetails)
    Public cabConnectorList As New List(Of cabConnectors)
    Public cabMaterialsetList As New List(Of Materialsets)
    Public cabPanelList As New List(Of Panels)
    Public cabVeneerList As New List(Of Veneers)
    Public cabSurfaceList As New List(Of Surfaces)
    Public cabEdgeList As New List(Of Edges)
    Public cabCNCPatternList As New List(Of cncPatterns)
    Public cabCNCDrawersList As New List(Of cncDrawers)
    Public cabCNCHingesList As New List(Of cncHinges)
    Public cabCNCSlidingDoorsList As New List(Of cncSlidingDoor)
    Public cabCNCLidList As New List(Of cncLid)
    Public cabCNCClothRailList As New List(Of cncClothRail)
    Public cabCNCPlinthLegList As New List(Of cncPlinthLeg)
    Public cabCNCCoverList As New List(Of cncCover)
    Public cabCNCFreePatternList As New List(Of cncFreePattern)
    Public cabCNCConnectionList As New List(Of cncConnections)
    Public cabPricingList As New List(Of pricing)
    Public cabHelpItemsList As New List(Of helpItems)

    ''' <summary>
    ''' These Integer lists also start empty; since they are shared, entries added by one routine
    ''' stay visible to every other routine until removed.
    ''' </summary>
    Public cabArrowsTemp As New List(Of Integer)
    Public cabVerticesSelectedFrom As New List(Of Integer)
    Public cabVerticesSelectedTo As New List(Of Integer)
    Public cabIDsCA As New List(Of Integer)
    Public cabIDsCI As New List(Of Integer)
    Public cabIDsFront As New List(Of Integer)
    Public cabIDsInterior As New List(Of Integer)
    Public cabIDsArrow As New List(Of Integer)
    Public cabIDsDim As New List(Of Integer)
    Public cabIDsDimArea As New List(Of Integer)
    Public cabIDsTCcube As New List(Of Integer)
    Public cabIDsTCcubeArea As New List(Of Integer)
    Public cabIDsPlinth As New List(Of Integer)
    Public cabIDsTrimTop As New List(Of Integer)
    Public cabIDsOBJImport As New List(Of Integer)


    ''' <summary>
    ''' Fields declared with Dim inside a Structure are Public. Every field is a String, so sizes
    ''' and counts such as width or MaxAmountInPile have to be parsed before doing arithmetic, and
    ''' each field is Nothing in a fresh instance.
    ''' </summary>
    Public Structure itemsInCabinet
        Dim id As String
        Dim name As String
        Dim width As String
        Dim height As String
        Dim depth As String
        Dim Amount As String
        Dim MaxHeightArea As String
        Dim MinHeightArea As String
        Dim MaxAmountInPile As String
        Dim MaxYPosition As String
        Dim MinYPosition As String
        Dim Placementtype As String
        Dim Groupname As String
    End Structure
    ''' <summary>
    ''' Because this is a structure, reading an element from a list of it returns a copy: changing a
    ''' field on that copy leaves the list entry as it was, and assigning a field directly through
    ''' the list indexer does not compile.
    ''' </summary>
    Public Structure zohoTicketList
        Dim id As String
        Dim ticketNumber As String
        Dim email As String
        Dim phone As String
        Dim subject As String
        Dim status As String
        Dim statusType As String
        Dim createdTime As String
        Dim webUrl As String
        Dim category As String
    End Structure


    Public drawHolesLast As Boolean = False
    Public movingMouse As Boolean = False
    Public cubeTCSize As Integer = 100
    Public arrowTCL1 As Integer = 150
    Public arrowTCL2 As Integer = 80
    Public arrowTCRad1 As Integer = 50
    Public arrowTCRad2 As Integer = 80
    Public dividerCubes As Integer = 3
    Public visibleTBCollissionCube As Boolean = True

    ''' <summary>
    ''' Application.StartupPath gives the executable's folder without a trailing separator, which is
    ''' why a backslash is prefixed to the file name; the path does not follow later changes of the
    ''' working directory.
    ''' </summary>
    Public iniTelteDex As String = Application.StartupPath & "\TelteDex20XX.ini"
    Public iniHEYKITCHEN As String = Application.StartupPath & "\heyKitchen.ini"
    Public no2D As Boolean = False
    Public no3D As Boolean = False
    Public noPartlist As Boolean = False
    Public exportOBJ As Boolean = False
    Public exportOBJreal As Boolean = False
    Public export3DwithoutTextures As Boolean = False
    Public exportBlumDXF As Boolean = False
    Public exportBlumDXFposX0 As Double = 0
    Public exportBlumDXFposX90 As Double = 0
    Public exportBlumDXFposX270 As Double = 0
    Public exportBlumDXFXDist As Integer = 100
    ''' <summary>
    ''' This list is also created empty at startup and shared by all callers.
    ''' </summary>
    Public priceDV As New List(Of PriceEstimation)
    Public lastOpenedFile As String = ""
    Public startCorpora As Boolean = False
    Public startTopsolid As Boolean = False
    Public startBox As Boolean = False
    Public startPelraTo As Boolean = False
    Public startPelraToCustomer As Boolean = False
    Public startNCAD As Boolean = False
    Public useLayerNames As Boolean = False
    ''' <summary>
    ''' This starts as an empty string rather than Nothing, so calling Length or string methods on
    ''' it needs no Nothing check.
    ''' </summary>
    Public partDividedStr As String = ""
    Public openDoorAngle As Double = 80
    Public openDrawerPercent As Double = 100
    Public allowedOverlapFront As Integer = 0

    Public partCountExport As Double = 0

    Public startFileName As String = Application.StartupPath & "\tcStart.tc3d"
    ''' <summary>
    ''' These export factors are Integers, except factorService, which is a Double, so a product
    ''' with factorService is a Double while a product of two Integer factors stays an Integer.
    ''' </summary>
    Public factorCNCExport As Integer = 20
    Public factorDXFExport As Integer = 20
    Public factorOPTExport As Integer = 8
    Public factorDXF2DExport As Integer = 8
    Public factorPartlistExport As Integer = 8
    Public factorPriceExport As Integer = 2
    Public factorRAYExport As Integer = 0
    Public factorAPPImport As Integer = 0
    Public factorpartTeamViewer As Integer = 300
    Public factorService As Double = 1
    Public addPerCabinet As Integer = 177
    Public factorSlopedCabinet As Integer = 2

    ''' <summary>
    ''' Int64 is used here rather than Integer, so counts above about 2.1 billion do not overflow.
    ''' </summary>
    Public currentPoints As Int64 = 0
    Public currentAICredits As Int64 = 0
    Public undoDepth As Integer = 0
    Public undoDiffTime As Integer = 0
    Public backupDiffTime As Integer = 0
    Public formIsClosing As Boolean = False
    Public isPointsVersion As Boolean = False
    Public isTelteDexSerialnumber As Boolean = False
    Public isBRILEVELSerialnumber As Boolean = False
    ''' <summary>
    ''' This switch is kept as the text "n" rather than a Boolean, so any test against it must match
    ''' the exact string stored.
    ''' </summary>
    Public usePOINTSyn As String = "n"
    Public usePOINTStime As String = ""
    Public usePOINTSnote As String = ""
    Public usePOINTSreduced As String = ""

    Public isProVersion As Boolean = False
    Public isProVersionMsgShown As Boolean = False
    Public isDemo As Boolean = False
    Public isLight As Boolean = False
    Public isBrararioCUP2020 As Boolean = False
    Public uploadBrararioCUP As Boolean = False

    Public isConnectedToInternet As Boolean = False
    Public isConnectedToBrararioWEB As Boolean = False
    Public isWebPoints As Boolean = False
    Public isTopKitchenVersion As Boolean = False
    Public valDate1 As String = ""
    Public valDate2 As String = ""
    Public valSV As String = ""
    Public valSVPro As String = ""
    Public valBlacklist As String = ""
    Public valModule As String = ""
    Public valPartner As String = ""
    Public valSVVersion As Double = 202030
    Public valCompany As String = ""
    Public valUser As String = ""
    Public valScopeID As String = ""
    Public valCopyProtectionStr As String = ""
    Public valCopyProtection01 As String = ""
    Public valCopyProtection04 As String = ""
    Public valCopyProtection05 As String = ""
    Public valCopyProtection09 As String = ""
    Public valCopyProtection11 As String = ""
    Public valCopyProtection13 As String = ""

    Public rwBottomLeft As String = ""
    Public rwTopLeft As String = ""
    Public rwBottomRight As String = ""
    Public rwTopRight As String = ""
    Public lastCabCheckStr As String = ""

    Public nameProjectStr As String = ""
    Public nameProjectCustomerStr As String = ""
    Public nameProjectInfoStr As String = ""
    Public nameProjectCommissionStr As String = ""

    Public Arbeitsverzeichnis_Text As String = ""
    Public ProjektKunde_Text As String = ""
    Public ProjektAnschrift_Text As String = ""
    Public ProjektKommission_Text As String = ""
    Public ProjektInfos_Text As String = ""

    ''' <summary>
    ''' The polygon list starts empty, so code that reads its points must handle a count of zero.
    ''' </summary>
    Public cabWallPolygon As New List(Of vec3DTC)
    Public currencyStr As String = "Euro"
    Public boxRahmen As Boolean = False
    Public urlHTTPRequest As String = "https://portal.vendorweb.example"

    Public serialNumberHTTP As String = "<SERIAL_NUMBER>"
    Public zohoList As New List(Of zohoTicketList)
    Public urlNEWS As String = "http://videos.vendor.example?vid=169"
    Public activePartName As String = ""
    Public maxVarMat As Integer = 10
    Public strEinzelteilMarker As String = "__"
    Public penThicknessDXF As Double = 0.1
    Public dimDECDXF As Double = 2
    Public dimASZDXF As Double = 15
    Public dimEXEDXF As Double = 10
    Public dimTXTDXF As Double = 30
    Public dimGAPDXF As Double = 6
    Public CNCAllInOne As Integer = 0
    ''' <summary>
    ''' FromArgb(255, 55, 55, 55) gives a fully opaque dark grey, with red, green and blue equal.
    ''' </summary>
    Public ambientLight As Color = Color.FromArgb(255, 55, 55, 55)
    Public hobelStartID As Integer = 1
    Public changeCabIDs As String = ""
    Public partIDPartlistStrIDAdd As Integer = 1

    Public INIRotate180 As String = ""
    Public INIRotate90 As String = ""
    Public INInoTBHoleInRoH As Integer = 0
    Public INISpeed As Integer = 0

    Public iniCADMaticGrain As String = "0"
    Public inikeepSizeGrain As String = "0"
    Public iniUseGrainTrue As String = ""
    Public iniUseGrainFalse As String = ""
    Public iniUseGrainTrue2 As String = ""
    Public iniUseGrainFalse2 As String = ""
    Public iniWMMD As Integer = 0
    ''' <summary>
    ''' Now.Millisecond is an Integer from 0 to 999, implicitly converted to its decimal text, so
    ''' this holds a string such as "437", taken once at module initialization and never refreshed
    ''' by this module.
    ''' </summary>
    Public idTimerStr As String = Now.Millisecond
    Public diaVerticalClamexHole As Integer = 4
    Public triggerDrillToGroove As Integer = 300

    ''' <summary>
    ''' Both prefix strings end in a colon, so text matched against them must include that colon to
    ''' match.
    ''' </summary>
    Public m3OBJIDPartlist As Integer = 103
    Public m3OBJStr As String = "OBJ:"
    Public m3NULLStr As String = "NULL:"
    ''' <summary>
    ''' These paths are built from the startup folder at initialization, so every INI file in this
    ''' group is looked up under the program directory, not the working directory.
    ''' </summary>
    Public m3BaugruppenPfad As String = Application.StartupPath & "\PelraTo\Baugruppen"
    Public m3BaugruppenTexturPfad As String = Application.StartupPath & "\PelraTo\BaugruppenTexturen"
    Public m3SchukapINIsStr As String = Application.StartupPath & "\PelraTo\Baugruppen\Schukap.ini"
    Public m3KantenINIsStr As String = Application.StartupPath & "\PelraTo\Baugruppen\Kanten.ini"
    Public m3HilfeINIsStr As String = Application.StartupPath & "\PelraTo\Baugruppen\Hilfe.ini"
    Public m3ValmetraBeschlagINIsStr As String = Application.StartupPath & "\PelraTo\Baugruppen\ValmetraBeschlag.ini"
    Public lastMHLPreis As Double = 0

    ''' <summary>
    ''' Joining msgKanteErr1, a value and msgKanteErr2 gives text such as " Kante passt nicht (3)",
    ''' starting with a space so it can follow other text directly.
    ''' </summary>
    Public msgKanteErr1 As String = " Kante passt nicht ("
    Public msgKanteErr2 As String = ")"
    Public ValmetraVerz As String = ""
    ''' <summary>
    ''' These two lists also start empty at initialization and are shared across the program.
    ''' </summary>
    Public cabCNCConnectionP2PFamilyList As New List(Of cncConnectionsP2PFamily)
    Public cabCNCConnectionP2PList As New List(Of cncConnectionsP2P)
    Public partTypeIDEinzelteil As Integer = 0

    Public InnenSchubGriffTyp As Integer = 0

    Public fileChangedName As String = ""
    Public strLineM3Watch As String = ""

    Public drawOBJs As Boolean = False

    Public dimRoomDrawn As Boolean = False
    Public toleranzDSRight As Double = 0.1

    Public BeschlagPartlistINI As String = Application.StartupPath & "\BeschlagPartlist.ini"
    Public useOldPath As String = "0"
    Public m3DummyStr As String = "DUMMY"
    Public PelraToDistTexture As String = ""
    ''' <summary>
    ''' The value is negative, so adding it to a radius makes the radius a little smaller, for
    ''' example 5 becomes 4.99.
    ''' </summary>
    Public addRadForBoole As Double = -0.01
    Public addGrobZuschnitt As Double = 40
    Public addGrobZuschnitt1 As Double = 0
    ''' <summary>
    ''' In VB string literals a backslash is not an escape character, so this holds exactly one
    ''' backslash.
    ''' </summary>
    Public infoTrenner As String = "\"
    Public pelratoOldTextbox23Text As String = ""

    Public nextPatchKW As Integer = 202545

    Public KIScreenJPG As String = ""
    Public contactIdZoho As String = ""
    Public showTicketsType As Integer = 0
    Public descriptionStr2 As String = ""
    Public apiNB As String = ""
    Public writeLogFileYN As Integer = 0
    Public replaceDashStr As String = ""
    Public INIDrawPosZOFF As String = ""
    ''' <summary>
    ''' The default is two decimal digits; as a Public variable any code can change it at run time.
    ''' </summary>
    Public noDezDigits As Integer = 2

End Module
