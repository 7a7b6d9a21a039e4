<Serializable>
Partial Public Class language




























    Public msgConnectToInternet As String
    Public msgKeineLizenz As String
    Public msgDateBeforeLicFile As String
    Public msgHinweis As String
    Public msgUpdateAvailable As String
    Public msgYourVersion As String
    Public msgNoUpdateAvailable As String

    Public SettingsVerticalText_OffsetAtVertical As String
    Public SettingsVerticalText_OffsetAtVerticalHilfe As String


End Class
