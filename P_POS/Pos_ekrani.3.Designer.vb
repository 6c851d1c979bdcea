Partial Class Pos_ekrani
    Inherits System.Windows.Forms.Form

End Class
