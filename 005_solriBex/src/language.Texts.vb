Partial Public Class language

    'Buttons Kopfzeile

    Public MetroAPPButton1_Datei As String = "Datei"
    ''' <summary>
    ''' Every field in the class is a public, writable instance field with an initializer. The
    ''' initializers run each time a language object is created, so a new object always starts with
    ''' these German values. Assigning a field later changes only that object. String literals are
    ''' interned by .NET, so many objects share the same string instances.
    ''' </summary>
    Public MetroTabItem1_Schrank As String = "Schrank"
    Public MetroTabItem4_Aufteilung As String = "Aufteilung"
    Public MetroTabItem3_Innen As String = "Innen"
    Public MetroTabItem2_Front As String = "Front"
    Public MetroTabItem5_Form As String = "Form"
    Public MetroTabItem6_Material As String = "Material"


    'Datei
    Public ButtonNew_Neu As String = "Neu"
    ''' <summary>
    ''' Loading and saving appear twice, once for whole projects and once for single cabinets. Each
    ''' wording is its own field, so the project entries and the cabinet entries can be relabelled
    ''' independently even though they share the German verbs.
    ''' </summary>
    Public ButtonItem9_ProjektLaden As String = "Projekt laden"
    Public ButtonItem47_ProjektSpeichern As String = "Projekt speichern"
    Public ButtonItem157_SchrankLaden As String = "Schrank laden"
    Public ButtonItem99_SchrankSpeichern As String = "Schrank speichern"
    Public ButtonItem198_StandardSpeichern As String = "Standard speichern"
    Public ButtonItem199_Rueckladen As String = "Rückladen"
    Public ButtonItem227_Export2D As String = "Export 2D"
    Public ButtonItem3_Export3D As String = "Export 3D"
    Public ButtonImportAPP_ImportAPP As String = "Import BrararioAPP"
    Public ButtonItem75_ImportOBJ As String = "Import OBJ"
    Public ButtonItem100_Screenshot As String = "Screenshot"
    Public ButtonItem178_Drucken As String = "Drucken"
    ''' <summary>
    ''' HelpLizenz holds the same word 'Lizenzen' in a separate field. Changing this file-menu
    ''' caption leaves the help-menu caption as it is.
    ''' </summary>
    Public ButtonItem210_Lizenzen As String = "Lizenzen"
    '-----------------------------------------------------------------------------------

    'Schrank
    Public ButtonItem65_Schrank As String = "Schrank"
    ''' <summary>
    ''' Words such as 'Sockel', 'Verbinder' and 'Hilfe' recur in later fields. Each occurrence is
    ''' read through its own field name, so changing one never changes the others.
    ''' </summary>
    Public ButtonItem107_RW As String = "Rückwand"
    Public ButtonItem54_Sockel As String = "Sockel"
    Public ButtonItem86_BlendeOben As String = "Blende oben"
    Public ButtonItem102_Hilfe As String = "Hilfe"

    ''' <summary>
    ''' These fields store 'Hoehe' with oe, while most later height labels store 'Höhe'. A text
    ''' search of this class for one spelling misses the other.
    ''' </summary>
    Public TextboxItem1_Breite As String = "Breite"
    Public TextboxItem2_Hoehe As String = "Hoehe"
    Public TextboxItem3_Tiefe As String = "Tiefe"
    Public ButtonItem84_Settings As String = "Einstellungen"
    Public LabelItem8_Verbinder As String = "Verbinder"
    Public ButtonItem103_Aktualisieren As String = "Aktualisieren"
    ''' <summary>
    ''' The two captions after the refresh caption name a scope: the current cabinet or all
    ''' cabinets. They are distinct fields, so each entry can be worded on its own.
    ''' </summary>
    Public ButtonItem134_AktuellenSchrank As String = "Aktuellen Schrank"
    Public ButtonItem135_AlleSchraenke As String = "Alle Schränke"

    ''' <summary>
    ''' Back-panel mounting choices are none, groove, rebate, flush-laid and connectors. Each choice
    ''' that has measurements is followed by the labels of its own input boxes: groove depth and
    ''' rear distance after the groove, rebate depth and width after the rebate, side distance after
    ''' the flush option, and rear distance after connectors. That is why 'Abstand hinten' appears
    ''' in two separate fields.
    ''' </summary>
    Public ButtonItem108_keineRW As String = "Keine Rückwand"
    Public ButtonItem109_Nut As String = "Nut"
    Public TextboxItem11_Nuttiefe As String = "Nuttiefe"
    Public TextboxItem19_AbstandHinten As String = "Abstand hinten"
    Public ButtonItem110_Falz As String = "Falz"
    Public TextboxItem27_Falztiefe As String = "Falztiefe"
    Public TextboxItem28_Falzbreite As String = "Falzbreite"
    Public ButtonItem104_Stumpf As String = "Stumpf aufliegend"
    Public TextboxItem29_AbstandSeitlich As String = "Abstand seitlich"
    Public ButtonItem111_Verbinder As String = "Verbinder"
    Public TextboxItem30_AbstandHinten As String = "Abstand hinten"

    Public ButtonItem105_FalzNutAufMS As String = "Nut auf Mittelseite"

    Public TextboxItem9_Teilungstiefe As String = "TeilungsEbene"
    Public LabelItem19_Haengeschrank As String = "Hängeschrank"
    ''' <summary>
    ''' ButtonItem55_Sockel holds the no-plinth option 'kein Sockel', while ButtonItem54_Sockel
    ''' above holds the group caption 'Sockel'. The two names differ only in their number, so taking
    ''' the wrong one swaps the group title with the option. The choices that follow are between the
    ''' sides, under the carcass, frame and plinth panel, then the height, set-back and plinth-leg
    ''' labels.
    ''' </summary>
    Public ButtonItem55_Sockel As String = "kein Sockel"
    Public ButtonItem56_ZwischenSeiten As String = "Zwischen den Seiten"
    Public ButtonItem57_UnterKorpus As String = "Unter Korpus"
    Public ButtonItem122_Gestell As String = "Gestell"
    Public ButtonItem123_Platte As String = "Sockelplatte"
    Public TextboxItem21_Hoehe As String = "Höhe"
    Public TextboxItem23_Ruecksprung As String = "Rücksprung"
    ''' <summary>
    ''' 'Sockelfüße' is written with ß here, while SettingsPlinthlegs and the plinth-leg help texts
    ''' write 'Sockelfüsse' with ss. Searches over these texts must try both spellings.
    ''' </summary>
    Public CheckBoxX28_Sockelfuesse As String = "Sockelfüße"

    ''' <summary>
    ''' The top-trim choices mirror the plinth choices: none, between the sides, on the carcass,
    ''' cover panel, then height and set-back. 'Zwischen den Seiten', 'Höhe' and 'Rücksprung' repeat
    ''' plinth texts but are separate fields, so the two groups can be translated apart.
    ''' </summary>
    Public ButtonItem89_BlendeOben As String = "keine Blende"
    Public ButtonItem90_ZwischenSeiten As String = "Zwischen den Seiten"
    Public ButtonItem91_AufKorpus As String = "Auf Korpus"
    Public ButtonItem124_Platte As String = "Abdeckplatte"
    Public TextboxItem22_Hoehe As String = "Höhe"
    Public TextboxItem24_Ruecksprung As String = "Rücksprung"
    Public CheckBoxX17_Frontbuendig As String = "Frontbündig"
    '-----------------------------------------------------------------------------------


    'Aufteilung
    Public ButtonItem73_Mittelseite As String = "Mittelseite"
    ''' <summary>
    ''' These two captions start the division group: a divider and an intermediate shelf. The
    ''' variants and fittings that follow refine them.
    ''' </summary>
    Public ButtonItem81_Zwischenboden As String = "Zwischenboden"

    ''' <summary>
    ''' The divider variants are single, double or a whole carcass, followed by whether the divider
    ''' runs through the top, through the bottom, or through bottom and plinth. The numbered lines
    ''' SettingsVerticalText_KonstruktionObenHilfe2 to 4 and Untenhilfe2 to 4 offer construction
    ''' choices with codes 1 to 3 in their own fields. Rewording these captions leaves those lines
    ''' unchanged.
    ''' </summary>
    Public ButtonItem95_Einfach As String = "Einfach"
    Public ButtonItem74_Doppelt As String = "Doppelt"
    Public ButtonItem93_Korpus As String = "Korpus"
    Public ButtonItem66_DurchOben As String = "Mittelseite durch oben"
    Public ButtonItem85_DurchUnten As String = "Mittelseite durch unten"
    Public ButtonItem92_DurchBodenSockel As String = "Mittelseite durch Boden und Sockel"

    Public ButtonItem240_Bohrungen As String = "Bohrmuster"

    ''' <summary>
    ''' The interior fittings are fixed shelf, interior drawer and clothes rail. The same items also
    ''' exist as part names with their own wording: nameFachBodenLanguage holds 'FachBoden' and
    ''' nameInteriorDrawerBoxLanguage holds 'Innenschubkasten' against 'Innenauszug' here. A ribbon
    ''' caption and a part name can therefore differ.
    ''' </summary>
    Public ButtonItem4_Fachboden As String = "Fachboden"
    Public ButtonItem8_Innenschubkasten As String = "Innenauszug"
    Public ButtonItem15_Kleiderstange As String = "Kleiderstange"

    ''' <summary>
    ''' These are the hole-row labels: the plural checkbox text, the single-row button, the
    ''' through-going row and the hole group, followed by the hole count and height boxes. 'Anzahl
    ''' Löcher' is also the value of the part-list heading partListHeaderNoOfHolesLanguage, held
    ''' separately.
    ''' </summary>
    Public CheckBoxX6_Lochreihen As String = "Lochreihen"
    Public ButtonItem6_Lochreihe As String = "Lochreihe"
    Public ButtonItem7_Durchgehend As String = "Lochreihe durchgehend"
    Public ButtonItem83_Lochgruppe As String = "Lochgruppe"
    Public TextboxItem4_Anzahl As String = "Anzahl Löcher"
    Public TextboxItem7_Hoehe As String = "Höhe"
    Public LabelItem6_Beschlag As String = "Beschlag"
    ''' <summary>
    ''' The clothes-rail mounting options are between the sides, under the shelf, or a lift. The
    ''' lift's word 'Kleiderlift' recurs as the part name in nameClothLiftLanguage.
    ''' </summary>
    Public ButtonItem156_ZwischenSeiten As String = "Kleiderstange"
    Public ButtonItem49_UnterFachboden As String = "Unter dem Fachboden"
    Public ButtonItem50_KleiderLift As String = "Kleiderlift"

    ''' <summary>
    ''' The front choices for an opening are open, trim, door, lock, drawer, three flap kinds,
    ''' handle, frame and inset. ButtonItem2_Tuer and ButtonItem34_TuerLinks hold the same text
    ''' 'linke Tür' as separate fields, and ButtonItem35_TuerRechts holds the right-hand
    ''' counterpart.
    ''' </summary>
    Public ButtonItem46_Offen As String = "Offen"
    Public ButtonItem67_Blende As String = "Blende"
    Public ButtonItem2_Tuer As String = "linke Tür"
    Public LabelItem20_Schloss As String = "Schloss"
    Public ButtonItem43_Schublade As String = "Schublade"
    Public ButtonItem202_KlappeOben As String = "Klappe oben"
    Public ButtonItem203_FaltKlappe As String = "Faltlappe"
    Public ButtonItem204_KlappeUnten As String = "Klappe unten"
    Public ButtonItem101_Griff As String = "Griff"
    Public CheckBoxX7_Rahmen As String = "Rahmen"
    Public CheckBoxX9_Einschlagend As String = "Einschlagend"
    Public LabelX6_Hoehe As String = "Höhe"
    Public ButtonItem34_TuerLinks As String = "linke Tür"
    Public ButtonItem35_TuerRechts As String = "rechte Tür"

    ''' <summary>
    ''' The two-door front has a width box per leaf and a handle checkbox and a lock checkbox per
    ''' leaf, with left before right in each pair.
    ''' </summary>
    Public ButtonItem76_Zweituerig As String = "Zweitürig"
    Public TextboxItem85_BreiteLinks As String = "Breite links"
    Public TextboxItem86_BreiteRechts As String = "Breite rechts"
    Public CheckBoxItem38_GriffLinks As String = "Griff links"
    Public CheckBoxItem39_GriffRechts As String = "Griff rechts"
    Public CheckBoxItem41_SchlossLinks As String = "Schloss links"
    Public CheckBoxItem42_SchlossRechts As String = "Schloss rechts"

    ''' <summary>
    ''' The drawer depth and height boxes come first, then the five handle kinds.
    ''' SettingsFrontText_HandleHilfe0 to 4 list the same kinds with the codes 0 to 4 in the same
    ''' order: none, knob, vertical, horizontal, profile. Each caption and each numbered line is its
    ''' own field.
    ''' </summary>
    Public TextboxItem5_Tiefe As String = "Tiefe"
    Public TextboxItem6_Hoehe As String = "Höhe"
    Public ButtonItem119_KeinGriff As String = "Kein Griff"
    Public ButtonItem118_Knopf As String = "Knopfgriff"
    Public ButtonItem1_Vertikal As String = "Vertikal"
    Public ButtonItem117_Horizontal As String = "Horizontal"
    Public ButtonItem120_Profil As String = "Profil"
    ''' <summary>
    ''' Each handle-position label names two edges separated by a slash, left/right or top/bottom.
    ''' </summary>
    Public TextboxItem25_AbstLR As String = "Abstand links/rechts"
    Public TextboxItem26_AbstOU As String = "Abstand oben/unten"

    ''' <summary>
    ''' The shape choices are straight, Z-offset, cutout and arc. 'Z-Versatz links' is held by two
    ''' fields, ButtonItem88_ZVersatzLinks and ButtonItem45_ZVersatzLinks, with
    ''' ButtonItem121_ZVersatzRechts as the right-hand text. The distance and depth labels that
    ''' follow complete the shape inputs.
    ''' </summary>
    Public ButtonItem62_Gerade As String = "Gerade"
    Public ButtonItem88_ZVersatzLinks As String = "Z-Versatz links"
    Public ButtonItem68_Ausschnitt As String = "Ausschnitt"
    Public ButtonItem87_Bogen As String = "Bogen"
    Public ButtonItem45_ZVersatzLinks As String = "Z-Versatz links"
    Public ButtonItem121_ZVersatzRechts As String = "Z-Versatz rechts"
    Public TextboxItem17_AbstLinks As String = "Abstand links"
    Public TextboxItem18_AbstRechts As String = "Abstand rechts"
    Public TextboxItem20_Tiefe As String = "Tiefe"
    Public LabelX7_Filter As String = "Filter"

    'Settings 1/2
    Public SettingsAreaText_RuecksprungVorn As String = "Rücksprung vorn"
    ''' <summary>
    ''' Area settings come in pairs: a short label and a help line whose field name is the label's
    ''' name plus Hilfe1. Keeping that suffix for new settings lets either text of a pair be found
    ''' from the other's name. The set-back texts here distinguish the whole area from the front,
    ''' the whole area from the back, and only the top board.
    ''' </summary>
    Public SettingsAreaText_RuecksprungVornHilfe1 As String = "Rücksprung des gesamten Bereichs von vorne"
    Public SettingsAreaText_RuecksprungHinten As String = "Rücksprung hinten"
    Public SettingsAreaText_RuecksprungHintenHilfe1 As String = "Rücksprung des gesamten Bereichs von hinten"
    Public SettingsAreaText_RuecksprungOben As String = "Rücksprung oben"
    Public SettingsAreaText_RuecksprungObenHilfe1 As String = "Rücksprung oberer Boden von vorne"
    Public SettingsAreaText_AbstBoden As String = "Abstand zum Boden"
    Public SettingsAreaText_AbstBodenHilfe1 As String = "Abstand des Bereichs zum unteren Ende des Schranks"
    Public SettingsAreaText_AbstOberkante As String = "Abstand zu Oberkante"
    Public SettingsAreaText_AbstOberkanteHilfe1 As String = "Abstand des Bereichs zum oberen Ende des Schranks"
    Public SettingsAreaText_Breite As String = "Breite"
    ''' <summary>
    ''' The help line tells the user that a width under 10 is a ratio and a width of 10 or more is
    ''' millimetres. Widths 1 and 2 for two areas read as a one-to-two split, while 450 reads as 450
    ''' mm. A translation must keep both bounds, '&lt;10' and '&gt;=10', exactly.
    ''' </summary>
    Public SettingsAreaText_BreiteHilfe1 As String = "Breite des Bereichs (<10 Verhältnis, >=10 Millimeter)"
    Public SettingsAreaText_UeberstandSeiteVorn As String = "Überstand Seite vorn"
    Public SettingsAreaText_UeberstandSeiteVornHilfe1 As String = "Überstand der rechten Seite des Bereichs nach vorne"
    Public SettingsAreaText_UeberstandSeiteHinten As String = "Überstand Seite hinten"
    Public SettingsAreaText_UeberstandSeiteHintenHilfe1 As String = "Überstand der rechten Seite des Bereichs nach hinten"
    Public SettingsAreaText_Hoehe As String = "Höhe"
    ''' <summary>
    ''' Height follows the same ratio-or-millimetre rule as width. A value of exactly 10 falls on
    ''' the millimetre side here.
    ''' </summary>
    Public SettingsAreaText_HoeheHilfe1 As String = "Höhe des Bereichs (<10 Verhältnis, >=10 Millimeter)"
    Public SettingsAreaText_UeberstandBodenVorn As String = "Überstand Boden vorn"
    Public SettingsAreaText_UeberstandBodenVornHilfe1 As String = "Überstand des Bodens des Bereichs nach vorne"
    Public SettingsAreaText_UeberstandBodenHinten As String = "Überstand Boden hinten"
    Public SettingsAreaText_UeberstandBodenHintenHilfe1 As String = "Überstand des Bodens des Bereichs nach hinten"
    Public SettingsAreaText_AbstandRW As String = "Abstand Rückwand"
    ''' <summary>
    ''' The help line carries a lower bound of 20 mm for the back-panel distance. A translation must
    ''' keep both the number and the unit.
    ''' </summary>
    Public SettingsAreaText_AbstandRWHilfe1 As String = "Abstand der Rückwand um einen Bereich hinten zu schaffen. (>20mm)"
    Public SettingsAreaText_RuecksprungTeil As String = "Rücksprung Teile"
    Public SettingsAreaText_RuecksprungTeilHilfe1 As String = "Rücksprung der Teile (Mittelseiten, Zwischenböden)"
    Public SettingsAreaText_RuecksprungInnen As String = "Rücksprung Inneneinrichtung"
    Public SettingsAreaText_RuecksprungInnenHilfe1 As String = "Rücksprung der Inneneinrichtung in diesem Bereich."
    Public SettingsAreaText_AnzahlMS As String = "Anzahl Mittelseiten"
    ''' <summary>
    ''' These are the counts of dividers, intermediate shelves and fixed shelves per area. Each help
    ''' line limits the count to the current area.
    ''' </summary>
    Public SettingsAreaText_AnzahlMSHilfe1 As String = "Anzahl der Mittelseiten in diesem Bereich"
    Public SettingsAreaText_AnzahlZB As String = "Anzahl Zwischenböden"
    Public SettingsAreaText_AnzahlZBHilfe1 As String = "Anzahl der Zwischenböden in diesem Bereich"
    Public SettingsAreaText_AnzahlFB As String = "Anzahl Fachböden"
    Public SettingsAreaText_AnzahlFBHilfe1 As String = "Anzahl der Fachböden in diesem Bereich"

    ''' <summary>
    ''' These are the top-board and front/back rail labels. Their numbered options are the
    ''' SettingsAreaText_BodenObenHilfe and TraverseVornHilfe / TraverseHintenHilfe fields further
    ''' down, where code 0 means none in every one of those lists.
    ''' </summary>
    Public SettingsAreaText_BodenOben As String = "Boden oben"
    Public SettingsAreaText_TraverseVorn As String = "Traverse vorn"
    Public SettingsAreaText_BreiteTraverseVorn As String = "Breite Traverse vorn"
    Public SettingsAreaText_BreiteTraverseVornHilfe1 As String = "Breite der Traverse vorn"
    Public SettingsAreaText_TraverseHinten As String = "Traverse hinten"
    Public SettingsAreaText_BreiteTraverseHinten As String = "Breite Traverse hinten"
    Public SettingsAreaText_BreiteTraverseHintenHilfe1 As String = "Breite der Traverse hinten"
    ''' <summary>
    ''' This is the front-type label. Its codes 1 and 2 are spelled out in
    ''' SettingsAreaText_FronttypHilfe2 and 3.
    ''' </summary>
    Public SettingsAreaText_Fronttyp As String = "Fronttyp"
    ''' <summary>
    ''' There are four front-overlap pairs, one per edge. Each help line names the edge of the front
    ''' it applies to.
    ''' </summary>
    Public SettingsAreaText_UeberstandFrontOben As String = "Überstand Front oben"
    Public SettingsAreaText_UeberstandFrontObenHilfe1 As String = "Überstand der Front am oberen Ende der Front"
    Public SettingsAreaText_UeberstandFrontUnten As String = "Überstand Front unten"
    Public SettingsAreaText_UeberstandFrontUntenHilfe1 As String = "Überstand der Front am unteren Ende der Front"
    Public SettingsAreaText_UeberstandFrontRechts As String = "Überstand Front rechts"
    Public SettingsAreaText_UeberstandFrontRechtsHilfe1 As String = "Überstand der Front am rechten Ende der Front"
    Public SettingsAreaText_UeberstandFrontLinks As String = "Überstand Front links"
    Public SettingsAreaText_UeberstandFrontLinksHilfe1 As String = "Überstand der Front am linken Ende der Front"
    ''' <summary>
    ''' This is the drawer runner label. Its help line says the runner is the one used within the
    ''' area.
    ''' </summary>
    Public SettingsAreaText_Schubladenbeschlag As String = "Schubladenbeschlag"
    Public SettingsAreaText_SchubladenbeschlagHilfe1 As String = "Verwendeter Schubkastenbeschlag im Bereich"

    Public SettingsAreaText_NameBereich As String = "Name des Bereichs"
    Public SettingsAreaText_NameBereichHilfe1 As String = "Name des Bereichs zur Identifizierung der Teile"


    ''' <summary>
    ''' In the cabinet settings, the wall label's options 0 Mitte, 1 Links and 2 Rechts sit in
    ''' SettingsCabinetText_WandHilfe2 to 4. labelWallLanguage repeats the same three codes inside
    ''' one string; the two forms are independent fields.
    ''' </summary>
    Public SettingsCabinetText_Wand As String = "Wand"
    Public SettingsCabinetText_AbstLinks As String = "Abstand links"
    Public SettingsCabinetText_AbstLinksHilfe1 As String = "Abstand an der linken Seite des Schrank"
    Public SettingsCabinetText_Abstunten As String = "Abstand unten"
    Public SettingsCabinetText_AbstuntenHilfe1 As String = "Abstand von Schrank zum Boden"
    Public SettingsCabinetText_AbstHinten As String = "Abstand hinten"
    Public SettingsCabinetText_AbstHintenHilfe1 As String = "Abstand von Schrank zur Wand hinten"
    Public SettingsCabinetText_Breite As String = "Breite"
    ''' <summary>
    ''' The help lines set the measuring basis: width and height include trims, and depth excludes
    ''' the front. A translation must keep 'inkl.' and 'ohne' distinct, because they tell the user
    ''' which parts the number covers.
    ''' </summary>
    Public SettingsCabinetText_BreiteHilfe1 As String = "Breite des Schranks (inkl. Blenden)"
    Public SettingsCabinetText_Hoehe As String = "Höhe"
    Public SettingsCabinetText_HoeheHilfe1 As String = "Höhe des Schranks (inkl. Blenden)"
    Public SettingsCabinetText_Tiefe As String = "Tiefe"
    Public SettingsCabinetText_TiefeHilfe1 As String = "Tiefe des Schranks (ohne Front)"
    ''' <summary>
    ''' This is the corner construction label. Its codes are 1 side through, 2 board through and 3
    ''' mitre, in SettingsCabinetText_KonstruktionEckHilfe2 to 4.
    ''' </summary>
    Public SettingsCabinetText_KonstruktionEck As String = "Konstruktion Ecken"
    Public SettingsCabinetText_UeberstandEck As String = "Überstand Ecken"
    Public SettingsCabinetText_UeberstandEckHilfe1 As String = "Überstand an den Ecken des Schranks"
    Public SettingsCabinetText_UeberstandVorn As String = "Überstand vorne"
    ''' <summary>
    ''' The front and back overlap help lines list the four carcass parts they affect in
    ''' parentheses. Both lists name the same four parts in the same order.
    ''' </summary>
    Public SettingsCabinetText_UeberstandVornHilfe1 As String = "Überstand der Korpusteile vorne (linke Seite, rechte Seite, Boden oben und Boden unten)"
    Public SettingsCabinetText_UeberstandHinten As String = "Überstand hinten"
    Public SettingsCabinetText_UeberstandHintenHilfe1 As String = "Überstand der Korpusteile hinten (linke Seite, rechte Seite, Boden oben und Boden unten)"
    ''' <summary>
    ''' This is the plinth type label. Its five codes 0 to 4 are listed in
    ''' SettingsCabinetText_SockelHilfe2 to 6.
    ''' </summary>
    Public SettingsCabinetText_Sockel As String = "Sockeltyp"
    Public SettingsCabinetText_HoeheSockel As String = "Höhe Sockel"
    Public SettingsCabinetText_HoeheSockelHilfe1 As String = "Höhe des Sockels"

    ''' <summary>
    ''' This is the end-of-row shape label. Per their help lines, the leg length and leg depth
    ''' labels apply only to the L-shape, which is code 5 in SettingsEndOfCabinetText_FormHilfe3.
    ''' </summary>
    Public SettingsEndOfCabinetText_Form As String = "Form am Ende"
    Public SettingsEndOfCabinetText_LaengeSchenkel As String = "Länge des Schenkels"
    Public SettingsEndOfCabinetText_LaengeSchenkelHilfe1 As String = "Länge des Schenkels bei L-Form"
    Public SettingsEndOfCabinetText_TiefeSchenkel As String = "Tiefe des Schenkels"
    Public SettingsEndOfCabinetText_TiefeSchenkelHilfe1 As String = "Tiefe des Schenkels bei L-Form"


    ''' <summary>
    ''' These labels cover divider construction at the top and bottom. The plate-count help line
    ''' allows only 1 or 2.
    ''' </summary>
    Public SettingsVerticalText_KonstruktionOben As String = "Konstruktion Mittelseite/Boden oben"
    Public SettingsVerticalText_KonstruktionUnten As String = "Konstruktion Mittelseite/Boden unten"
    Public SettingsVerticalText_AnzahlPlatten As String = "Anzahl Platten"
    Public SettingsVerticalText_AnzahlPlattenHilfe1 As String = "Anzahl der Platten als Trenner (1 oder 2)"

    ''' <summary>
    ''' Part names start here. The values keep inner capitals such as 'ZwischenBoden', 'MittelSeite'
    ''' and 'BlendeOben' and are returned exactly as written. An ordinal string comparison against
    ''' them is case-sensitive.
    ''' </summary>
    Public nameBodenObenLanguage As String = "Boden Oben"
    Public nameBodenUntenLanguage As String = "Boden Unten"
    Public nameZwischenBodenLanguage As String = "ZwischenBoden"
    Public nameFachBodenLanguage As String = "FachBoden"
    Public nameSeiteLinksLanguage As String = "Seite Links"
    Public nameSeiteRechtsLanguage As String = "Seite Rechts"
    Public nameSeiteLanguage As String = "Seite"
    Public nameMittelSeiteLanguage As String = "MittelSeite"
    Public nameRWLanguage As String = "RW"
    Public nameBlendeObenLanguage As String = "BlendeOben"
    Public nameSockelLanguage As String = "Sockel"
    Public nameDoorLeftLanguage As String = "Türe Links"
    Public nameDoorRightLanguage As String = "Türe Rechts"
    Public nameDrawerFrontLanguage As String = "Doppel"
    Public nameSideThickLanguage As String = "Stollen"
    Public nameBenchtopLanguage As String = "Abdeckplatte"
    Public nameFillingLanguage As String = "Füllung"
    Public nameClothRailLanguage As String = "Kleiderstange"
    Public nameClothLiftLanguage As String = "Kleiderlift"
    ''' <summary>
    ''' The wooden drawer-box part names come one per piece: front, left, right, back, bottom.
    ''' nameDrawerBackLanguage and nameDrawerBottomLanguage hold the same values as
    ''' nameSystemDrawerboxBackLanguage and nameSystemDrawerboxBottomLanguage further down; all four
    ''' are separate fields.
    ''' </summary>
    Public nameDrawerboxFrontLanguage As String = "Schubkasten vorn"
    Public nameDrawerboxSideLeftLanguage As String = "Schubkasten links"
    Public nameDrawerboxSideRightLanguage As String = "Schubkasten rechts"
    Public nameDrawerboxBackLanguage As String = "Schubkasten RW"
    Public nameDrawerboxBottomLanguage As String = "Schubkasten Boden"
    Public nameDrawerBackLanguage As String = "Zargensystem RW"
    Public nameDrawerBottomLanguage As String = "Zargensystem Boden"
    Public nameRWThickLanguage As String = "Dicke RW"
    Public nameRailLanguage As String = "Traverse"

    ''' <summary>
    ''' The room dimension labels are width, left and right depth and height. For each sloped
    ''' ceiling they then give its length, knee wall and angle, with left before right.
    ''' </summary>
    Public labelRoomWidthLanguage As String = "Raum Breite"
    Public labelRoomDepth1Language As String = "Raum Tiefe links"
    Public labelRoomDepth2Language As String = "Raum Tiefe rechts"
    Public labelRoomHeightLanguage As String = "Raum Höhe"
    Public labelDimSLSXLanguage As String = "Länge der Schräge links"
    Public labelDimSLSZLanguage As String = "Kniestock links"
    Public labelDimSLALanguage As String = "Winkel linke Schräge"
    Public labelDimSRSXLanguage As String = "Länge der Schräge rechts"
    Public labelDimSRSZLanguage As String = "Kniestock rechts"
    Public labelDimSRALanguage As String = "Winkel rechte Schräge"

    ''' <summary>
    ''' labelWallLanguage embeds the wall codes '0=Mitte, 1=Links, 2=Rechts' in a single text.
    ''' SettingsCabinetText_WandHilfe2 to 4 give the same mapping line by line.
    ''' </summary>
    Public labelCabWidthLanguage As String = "Breite des Schranks"
    Public labelCabHeightLanguage As String = "Höhe des Schranks"
    Public labelCabDepthLanguage As String = "Tiefe des Schranks"
    Public labelWallLanguage As String = "Position (Wand) des Schranks. (0=Mitte, 1=Links, 2=Rechts)"
    ''' <summary>
    ''' These are the angled-end dimensions: depth and width of the left and right slants, followed
    ''' by leg depth, width, length and angle for the shaped ends.
    ''' </summary>
    Public labelCabLeftAngleDistDepthLanguage As String = "Tiefe Schräge links"
    Public labelCabLeftAngleDistWidthLanguage As String = "Breite Schräge links"
    Public labelCabRightAngleDistDepthLanguage As String = "Tiefe Schräge rechts"
    Public labelCabRightAngleDistWidthLanguage As String = "Breite Schräge rechts"
    Public labelCabLeftAngleDistDepthLeftLanguage As String = "Tiefe linker Schenkel"
    Public labelCabLeftAngleDistWidthLeftLanguage As String = "Breite linker Schenkel"
    Public labelCabEndLeftLengthLanguage As String = "Länge linker Schenkel"
    Public labelCabEndLeftAngleLanguage As String = "Winkel linker Schenkel"
    Public labelCabrightAngleDistDepthrightLanguage As String = "Tiefe rechter Schenkel"
    Public labelCabrightAngleDistWidthrightLanguage As String = "Breite rechter Schenkel"
    Public labelCabEndrightLengthLanguage As String = "Länge rechter Schenkel"
    Public labelCabEndrightAngleLanguage As String = "Winkel rechter Schenkel"

    ''' <summary>
    ''' The area labels use z for top and bottom distances and y for front and back distances.
    ''' labelCabPosYLanguage and labelCabPosZLanguage further down follow the same pairing, with
    ''' 'Abstand hinten' for Y and 'Abstand unten' for Z.
    ''' </summary>
    Public labelAreaHeightLanguage As String = "Höhe Bereich"
    Public labelAreaWidthLanguage As String = "Breite Bereich"
    Public labelAreaZDiffTopLanguage As String = "z-Abstand oben"
    Public labelAreaZDiffBottomLanguage As String = "z-Abstand unten"
    Public labelAreaYDiffFrontLanguage As String = "y-Abstand vorne"
    Public labelAreaYDiffBackLanguage As String = "y-Abstand hinten"
    Public labelAreaYDiffTopFrontLanguage As String = "y-Abstand vorne oben"
    ''' <summary>
    ''' Each overlap label names the part in parentheses: intermediate shelf, divider, top board,
    ''' bottom board or side. The divider label speaks of a set-back from the carcass; the others
    ''' speak of an overlap in front of it.
    ''' </summary>
    Public labelHorizontalYDiffTopFrontLanguage As String = "Überstand vor Korpus (Zwischenboden)"
    Public labelVerticalYDiffTopFrontLanguage As String = "Rücksprung zum Korpus (Mittelseite)"
    Public labelOverlapTopFrontLanguage As String = "Überstand vor Korpus (Boden oben)"
    Public labelOverlapBottomFrontLanguage As String = "Überstand vor Korpus (Boden unten)"
    Public labelOverlapSideFrontLanguage As String = "Überstand vor Korpus (Seite)"

    ''' <summary>
    ''' These are the left and right overlaps of the top and bottom boards. Later labels such as
    ''' labelOverlapTopBackLanguage add the back overlaps for the same parts.
    ''' </summary>
    Public labelOverlapTopLeftLanguage As String = "Überstand links (Boden oben)"
    Public labelOverlapTopRightLanguage As String = "Überstand rechts (Boden oben)"
    Public labelOverlapBottomLeftLanguage As String = "Überstand links (Boden unten)"
    Public labelOverlapBottomRightLanguage As String = "Überstand rechts (Boden unten)"
    ''' <summary>
    ''' These are the set-back labels for dividers and interior fittings.
    ''' SettingsAreaText_RuecksprungTeil and RuecksprungInnen hold the matching settings texts in
    ''' separate fields.
    ''' </summary>
    Public labelAreaOffsetPartsLanguage As String = "Rücksprung Teiler"
    Public labelAreaOffsetInteriorLanguage As String = "Rücksprung Inneneinrichtung"
    Public labelAreaOffsetbackLanguage As String = "Tiefe des Bereichs"


    ''' <summary>
    ''' The front labels cover the overlaps on four sides and the front height.
    ''' SettingsFrontText_Height holds the same height text separately.
    ''' </summary>
    Public labelFrontOverlapTopLanguage As String = "Überstand Front oben"
    Public labelFrontOverlapBottomLanguage As String = "Überstand Front unten"
    Public labelFrontOverlapLeftLanguage As String = "Überstand Front links"
    Public labelFrontOverlapRightLanguage As String = "Überstand Front rechts"
    Public labelFrontHeightLanguage As String = "Höhe der Front"

    ''' <summary>
    ''' The tree view captions are the connected-parts node and the six directions, top through
    ''' back.
    ''' </summary>
    Public treeviewConnectedPartsLanguage As String = "Verbundene Teile"
    Public treeviewTopLanguage As String = "Oben"
    Public treeviewBottomLanguage As String = "Unten"
    Public treeviewLeftLanguage As String = "Links"
    Public treeviewRightLanguage As String = "Rechts"
    Public treeviewFrontLanguage As String = "Vorne"
    Public treeviewBackLanguage As String = "Hinten"

    ''' <summary>
    ''' partListHeaderCabinetIDLanguage holds the same 'Schrank ID' text for the part list as a
    ''' separate field.
    ''' </summary>
    Public HeaderTextSchrankLanguage As String = "Schrank ID"

    Public HeaderTextTeilIDLanguage As String = "Teil ID"
    Public HeaderTextTeilNameLanguage As String = "Teil Name"
    Public HeaderTextTeilLaengeLanguage As String = "Teil Länge"
    Public HeaderTextTeilBreiteLanguage As String = "Teil Breite"
    Public HeaderTextTeilDickeLanguage As String = "Teil Dicke"

    ''' <summary>
    ''' The front height help line sets its bound as '&lt;= 10' for a ratio and '&gt; 10' for
    ''' millimetres. So exactly 10 is described as a ratio here, but as millimetres in the area
    ''' width and height help lines. A translation must keep each bound as written.
    ''' </summary>
    Public SettingsFrontText_Height As String = "Höhe der Front"
    Public SettingsFrontText_HeightHilfe1 As String = "Höhe der Front. <= 10 Verhältniswert, > 10 Millimeter"
    ''' <summary>
    ''' All four front-overlap help lines state millimetres as the unit.
    ''' </summary>
    Public SettingsFrontText_UeberstandOben As String = "Überstand oben"
    Public SettingsFrontText_UeberstandObenHilfe1 As String = "Überstand oben in Millimeter"
    Public SettingsFrontText_UeberstandUnten As String = "Überstand unten"
    Public SettingsFrontText_UeberstandUntenHilfe1 As String = "Überstand unten in Millimeter"
    Public SettingsFrontText_UeberstandLinks As String = "Überstand links"
    Public SettingsFrontText_UeberstandLinksHilfe1 As String = "Überstand links in Millimeter"
    Public SettingsFrontText_UeberstandRechts As String = "Überstand rechts"
    Public SettingsFrontText_UeberstandRechtsHilfe1 As String = "Überstand rechts in Millimeter"
    ''' <summary>
    ''' The two option lines for this label are SettingsFrontText_InOnlayHilfe0 for code 1 and
    ''' Hilfe1 for code 2, so here the suffix is one less than the code. In the area front-type
    ''' list, by contrast, Hilfe2 holds code 1.
    ''' </summary>
    Public SettingsFrontText_InOnlay As String = "Ein- aufschlagende Front"
    Public SettingsFrontText_InOnlayHilfe0 As String = "1 - Aufschlagend"
    Public SettingsFrontText_InOnlayHilfe1 As String = "2 - Einschlagend"
    ''' <summary>
    ''' In the handle type list, SettingsFrontText_HandleHilfe0 to 4, the suffix equals the code.
    ''' For example, Hilfe3 holds '3 - Horizontal'.
    ''' </summary>
    Public SettingsFrontText_Handle As String = "Grifftyp"
    Public SettingsFrontText_HandleHilfe0 As String = "0 - Kein Griff"
    Public SettingsFrontText_HandleHilfe1 As String = "1 - Knopf"
    Public SettingsFrontText_HandleHilfe2 As String = "2 - Vertikal"
    Public SettingsFrontText_HandleHilfe3 As String = "3 - Horizontal"
    Public SettingsFrontText_HandleHilfe4 As String = "4 - Profil"
    ''' <summary>
    ''' Per their help lines, the handle hole spacing and both handle distances are in millimetres.
    ''' The horizontal distance is measured to the side of the front, and the vertical one to its
    ''' top or bottom.
    ''' </summary>
    Public SettingsFrontText_HandleSize As String = "Bohrabstand Griff"
    Public SettingsFrontText_HandleSizeHilfe1 As String = "Bohrabstand Griff in Millimeter"
    Public SettingsFrontText_HandleDistHorizontal As String = "Abstand Griff Horizontal"
    Public SettingsFrontText_HandleDistHorizontalHilfe1 As String = "Abstand Griff zur Seite der Front in Millimeter"
    Public SettingsFrontText_HandleDistVertical As String = "Abstand Griff Vertikal"
    Public SettingsFrontText_HandleDistVerticalHilfe1 As String = "Abstand Griff oben/unten zur Front in Millimeter"

    'Form
    Public MetroTabItem7_Raum As String = "Raum"
    ''' <summary>
    ''' The room tab and the room button share the caption 'Raum' in separate fields.
    ''' </summary>
    Public ButtonItem137_Raum As String = "Raum"

    ''' <summary>
    ''' All three room-size boxes end in _Breite, but they hold width, height and depth in that
    ''' order. Pick them by their numbers 39, 40 and 41.
    ''' </summary>
    Public TextboxItem39_Breite As String = "Breite"
    Public TextboxItem40_Breite As String = "Höhe"
    Public TextboxItem41_Breite As String = "Tiefe"
    ''' <summary>
    ''' These checkboxes hide the ceiling, the floor, and the left, middle and right walls.
    ''' </summary>
    Public CheckboxItem10_DeckeAusblenden As String = "Decke ausblenden"
    Public CheckboxItem11_FussbodenAusblenden As String = "Fussboden ausblenden"
    Public CheckboxItem12_WandLinksAusblenden As String = "Wand links ausblenden"
    Public CheckboxItem13_WandMitteAusblenden As String = "Wand mitte ausblenden"
    Public CheckboxItem14_WandRechtsAusblenden As String = "Wand rechts ausblenden"

    ''' <summary>
    ''' The window inputs are a caption, then width, height, distance from the left and distance
    ''' from the bottom.
    ''' </summary>
    Public ButtonItem181_Fenster As String = "Fenster"

    Public TextboxItem44_Breite As String = "Breite"
    Public TextboxItem48_Hoehe As String = "Höhe"
    Public TextboxItem43_AbstandLinks As String = "Abstand links"
    Public TextboxItem45_AbstandUnten As String = "Abstand unten"

    ''' <summary>
    ''' ButtonItem140_Fenster holds the door caption 'Tür'; the window caption is
    ''' ButtonItem181_Fenster. The door inputs that follow are width, height and distance from the
    ''' left. Unlike the window, the door has no distance-from-bottom label.
    ''' </summary>
    Public ButtonItem140_Fenster As String = "Tür"


    Public TextboxItem42_Breite As String = "Breite"
    Public TextboxItem46_Hoehe As String = "Höhe"
    Public TextboxItem47_AbstandLinks As String = "Abstand links"


    ''' <summary>
    ''' For the wall projection, two fields hold the caption 'Mauervorsprung'. They are followed by
    ''' width, height, depth and the distances from the left and from the bottom.
    ''' </summary>
    Public ButtonItem191_Mauervorsprung As String = "Mauervorsprung"
    Public ButtonItem192_Mauervorsprung As String = "Mauervorsprung"
    Public TextboxItem49_Breite As String = "Breite"
    Public TextboxItem51_Hoehe As String = "Höhe"
    Public TextboxItem53_Tiefe As String = "Tiefe"
    Public TextboxItem54_AbstandLinks As String = "Abstand links"
    Public TextboxItem55_AbstandUnten As String = "Abstand unten"

    Public CheckboxItem15_Verblenden As String = "Verblenden"

    Public ButtonItem237_Poster As String = "Poster"
    Public ButtonItem139_Hilfe As String = "Hilfe"

    ''' <summary>
    ''' SettingsCabinetText_EdgeAutomatics and SettingsCabinetText_OffsetParts near the end hold the
    ''' longer settings texts that mention edge automatics.
    ''' </summary>
    Public CheckboxItem1_Kantenautomatik As String = "Kantenautomatik"


    ''' <summary>
    ''' The rail captions are the rail button, front and back, then for each rail: horizontal,
    ''' vertical or remove. The numbered lists in SettingsAreaText_TraverseVornHilfe and
    ''' TraverseHintenHilfe give 1 liegend and 2 stehend, with 0 for no rail.
    ''' </summary>
    Public ButtonItem103_Traverse As String = "Traverse"
    Public ButtonItem134_Vorn As String = "Vorn"
    Public ButtonItem136_Hinten As String = "Hinten"
    Public CheckboxItem4_TraverseVornHorizontal As String = "Traverse vorne horizontal"
    Public CheckboxItem5_TraverseVornVertikal As String = "Traverse vorne vertikal"
    Public CheckboxItem6_TraverseVornEntfernen As String = "Traverse vorne entfernen"
    Public CheckboxItem7_TraverseHintenHorizontal As String = "Traverse hinten horizontal"
    Public CheckboxItem8_TraverseHintenVertikal As String = "Traverse hinten vertikal"
    Public CheckboxItem9_TraverseHintenEntfernen As String = "Traverse hinten entfernen"

    ''' <summary>
    ''' Two width boxes share the same text. They are followed by checkboxes that run the top board
    ''' or the bottom board to the back panel.
    ''' </summary>
    Public TextboxItem37_Breite As String = "Breite"
    Public TextboxItem38_Breite As String = "Breite"
    Public CheckboxItem2_BodenObenAnRW As String = "Boden oben an Rückwand"
    Public CheckboxItem3_BodenUntenAnRW As String = "Boden unten an Rückwand"

    ''' <summary>
    ''' The numbered option lists share a common layout: Hilfe0 holds the heading and Hilfe2 onward
    ''' hold the choices, with no Hilfe1. Here the suffix is the code plus 2, so
    ''' SettingsAreaText_BodenObenHilfe4 holds '2 - Traverse'. The digit and dash at the start of
    ''' each choice are part of the text and must survive translation.
    ''' </summary>
    Public SettingsAreaText_BodenObenHilfe0 As String = "Boden oben"
    Public SettingsAreaText_BodenObenHilfe2 As String = "0 - Kein Boden oben"
    Public SettingsAreaText_BodenObenHilfe3 As String = "1 - Boden oben"
    Public SettingsAreaText_BodenObenHilfe4 As String = "2 - Traverse"

    ''' <summary>
    ''' The front rail choices are 0 none, 1 lying and 2 standing, at suffixes 2 to 4.
    ''' </summary>
    Public SettingsAreaText_TraverseVornHilfe0 As String = "Ausrichtung der Traverse vorn"
    Public SettingsAreaText_TraverseVornHilfe2 As String = "0 - keine Traverse"
    Public SettingsAreaText_TraverseVornHilfe3 As String = "1 - liegend"
    Public SettingsAreaText_TraverseVornHilfe4 As String = "2 - stehend"
    Public SettingsAreaText_TraverseVornHilfe5 As String = ""

    ''' <summary>
    ''' The back rail list has the same three codes and the same suffix layout as the front rail
    ''' list.
    ''' </summary>
    Public SettingsAreaText_TraverseHintenHilfe0 As String = "Ausrichtung der Traverse hinten"
    Public SettingsAreaText_TraverseHintenHilfe2 As String = "0 - keine Traverse"
    Public SettingsAreaText_TraverseHintenHilfe3 As String = "1 - liegend"
    Public SettingsAreaText_TraverseHintenHilfe4 As String = "2 - stehend"

    ''' <summary>
    ''' The front type list has only codes 1 and 2, at suffixes 2 and 3, so the suffix is the code
    ''' plus 1 here.
    ''' </summary>
    Public SettingsAreaText_FronttypHilfe0 As String = "Fronttyp"
    Public SettingsAreaText_FronttypHilfe2 As String = "1 - aufschlagend"
    Public SettingsAreaText_FronttypHilfe3 As String = "2 - einschlagend"

    ''' <summary>
    ''' The wall list holds codes 0 to 2 at suffixes 2 to 4. For example,
    ''' SettingsCabinetText_WandHilfe3 holds '1 - Links'.
    ''' </summary>
    Public SettingsCabinetText_WandHilfe0 As String = "Wand an der Schrank steht"
    Public SettingsCabinetText_WandHilfe2 As String = "0 - Mitte"
    Public SettingsCabinetText_WandHilfe3 As String = "1 - Links"
    Public SettingsCabinetText_WandHilfe4 As String = "2 - Rechts"

    ''' <summary>
    ''' The corner construction list holds codes 1 to 3 at suffixes 2 to 4, so here the suffix is
    ''' the code plus 1 rather than plus 2.
    ''' </summary>
    Public SettingsCabinetText_KonstruktionEckHilfe0 As String = "Konstruktionsdetail an den Ecken des Schranks"
    Public SettingsCabinetText_KonstruktionEckHilfe2 As String = "1 - Seite durch"
    Public SettingsCabinetText_KonstruktionEckHilfe3 As String = "2 - Boden durch"
    Public SettingsCabinetText_KonstruktionEckHilfe4 As String = "3 - Gehrung"

    ''' <summary>
    ''' The plinth type list holds codes 0 to 4 at suffixes 2 to 6. For example,
    ''' SettingsCabinetText_SockelHilfe6 holds '4 - Platte'.
    ''' </summary>
    Public SettingsCabinetText_SockelHilfe0 As String = "Art des Sockels unter dem Schrank"
    Public SettingsCabinetText_SockelHilfe2 As String = "0 - kein Sockel"
    Public SettingsCabinetText_SockelHilfe3 As String = "1 - zwischen den Seiten"
    Public SettingsCabinetText_SockelHilfe4 As String = "2 - unter dem Schrank"
    Public SettingsCabinetText_SockelHilfe5 As String = "3 - Rahmen"
    Public SettingsCabinetText_SockelHilfe6 As String = "4 - Platte"

    ''' <summary>
    ''' The end-of-row shape list uses codes 1, 5 and 6, which are not consecutive, at suffixes 2, 3
    ''' and 4. A code therefore cannot be derived from the suffix by a fixed offset.
    ''' </summary>
    Public SettingsEndOfCabinetText_FormHilfe0 As String = "Form am Ende der Schrankreihe"
    Public SettingsEndOfCabinetText_FormHilfe2 As String = "1 - Gerade"
    Public SettingsEndOfCabinetText_FormHilfe3 As String = "5 - L-Form"
    Public SettingsEndOfCabinetText_FormHilfe4 As String = "6 - Diagonal"

    ''' <summary>
    ''' The divider-to-board construction lists for top and bottom hold codes 1 to 3 at suffixes 2
    ''' to 4. The bottom list's names use a lowercase 'hilfe'. Visual Basic ignores identifier case,
    ''' so source code reaches them either way, but a reflection lookup by name is case-sensitive by
    ''' default and needs the exact casing.
    ''' </summary>
    Public SettingsVerticalText_KonstruktionObenHilfe0 As String = "Detail zwischen Mittelseite und Boden oben"
    Public SettingsVerticalText_KonstruktionObenHilfe2 As String = "1 - Mittelseite durchgehen"
    Public SettingsVerticalText_KonstruktionObenHilfe3 As String = "2 - Boden oben durchgehend"
    Public SettingsVerticalText_KonstruktionObenHilfe4 As String = "3 - Mittelseite durch Boden oben und Blende oben"
    Public SettingsVerticalText_KonstruktionUntenhilfe0 As String = "Detail zwischen Mittelseite und Boden unten"
    Public SettingsVerticalText_KonstruktionUntenhilfe2 As String = "1 - Mittelseite durchgehend"
    Public SettingsVerticalText_KonstruktionUntenhilfe3 As String = "2 - Boden unten durchgehend"
    Public SettingsVerticalText_KonstruktionUntenhilfe4 As String = "3 - Mittelseite durch Boden unten und Sockel"

    ''' <summary>
    ''' These are more part names: the inner sides, profile, handle, drawer box and interior drawer
    ''' box.
    ''' </summary>
    Public nameSeiteInnenLinksLanguage As String = "Seite Innen Links"
    Public nameSeiteInnenRechtsLanguage As String = "Seite Innen Rechts"
    Public nameProfileLanguage As String = "Profil"
    Public nameHandleLanguage As String = "Griff"
    Public nameDrawerBoxLanguage As String = "Schubkasten"
    Public nameInteriorDrawerBoxLanguage As String = "Innenschubkasten"

    ''' <summary>
    ''' The system drawer part names run from front to bottom, in the same order as the wooden
    ''' drawer-box names.
    ''' </summary>
    Public nameSystemDrawerboxFrontLanguage As String = "Zargensystem vorn"
    Public nameSystemDrawerboxSideLeftLanguage As String = "Zargensystem links"
    Public nameSystemDrawerboxSideRightLanguage As String = "Zargensystem rechts"
    Public nameSystemDrawerboxBackLanguage As String = "Zargensystem RW"
    Public nameSystemDrawerboxBottomLanguage As String = "Zargensystem Boden"

    ''' <summary>
    ''' The room element names are English words within this German set: ceiling, wall, window, door
    ''' and floor.
    ''' </summary>
    Public nameCeilingLanguage As String = "Ceiling"
    Public nameWallLanguage As String = "Wall"
    Public nameWindowLanguage As String = "Window"
    Public nameDoorLanguage As String = "Door"
    Public nameFloorLanguage As String = "Floor"
    ''' <summary>
    ''' In the cabinet position labels, X is 'Abstand links', Y is 'Abstand hinten' and Z is
    ''' 'Abstand unten', followed by the rotation angle.
    ''' </summary>
    Public labelCabPosXLanguage As String = "Abstand links"
    Public labelCabPosYLanguage As String = "Abstand hinten"
    Public labelCabPosZLanguage As String = "Abstand unten"
    Public labelCabPosAngleLanguage As String = "Drehwinkel"
    ''' <summary>
    ''' The room element labels give size as width, depth and height, and position as distances from
    ''' the left and from the bottom.
    ''' </summary>
    Public labelRoomElementWidthLanguage As String = "Breite"
    Public labelRoomElementdepthLanguage As String = "Tiefe"
    Public labelRoomElementheightLanguage As String = "Höhe"
    Public labelRoomElementdistleftLanguage As String = "Abstand links"
    Public labelRoomElementdistbottomLanguage As String = "Abstand unten"
    ''' <summary>
    ''' These names cover the cover-up, the sliding-door parts, the trims, the plinth panel and the
    ''' visible sides. nameSlidingDoorFillingLanguage and nameFillingLanguage hold the same word
    ''' 'Füllung' separately.
    ''' </summary>
    Public nameCoverUpLanguage As String = "Verblendung"
    Public nameSlidingDoorLanguage As String = "Schiebetür"
    Public nameSlidingDoorFrameLanguage As String = "Alurahmen"
    Public nameSlidingDoorFillingLanguage As String = "Füllung"
    Public nameFrontBlendeLanguage As String = "Frontblende"
    Public nameBlendeLinksLanguage As String = "Blende links"
    Public nameBlendeRechtsLanguage As String = "Blende rechts"
    Public nameBlendeUntenLanguage As String = "Blende unten"
    Public nameSockelplatteLanguage As String = "Sockelplatte"
    Public nameSichtseiteLinksLanguage As String = "Sichtseite links"
    Public nameSichtseiteRechtsLanguage As String = "Sichtseite rechts"
    ''' <summary>
    ''' nameSichtRückwandLanguage and nameSichtRueckwandLanguage are two distinct fields with equal
    ''' values; one identifier contains ü, which Visual Basic accepts. Assigning one leaves the
    ''' other unchanged.
    ''' </summary>
    Public nameSichtRückwandLanguage As String = "Sichtrückwand"
    Public nameSichtRueckwandLanguage As String = "Sichtrückwand"
    Public nameAbstandhalterLanguage As String = "Abstandhalter"
    Public nameKlappeLanguage As String = "Klappe"
    ''' <summary>
    ''' The appliance names are oven, microwave, dishwasher, fridge, hob and sink; frame and
    ''' extractor follow.
    ''' </summary>
    Public nameOfenLanguage As String = "Ofen"
    Public nameMikrowelleLanguage As String = "Mikrowelle"
    Public nameSpuehlmaschineLanguage As String = "Spülmaschine"
    Public nameKuehlschrankLanguage As String = "Kühlschrank"
    Public nameHerdLanguage As String = "Herd"
    Public nameSpueleLanguage As String = "Spüle"
    Public nameFrameLanguage As String = "Rahmen"
    Public nameDunstabzugLanguage As String = "Dunstabzug"
    ''' <summary>
    ''' These labels cover the side and board overlaps to the front and back. Each one names its
    ''' part in parentheses.
    ''' </summary>
    Public labelOverlapLeftSideFrontLanguage As String = "Überstand vor Korpus (Seite links)"
    Public labelOverlapLeftSideBackLanguage As String = "Überstand hinten (Seite links)"
    Public labelOverlapRightSideFrontLanguage As String = "Überstand vor Korpus (Seite rechts)"
    Public labelOverlapRightSideBackLanguage As String = "Überstand hinten (Seite rechts)"
    Public labelOverlapTopBackLanguage As String = "Überstand hinten (Boden oben)"
    Public labelOverlapBottomBackLanguage As String = "Überstand hinten (Boden unten)"
    ''' <summary>
    ''' Per its help line, the end-of-row side distance is measured from the end of the cabinet.
    ''' </summary>
    Public SettingsEndOfCabinetText_DistSeite As String = "Abstand der Seite"
    Public SettingsEndOfCabinetText_DistSeiteHilfe1 As String = "Abstand der Seite zum Schrankende"
    ''' <summary>
    ''' The remove-back-panel list is 0 draw and 1 remove, at suffixes 2 and 3.
    ''' </summary>
    Public SettingsAreaText_RWweg As String = "Rückwand entfernen"
    Public SettingsAreaText_RWwegHilfe0 As String = "Rückwand in Bereich entfernen"
    Public SettingsAreaText_RWwegHilfe2 As String = "0 - Rückwand zeichnen"
    Public SettingsAreaText_RWwegHilfe3 As String = "1 - Rückwand entfernen"
    ''' <summary>
    ''' The hinge distances from the bottom and top edges of the front, and the maximum spacing, are
    ''' all in millimetres. The added-hinge pair labels a door width from which a further hinge is
    ''' used.
    ''' </summary>
    Public SettingsFrontText_HingeDistBottom As String = "Abstand Topfband unten"
    Public SettingsFrontText_HingeDistBottomHilfe1 As String = "Abstand Topfband zu Unterkante der Front in Millimeter"
    Public SettingsFrontText_HingeDistTop As String = "Abstand Topfband oben"
    Public SettingsFrontText_HingeDistTopHilfe1 As String = "Abstand Topfband zu Oberkante der Front in Millimeter"
    Public SettingsFrontText_HingeMaxDist As String = "Max. Abstand Topfbänder"
    Public SettingsFrontText_HingeMaxDistHilfe1 As String = "Maximaler Abstand zwischen den Topfbändern in Millimeter"
    Public SettingsFrontText_HingeAddedWidth As String = "Zusätzliches Topfbander ab Breite..."
    Public SettingsFrontText_HingeAddedWidthHilfe1 As String = "Zusätzliches Topfbander ab der Türbreite von min. Millimeter"
    ''' <summary>
    ''' In the wooden drawer construction list, Hilfe1 holds code 0 and Hilfe4 holds code 3, so the
    ''' suffix is the code plus 1. Code 4 is added far below as
    ''' SettingsFrontText_DrawerWoodTypeHilfe5.
    ''' </summary>
    Public SettingsFrontText_DrawerWoodType As String = "Typ des Holzschubkastens"
    Public SettingsFrontText_DrawerWoodTypeHilfe0 As String = "Holzschubasten Bauweise"
    Public SettingsFrontText_DrawerWoodTypeHilfe1 As String = "0 - Nur Maße (für Lieferanten)"
    Public SettingsFrontText_DrawerWoodTypeHilfe2 As String = "1 - Front zwischen Seiten"
    Public SettingsFrontText_DrawerWoodTypeHilfe3 As String = "2 - Front zwischen Seiten, Boden unter Front und RW"
    Public SettingsFrontText_DrawerWoodTypeHilfe4 As String = "3 - Front vor den Seiten"
    ''' <summary>
    ''' The gap labels are followed by their help lines. They cover each front edge, the gap between
    ''' fronts, and the gap between fronts at a double divider.
    ''' </summary>
    Public SettingsFrontText_GapBottom As String = "Luft unten"
    Public SettingsFrontText_GapTop As String = "Luft oben"
    Public SettingsFrontText_GapLeft As String = "Luft links"
    Public SettingsFrontText_GapRight As String = "Luft rechts"
    Public SettingsFrontText_GapInside As String = "Luft innen"
    Public SettingsFrontText_GapInside2MS As String = "Luft innen 2 MS"
    Public SettingsFrontText_GapBottomHilfe1 As String = "Spaltmaß an Front unten"
    Public SettingsFrontText_GapTopHilfe1 As String = "Spaltmaß an Front oben"
    Public SettingsFrontText_GapLeftHilfe1 As String = "Spaltmaß an Front links"
    Public SettingsFrontText_GapRightHilfe1 As String = "Spaltmaß an Front rechts"
    Public SettingsFrontText_GapInsideHilfe1 As String = "Spaltmaß an Front zwischen Fronten"
    Public SettingsFrontText_GapInside2MSHilfe1 As String = "Spaltmaß an Front zwischen Fronten an doppelter Mittelseite"
    ''' <summary>
    ''' These labels cover the handle height limit and the drawer-front width from which a second
    ''' handle is used.
    ''' </summary>
    Public SettingsFrontText_HandleMaxPosZ As String = "Maximale Z-Position"
    Public SettingsFrontText_HandleMaxPosZHilfe1 As String = "Maximale Position (Höhe) des Griffs"
    Public SettingsFrontText_HandleMaxWidthDrawer As String = "Zweiter Griff ab"
    Public SettingsFrontText_HandleMaxWidthDrawerHilfe1 As String = "Breite des Doppels ab der ein zweiter Griff verwendet wird"
    ''' <summary>
    ''' The hole-row settings give distances from the bottom, top, front and back, then hole depth
    ''' and diameter, the depth from which a further row is added, and the position of a third row.
    ''' </summary>
    Public SettingsCabinetText_RoHDistBottom As String = "Abstand unten"
    Public SettingsCabinetText_RoHDistBottomHilfe1 As String = "Abstand der Lochreihe von unten"
    Public SettingsCabinetText_RoHDistTop As String = "Abstand oben"
    Public SettingsCabinetText_RoHDistTopHilfe1 As String = "Abstand der Lochreihe von oben"
    Public SettingsCabinetText_RoHDistFront As String = "Abstand vorn"
    Public SettingsCabinetText_RoHDistFrontHilfe1 As String = "Abstand der Lochreihe von vorn"
    Public SettingsCabinetText_RoHDistBack As String = "Abstand hinten"
    Public SettingsCabinetText_RoHDistBackHilfe1 As String = "Abstand der Lochreihe von hinten"
    Public SettingsCabinetText_RoHDepth As String = "Tiefe"
    Public SettingsCabinetText_RoHDepthHilfe1 As String = "Tiefe der Bohrungen in Lochreihe"
    Public SettingsCabinetText_RoHDiameter As String = "Durchmesser"
    Public SettingsCabinetText_RoHDiameterHilfe1 As String = "Durchmesser der Bohrungen ín Lochreihe"
    Public SettingsCabinetText_RoHMaxDepth As String = "Weitere Lochreihe ab"
    Public SettingsCabinetText_RoHMaxDepthHilfe1 As String = "Weitere Lochreihe ab einer Tiefe von (mm)"
    Public SettingsCabinetText_RoHPosRow3 As String = "Position der 3. Lochreihe"
    Public SettingsCabinetText_RoHPosRow3Hilfe1 As String = "Position der 3. Lochreihe in der Seite."

    ''' <summary>
    ''' These are the overlap labels for a single part, one for each of six sides.
    ''' </summary>
    Public labelOverlapPartFrontLanguage As String = "Überstand vor Korpus"
    Public labelOverlapPartBackLanguage As String = "Überstand hinten"
    Public labelOverlapPartLeftLanguage As String = "Überstand links"
    Public labelOverlapPartRightLanguage As String = "Überstand rechts"
    Public labelOverlapPartTopLanguage As String = "Überstand oben"
    Public labelOverlapPartBottomLanguage As String = "Überstand unten"

    ''' <summary>
    ''' The part-list column headings start here. Fields are read by name, so the order of
    ''' declaration here sets nothing at run time.
    ''' </summary>
    Public partListHeaderCabinetIDLanguage As String = "Schrank ID"
    Public partListHeaderPartNameLanguage As String = "Name Teil"
    Public partListHeaderFinalLengthLanguage As String = "Fertiglänge"
    Public partListHeaderFinalWidthLanguage As String = "Fertigbreite"
    Public partListHeaderFinalThicknessLanguage As String = "Dicke"
    Public partListHeaderMaterialNameLanguage As String = "Material"
    ''' <summary>
    ''' The edge headings come in threes per side (edge, edge thickness, edge info) for front,
    ''' right, back and left, in that order. The material code list, materialKanteVorn to
    ''' materialKanteLinks, uses the same side order with codes 3 to 6.
    ''' </summary>
    Public partListHeaderEdgeFrontNameLanguage As String = "Kante vorne"
    Public partListHeaderEdgeThicknessFrontNameLanguage As String = "Kantendicke vorne"
    Public partListHeaderEdgeInfoFrontNameLanguage As String = "Kanteninfo vorne"
    Public partListHeaderEdgeRightNameLanguage As String = "Kante rechts"
    Public partListHeaderEdgeThicknessRightNameLanguage As String = "Kantendicke rechts"
    Public partListHeaderEdgeInfoRightNameLanguage As String = "Kanteninfo rechts"
    Public partListHeaderEdgeBackNameLanguage As String = "Kante hinten"
    Public partListHeaderEdgeThicknessBackNameLanguage As String = "Kantendicke hinten"
    Public partListHeaderEdgeInfoBackNameLanguage As String = "Kanteninfo hinten"
    Public partListHeaderEdgeLeftNameLanguage As String = "Kante links"
    Public partListHeaderEdgeThicknessLeftNameLanguage As String = "Kantendicke links"
    Public partListHeaderEdgeInfoLeftNameLanguage As String = "Kanteninfo links"
    ''' <summary>
    ''' The veneer and surface headings list outside before inside. Thickness headings for the same
    ''' four come later, inside before outside.
    ''' </summary>
    Public partListHeaderVeneerOutsideNameLanguage As String = "Furnier aussen"
    Public partListHeaderVeneerInsideNameLanguage As String = "Furnier innen"
    Public partListHeaderSurfaceOutsideNameLanguage As String = "Oberfläche aussen"
    Public partListHeaderSurfaceInsideNameLanguage As String = "Oberfläche innen"
    Public partListHeaderPriceMaterialLanguage As String = "Preis Material"
    Public partListHeaderPricePartlLanguage As String = "Preis Teil"
    ''' <summary>
    ''' The angle headings keep the front, right, back, left order of the edge headings. The X, Y
    ''' and Z length headings follow.
    ''' </summary>
    Public partListHeaderAngleFrontLanguage As String = "Winkel vorne"
    Public partListHeaderAngleRightLanguage As String = "Winkel rechts"
    Public partListHeaderAngleBackLanguage As String = "Winkel hinten"
    Public partListHeaderAngleLeftLanguage As String = "Winkel links"
    Public partListHeaderLengthXLanguage As String = "Länge X"
    Public partListHeaderLengthYLanguage As String = "Länge Y"
    Public partListHeaderLengthZLanguage As String = "Länge Z"
    Public partListHeaderAmountLanguage As String = "Anzahl"
    ''' <summary>
    ''' There are three CNC headings. Variants 'ohne Pfad' and 'nur Pfad' for the same three exist
    ''' as partListHeaderCNC1NoPathLanguage and partListHeaderCNC1PathOnlyLanguage, with their 2 and
    ''' 3 counterparts.
    ''' </summary>
    Public partListHeaderCNC1Language As String = "CNC1"
    Public partListHeaderCNC2Language As String = "CNC2"
    Public partListHeaderCNC3Language As String = "CNC3"
    Public partListHeaderNameAreaLanguage As String = "Name Bereich"
    Public partListHeaderPartIDLanguage As String = "Teil ID"
    ''' <summary>
    ''' Several headings carry their unit inside the text: circumference and edge circumference in
    ''' metres, groove in metres, area in square metres, volume in cubic metres. A translation must
    ''' keep these units.
    ''' </summary>
    Public partListHeaderCircumferenceLanguage As String = "Umfang (m)"
    Public partListHeaderWeightLanguage As String = "Gewicht"
    Public partListHeaderCircumferenceEdgesLanguage As String = "Umfang Kanten (m)"
    Public partListHeaderNoOfHolesLanguage As String = "Anzahl Löcher"
    Public partListHeaderNoOfHolesRowOfHolesLanguage As String = "Anzahl Löcher in Lochreihe"
    Public partListHeaderGrooveLanguage As String = "Nut (m)"
    Public partListHeaderClamexLanguage As String = "Clamexbearbeitungen"
    Public partListHeaderSurfaceLanguage As String = "Fläche (m2)"
    Public partListHeaderVolumeLanguage As String = "Volumen (m3)"
    ''' <summary>
    ''' The cutting length and width headings sit beside the finished length and width headings.
    ''' Together they give two size pairs for the same part.
    ''' </summary>
    Public partListHeaderCuttingLengthLanguage As String = "Zuschnittlänge"
    Public partListHeaderCuttingWidthLanguage As String = "Zuschnittbreite"
    Public partListHeaderIDAreaLanguage As String = "ID Bereich"

    ''' <summary>
    ''' partListHeaderPreisRuestzeitNutLanguage and partListHeaderPreisRuestzeitKanteLanguage
    ''' further down hold the same setup-time texts as these headings, in separate fields.
    ''' </summary>
    Public partListHeaderDoubleSidedLanguage As String = "Beidseitige Bearbeitungen"
    Public partListHeaderSetupGrooveLanguage As String = "Rüstzeit Nut"

    Public partListHeaderSetupEdgeLanguage As String = "Rüstzeit Kante"
    Public partListHeaderAngularCutLanguage As String = "Schräger Schnitt"
    Public partListHeaderCabinetNameLanguage As String = "Schrank Name"

    ''' <summary>
    ''' 'Einheit' and 'Fertigteil' are two more part-list headings.
    ''' </summary>
    Public partListHeaderUnitLanguage As String = "Einheit"
    Public partListHeaderReadymadePartLanguage As String = "Fertigteil"

    ''' <summary>
    ''' The support request text is split over five fields, one per line. The last three each name
    ''' one file together with its extension, and the extensions must stay as written in any
    ''' language.
    ''' </summary>
    Public MessageSupport1Language As String = "Damit wir Ihre Anfrage so gut wie möglich bearbeiten können,"
    Public MessageSupport2Language As String = "schicken Sie uns bitte die verwendeten Dateien mit."
    Public MessageSupport3Language As String = "Das Projekt (IhrProjektName.tc3D)"
    Public MessageSupport4Language As String = "Ihr Material (tcMaterial.tcMat)"
    Public MessageSupport5Language As String = "Ihre Beschläge (tcHardware.tcHW)"

    Public MessageErwerbenLanguage As String = "Diese Funktion kann erworben werden!"

    ''' <summary>
    ''' These are the automatic division labels, with the maximum distance and the minimum height
    ''' used for it.
    ''' </summary>
    Public AufteilungAutomatisch As String = "Automatisch aufteilen"
    Public AufteilungMaxAbstand As String = "Max. Abstand"
    Public AufteilungMinHoehe As String = "Min. Höhe"

    ''' <summary>
    ''' The material assignment scopes are all parts of the group, only the selected part, or
    ''' swapping the material set.
    ''' </summary>
    Public MaterialAlleTeileInGruppe As String = "Alle Teile der Gruppe (Korpus/Front)"
    Public MaterialNurSelektiertesTeil As String = "Nur selektiertes Teil"
    Public MaterialMaterialTauschen As String = "Materialset tauschen"

    ''' <summary>
    ''' Two of the help menu captions carry proper names of public services, which stay the same in
    ''' every language. The captions starting with HelpFree are tutorial topics.
    ''' </summary>
    Public HelpLizenz As String = "Lizenzen"
    Public HelpEmail As String = "Supportemail"
    Public HelpFBGroup As String = "Facebook Supportgruppe"
    Public HelpTeamViewer As String = "TeamViewer"
    Public HelpSearch As String = "Stichwort Suchen"
    Public HelpFreeTutorials As String = "Kostenlose Tutorials"
    Public HelpFreeInstallation As String = "Installation"
    Public HelpFreeUsage As String = "Bedienung"
    Public HelpFreeFirstSteps As String = "Erste Schritte"
    Public HelpFreeTabs As String = "Reiter"
    Public HelpManualPDF As String = "Handbuch (pdf)"
    Public HelpImprint As String = "Impressum"

    ''' <summary>
    ''' Each wooden drawer size text has a Hilfe0 help field, unlike most settings, which use
    ''' Hilfe1.
    ''' </summary>
    Public SettingsFrontText_DrawerWoodHeight As String = "Höhe des Holzschubkastens"
    Public SettingsFrontText_DrawerHeightHilfe0 As String = "Holzschubasten Höhe"
    Public SettingsFrontText_DrawerWoodDepth As String = "Tiefe des Holzschubkastens"
    Public SettingsFrontText_DrawerDepthHilfe0 As String = "Holzschubasten Tiefe"
    Public SettingsFrontText_DrawerWoodMaxHeight As String = "Max. Höhe des Holzschubkastens"
    Public SettingsFrontText_DrawerMaxHeightHilfe0 As String = "Holzschubasten Maximale Höhe"
    Public SettingsFrontText_DrawerWoodDistBottom As String = "Abstand Boden unten"
    Public SettingsFrontText_DrawerDistBottomHilfe0 As String = "Abstand Boden zu Unterkante des Schubkastens"

    ''' <summary>
    ''' In the plinth settings, the part flags take 1 for yes and 0 for no, per their help lines.
    ''' For example, 1 in the left-part setting includes that plinth part and 0 leaves it out.
    ''' </summary>
    Public SettingsPlinth_Height As String = "Höhe"
    Public SettingsPlinth_HeightHilfe1 As String = "Sockelhöhe"
    Public SettingsPlinth_DistLeft As String = "Sockel: Abstand links"
    Public SettingsPlinth_DistLeftHilfe1 As String = "Sockel Abstand zur Seite links"
    Public SettingsPlinth_DistRight As String = "Sockel: Abstand rechts"
    Public SettingsPlinth_DistRightHilfe1 As String = "Sockel Abstand zur Seite rechts"
    Public SettingsPlinth_DistFront As String = "Sockel: Abstand vorne"
    Public SettingsPlinth_DistFrontHilfe1 As String = "Sockel Abstand vorne"
    Public SettingsPlinth_DistBack As String = "Sockel: Abstand hinten"
    Public SettingsPlinth_DistBackHilfe1 As String = "Sockel Abstand hinten"
    Public SettingsPlinth_PartLeft As String = "Sockelteil links"
    Public SettingsPlinth_PartLeftHilfe1 As String = "Sockelteil links (1=ja, 0=nein)"
    Public SettingsPlinth_PartRight As String = "Sockelteil rechts"
    Public SettingsPlinth_PartRightHilfe1 As String = "Sockelteil rechts (1=ja, 0=nein)"
    Public SettingsPlinth_PartFront As String = "Sockelteil vorne"
    Public SettingsPlinth_PartFrontHilfe1 As String = "Sockelteil vorne (1=ja, 0=nein)"
    Public SettingsPlinth_PartBack As String = "Sockelteil hinten"
    Public SettingsPlinth_PartBackHilfe1 As String = "Sockelteil hinten (1=ja, 0=nein)"

    ''' <summary>
    ''' The plinth-leg settings are an on/off flag, four distances, and one flag per corner; each
    ''' flag is again 1 for yes and 0 for no.
    ''' </summary>
    Public SettingsPlinthlegs As String = "Sockelfüsse"
    Public SettingsPlinthlegsHilfe1 As String = "Sockelfüsse (1=ja, 0=nein)"
    Public SettingsPlinthleg_DistLeft As String = "Sockelfüsse: Abstand links"
    Public SettingsPlinthleg_DistLeftHilfe1 As String = "Sockelfüsse Abstand zur Seite links"
    Public SettingsPlinthleg_DistRight As String = "Sockelfüsse: Abstand rechts"
    Public SettingsPlinthleg_DistRightHilfe1 As String = "Sockelfüsse Abstand zur Seite rechts"
    Public SettingsPlinthleg_DistFront As String = "Sockelfüsse: Abstand vorne"
    Public SettingsPlinthleg_DistFrontHilfe1 As String = "Sockelfüsse Abstand vorne"
    Public SettingsPlinthleg_DistBack As String = "Sockelfüsse: Abstand hinten"
    Public SettingsPlinthleg_DistBackHilfe1 As String = "Sockelfüsse Abstand hinten"
    Public SettingsPlinthleg_FrontLeft As String = "Sockelfuss vorne links"
    Public SettingsPlinthleg_FrontLeftHilfe1 As String = "Sockelfuss vorne links (1=ja, 0=nein)"
    Public SettingsPlinthleg_FrontRight As String = "Sockelfuss vorne rechts"
    Public SettingsPlinthleg_FrontRightHilfe1 As String = "Sockelfuss vorne rechts (1=ja, 0=nein)"
    Public SettingsPlinthleg_BackRight As String = "Sockelfuss hinten rechts"
    Public SettingsPlinthleg_BackRightHilfe1 As String = "Sockelfuss hinten rechts (1=ja, 0=nein)"
    Public SettingsPlinthleg_BackLeft As String = "Sockelfuss hinten links"
    Public SettingsPlinthleg_BackLeftHilfe1 As String = "Sockelfuss hinten links (1=ja, 0=nein)"

    ''' <summary>
    ''' These are the back-panel offsets to the top board, the bottom board and each side.
    ''' </summary>
    Public SettingsAreaText_offsetBackTop As String = "Abstand RW Oben"
    Public SettingsAreaText_offsetBackTopHilfe1 As String = "Abstand der Rückwand zum oberen Boden"
    Public SettingsAreaText_offsetBackBottom As String = "Abstand RW Unten"
    Public SettingsAreaText_offsetBackBottomHilfe1 As String = "Abstand der Rückwand zum unteren Boden"
    Public SettingsAreaText_offsetBackLeft As String = "Abstand RW links"
    Public SettingsAreaText_offsetBackLeftHilfe1 As String = "Abstand der Rückwand zum linken Seite"
    Public SettingsAreaText_offsetBackRight As String = "Abstand RW rechts"
    Public SettingsAreaText_offsetBackRightHilfe1 As String = "Abstand der Rückwand zur rechten Seite"
    ''' <summary>
    ''' The open-side list writes '0=nein' and '1=ja', without the ' - ' separator that most other
    ''' lists use.
    ''' </summary>
    Public SettingsAreaText_openArea As String = "Bereich an Seite offen"
    Public SettingsAreaText_openAreaHilfe0 As String = "Bereich an Außenseite öffnen (Seite wird geteilt)."
    Public SettingsAreaText_openAreaHilfe2 As String = "0=nein"
    Public SettingsAreaText_openAreaHilfe3 As String = "1=ja"

    ''' <summary>
    ''' This label is the grid spacing of the hole row in the side.
    ''' </summary>
    Public SettingsCabinetText_RoHDist As String = "Lochreihenraster"
    Public SettingsCabinetText_RoHDistHilfe1 As String = "Rasterabstand der Lochreihe in der Seite."

    Public SettingsFrontText_DistInlayFront As String = "Abstand einschlagende Front"
    Public SettingsFrontText_DistInlayFrontHilfe1 As String = "Abstand der einschlagenden Front zur Korpusvorderkante"

    ''' <summary>
    ''' The remove-hole-row list has codes 0 and 1 at suffixes 2 and 3, the same layout as the
    ''' back-panel removal list.
    ''' </summary>
    Public SettingsAreaText_LRweg As String = "Lochreihe entfernen"
    Public SettingsAreaText_LRwegHilfe0 As String = "Lochreihe in Bereich entfernen"
    Public SettingsAreaText_LRwegHilfe2 As String = "0 - Lochreihe zeichnen"
    Public SettingsAreaText_LRwegHilfe3 As String = "1 - Lochreihe entfernen"

    ''' <summary>
    ''' The help line says this value is added to the division level that has been set.
    ''' </summary>
    Public SettingsAreaText_addBackLevel As String = "RW Teilungsebene"
    Public SettingsAreaText_addBackLevelHilfe1 As String = "Wert wird zu eingestellter Teilungsebene addiert."
    Public nameHaengeschrankLanguage As String = "Hängeschrank"
    Public nameSchlossLanguage As String = "Schloss"
    Public ButtonItem182_Platte As String = "Sichtseite"

    ''' <summary>
    ''' This is the bottom-board label. Its numbered list, SettingsAreaText_BodenUntenHilfe0 to 4,
    ''' sits near the end of the class and uses the same layout as the top-board list.
    ''' </summary>
    Public SettingsAreaText_BodenUnten As String = "Boden unten"

    ''' <summary>
    ''' Some of these messages are fragments whose leading or trailing spaces belong to the value.
    ''' Appending ' nicht gefunden!' to a name gives 'name nicht gefunden!'; trimming the space
    ''' would fuse the words.
    ''' </summary>
    Public MessageNochLanguage As String = "Noch"
    Public MessageKeineLizenzLanguage As String = "Keine Lizenz!"
    Public MessageNichtGefundenLanguage As String = " nicht gefunden!"
    Public MessageCNCNichtGefundenLanguage As String = "CNC-Exportpfad nicht gefunden!"
    Public MessageVerzeichnisAnzeigen As String = "Verzeichnis anzeigen?"
    Public MessageExportInLanguage As String = "-Export in "
    Public MessageFehlerOBJExportLanguage As String = "Fehler bei OBJ-Export!"
    ''' <summary>
    ''' The '(j/n)' yes/no hint is part of the prompt text itself.
    ''' </summary>
    Public MessageLoeschenJNLanguage As String = "Löschen (j/n)"
    Public MessageCNCExportJNLanguage As String = "CNC-Export (j/n)"
    ''' <summary>
    ''' These points messages begin with a space so that a number can precede them. The points term
    ''' inside each one is a name and stays untranslated.
    ''' </summary>
    Public MessageTPVerfuegbarLanguage As String = " BrararioPOINTS verfügbar."
    Public MessageTPNutzenLanguage As String = " BrararioPOINTS nutzen um Zeit zu sparen?"
    Public MessageTPBenoetigtLanguage As String = " BrararioPOINTS werden benötigt!"
    Public MessageTPAufladenLanguage As String = "Möchten Sie BrararioPOINTS aufladen?"
    Public MessageUeberschreibenJN As String = "überschreiben? (j/n)"
    Public MessageFormAnpassenLanguage As String = "Form an Größe des Teils anpassen? (j/n)"
    ''' <summary>
    ''' 'Aktuell : ', 'Ein Update ist verfügbar : ' and 'Ihre Version : ' each end in a colon and a
    ''' space, leaving room for a value after them.
    ''' </summary>
    Public MessageAktuellLanguage As String = "Aktuell : "
    Public MessageTPUebrigLanguage As String = " BrararioPOINTS übrig!"
    Public MessageKeineExporteLanguage As String = "Keine Exporte mehr möglich!"
    Public MessageUpdateVerfuegbarLanguage As String = "Ein Update ist verfügbar : "
    Public MessageIhreVersionLanguage As String = "Ihre Version : "
    Public MessageUpdateRunterladenLanguage As String = "Möchten Sie das Update runterladen? (j/n)"
    ''' <summary>
    ''' These are the browser and e-mail messages: a page that cannot be opened, an address to enter
    ''' by hand, and a request for a valid e-mail address.
    ''' </summary>
    Public MessageSeiteNichtGeoeffnetLanguage As String = "Seite kann nicht geöffnet werden."
    Public MessageAdresseEingebenLanguage As String = "Geben Sie diese Adresse im Browser ein:"
    Public MessageEMailGueltigLanguage As String = "Bitte gültige E-Mailadresse angeben!"

    ''' <summary>
    ''' The sliding-door settings are the door overlap, the top and bottom overlaps, and two track
    ''' distances. detailsAbstSpur1 and detailsAbstSpur2 hold the same track texts separately.
    ''' </summary>
    Public SlidingDoorUeberstandTuerLanguage As String = "Überlappung Türelemente"
    Public SlidingDoorUeberstandObenLanguage As String = "Überstand oben"
    Public SlidingDoorUeberstandUntenLanguage As String = "Überstand unten"
    Public SlidingDoorAbstandSpur1Language As String = "Abstand Spur 1"
    Public SlidingDoorAbstandSpur2Language As String = "Abstand Spur 2"

    ''' <summary>
    ''' These are the sliding-door groove and drilling details, plus delete, save and close. The
    ''' save word 'Sichern' is also held by detailsSichern and SettingVerticalSichernLanguage.
    ''' </summary>
    Public SlidingDoorNutLanguage As String = "Nut"
    Public SlidingDoorNutBreiteLanguage As String = "Breite"
    Public SlidingDoorNutTiefeLanguage As String = "Tiefe"
    Public SlidingDoorBohrDurchmesserLanguage As String = "Durchmesser"
    Public SlidingDoorBohrungSpiegelnLanguage As String = "Bohrung spiegeln"
    Public SlidingDoorLoeschenLanguage As String = "Löschen"
    Public SlidingDoorSichernLanguage As String = "Sichern"
    Public SlidingDoorSchliessenLanguage As String = "Schließen"

    ''' <summary>
    ''' These are the shop contact form labels and its send button.
    ''' </summary>
    Public ShopDataFirmennameLanguage As String = "Firmenname"
    Public ShopDataAnsprechpartnerLanguage As String = "Ansprechpartner"
    Public ShopDataEMailLanguage As String = "E-Mail"
    Public ShopDataWebseiteLanguage As String = "Webseite"
    Public ShopDataAbschickenLanguage As String = "Abschicken"
    Public SettingVerticalAbbrechenLanguage As String = "Abbrechen"
    Public SettingVerticalSichernLanguage As String = "Sichern"

    ''' <summary>
    ''' These are the part-list settings title and its buttons, followed by the titles of the other
    ''' settings dialogs.
    ''' </summary>
    Public SettingsExportPartListTitleLanguage As String = "Einstellungen Stückliste"
    Public SettingExportPartListNachObenLanguage As String = "Nach oben"
    Public SettingExportPartListNachUntenLanguage As String = "Nach unten"
    Public SettingExportPartListBestellteileLanguage As String = "Bestellteile in Stückliste"
    Public SettingExportPartListBeschlaegeLanguage As String = "Beschläge in Stückliste"
    Public SettingsEndOfCabinetTitleLanguage As String = "Einstellungen Schrankende"
    Public SettingsCabinetTitleLanguage As String = "Einstellungen Schrank"
    Public SettingsBackTitleLanguage As String = "Einstellungen Rückwand"
    Public SettingsAreaTitleLanguage As String = "Einstellungen Bereich"
    Public PlinthLegDetailsTitleLanguage As String = "Sockelfusseinstellungen"
    Public PlinthLegDetailsHoeheSockelfussLanguage As String = "Höhe Sockelfuss"

    ''' <summary>
    ''' These are the part display tabs, followed by the machining kinds, including three horizontal
    ''' drilling variants.
    ''' </summary>
    Public PartDisplayCNCLanguage As String = "CNC"
    Public PartDisplayPartlistLanguage As String = "Stückliste"
    Public PartDisplayEditorLanguage As String = "Editor"
    Public PartDisplayAllgemeinLanguage As String = "Allgemein"
    Public PartDisplayFormatLanguage As String = "Formatieren"
    Public PartDisplayNutLanguage As String = "Nut"
    Public PartDisplayBohrungLanguage As String = "Bohrung"
    Public PartDisplayHBohrungObenLanguage As String = "Horizontale Bohrung oben"
    Public PartDisplayHBohrungUntenLanguage As String = "Horizontale Bohrung unten"
    Public PartDisplayHBohrungSeparatLanguage As String = "Horizontale Bohrung separat"


    ''' <summary>
    ''' These are the export options in the part display. Each caption is one on/off option.
    ''' </summary>
    Public PartDisplaySortNachMaterialLanguage As String = "Sortieren nach Material"
    Public PartDisplayLangeSeiteAnXLanguage As String = "Lange Seite immer an x"
    Public PartDisplayKeineUnterverzeichnisseLanguage As String = "Keine Unterverzeichnisse"
    Public PartDisplayNaechsteNummerLanguage As String = "Nächste Nummer"
    Public PartDisplayDruckenLanguage As String = "Drucken"
    Public PartDisplayFormatCNCLanguage As String = "Formatieren auf CNC"
    Public PartDisplayVorfraesenKAMLanguage As String = "Vorfräsen an KAM"
    Public PartDisplayNurTeileMitBearbeitungLanguage As String = "Nur Teile mit Bearbeitungen"
    ''' <summary>
    ''' The allowance texts start with 'mm', so they read as a unit after a number.
    ''' PartDisplayMMZugabeBLanguage and PartDisplayZugabeBreiteLanguage share the same value.
    ''' </summary>
    Public PartDisplayMMZugabeLLanguage As String = "mm Zugabe Länge"
    Public PartDisplayMMZugabeBLanguage As String = "mm Zugabe Breite"
    Public PartDisplayWerkzeugnummerFraeserLanguage As String = "Werkzeugnummer Fräser"
    Public PartDisplayGroesseFertigteilLanguage As String = "Größe Fertigteil"
    Public PartDisplayZuschnittmassLanguage As String = "Zuschnittmaß"
    Public PartDisplayZugabeBreiteLanguage As String = "mm Zugabe Breite"
    Public PartDisplayZugabeTiefeLanguage As String = "mm Zugabe Tiefe"
    ''' <summary>
    ''' These are the tool number and saw diameter labels. PartDisplayToolNoRouterLanguage repeats
    ''' the value of PartDisplayWerkzeugnummerFraeserLanguage.
    ''' </summary>
    Public PartDisplayToolNoSawLanguage As String = "Werkzeugnummer Säge"
    Public PartDisplayDiameterSawLanguage As String = "Durchmesser Säge"
    Public PartDisplayCornerContourSawLanguage As String = "RW Eckkontur"
    Public PartDisplayToolNoRouterLanguage As String = "Werkzeugnummer Fräser"
    Public PartDisplayToolNoRebateRouterLanguage As String = "Werkzeugnummer Falzfräser"
    ''' <summary>
    ''' These are threshold labels in millimetres: the length up to which grooves are joined, and
    ''' the diameter from which a pocket is used instead of a drill hole.
    ''' </summary>
    Public PartDisplayJoinTogetherUntilLanguage As String = "Nut zusammenfassen bis (mm)"
    Public PartDisplayPocketInsteadOfDrillLanguage As String = "Tasche statt Bohrung ab Durchmesser (mm)"
    Public PartDisplayToolNoRouterPocketLanguage As String = "Werkzeugnummer Taschenfräser"
    ''' <summary>
    ''' These shape and coordinate labels are for a free machining: circle or rectangle, position,
    ''' radius, depth, and the sizes DX and DY.
    ''' </summary>
    Public PartDisplayCircleLanguage As String = "Kreis"
    Public PartDisplayRectangleLanguage As String = "Rechteck"
    Public PartDisplayPosXLanguage As String = "Pos X"
    Public PartDisplayPosYLanguage As String = "Pos Y"
    Public PartDisplayRadiusLanguage As String = "Radius"
    Public PartDisplayTiefeLanguage As String = "Tiefe"
    Public PartDisplayDXLanguage As String = "DX"
    Public PartDisplayDYLanguage As String = "DY"
    Public PartDisplayWireframeLanguage As String = "Liniendarstellung"


    ''' <summary>
    ''' The further headings are rotatable, veneer and surface thicknesses, grain, neighbour
    ''' overlaps at four corners, and back-panel groove contours at four corners.
    ''' </summary>
    Public partListHeaderRotateableLanguage As String = "Drehbar"
    Public partListHeaderThicknessVeneerInsideLanguage As String = "Dicke Furnier innen"
    Public partListHeaderThicknessVeneerOutsideLanguage As String = "Dicke Furnier aussen"
    Public partListHeaderThicknessSurfaceInsideLanguage As String = "Dicke Oberfläche innen"
    Public partListHeaderThicknessSurfaceOutsideLanguage As String = "Dicke Oberfläche aussen"
    Public partListHeaderGrainLanguage As String = "Maserung"
    Public partListHeaderOverlapNeighbourPartFrontLeftLanguage As String = "Überstand verbundenes Teil vorne links"
    Public partListHeaderOverlapNeighbourPartFrontRightLanguage As String = "Überstand verbundenes Teil vorne rechts"
    Public partListHeaderOverlapNeighbourPartBackLeftLanguage As String = "Überstand verbundenes Teil hinten links"
    Public partListHeaderOverlapNeighbourPartBackRightLanguage As String = "Überstand verbundenes Teil hinten rechts"
    Public partListHeaderBackpanelCornerBLLanguage As String = "RW Nutkontur unten links"
    Public partListHeaderBackpanelCornerBRLanguage As String = "RW Nutkontur unten rechts"
    Public partListHeaderBackpanelCornerTLLanguage As String = "RW Nutkontur oben links"
    Public partListHeaderBackpanelCornerTRLanguage As String = "RW Nutkontur oben rechts"
    Public partListHeaderCNC1NoPathLanguage As String = "CNC1 ohne Pfad"
    Public partListHeaderCNC2NoPathLanguage As String = "CNC2 ohne Pfad"
    Public partListHeaderCNC3NoPathLanguage As String = "CNC3 ohne Pfad"
    Public partListHeaderGrainRotatedLanguage As String = "Furnier gedreht"

    ''' <summary>
    ''' The time-saving messages address the user with 'Du', while most other messages, such as the
    ''' code-entry prompt, use 'Sie'.
    ''' </summary>
    Public msgOurGoal2Language As String = "Unser Ziel: Alle Kunden zusammen sparen 1 Mio Stunden pro Jahr"
    Public msgEnterTimeSaved8Language As String = "Gebe hier ein wie viel Zeit Du bei diesem Projekt wirklich gespart hast:"
    Public msgEnterSavePoints9Language As String = "und spare neben der Zeit auch noch Punkte..."
    Public msgReducePercent3Language As String = "Machst Du ein Backup Deiner Punkte auf unserem Server..."
    Public msgReducePercent7Language As String = "...und hast mehr als 10 Min. Zeit gespart? Dann sparst Du auch 10% der Punkte."
    Public msgEnterCodeLanguage As String = "Geben Sie hier den erworbenen Code ein."
    Public ButtonDatenExportLanguage As String = "Daten-Export"
    ''' <summary>
    ''' These are the front hardware name and the frame-front texts: frame width, minimum front
    ''' height for a frame, and how far the filling overlaps into the frame.
    ''' </summary>
    Public SettingsFrontText_NameHW As String = "Name Beschlag"
    Public SettingsFrontText_NameHWHilfe1 As String = "Name des Beschlags der anstelle des Standardbeschlags verwendet werden soll"
    Public SettingsFrontText_FrameWidth As String = "Rahmenbreite"
    Public SettingsFrontText_FrameWidthHilfe1 As String = "Breite der Teile des Rahmens"
    Public SettingsFrontText_FrameMinSize As String = "Mindesthöhe Front"
    Public SettingsFrontText_FrameMinSizeHilfe1 As String = "Mindesthöhe der Front für Rahmenfront"
    Public SettingsFrontText_FrameFillingOverlap As String = "Überstand Füllung"
    Public SettingsFrontText_FrameFillingOverlapHilfe1 As String = "Überstand der Füllung in den Rahmen"
    ''' <summary>
    ''' This label is the distance of a fixed shelf to the side.
    ''' </summary>
    Public SettingsCabinetText_ShelfDist As String = "Abstand seitlich"
    Public SettingsCabinetText_ShelfDistHilfe1 As String = "Abstand des Fachboden zur Seite"
    Public nameSockelfussLanguage As String = "Sockelfuss"
    Public partListHeaderPosIDLanguage As String = "Positions ID"

    ''' <summary>
    ''' The offset help line says 0 stands for the edge thickness.
    ''' </summary>
    Public SettingsCabinetText_EdgeAutomatics As String = "Automatischer Rücksprung an Kante"
    Public SettingsCabinetText_EdgeAutomaticsHilfe1 As String = "Automatischer Rücksprung der Teile bei Kante an durchgehendem Teil."
    Public SettingsCabinetText_OffsetParts As String = "Rücksprung Teile an Kante"
    Public SettingsCabinetText_OffsetPartsHilfe1 As String = "Rücksprung der Teile mit Kantenautomatik (0=Kantendicke)."
    ''' <summary>
    ''' This is the plinth connector flag, 1 for yes and 0 for no. The cross-brace distance to the
    ''' floor and the maximum spacing between braces follow.
    ''' </summary>
    Public SettingsPlinthConnectorsTop As String = "Verbinder oben an Boden"
    Public SettingsPlinthConnectorsTopHilfe1 As String = "Verbinder um Sockel an unteren Boden zu verbinden (1=ja, 0=nein)"

    Public SettingsPlinthDistBottom As String = "Abstand unten zu Boden"
    Public SettingsPlinthDistBottomHilfe1 As String = "Abstand der Querstreben zum Boden"
    Public SettingsPlinthMaxDist As String = "Max. Abstand zwischen Streben"
    Public SettingsPlinthMaxDistHilfe1 As String = "Maximaler Abstand der zwischen Querstreben entstehen darf"

    Public HelpWebform As String = "Webformular"
    ''' <summary>
    ''' These are the divider overlap labels to the back, top and bottom.
    ''' </summary>
    Public labelVerticalYDiffTopBackLanguage As String = "Überstand hinten (Mittelseite)"
    Public labelVerticalYDiffTopTopLanguage As String = "Überstand oben (Mittelseite)"
    Public labelVerticalYDiffTopBottomLanguage As String = "Überstand unten (Mittelseite)"

    ''' <summary>
    ''' The drawer construction list writes 'n=' instead of 'n - '. Hilfe1 is the heading and ends
    ''' in ': ', Hilfe2 to 5 hold codes 0 to 3, and code 4 is SettingsDrawerDrawerTypeHilfe6 further
    ''' down.
    ''' </summary>
    Public SettingsDrawerDrawerType As String = "Schubkastenkonstruktion"
    Public SettingsDrawerDrawerTypeHilfe1 As String = "Schubkastenkonstruktion: "
    Public SettingsDrawerDrawerTypeHilfe2 As String = "0=Box (Maße zum Bestellen)"
    Public SettingsDrawerDrawerTypeHilfe3 As String = "1=Boden eingenutet"
    Public SettingsDrawerDrawerTypeHilfe4 As String = "2=Boden unter RW und Vorderstück"
    Public SettingsDrawerDrawerTypeHilfe5 As String = "3=Vorderstück durchgehend"
    ''' <summary>
    ''' These are the distances of the drawer's bottom, back and front pieces to the drawer's top
    ''' and bottom edges.
    ''' </summary>
    Public SettingsDrawerDistBottom As String = "Abstand unten (Schubkastenboden)"
    Public SettingsDrawerDistBottomHilfe1 As String = "Abstand des Boden zu Unterkante Schubkasten"
    Public SettingsDrawerOverlapBottom As String = "Überstand Schubkastenboden in Seiten"
    Public SettingsDrawerOverlapBottomHilfe1 As String = "Überstand des Boden in Seitenteile"
    Public SettingsDrawerDistBackTop As String = "Abstand oben (RW)"
    Public SettingsDrawerDistBackTopHilfe1 As String = "Abstand der RW zu Oberkante Schubkasten"
    Public SettingsDrawerDistBackBottom As String = "Abstand unten (RW)"
    Public SettingsDrawerDistBackBottomHilfe1 As String = "Abstand der RW zu Unterkante Schubkasten"
    Public SettingsDrawerDistFrontTop As String = "Abstand oben (Vorderteil)"
    Public SettingsDrawerDistFrontTopHilfe1 As String = "Abstand des Vorderteils zu Oberkante Schubkasten"
    Public SettingsDrawerDistFrontBottom As String = "Abstand unten (Vorderteil)"
    Public SettingsDrawerDistFrontBottomHilfe1 As String = "Abstand des Vorderteils zu Unterkante Schubkasten"
    ''' <summary>
    ''' The fixing-hole texts allow 2 or 4 holes, and SettingsDrawerMinHeight4Fix further down names
    ''' the minimum height for four. The distance to the middle follows the sign rule in
    ''' SettingsDrawerDistFrontFixHilfe2: a value of 40 is measured from the middle, and -40 from
    ''' the outside.
    ''' </summary>
    Public SettingsDrawerAmountFrontFix As String = "Anzahl Fixierbohrungen (2 oder 4)"
    Public SettingsDrawerAmountFrontFixHilfe1 As String = "Anzahl Fixierbohrungen zur Befestigung an der Front (2 oder 4)"
    Public SettingsDrawerDistFrontFix As String = "Abstand Fixierbohrungen zur Mitte"
    Public SettingsDrawerDistFrontFixHilfe1 As String = "Abstand der FixierBohrungen zur Mitte des Schubkasten"
    Public SettingsDrawerRadiusFrontFix As String = "Durchmesser Fixierbohrungen"
    Public SettingsDrawerRadiusFrontFixHilfe1 As String = "Durchmesser der Fixierbohrungen"
    Public SettingsDrawerDepthFrontFix As String = "Tiefe der Fixierbohrung"
    Public SettingsDrawerDepthFrontFixHilfe1 As String = "Tiefe der Fixierbohrung in Front"

    ''' <summary>
    ''' These are the interior fitting labels: distances at top and bottom, overlaps at left and
    ''' right, height and depth.
    ''' </summary>
    Public labelInteriorOverlapTopLanguage As String = "Abstand Innenausstattung oben"
    Public labelInteriorOverlapBottomLanguage As String = "Abstand Innenausstattung unten"
    Public labelInteriorOverlapLeftLanguage As String = "Überstand Innenausstattung links"
    Public labelInteriorOverlapRightLanguage As String = "Überstand Innenausstattung rechts"
    Public labelInteriorHeightLanguage As String = "Höhe der Innenausstattung"
    Public labelInteriorDepthLanguage As String = "Tiefe der Innenausstattung"

    ''' <summary>
    ''' These are the pricing parameter headings. The three percentage headings state 'Prozent' in
    ''' their text.
    ''' </summary>
    Public partListHeaderAnzahlClamexLanguage As String = "Anzahl Clamex"
    Public partListHeaderPreisproTeilLanguage As String = "Preis pro Teil"
    Public partListHeaderPreisRuestzeitNutLanguage As String = "Rüstzeit Nut"
    Public partListHeaderPreisWinkelzuschnittLanguage As String = "Preis Winkelzuschnitt"
    Public partListHeaderPreisproMittelseiteLanguage As String = "Preis für beidseitige Bearbeitung"
    Public partListHeaderPreisproschraegemTeilMKLanguage As String = "Preis pro schrägem Teil mit Kante"
    Public partListHeaderPreisproschraegemTeilOKLanguage As String = "Preis pro schrägem Teil ohne Kante"
    Public partListHeaderPreisRuestzeitKanteLanguage As String = "Rüstzeit Kante"
    Public partListHeaderPreisproLochinLochreiheLanguage As String = "Preis pro Loch in Lochreihe"
    Public partListHeaderPreisproLochLanguage As String = "Preis pro Loch"
    Public partListHeaderPreisproMeterNutLanguage As String = "Preis pro Meter Nut"
    Public partListHeaderPreisproMeterFormatierenLanguage As String = "Preis pro Meter Formatieren"
    Public partListHeaderPreisproMeterKantenLanguage As String = "Preis pro Meter Kanten"
    Public partListHeaderPreisAufschlagZeitLanguage As String = "Aufschlag Zeit (Prozent)"
    Public partListHeaderPreisAufschlagGemeinkostenLanguage As String = "Aufschlag Gemeinkosten (Prozent)"
    Public partListHeaderPreisAufschlagGewinnLanguage As String = "Gewinn (Prozent)"
    Public partListHeaderPreisTraegermaterialLanguage As String = "Preis Trägermaterial"
    Public partListHeaderPreisFurnierLanguage As String = "Preis Furnier"
    Public partListHeaderPreisOberflaecheLanguage As String = "Preis Oberfläche"
    Public partListHeaderPreisKantenmaterialLanguage As String = "Preis Kantenmaterial"
    ''' <summary>
    ''' These are the article form labels: the title, the four article kinds, then name,
    ''' description, thickness, price, weight, texture, rotatable, raw sizes, delete and save.
    ''' </summary>
    Public ArtikelFormTitleLanguage As String = "Artikel"
    Public ArtikelFormMaterialLanguage As String = "Material"
    Public ArtikelFormFurnierLanguage As String = "Furnier"
    Public ArtikelFormOberflaecheLanguage As String = "Oberfläche"
    Public ArtikelFormKanteLanguage As String = "Kante"

    Public ArtikelFormNameLanguage As String = "Name"
    Public ArtikelFormBeschreibungLanguage As String = "Beschreibung"
    Public ArtikelFormDickeLanguage As String = "Dicke"
    Public ArtikelFormPreisLanguage As String = "Preis"
    Public ArtikelFormGewichtLanguage As String = "Gewicht"
    Public ArtikelFormTexturLanguage As String = "Textur"
    Public ArtikelFormDrehbarLanguage As String = "Drehbar"
    Public ArtikelFormRohlaengeLanguage As String = "Rohlänge"
    Public ArtikelFormRohbreiteLanguage As String = "Rohbreite"
    Public ArtikelFormLoeschenLanguage As String = "Löschen"
    Public ArtikelFormSpeichernLanguage As String = "Speichern"

    Public MaterialsetFormTitelLanguage As String = "Materialset"
    Public MaterialsetFormAutoLanguage As String = "Auto"

    ''' <summary>
    ''' blendeAufSockel holds the same 'Auf Sockel' value separately.
    ''' </summary>
    Public TrimOnPlinthLanguage As String = "Auf Sockel"

    Public MessageSichernJNLanguage As String = "Projekt speichern?"
    ''' <summary>
    ''' The connector visibility list is 0 visible and 1 hidden, at suffixes 2 and 3.
    ''' </summary>
    Public SettingsAreaText_noConnectors As String = "Verbinder unsichtbar"
    Public SettingsAreaText_noConnectorHilfe0 As String = "Verbinder in diesem Bereich nicht sichtbar"
    Public SettingsAreaText_noConnectorHilfe2 As String = "0=sichtbar"
    Public SettingsAreaText_noConnectorHilfe3 As String = "1=nicht sichtbar"

    ''' <summary>
    ''' This is the hinge offset along z. Its help line ends in ': ' so that a position can follow
    ''' it.
    ''' </summary>
    Public SettingsFrontText_HingeMoveZ As String = "Topfband Versatz"
    Public SettingsFrontText_HingeMoveZHilfe1 As String = "Topfband in z-Richtung verschieben. Topfband an Position: "

    Public nameDrawerDistLanguage As String = "Distanz Innenschub"
    ''' <summary>
    ''' These are the part-list export options and the cabinet name, followed by the project
    ''' headings.
    ''' </summary>
    Public SettingExportPartListPositionszeileLanguage As String = "Positionszeile"
    Public SettingExportPartListSummenLanguage As String = "Summe Material"
    Public SettingsCabinetText_Name As String = "Name"
    Public SettingsCabinetText_NameHilfe1 As String = "Name des Schranks."
    Public partListHeaderProjectNameLanguage As String = "Projekt"
    Public partListHeaderTotalPartLanguage As String = "Gesamtpreis Teil"
    Public partListHeaderProjectCustomerLanguage As String = "Kunde"
    Public partListHeaderProjectInfoLanguage As String = "Info"
    Public partListHeaderProjectCommissionLanguage As String = "Kommission"
    Public partListHeaderProjectOrderLanguage As String = "Auftrag"
    Public labelHorizontalYDiffTopBackLanguage As String = "Überstand an Korpus hinten (Zwischenboden)"
    ''' <summary>
    ''' This label is for plinth-leg centring. SettingsPlinthleg_CenterFromHilfe2 further down says
    ''' that a negative value gives two legs.
    ''' </summary>
    Public SettingsPlinthleg_CenterFrom As String = "Sockelfuss mittig ab"
    Public SettingsPlinthleg_CenterFromHilfe1 As String = "Sockelfuss mittig ab Xmm Abstand"
    Public SettingsPlinthleg_DistMS As String = "Sockelfuss Versatz an Mittelseite"
    Public SettingsPlinthleg_DistMSHilfe1 As String = "Sockelfuss Versatz an Mittelseite nach links oder rechts."
    ''' <summary>
    ''' The equal-height list is 0 for equal areas and 1 for equal fronts.
    ''' </summary>
    Public SettingsAreaText_areaEqualHeightFront As String = "Fronten gleiche Höhe"
    Public SettingsAreaText_areaEqualHeightFrontHilfe0 As String = "Fronten gleiche Höhe"
    Public SettingsAreaText_areaEqualHeightFrontHilfe2 As String = "0=Bereiche gleich hoch"
    Public SettingsAreaText_areaEqualHeightFrontHilfe3 As String = "1=Fronten gleich hoch"

    Public LabelX8_Anzahl As String = "Anzahl"
    Public LabelX9_Kunde As String = "Kunde"
    Public LabelX10_Info As String = "Projektinfos"
    Public VerbinderVorRW As String = "Verbinder vor RW"

    Public aktuellerSchrank As String = "Aktueller Schrank"
    Public naechsterSchrank As String = "Nächster Schrank"
    Public minRestdickeMS As String = "Min. Restdicke Mittelseite"
    Public labelSockelBlende As String = "Blende"
    Public fussUnterMS As String = "Unter Mittelseite"
    Public blendeAnDecke As String = "Blende an Decke"
    Public blendeAufSockel As String = "Auf Sockel"
    Public nameSockelleiste As String = "Sockelleiste"
    Public auschnittBerechnen As String = "Ausschnitt berechnen"
    Public nameSteckdose As String = "Steckdose"
    ''' <summary>
    ''' 'Gehrung' is held here, in messageGehrung, and inside the corner list as '3 - Gehrung'. Each
    ''' of these is a separate field.
    ''' </summary>
    Public gehrung As String = "Gehrung"
    Public traverseHinterDoppel As String = "Traverse hinter Doppel"
    ''' <summary>
    ''' These are the width and overlap labels for the L-profile and the C-profile.
    ''' </summary>
    Public breiteLProfil As String = "Breite L-Profil"
    Public ueberstandLProfil As String = "Überstand L-Profil"
    Public breiteCProfil As String = "Breite C-Profil"
    Public ueberstandCProfil As String = "Überstand C-Profil"
    Public griffbohrung As String = "Griffbohrung"
    Public anschlagpuffer As String = "Anschlagpuffer"
    Public frontenGleichBreit As String = "Fronten gleich breit"
    Public materialGedreht As String = "Gedreht"

    Public abstand As String = "Abstand"

    ''' <summary>
    ''' These are the detail dialog labels. Several repeat earlier values, such as 'Verbinder',
    ''' 'Löschen', 'Sichern' and 'Schließen', in their own fields.
    ''' </summary>
    Public detailsVerbinder As String = "Verbinder"
    Public detailsKonstruktion As String = "Konstruktion"
    Public detailsAbMM As String = "ab mm"
    Public detailsNeu As String = "Neu"
    Public detailsLoeschen As String = "Löschen"
    Public detailsTiefe As String = "Tiefe"
    Public detailsDurchmesser As String = "Durchmesser"
    Public detailsBohrungSpiegeln As String = "Bohrung spiegeln"
    Public detailsPreis As String = "Preis"
    Public detailsSichern As String = "Sichern"
    Public detailsSchliessen As String = "Schließen"
    Public detailsImport As String = "Import"
    Public detailsMinHoehe As String = "Min. Höhe"
    Public detailsMinTiefe As String = "Min. Tiefe"
    Public detailsAbstRW As String = "Abstand RW"
    Public detailsAbstBoden As String = "AbstandBoden"
    Public detailsLaenge As String = "Länge"
    Public detailsHoeheRW As String = "Höhe RW"
    Public detailsInStueckliste As String = "In Stückliste"
    Public detailsAbstInnenschub As String = "Abstand Innenschubkasten"

    Public detailsHoeheSockelfussLanguage As String = "Höhe Sockelfuss"
    Public detailsUeberstandUnten As String = "Überstand unten"
    Public detailsUeberstandOben As String = "Überstand oben"
    Public detailsUeberlappungTuer As String = "Überlappung Tür"
    Public detailsAbstSpur1 As String = "Abstand Spur 1"
    Public detailsAbstSpur2 As String = "Abstand Spur 2"
    Public detailsAbstZuSeite As String = "Abstand zur Seite"
    Public detailsAbstFB As String = "Abstand zum Fachboden"

    ''' <summary>
    ''' These are the estimating categories: cost centres, runners, wall-cabinet hardware, other
    ''' items and hinges.
    ''' </summary>
    Public estimatingKostenstellen As String = "Kostenstellen"
    Public estimatingAuszug As String = "Auszüge"
    Public estimatingHaengeschrank As String = "Hängeschrankbeschläge"
    Public estimatingSonstiges As String = "Sonstiges"
    Public estimatingHinges As String = "Topfbänder"

    ''' <summary>
    ''' The cost items come in pairs: a short key value without spaces and a description. The
    ''' description fields do not share one suffix pattern (compare calcSetupNutTexlanguaget and
    ''' calcGemeinProzentPMTextlanguage), so each must be named exactly.
    ''' </summary>
    Public calcTeillanguage As String = "Teil"
    Public calcTeilTextlanguage As String = "Preis pro Teil"
    Public calcSetupNutlanguage As String = "SetupNut"
    Public calcSetupNutTexlanguaget As String = "Rüstzeit für Nut"
    Public calcWinkelzuschnittlanguage As String = "Winkelzuschnitt"
    Public calcWinkelzuschnittTextlanguage As String = "Preis für Winkelzuschnitt"
    Public calcMittelseitelanguage As String = "Mittelseite"
    Public calcMittelseiteTextlanguage As String = "Preis pro Mittelseite"
    Public calcSchraegTeilMKantelanguage As String = "SchraegTeilMKante"
    Public calcSchraegTeilMKanteTextlanguage As String = "Preis für Schrägteil mit Kante"
    Public calcSchraegTeilOKantelanguage As String = "SchraegTeilOKante"
    Public calcSchraegTeilOKanteTextlanguage As String = "Preis für Schrägteil ohne Kante"
    Public calcSetupKantelanguage As String = "SetupKante"
    Public calcSetupKanteTextlanguage As String = "Rüstzeit für Kante"
    ''' <summary>
    ''' The two hole items carry the same description, 'Preis für einzelnes Loch', in separate
    ''' fields.
    ''' </summary>
    Public calcLochLRlanguage As String = "LochLR"
    Public calcLochLRTextlanguage As String = "Preis für einzelnes Loch"
    Public calcLochlanguage As String = "Loch"
    Public calcLochTextlanguage As String = "Preis für einzelnes Loch"
    Public calcNutPMlanguage As String = "NutPM"
    Public calcNutPMTextlanguage As String = "Preis für Nut pro m"
    Public calcFormatPMlanguage As String = "FormatPM"
    Public calcFormatPMTextlanguage As String = "Preis für Formatieren pro m"
    Public calcKantePMlanguage As String = "KantePM"
    Public calcKantePMTextlanguage As String = "Preis für Kante pro m"
    Public calcZeitProzentlanguage As String = "ZeitProzent"
    Public calcZeitProzentTextlanguage As String = "Aufschlag Zeit"
    Public calcGemeinProzentlanguage As String = "GemeinProzent"
    Public calcGemeinProzentPMTextlanguage As String = "Aufschlag Gemeinkosten"
    Public calcGewinnProzentlanguage As String = "GewinnProzent"
    Public calcGewinnProzentTextlanguage As String = "Aufschlag Gewinn"
    Public calcClamexlanguage As String = "Clamex"
    Public calcClamexPMTextlanguage As String = "Preis pro Clamexbearbetung"

    ''' <summary>
    ''' The frame-front flag is 0 for a front like all others and 1 for a front built as a frame.
    ''' </summary>
    Public SettingsFrontText_FrameFront As String = "Front als Rahmen"
    Public SettingsFrontText_FrameFrontHilfe1 As String = "0=Front wie alle, 1=Front als Rahmen"

    Public MessageWaehlenSieEineListeLanguage As String = "Wählen Sie unten das gewünschte Layout aus um eine Stückliste anzuzeigen."

    Public MessagePointsBenutzenLanguage As String = "BrararioPOINTS verwenden."
    Public MessagePointsBestellenLanguage As String = "BrararioPOINTS bestellen."

    Public MessageJaLanguage As String = "Ja"
    Public MessageNeinLanguage As String = "Nein"
    Public MessageObenLanguage As String = "Oben"
    Public MessageUntenLanguage As String = "Unten"
    Public MessageMaterialLanguage As String = "Material"
    Public MessageVerbinderLanguage As String = "Verbinder"
    Public MessageBohrungenLanguage As String = "Bohrungen"
    Public MessageKanteLanguage As String = "Kante"

    Public PartDisplayTopfbandvornLanguage As String = "Topfband vorn"
    Public PartDisplayTopfbandHintenLanguage As String = "Topfband hinten"
    Public PartDisplayIDDateinameLanguage As String = "ID als Dateiname"
    Public PartDisplaySonderformenLanguage As String = "Nur Sonderform"
    Public PartDisplayTuerErstFormatLanguage As String = "Tür erst formatieren"
    Public PartDisplayLoeschenLanguage As String = "Löschen"
    Public PartDisplayLinksLanguage As String = "Links"
    Public PartDisplayRechtsLanguage As String = "Rechts"
    Public PartDisplayRotateConnectorsLanguage As String = "Verbinder drehen"

    Public EstimatingWaehrung As String = "Währung"
    Public layoutWaehlen As String = "Layout wählen..."
    Public labelTextPreis As String = "Preis"


    ''' <summary>
    ''' The material scope codes 0 to 6 are written inside the text. The edge codes 3 to 6 follow
    ''' the front, right, back, left order of the edge headings.
    ''' </summary>
    Public materialKomplett As String = "0 - Komplett"
    Public materialMaterial As String = "1 - Material"
    Public materialAlleKanten As String = "2 - Alle Kanten"
    Public materialKanteVorn As String = "3 - Kante vorn"
    Public materialKanteRechts As String = "4 - Kante rechts"
    Public materialKanteHinten As String = "5 - Kante hinten"
    Public materialKanteLinks As String = "6 - Kante links"

    ''' <summary>
    ''' These are the labels for the material sums: panels, edges, veneer, surface and name.
    ''' </summary>
    Public summePlatten As String = "Summe Platten"
    Public summeKanten As String = "Summe Kanten"
    Public summeFurnier As String = "Summe Furnier"
    Public summeOberflaeche As String = "Summe Oberfläche"
    Public summeName As String = "Name"

    Public menuRaumZeichnen As String = "Raum zeichnen"
    Public menuLinien As String = "Linien"
    Public menuFlaechen As String = "Flächen"
    Public menuFrontZeichnen As String = "Front zeichnen"
    Public menuTouchflaechen As String = "Touchflächen"
    Public menuHilfe As String = "Hilfe"
    Public menuRotGruen As String = "3D (rot/grün)"

    ''' <summary>
    ''' The two 'not closed correctly' messages are identical but held in separate fields.
    ''' </summary>
    Public messageNichtKorrektBeendet1 As String = "Applikation nicht korrekt beendet."
    Public messageNichtKorrektBeendet2 As String = "Applikation nicht korrekt beendet."
    ''' <summary>
    ''' The construction words side through, board through and mitre match the words in the corner
    ''' list. Removal and overlap follow them.
    ''' </summary>
    Public messageSeiteDurch As String = "Seite durch"
    Public messageBodenDurch As String = "Boden durch"
    Public messageGehrung As String = "Gehrung"
    Public messageBodenWeg As String = "Boden entfernen"
    Public messageSeiteWeg As String = "Seite entfernen"
    Public messageUeberstand As String = "Überstand"

    ''' <summary>
    ''' This message names the licence file together with its extension.
    ''' </summary>
    Public MessageTPschreibgeschuetztLanguage As String = "BrararioPOINTS.lic kann nicht aktualisiert werden!"

    ''' <summary>
    ''' In the frame type list the suffix equals the code for 1 to 4. Codes 5 to 8 are added later
    ''' as SettingsFrontText_FrameTypeHilfe5 to 8.
    ''' </summary>
    Public SettingsFrontText_FrameType As String = "Rahmentyp"
    Public SettingsFrontText_FrameTypeHilfe1 As String = "1 - vertikale Rahmen durch"
    Public SettingsFrontText_FrameTypeHilfe2 As String = "2 - horizontale Rahmen durch"
    Public SettingsFrontText_FrameTypeHilfe3 As String = "3 - nur vertikale Rahmen"
    Public SettingsFrontText_FrameTypeHilfe4 As String = "4 - Gehrung"

    ''' <summary>
    ''' These are the named positions for a free drilling pattern, including the handle and the
    ''' inner and outer back panel.
    ''' </summary>
    Public SettingsFreePattern_ObenLinks As String = "oben links"
    Public SettingsFreePattern_ObenRechts As String = "oben rechts"
    Public SettingsFreePattern_UntenLinks As String = "unten links"
    Public SettingsFreePattern_UntenRechts As String = "unten rechts"
    Public SettingsFreePattern_Mitte As String = "mitte"
    Public SettingsFreePattern_Griff As String = "Griff"
    Public SettingsFreePattern_RWInnen As String = "RW innen"
    Public SettingsFreePattern_RWAussen As String = "RW aussen"
    Public SettingsFreePattern_Vorn As String = "vorn"
    Public SettingsFreePattern_Hinten As String = "hinten"
    Public msgWarning As String = "Warnung!"
    Public msgNoPro As String = "Funktion nur für Pro-Version!"

    ''' <summary>
    ''' The plinth-leg-under-divider list holds codes 0 to 2 at suffixes 1 to 3.
    ''' </summary>
    Public SettingsPlinthleg_UnderVertical As String = "Sockelfuß unter Mittelseite"
    Public SettingsPlinthleg_UnderVerticalHilfe1 As String = "0 - kein Sockelfuß"
    Public SettingsPlinthleg_UnderVerticalHilfe2 As String = "1 - Sockelfuß unter Mittelseite"
    Public SettingsPlinthleg_UnderVerticalHilfe3 As String = "2 - Sockelfuß beidseitig an Mittelseite"

    Public namePocket As String = "Tasche"

    ''' <summary>
    ''' The equal top/bottom hole-row list is 0 for not centred and 1 for centred.
    ''' </summary>
    Public SettingsCabinetText_RoHEqualDist As String = "Abstand oben und unten gleich"
    Public SettingsCabinetText_RoHEqualDistHilfe1 As String = "0 - nicht vermittelt"
    Public SettingsCabinetText_RoHEqualDistHilfe2 As String = "1 - vermittelt"

    Public ButtonDatenBibLanguage As String = "Bibliothek"

    Public textForAll As String = "Für alle anwenden"
    Public nurMitPOINTS As String = "Kann nur mit BrararioPOINTS Version geladen werden!"
    Public nurMitDemo As String = "Kann nur mit Demoversion geladen werden!"
    Public msgWettbewerb As String = "Dieses Projekt wird auf den TelteDex Server hochgeladen"
    Public msgWettbewerbCNCExport As String = "Ohne eine professionelle Inbetriebnahme kann die CNC Ausgabe nicht Ihren Wünschen entsprechen!"

    ''' <summary>
    ''' These fields have no As clause. In Visual Basic a field declared without one is typed
    ''' Object, because local type inference does not apply to fields, so readers get an Object
    ''' holding the string.
    ''' </summary>
    ''' <summary>
    ''' msgNoLicenseForV ends in a space so that a name can follow it, whereas msgLicenseIsLocked
    ''' starts directly with a word.
    ''' </summary>
    Public msgNoLicenseForV As String = "Keine Lizenz für "
    Public msgLicenseIsLocked As String = "ist leider gesperrt!!"
    Public msgCannotBeMoved As String = "Diese Version kann NICHT auf einen anderen PC umgezogen werden!"
    Public msgMax2000Points As String = "Demoversion: Maximal 2000 Punkte möglich!"

    ''' <summary>
    ''' These fields are also typed Object, again because they have no As clause.
    ''' </summary>

    Public checkboxItem61PlatteTeilen As String = "Platte teilen"
    Public checkboxAngularSawOwnFile As String = "Winkelsäge separat"
    Public msgCopy As String = "Kopieren"
    Public msgPaste As String = "Einfügen"

    ''' <summary>
    ''' The update purchase message is followed by the caption of the link that leads to the shop.
    ''' </summary>
    Public msgBuyUpdate As String = "Bestellen Sie den Updatevertrag um von neuen Funktionen und Verbesserungen zu profitieren!"
    Public msgBuyUpdateShop As String = "Hier Update erwerben..."

    ''' <summary>
    ''' These are the help lines for the lower board's front and back overlap.
    ''' </summary>
    Public SettingsAreaText_UeberstandBodenUntenVornHilfe1 As String = "Überstand des unteren Bodens des Bereichs nach vorne"
    Public SettingsAreaText_UeberstandBodenUntenHintenHilfe1 As String = "Überstand des unteren Bodens des Bereichs nach hinten"

    ''' <summary>
    ''' These three captions reappear further down as horizontalDrillBelowNesting,
    ''' noEdgeForSecondCNC and CutoutsSeparately, with the same values.
    ''' </summary>
    Public checkboxHorizontaleBohrungUntenNesting As String = "Horizontale Bohrung unten (Nesting)"
    Public checkboxZweiteBearbeitungOhneKanten As String = "2. Bearbeitung ohne Kanten"
    Public checkboxAusschnitteEinzeln As String = "Ausschnitte einzeln"
    Public checkboxZuschnittmasss As String = "Zuschnittmaß"

    Public menuVerschieben As String = "Frei verschieben"
    Public addCabinet As String = "Schrank hinzufügen"

    ''' <summary>
    ''' These are the corner cabinet shapes: diagonal, L, open and closed arc, open and closed
    ''' slant, and straight.
    ''' </summary>
    Public CornerCabinetDiagonal As String = "Eckschrank diagonal"
    Public CornerCabinetL As String = "Eckschrank L-Form"
    Public CornerCabinetArcOpen As String = "Bogen offen"
    Public CornerCabinetArc As String = "Bogen"
    Public CornerCabinetAngleOpen As String = "Schräg offen"
    Public CornerCabinetAngle As String = "Schräg"
    Public CornerCabinetStraight As String = "Gerade"

    Public GrooveFlatOnMiddleside As String = "Nut auf Mittelseite aufschlagend"
    Public partListHeaderCNC1PathOnlyLanguage As String = "CNC1 nur Pfad"
    Public partListHeaderCNC2PathOnlyLanguage As String = "CNC2 nur Pfad"
    Public partListHeaderCNC3PathOnlyLanguage As String = "CNC3 nur Pfad"

    Public partListHeaderbitmusterLanguage As String = "Bitmuster"

    Public SettingsFrontMoveDrawer As String = "Schubkasten verschieben"
    Public SettingsFrontMoveDrawerHilfe As String = "Schubkasten in z-Position verschieben"

    Public partListPanelThicknessLanguage As String = "Dicke Rohmaterial"

    ''' <summary>
    ''' These two fields are typed Object as well, because they have no As clause.
    ''' </summary>

    Public LabelItem27_Dachschraege As String = "Dachschräge"

    Public SettingsFrontText_FrameTypeHilfe5 As String = "5 - Streifen"

    Public SettingsDrawerDistFrontEnglish As String = "Abstand nach hinten (Englischer Auszug)"

    Public CutoutsSeparately As String = "Ausschnitte einzeln"
    Public Saw As String = "Sägen"
    Public Router As String = "Fräser"
    Public horizontalDrillWithEdge As String = "Horizontale Bohrung mit Kante"
    Public horizontalDrillBelowNesting As String = "Horizontale Bohrung unten (Nesting)"
    Public noEdgeForSecondCNC As String = "2. Bearbeitung ohne Kanten"

    ''' <summary>
    ''' The equal-height drawer list is 0 for maximum height and 1 for equal height.
    ''' </summary>
    Public SettingsAreaText_areaEqualHeightDrawer As String = "Schubkästen gleiche Höhe"
    Public SettingsAreaText_areaEqualHeightDrawerHilfe0 As String = "Schubkästen gleiche Höhe"
    Public SettingsAreaText_areaEqualHeightDrawerHilfe2 As String = "0=Schubkästen maximale Höhe"
    Public SettingsAreaText_areaEqualHeightDrawerHilfe3 As String = "1=Schubkästen gleiche Höhe"

    Public MasseAusblenden As String = "Masse ausblenden"

    Public Holzschubkasten As String = "Holzschubkasten"
    Public Zargensystem As String = "Zargensystem"

    ''' <summary>
    ''' These are the hinge and overlay kinds used on the drawer and front forms.
    ''' </summary>
    Public FormDrawerKollision As String = "Kollision"
    Public Eckaufschlag As String = "Eckaufschlag"
    Public Mittelaufschlag As String = "Mittelaufschlag"
    Public Einschlagend As String = "Einschlagend"
    Public Winkelband As String = "Winkelband"
    Public Stollentopfband As String = "Stollentopfband"
    Public Platte As String = "Platte"

    Public Alurahmen As String = "Alurahmen"

    Public kostenlosesWebinar As String = "kostenloses Webinar"

    Public Header As String = "Kopfzeile"

    Public FilterSameparts As String = "Gleiche Teile zusammenfassen"

    Public TextboxItem113_MaxNutbreite As String = "Maximale Nutbreite"

    ''' <summary>
    ''' These are the view names; 'Top' stays in English.
    ''' </summary>
    Public AnsichtFront As String = "Front"
    Public AnsichtTop As String = "Top"
    Public AnsichtSeite As String = "Seite"
    Public Ansichten As String = "Ansichten"
    Public AnsichtBemassung As String = "Bemaßung"
    Public partListHeaderGroupIDPartLanguage As String = "ID Gruppe"
    Public SettingsFrontText_FrameTypeHilfe6 As String = "6 - Fräsbahn"
    Public SettingsFrontText_FrameTypeHilfe7 As String = "7 - Abgeplattet einseitig (Shaker Türen)"
    Public SettingsFrontText_FrameTypeHilfe8 As String = "8 - Abgeplattet beidseitig (Shaker Türen)"
    Public SettingsDrawerDistFrontFixHilfe2 As String = "Positiver Wert = Referenz zur Mitte, negativer Wert = Referenz außen."
    Public Materialschema As String = "Materialschema"
    ''' <summary>
    ''' FaceFrame is used as a loanword. Its list gives 0 for none and 1 for a face frame, at
    ''' suffixes 1 and 2.
    ''' </summary>
    Public nameFaceFrameLanguage As String = "FaceFrame"
    Public SettingsFrontText_FaceFrame As String = "FaceFrame"
    Public SettingsFrontText_FaceFrameHilfe1 As String = "0 - Kein FaceFrame"
    Public SettingsFrontText_FaceFrameHilfe2 As String = "1 - FaceFrame"
    Public SettingsFrontText_FaceFrameWidth As String = "Breite FaceFrame"
    Public SettingsFrontText_FaceFrameWidthHilfe1 As String = "Breite FaceFrame"
    Public SettingsFrontText_FrameDivider As String = "Aufteilung"
    Public SettingsFrontText_FrameDividerHilfe1 As String = "Abstand der Aufteilung (Z1 mm/Z2 mm)"

    Public SettingsFrontText_FrameDepthShakerPocket As String = "Tiefe Tasche"
    Public SettingsFrontText_FrameDepthShakerPocketHilfe1 As String = "Tiefe der Tasche für ShakerTüren"

    Public text3DEckig As String = "3D Eckig"

    ''' <summary>
    ''' The trim fixing-panel flag is 0 for no and 1 for yes, as its help line says.
    ''' </summary>
    Public SettingsTrim_ConnectionPanelWidth As String = "Breite Blendenbefestigung"
    Public SettingsTrim_ConnectionPanelWidthHilfe1 As String = "Breite Blendenbefestigung"
    Public SettingsTrim_ConnectionPanel As String = "Blendenbefestigung"
    Public SettingsTrim_ConnectionPanelHilfe1 As String = "Blendenbefestigung j/n (0=nein, 1=ja)"
    Public SettingsTrim_Connection As String = "Verbinder"
    Public SettingsTrim_ConnectionHilfe1 As String = "Verbinder für Blendenbefestigung"
    ''' <summary>
    ''' These are the distances of the drawer's front piece to its left and right edges.
    ''' </summary>
    Public SettingsDrawerDistFrontLeft As String = "Abstand links (Vorderteil)"
    Public SettingsDrawerDistFrontLeftHilfe1 As String = "Abstand des Vorderteils zur linken Kante vom Schubkasten"
    Public SettingsDrawerDistFrontRight As String = "Abstand rechts (Vorderteil)"
    Public SettingsDrawerDistFrontRightHilfe1 As String = "Abstand des Vorderteils zur rechten Kante vom Schubkasten"

    ''' <summary>
    ''' These are the library category labels: order goods, waste, family, name, addition, and the
    ''' hardware groups.
    ''' </summary>
    Public textBestellware As String = "Bestellware"
    Public textVerschnitt As String = "Verschnitt"
    Public textFamilie As String = "Familie"
    Public textName As String = "Name"
    Public textZusatz As String = "Zusatz"
    Public textBohrbild As String = "Bohrbild"
    Public textAlle As String = "Alle"
    Public textTopfband As String = "Topfband"
    Public textAuszug As String = "Auszug"
    Public textSockelfuss As String = "Sockelfuss"
    Public textBlende As String = "Blende"
    Public textKlappe As String = "Klappe"
    Public textSchiebetuer As String = "Schiebetür"
    Public textSonstiges As String = "Sonstiges"
    Public textVerbinder As String = "Verbinder"
    Public textKonstruktion As String = "Konstruktion"
    Public textKleiderstange As String = "Kleiderstange"

    Public nameRollladenLanguage As String = "Rollladen"
    Public nameMirrorLanguage As String = "Spiegel"
    Public nameDrillOnCNCLanguage As String = "Bohrer auf CNC"
    Public nameDurchgangsverbinderLanguage As String = "Durchgangsverbinder"
    Public nameAnLRAusrichten As String = "An Lochreihe ausrichten"
    ''' <summary>
    ''' The one-front list is 0 for single drawer fronts and 1 for one front.
    ''' </summary>
    Public SettingsCabinetText_OneFront As String = "Ein Doppel"
    Public SettingsCabinetText_OneFrontHilfe1 As String = "0 - einzelne Doppel"
    Public SettingsCabinetText_OneFrontHilfe2 As String = "1 - ein Doppel"

    Public SettingsDrawerMinHeight4Fix As String = "Mindesthöhe für 4 Fixierbohrungen"
    Public SettingsCabinetText_RoHInBack As String = "Lochreihe in RW ab"
    Public SettingsCabinetText_RoHInBackHilfe1 As String = "Lochreihe in RW ab einer Breite von"
    ''' <summary>
    ''' These code 4 entries extend the wooden drawer list and the drawer construction list. Both
    ''' describe a mitred box.
    ''' </summary>
    Public SettingsFrontText_DrawerWoodTypeHilfe5 As String = "4 - Schubkasten auf Gehrung"
    Public SettingsDrawerDrawerTypeHilfe6 As String = "4=Schubkasten auf Gehrung"
    Public SettingsCabinetText_NoAngleOnVerticals As String = "Keine Schräge an Seiten und Mittelseiten"
    Public SettingsCabinetText_NoAngleOnVerticalsHilfe1 As String = "Schräge an Seiten und Mittelseiten in Dachschräge entfernen und nur kürzestes Maß verwenden."
    Public SettingsDrawerGapToSide As String = "Luft zur Seite"
    Public partListHeaderFullName As String = "Bemerkung"
    Public SettingsCabinetText_RoHRefToBottom As String = "Lochreihe im Raster"
    Public SettingsCabinetText_RoHRefToBottomHilfe1 As String = "Lochreihe im Raster referenziert am unteren Boden"
    Public Faltband As String = "Falttürbeschlag"
    Public Falttuer As String = "Falttür"
    ''' <summary>
    ''' The dragging-plinth help lines give the distance to the floor and the gap between plinth
    ''' parts for a two-door front.
    ''' </summary>
    Public DraggingPlinthHelp1 As String = "Schleppsockel - Abstand zum Fußboden"
    Public DraggingPlinthHelp2 As String = "Schleppsockel - Abstand zwischen Sockelteilen (2türige Front)"

    Public nameStopper As String = "Stopper Leiste"
    Public widthStopper As String = "Breite Stopper Leiste"
    Public widthStopperHelp As String = "Breite der Stopper Leiste an schrägem Boden"
    Public angleHorizontal As String = "Winkel schräger Boden"
    Public angleHorizontalHelp As String = "Winkel von schrägem Boden in Bereich"

    ''' <summary>
    ''' These are the markup texts, one as a percentage and one as an amount. The amount label and
    ''' its description end in a space so that a value can follow.
    ''' </summary>
    Public calcAufschlagProzentlanguage As String = "Aufschlag %"
    Public calcAufschlagProzentTextlanguage As String = "Aufschlag zu Materialpreis in Prozent"
    Public calcAufschlagEurolanguage As String = "Aufschlag "
    Public calcAufschlagEuroTextlanguage As String = "Aufschlag zu Materialpreis in "

    Public offsetfront As String = "Abstand vorne"
    Public offsetback As String = "Abstand hinten"
    Public offsettop As String = "Abstand oben"
    Public offsetbottom As String = "Abstand unten"

    ''' <summary>
    ''' The merge flag joins the items into one part when set to 1.
    ''' </summary>
    Public onepart As String = "Ein Teil"
    Public onepartHelp As String = "1 = Zu einem Teil zusammenfassen"
    Public ButtonItemsLanguage As String = "Schrankinhalt"

    Public summePlattenNetto As String = "Platten netto"
    Public summePlattenGerundet As String = "aufgerundet"

    ''' <summary>
    ''' This is a single numbered choice, code 6, held on its own.
    ''' </summary>
    Public ZBgeteilt As String = "6 - Zwischenboden in Eckschrank geteilt"

    ''' <summary>
    ''' The bottom-board list uses the same layout as the top-board list: the heading at Hilfe0 and
    ''' codes 0 to 2 at Hilfe2 to 4.
    ''' </summary>
    Public SettingsAreaText_BodenUntenHilfe0 As String = "Boden unten"
    Public SettingsAreaText_BodenUntenHilfe2 As String = "0 - Kein Boden unten"
    Public SettingsAreaText_BodenUntenHilfe3 As String = "1 - Boden unten"
    Public SettingsAreaText_BodenUntenHilfe4 As String = "2 - Traverse"

    Public nameMirrorCabLanguage As String = "Korpus spiegeln"

    Public rwTooThinForConnectors As String = "Rückwand ist dünner als 16"
    Public individualpartUniqueName As String = "Bitte eine Namen wählen der nicht existiert!"
    Public msgHeightError As String = "Höhe passt nicht!"
    Public msgWidthError As String = "Breite passt nicht!"
    Public msgDepthError As String = "Tiefe passt nicht!"
    Public passingThrough As String = "Durchgehend"

    ''' <summary>
    ''' In the interior drawer handle list the suffix equals the code, for codes 1 to 5.
    ''' </summary>
    Public replaceCab As String = "Schrank ersetzen"
    Public interiorDrawerHandle1 As String = "1 - Ausschnitt"
    Public interiorDrawerHandle2 As String = "2 - Kreis"
    Public interiorDrawerHandle3 As String = "3 - Rechteck"
    Public interiorDrawerHandle4 As String = "4 - Oval (Loch)"
    Public interiorDrawerHandle5 As String = "5 - Dreieck"

    Public connectionAreaStr As String = "Verbinderfläche"

    ''' <summary>
    ''' Nine article-ID headings share the same value, trailing space included. They are distinct
    ''' fields per panel, edge, veneer and surface, so each can be changed on its own.
    ''' </summary>
    Public partListHeaderArtikelIDPanelLanguage As String = "ArtikelID "
    Public partListHeaderArtikelIDEdgeFLanguage As String = "ArtikelID "
    Public partListHeaderArtikelIDEdgeLLanguage As String = "ArtikelID "
    Public partListHeaderArtikelIDEdgeBLanguage As String = "ArtikelID "
    Public partListHeaderArtikelIDEdgeRLanguage As String = "ArtikelID "
    Public partListHeaderArtikelIDVeneerILanguage As String = "ArtikelID "
    Public partListHeaderArtikelIDVeneerOLanguage As String = "ArtikelID "
    Public partListHeaderArtikelIDSurfaceILanguage As String = "ArtikelID "
    Public partListHeaderArtikelIDSurfaceOLanguage As String = "ArtikelID "
    Public MoveConnectorLanguage As String = "y-Versatz (-1 = löschen, Leer = Standard)"
    ''' <summary>
    ''' This prompt asks for the path to an external 2D CAD program, including the executable name.
    ''' </summary>
    Public cad2DMissing As String = "Bitte geben Sie den Pfad zu Ihrem 2D-CAD an (inkl. Name der exe)"
    Public cad2DDownload As String = "Sollten Sie keines haben, können Sie z.B. QCAD kostenlos runterladen und installieren."
    Public cad2DLink As String = "https://qcad.org"

    Public Frontansicht2d As String = "Frontansicht"
    Public Draufsichtt2d As String = "Draufsicht"
    Public Seitenansicht2d As String = "Seitenansicht"
    Public Wandansicht2d As String = "Wandansicht"
    Public Fronten2d As String = "Fronten"
    Public SettingsFrontText_HingeMoveZHilfe2 As String = "Topfband oben = P10"
    Public SettingsPlinthleg_CenterFromHilfe2 As String = "negativer Wert = 2 Sockelfüsse"
    ''' <summary>
    ''' These are the four texts for creating material sets automatically: a notice, an overwrite
    ''' warning, a question and a button caption.
    ''' </summary>
    Public msgAutoMatset1 As String = "Materialsets werden automatisch erstellt."
    Public msgAutoMatset2 As String = "Bestehende Materialsets werde evtl. überschrieben."
    Public msgAutoMatset3 As String = "Materialsets erstellen?"
    Public msgAutoMatset4 As String = "Materialsets erstellen"

    ''' <summary>
    ''' This consent text confirms that photos show no personally identifiable features.
    ''' </summary>
    Public DSGVO_KI As String = "Hiermit bestätige ich, dass auf den Fotos keine persönlich identifizierbaren Merkmale zu sehen sind."

    ''' <summary>
    ''' These are the labels of the rendering form whose title is 'KI Rendering'.
    ''' </summary>
    Public KI_Type As String = "Typ"
    Public KI_Style As String = "Stil"
    Public KI_OpenJPG As String = "jpg laden"
    Public KI_SaveJPG As String = "jpg sichern"
    Public KI_SavePrompt As String = "Prompt sichern"
    Public KI_Start As String = "Start KI"
    Public KI_Title As String = "KI Rendering"

    Public overwritStarttc3d As String = "Standard überschreiben?"
    Public opentcMAT As String = "tcMat laden"

    ''' <summary>
    ''' These are the CAD start caption, the snap-point label and the visibility label.
    ''' </summary>
    Public CAD_Start As String = "Start CAD"
    Public snappoint As String = "Snappoint"
    Public visibleYN As String = "Sichtbar"
End Class
