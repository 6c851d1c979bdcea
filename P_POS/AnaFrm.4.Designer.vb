Partial Class AnaFrm
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents TARIH_ALICI As System.ComponentModel.BackgroundWorker
    Friend WithEvents YS_KAPALI As DevExpress.XtraEditors.TileItem
    Friend WithEvents AxCIDv51 As Axcidv5callerid.AxCIDv5
    Friend WithEvents TileGroup2 As DevExpress.XtraEditors.TileGroup
    Friend WithEvents buton_grup As DevExpress.XtraEditors.TileGroup
    Friend WithEvents TileGroup1 As DevExpress.XtraEditors.TileGroup
    Friend WithEvents TileGroup4 As DevExpress.XtraEditors.TileGroup
    Friend WithEvents YS_ACIK As DevExpress.XtraEditors.TileItem
    Friend WithEvents YS_YOGUN As DevExpress.XtraEditors.TileItem
    Friend WithEvents GONDER_WORK As System.ComponentModel.BackgroundWorker
    Friend WithEvents GONDER_TIMMER As System.Windows.Forms.Timer
    Friend WithEvents SERVERDEN_AL_WORK As System.ComponentModel.BackgroundWorker
    Friend WithEvents GRIS_KOTROL As System.Windows.Forms.Timer
    Friend WithEvents YemekSepetiTimer As System.Windows.Forms.Timer
    Friend WithEvents YEMEK_SEPETI_WORK As System.ComponentModel.BackgroundWorker
    Friend WithEvents RESIMLERI_AL As System.ComponentModel.BackgroundWorker
End Class
