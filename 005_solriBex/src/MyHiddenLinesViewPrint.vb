Imports devDept.Eyeshot

''' <summary>
''' Hidden-line view of the part viewport that prints itself: partDisplay works it out with DoWork
''' and, in PrintPage, sets PrintRect and calls Print.
''' </summary>
Public Class MyHiddenLinesViewPrint
    Inherits HiddenLinesViewOnPaper

    Public Sub New(settings As HiddenLinesViewSettings)
        MyBase.New(settings)
    End Sub
End Class
