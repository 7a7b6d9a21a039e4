''' <summary>
''' Names and state of the drawer-runner wizard that its handlers share.
''' </summary>
Partial Public Class wizzardAuszug
    ' Attribute types of the partner catalogue (segment 4 of a combo entry) and the id each selects.
    Private nameTypZargensystem As String = "Zargensystem"
    Private nameTypFarbe As String = "Farbe"
    Private nameTypBelastbarkeit As String = "Belastbarkeit"
    Private nameTypOeffnung As String = "Öffnung"
    Private nameTypAnwendung As String = "Anwendung"
    Private nameTypFrontbefestigung As String = "Frontbefestigung"
    Private nameTypSystemhoehe As String = "Systemhöhe"
    Private nameTypNennlaenge As String = "Nennlänge"
    Dim idFrontbefestigung As Integer

    ''' <summary>
    ''' The level whose type is the nominal length is the last one that must be chosen
    ''' (minNeededZargen counts the required levels); checkStrDrawer is the chosen runner as
    ''' "Zargen;ids;..." or "MHL;ids;...", "-1" while a required level is open.
    ''' </summary>
    Private triggerminNeeded As String = nameTypNennlaenge
    Dim minNeededZargen As Integer
    Dim checkStrDrawer As String = ""

    ''' <summary>
    ''' Choice to show again when the wizard opens (set by SettingsFront): type and nine level ids.
    ''' </summary>
    Public Shared useCheckStrArray As String()

    ' Column headers of the result grid.
    Dim strSystemhoehe As String = nameTypSystemhoehe
    Dim strNennlänge As String = nameTypNennlaenge

    ' Wizard strings of the listed runners and the fields of the one being read.
    Dim wizzardStrings As List(Of String)
    Dim wizzardArray As String()

    ' The partner catalogue (BGR*.csv) as the wizard reads it, in its own structures.
    Private dataWizzard As BGRObjektKetten
    Private dataWizzardList As List(Of BGRObjektKetten)
    Private dataWizzardBed As BGRObjektBedingungen
    Private dataWizzardBedList As List(Of BGRObjektBedingungen)
    Private dataWizzardMatBed As BGRMatBedingungen
    Private dataWizzardMatBedList As List(Of BGRMatBedingungen)
    Private dataWizzardMatRef As BGRObjektMatReferenz
    Private dataWizzardMatRefList As List(Of BGRObjektMatReferenz)
    Private dataWizzardMatDaten As BGRObjektMatDaten
    Private dataWizzardMatDatenList As List(Of BGRObjektMatDaten)
    Private dataWizzardBearbeitung As BGRObjektBearbeitungen
    Private dataWizzardBearbeitungenList As List(Of BGRObjektBearbeitungen)

    ' Columns of the newer condition file (BGRObjektBedingungen.csv) the Systemhöhe filter compares;
    ' the reader fills NodeID, ObjektID and Bedingung only, so the others stay empty.
    Partial Public Structure BGRObjektBedingungen
        Public RefValue As String
        Public anwendungID As String
        Public zargensystemID As String
        Public nennlaengeID As String
        Public systemhoeheID As String
    End Structure
End Class
