Partial Class F_Main
    Inherits System.Windows.Forms.Form

End Class
