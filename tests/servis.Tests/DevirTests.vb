Imports System.Windows.Forms
Imports servis
Imports Xunit

Public Class DevirTests
    <Fact>
    Public Sub Load_FindsBothConnectionStrings_AndEnablesStart()
        Using f As New DEVIR()
            f.Show()
            Assert.Equal("ESKI", f.ESKI.Text)
            Assert.Equal("YENI", f.YENI.Text)
            Assert.True(f.BASLA.Enabled)
            Assert.Equal(Date.Today, CDate(f.TRH.EditValue))
        End Using
    End Sub

    <Fact>
    Public Sub StockBalanceOptions_ExcludeEachOther()
        Using f As New DEVIR()
            f.STOK_BAKIYE_AL_SUAN.Checked = True
            f.STOK_BAKIYE_AL_tarih.Checked = True
            Assert.False(f.STOK_BAKIYE_AL_SUAN.Checked)
            f.STOK_BAKIYE_AL_SUAN.Checked = True
            Assert.False(f.STOK_BAKIYE_AL_tarih.Checked)
        End Using
    End Sub

    <Fact>
    Public Sub BolgeselSayi_TurnsTheMachinesNumberIntoInvariantText()
        ' A balance as this machine writes it ("1,234.5" or "1.234,5") is sent as "1234.5".
        Dim tutar As Decimal = 1234.5D
        Assert.Equal("1234.5", New DataLayer().BolgeselSayi(tutar.ToString("N1")))
    End Sub
End Class
