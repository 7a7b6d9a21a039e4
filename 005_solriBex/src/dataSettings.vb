''' <summary>
''' Bundles one setting's name, picture, display text and current value with a separate field for a
''' new value.
''' </summary>
Public Class dataSettings
        ' MODIFIED SETTINGS PROPIERTYES
    Public nameSetting As String
    Public pictureSetting As Image
        Public valSetting As String
    Public newValSetting As String
    Public textSetting As String

    Public Sub New(name As String, picture As Image, text As String, vals As String)
            Me.nameSetting = name
            Me.pictureSetting = picture
            Me.textSetting = text
            Me.valSetting = vals
            ' The new value starts as an empty string rather than Nothing.
            Me.newValSetting = ""

        End Sub
End Class
