Partial Class AnaFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents WorkerTarihAlici As System.ComponentModel.BackgroundWorker
    Friend WithEvents Tile_Control As DevExpress.XtraEditors.TileControl
    Friend WithEvents TileMasaPaketRezervasyon As DevExpress.XtraEditors.TileGroup
    Friend WithEvents FK_MASALAR As DevExpress.XtraEditors.TileItem
    Friend WithEvents PAKET_SERVIS As DevExpress.XtraEditors.TileItem
    Friend WithEvents ARAYANLAR As DevExpress.XtraEditors.TileItem
    Friend WithEvents FK_REZERVASYON As DevExpress.XtraEditors.TileItem
    Friend WithEvents FK_REZERVASYON_LISTESI As DevExpress.XtraEditors.TileItem
    Friend WithEvents TileRaporFinans As DevExpress.XtraEditors.TileGroup
    Friend WithEvents RAPORLAR As DevExpress.XtraEditors.TileItem
    Friend WithEvents MALI_RAPORLAR As DevExpress.XtraEditors.TileItem
    Friend WithEvents TAHSILAT As DevExpress.XtraEditors.TileItem
    Friend WithEvents MASRAF_GIRISI As DevExpress.XtraEditors.TileItem
    Friend WithEvents ODEME As DevExpress.XtraEditors.TileItem
    Friend WithEvents KAPAT As DevExpress.XtraEditors.TileItem
    Friend WithEvents TitSatis As DevExpress.XtraEditors.TileGroup
    Friend WithEvents SATIS As DevExpress.XtraEditors.TileItem
    Friend WithEvents ERP12 As DevExpress.XtraEditors.TileItem
    Friend WithEvents INI_AYARLAR As DevExpress.XtraEditors.TileItem
    Friend WithEvents SES As DevExpress.XtraEditors.TileItem
    Friend WithEvents SES_AYAR As DevExpress.XtraEditors.TileItem
    Friend WithEvents SERVER_BAGALNTI_VARMI As System.Windows.Forms.Label
    Friend WithEvents GONDERILMEMIS As System.Windows.Forms.Label
    Friend WithEvents TELEFON_RESMI As System.Windows.Forms.Label
    Friend WithEvents VRS As System.Windows.Forms.Label
    Friend WithEvents BILGI_ALIM_DURUMU As System.Windows.Forms.Label
    Friend WithEvents RESIM As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents AD_KULLANICI As System.Windows.Forms.Label
    Friend WithEvents ZAMAN As DevExpress.XtraEditors.LabelControl
    Friend WithEvents WorkerGonder As System.ComponentModel.BackgroundWorker
    Friend WithEvents TimmerGonger As System.Windows.Forms.Timer
    Friend WithEvents WorkerServerdanAl As System.ComponentModel.BackgroundWorker
    Friend WithEvents TimmerKullaniciSayisiKotrol As System.Windows.Forms.Timer
    Friend WithEvents LEF As DevExpress.LookAndFeel.DefaultLookAndFeel
    Friend WithEvents WorkerLogBosalt As System.ComponentModel.BackgroundWorker
    Friend WithEvents WorkerMerkeziPaket As System.ComponentModel.BackgroundWorker
    Friend WithEvents WorkerYaz As System.ComponentModel.BackgroundWorker
    Friend WithEvents TimmerYazKotrol As System.Windows.Forms.Timer
    Friend WithEvents TimmerBaglantiYoksaKapat As System.Windows.Forms.Timer
    Friend WithEvents TimmerMerkeziPaket As System.Windows.Forms.Timer
    Friend WithEvents yedekAl As DevExpress.XtraEditors.TileItem
    Friend WithEvents DIS_PANEL As MyTableLayoutPanel
    Friend WithEvents ALT_PANEL As MyTableLayoutPanel
    Friend WithEvents UST_PANEL As MyTableLayoutPanel
    Friend WithEvents aktifKasaAdi As System.Windows.Forms.Label
    Friend WithEvents eCallerTimmer As System.Windows.Forms.Timer

End Class
