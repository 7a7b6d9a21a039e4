Partial Class partDisplay
    Inherits System.Windows.Forms.Form

End Class
