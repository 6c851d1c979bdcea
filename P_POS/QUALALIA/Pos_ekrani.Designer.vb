Imports P_POS
Namespace Global.QUALALIA
Partial Class Pos_ekrani
    Inherits System.Windows.Forms.Form

    Friend WithEvents ADET As System.Windows.Forms.Button
    Friend WithEvents r7 As System.Windows.Forms.Button
    Friend WithEvents r0 As System.Windows.Forms.Button
    Friend WithEvents r9 As System.Windows.Forms.Button
    Friend WithEvents r8 As System.Windows.Forms.Button
    Friend WithEvents REnter As System.Windows.Forms.Button
    Friend WithEvents Yildiz As System.Windows.Forms.Button
    Friend WithEvents rN As System.Windows.Forms.Button
    Friend WithEvents r1 As System.Windows.Forms.Button
    Friend WithEvents r2 As System.Windows.Forms.Button
    Friend WithEvents r3 As System.Windows.Forms.Button
    Friend WithEvents r4 As System.Windows.Forms.Button
    Friend WithEvents r5 As System.Windows.Forms.Button
    Friend WithEvents r6 As System.Windows.Forms.Button
    Friend WithEvents RClear As System.Windows.Forms.Button
    Friend WithEvents SON_SATIR As DevExpress.XtraEditors.LabelControl
    Friend WithEvents bilgi As DevExpress.XtraEditors.LabelControl
    Friend WithEvents KalanLbl As DevExpress.XtraEditors.LabelControl
    Friend WithEvents ToplamLlb As DevExpress.XtraEditors.LabelControl
    Friend WithEvents BELGE_NOTU_LABEL As DevExpress.XtraEditors.LabelControl
    Friend WithEvents MasaSecBtn As System.Windows.Forms.Button
    Friend WithEvents CariSecBtn As System.Windows.Forms.Button
    Friend WithEvents FIS_IPTAL As System.Windows.Forms.Button
    Friend WithEvents KT_TAHSILAT As System.Windows.Forms.Button
    Friend WithEvents CIKIS As System.Windows.Forms.Button
    Friend WithEvents Aranan As DevExpress.XtraEditors.TextEdit
    Friend WithEvents BELGE_NOTU As System.Windows.Forms.Button
    Friend WithEvents ADISYON As System.Windows.Forms.Button
    Friend WithEvents MUTFAK As System.Windows.Forms.Button
    Friend WithEvents FIYAT_SEC As System.Windows.Forms.Button
    Friend WithEvents KISI_SAYISI As System.Windows.Forms.Button
    Friend WithEvents PERSONEL As System.Windows.Forms.Button
    Friend WithEvents SANDALYE_X As System.Windows.Forms.Button
    Friend WithEvents BOL As System.Windows.Forms.Button
    Friend WithEvents SATIR_FIYAT_DEGIS As System.Windows.Forms.Button
    Friend WithEvents SATIR_IPTAL As System.Windows.Forms.Button
    Friend WithEvents IKRAM As System.Windows.Forms.Button
    Friend WithEvents AZALT As System.Windows.Forms.Button
    Friend WithEvents ARTIR As System.Windows.Forms.Button
    Friend WithEvents URUN_NOTU As System.Windows.Forms.Button
    Friend WithEvents WB As System.ComponentModel.BackgroundWorker
    Friend WithEvents PARCALA As System.Windows.Forms.Button
End Class
End Namespace
