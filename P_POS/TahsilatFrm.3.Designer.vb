Partial Class TahsilatFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents P_KUR As System.Windows.Forms.Label
    Friend WithEvents P_DOVIZ_AD As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents PARA_TXT As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TUTAR_TXT As DevExpress.XtraEditors.TextEdit
    Friend WithEvents DOVIZ_AD As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents KUR As System.Windows.Forms.Label
    Friend WithEvents GELEN_TUTAR As System.Windows.Forms.Label
    Friend WithEvents TL_TXT As System.Windows.Forms.Label
    Friend WithEvents PARAUSTU_TXT As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TOL_TIP As System.Windows.Forms.ToolTip
    Friend WithEvents FIS_NUMARASI_TEXT As DevExpress.XtraEditors.TextEdit
    Friend WithEvents SERI_NO_TEXT As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ENAZ_7_KAREKTER As System.Windows.Forms.Label
    Friend WithEvents ONVEYA_11_KAREKTER As System.Windows.Forms.Label
End Class
