' Holds German user-facing texts as public string fields with defaults, serializable for storage
' or transfer: connection, license and update messages plus one setting's label and help.
<Serializable>
Partial Public Class language




























    Public msgConnectToInternet As String = "Bitte mit Internet verbinden!"
    Public msgKeineLizenz As String = "Keine gültige Lizenz!"
    Public msgDateBeforeLicFile As String = "Datum liegt vor Datum in Lizenzdatei!"
    Public msgHinweis As String = "Hinweis"
    Public msgUpdateAvailable As String = "Ein Update ist verfügbar!"
    Public msgYourVersion As String = "Ihre Version"
    Public msgNoUpdateAvailable As String = "Kein Update verfügbar!"

    ''' <summary>
    ''' Label for the connector offset at the middle side; the next field holds its help text.
    ''' </summary>
    Public SettingsVerticalText_OffsetAtVertical As String = "Versatz an Mittelseite"
    Public SettingsVerticalText_OffsetAtVerticalHilfe As String = "Versatz von Verbindern an Mittelseite um Kollision zu vermeiden."


End Class
