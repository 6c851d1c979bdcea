Partial Class TahsilatFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents VERGI_NUMARASI_TEXT As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents MUSTERI_AD_TXT As DevExpress.XtraEditors.TextEdit
    Friend WithEvents EMAIL_TXT As DevExpress.XtraEditors.TextEdit
    Friend WithEvents FIS_TIPI_TXT As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents VERGI_DAIRESI_TXT As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ADRES_TXT As DevExpress.XtraEditors.TextEdit
    Friend WithEvents MUSTERI_TIPI_XX As System.Windows.Forms.Label
    Friend WithEvents OZEL_KOD_1 As DevExpress.XtraEditors.SearchLookUpEdit
    Friend WithEvents FIS_OZEL_KOD As System.Windows.Forms.Label
    Friend WithEvents KARTLAR As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents DOVIZLER As System.Windows.Forms.TableLayoutPanel

End Class
