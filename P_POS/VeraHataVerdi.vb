''' <summary>
''' Shown by VeraMain when the register stays busy after a sale (VeraHata.YazdimiSorusu): the
''' cashier says whether receipt S was printed. OK means printed, paid in cash when AQ is 0 or by
''' card through acquirer AQ; Cancel means not printed. KasaAgaBaglini shows whether the register
''' answered a ping.
''' </summary>
Public Class VeraHataVerdi
    Inherits System.Windows.Forms.Form

    Public KasaAgaBaglini As Boolean
    Public S As String = ""
    Public AQ As Integer = 0

    Private ReadOnly _mesaj As New Label With {.Location = New Drawing.Point(12, 12), .Size = New Drawing.Size(436, 80)}
    Private ReadOnly _acquirer As New NumericUpDown With {.Location = New Drawing.Point(300, 100), .Size = New Drawing.Size(148, 24), .Minimum = 1, .Maximum = 999, .Value = 1}

    Public Sub New()
        Text = "V E R A"
        StartPosition = FormStartPosition.CenterScreen
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ClientSize = New Drawing.Size(460, 190)
        Controls.Add(_mesaj)
        Controls.Add(New Label With {.Text = "Banka (acquirer) no:", .Location = New Drawing.Point(160, 103), .AutoSize = True})
        Controls.Add(_acquirer)
        Controls.Add(Buton("Basıldı - Nakit", 12, DialogResult.OK, False))
        Controls.Add(Buton("Basıldı - Kart", 162, DialogResult.OK, True))
        Controls.Add(Buton("Basılmadı", 312, DialogResult.Cancel, False))
    End Sub

    Protected Overrides Sub OnShown(e As EventArgs)
        MyBase.OnShown(e)
        _mesaj.Text = If(KasaAgaBaglini, "Kasa ağa bağlı.", "Kasa ağa bağlı DEĞİL.") & Environment.NewLine &
            "Fiş (" & S & ") kasadan basıldı mı?"
    End Sub

    Private Function Buton(baslik As String, x As Integer, sonuc As DialogResult, kart As Boolean) As Button
        Dim b As New Button With {.Text = baslik, .Location = New Drawing.Point(x, 138), .Size = New Drawing.Size(136, 40)}
        AddHandler b.Click, Sub()
                                AQ = If(kart, CInt(_acquirer.Value), 0)
                                DialogResult = sonuc
                                Close()
                            End Sub
        Return b
    End Function
End Class
