Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars.Docking
Imports DevExpress.XtraEditors
Partial Class Pos_ekrani
    Inherits System.Windows.Forms.Form

End Class
