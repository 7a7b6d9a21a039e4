Imports devDept.Eyeshot.Entities

Partial Public Class SettingsCabinet
    ' Look of the boards in the help sketches of this dialog, as in the other settings dialogs.
    Dim meshNatureType As Mesh.natureType = Mesh.natureType.RuledGlossy
    Dim edgeStyleType As Mesh.edgeStyleType = Mesh.edgeStyleType.Sharp
End Class
