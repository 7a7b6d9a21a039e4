Partial Class SlidingDoorDetails
    Inherits System.Windows.Forms.Form

End Class
