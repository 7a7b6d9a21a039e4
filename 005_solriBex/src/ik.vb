''' <summary>
''' The material choice of the part window (partDisplay.drawTexture): the combo texts split at the
''' description separator, and the filters that find each in its catalogue by the key before it.
''' </summary>
Public Class ik
    Public bos As String()   ' board (ComboBoxEx2)
    Public bot As String()   ' veneer inside (ComboBoxEx3)
    Public bou As String()   ' veneer outside (ComboBoxEx4)
    Public bov As String()   ' surface inside (ComboBoxEx6)
    Public bow As String()   ' surface outside (ComboBoxEx5)
    Public box As String()   ' edge front (ComboBoxEx8)
    Public boy As String()   ' edge back (ComboBoxEx7)
    Public boz As String()   ' edge left (ComboBoxEx9)
    Public bpa As String()   ' edge right (ComboBoxEx10)

    Private Shared Function key(parts As String()) As String
        If parts Is Nothing OrElse parts.Length = 0 Then Return ""
        Return parts(0).Trim()
    End Function

    Public Function bpb(p As Panels) As Boolean
        Return p.panelName = key(bos)
    End Function
    Public Function bpc(s As Surfaces) As Boolean
        Return s.surfaceName = key(bov)
    End Function
    Public Function bpd(s As Surfaces) As Boolean
        Return s.surfaceName = key(bow)
    End Function
    Public Function bpe(v As Veneers) As Boolean
        Return v.veneerName = key(bot)
    End Function
    Public Function bpf(v As Veneers) As Boolean
        Return v.veneerName = key(bou)
    End Function
    Public Function bpg(e As Edges) As Boolean
        Return e.edgeName = key(boz)
    End Function
    Public Function bph(e As Edges) As Boolean
        Return e.edgeName = key(bpa)
    End Function
    Public Function bpi(e As Edges) As Boolean
        Return e.edgeName = key(boy)
    End Function
    Public Function bpj(e As Edges) As Boolean
        Return e.edgeName = key(box)
    End Function
End Class
