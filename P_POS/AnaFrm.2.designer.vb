Partial Class AnaFrm
    Inherits System.Windows.Forms.Form

End Class
