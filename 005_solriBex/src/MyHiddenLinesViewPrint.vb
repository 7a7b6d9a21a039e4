Imports devDept.Eyeshot

''' <summary>
''' Hidden-line view of the part viewport that prints itself: partDisplay starts it with StartWork
''' and, in PrintPage, sets PrintRect and calls Print.
''' </summary>
Public Class MyHiddenLinesViewPrint
    Inherits HiddenLinesViewOnPaper

    Public Sub New(settings As HiddenLinesViewSettings)
        MyBase.New(settings)
    End Sub
End Class
