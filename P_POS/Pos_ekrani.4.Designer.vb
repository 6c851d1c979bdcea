Partial Class Pos_ekrani
    Inherits System.Windows.Forms.Form

    Friend WithEvents ISKONTO_ONCESI_TOPLAM As System.Windows.Forms.Label
    Friend WithEvents YAPILAN_ISKONTO As System.Windows.Forms.Label
    Friend WithEvents FK_DEGISIM_FISI As System.Windows.Forms.Button
    Friend WithEvents PAKET As System.Windows.Forms.Button
    Friend WithEvents KLAVYE As System.Windows.Forms.Button
End Class
