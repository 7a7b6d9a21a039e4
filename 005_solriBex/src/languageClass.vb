' Reads a JSON language file, applies it through changeLanguage, and can write indented JSON
' copies back to disk.
Imports Newtonsoft.Json

Partial Public Class language

    Public Sub Save(path As String)
        ' Serializes a freshly constructed language rather than Me, so the saved file holds the
        ' constructor's values.
        Dim newJson As String = JsonConvert.SerializeObject(New language(), Formatting.Indented)
        If newJson IsNot Nothing Then
            System.IO.File.WriteAllText(path, newJson)
        End If
    End Sub
    Public Sub Load(path As String)
        If Not System.IO.File.Exists(path) Then
            ' A missing path falls back to the English file beside the executable; if that is also
            ' missing, ReadAllText throws.
            path = Application.StartupPath + "\en-EN.tcLang"
        End If
        Dim newJson As String = System.IO.File.ReadAllText(path, System.Text.Encoding.UTF8)
        Dim deserialized_conf As language = JsonConvert.DeserializeObject(Of language)(newJson)
        If deserialized_conf IsNot Nothing Then
            changeLanguage(deserialized_conf)
            If TelteDex2017.saveLlanguageUsed Then
                Dim nj As String = JsonConvert.SerializeObject(deserialized_conf, Formatting.Indented)
                If nj IsNot Nothing Then
                    ' Appending "1" leaves the source untouched, e.g. de.tcLang is copied to
                    ' de.tcLang1.
                    System.IO.File.WriteAllText(path + "1", nj)
                End If
            End If
        End If


    End Sub

End Class
