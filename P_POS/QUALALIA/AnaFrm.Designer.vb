Imports P_POS
Namespace Global.QUALALIA
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AnaFrm
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TARIH_ALICI As System.ComponentModel.BackgroundWorker
    Friend WithEvents YS_KAPALI As DevExpress.XtraEditors.TileItem
    Friend WithEvents AxCIDv51 As Axcidv5callerid.AxCIDv5
    Friend WithEvents Tile_Control As DevExpress.XtraEditors.TileControl
    Friend WithEvents TileGroup2 As DevExpress.XtraEditors.TileGroup
    Friend WithEvents FK_MASALAR As DevExpress.XtraEditors.TileItem
    Friend WithEvents PAKET_SERVIS As DevExpress.XtraEditors.TileItem
    Friend WithEvents ARAYANLAR As DevExpress.XtraEditors.TileItem
    Friend WithEvents FK_REZERVASYON As DevExpress.XtraEditors.TileItem
    Friend WithEvents FK_REZERVASYON_LISTESI As DevExpress.XtraEditors.TileItem
    Friend WithEvents buton_grup As DevExpress.XtraEditors.TileGroup
    Friend WithEvents RAPORLAR As DevExpress.XtraEditors.TileItem
    Friend WithEvents MALI_RAPORLAR As DevExpress.XtraEditors.TileItem
    Friend WithEvents TAHSILAT As DevExpress.XtraEditors.TileItem
    Friend WithEvents MASRAF_GIRISI As DevExpress.XtraEditors.TileItem
    Friend WithEvents ODEME As DevExpress.XtraEditors.TileItem
    Friend WithEvents KAPAT As DevExpress.XtraEditors.TileItem
    Friend WithEvents TileGroup1 As DevExpress.XtraEditors.TileGroup
    Friend WithEvents SATIS As DevExpress.XtraEditors.TileItem
    Friend WithEvents ERP12 As DevExpress.XtraEditors.TileItem
    Friend WithEvents INI_AYARLAR As DevExpress.XtraEditors.TileItem
    Friend WithEvents SES As DevExpress.XtraEditors.TileItem
    Friend WithEvents SES_AYAR As DevExpress.XtraEditors.TileItem
    Friend WithEvents TileGroup4 As DevExpress.XtraEditors.TileGroup
    Friend WithEvents YS_ACIK As DevExpress.XtraEditors.TileItem
    Friend WithEvents YS_YOGUN As DevExpress.XtraEditors.TileItem
    Friend WithEvents SERVER_BAGALNTI_VARMI As System.Windows.Forms.Label
    Friend WithEvents GONDERILMEMIS As System.Windows.Forms.Label
    Friend WithEvents TELEFON_RESMI As System.Windows.Forms.Label
    Friend WithEvents VRS As System.Windows.Forms.Label
    Friend WithEvents BILGI_ALIM_DURUMU As System.Windows.Forms.Label
    Friend WithEvents RESIM As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents AD_KULLANICI As System.Windows.Forms.Label
    Friend WithEvents ZAMAN As System.Windows.Forms.Label
    Friend WithEvents GONDER_WORK As System.ComponentModel.BackgroundWorker
    Friend WithEvents GONDER_TIMMER As System.Windows.Forms.Timer
    Friend WithEvents SERVERDEN_AL_WORK As System.ComponentModel.BackgroundWorker
    Friend WithEvents GRIS_KOTROL As System.Windows.Forms.Timer
    Friend WithEvents LEF As DevExpress.LookAndFeel.DefaultLookAndFeel
    Friend WithEvents YemekSepetiTimer As System.Windows.Forms.Timer
    Friend WithEvents YEMEK_SEPETI_WORK As System.ComponentModel.BackgroundWorker
    Friend WithEvents RESIMLERI_AL As System.ComponentModel.BackgroundWorker
    Friend WithEvents LOGBOSALT_WORK As System.ComponentModel.BackgroundWorker
    Friend WithEvents MERKEZ_PAKET_WORK As System.ComponentModel.BackgroundWorker
    Friend WithEvents YAZ_WORK As System.ComponentModel.BackgroundWorker
    Friend WithEvents YAZ_KOTROL_TIMMER As System.Windows.Forms.Timer
    Friend WithEvents BAGLANTI_YOKSA_KAPAT As System.Windows.Forms.Timer
    Friend WithEvents MERKEZ_PAKET_TIMMER As System.Windows.Forms.Timer
    Friend WithEvents yedekAl As DevExpress.XtraEditors.TileItem
    Friend WithEvents DIS_PANEL As QUALALIA.MyTableLayoutPanel
    Friend WithEvents ALT_PANEL As QUALALIA.MyTableLayoutPanel
    Friend WithEvents UST_PANEL As QUALALIA.MyTableLayoutPanel
    Friend WithEvents NorsatiaPaketTimer As System.Windows.Forms.Timer
    Friend WithEvents NorsatiaPaketBck As System.ComponentModel.BackgroundWorker
    Friend WithEvents aktifKasaAdi As System.Windows.Forms.Label
    Friend WithEvents btnBos As System.Windows.Forms.Button
    Friend WithEvents NORSATIA_YOGUN As DevExpress.XtraEditors.TileItem
    Friend WithEvents NORSATIA_ACIK As DevExpress.XtraEditors.TileItem
    Friend WithEvents NORSATIA_KAPALI As DevExpress.XtraEditors.TileItem
End Class
End Namespace
