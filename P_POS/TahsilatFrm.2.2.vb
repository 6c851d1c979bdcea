' Holds the payment form's discount and auto-closing card properties, plus the routine that resets
' the form for a new entry. Setting the discount amount immediately refreshes its label,
' converting the amount with the rate typed on the form. Yeni clears the payment list, customer,
' flags, fields and input boxes, and keeps the previous customer's id before dropping the
' customer.
Partial Public Class TahsilatFrm
    Inherits System.Windows.Forms.Form

#Region "Variables"

#End Region

#Region "Properties"

    Public Property TahsilatiOtomatikKapatanKart As Long
        Get
            Return _tahsilatiOtomatikKapatanKart
        End Get
        Set(value As Long)
            ' Only -1 or Sabitler.KullaniciKasasi is kept as given; any other value is stored as
            ' 0.
            If value = -1 OrElse value = Sabitler.KullaniciKasasi Then
                _tahsilatiOtomatikKapatanKart = value
            Else
                _tahsilatiOtomatikKapatanKart = 0
            End If
        End Set
    End Property

    Public Property IndirlenTutar As Decimal
        Get
            Return _indirlenTutar
        End Get
        Set(value As Decimal)
            _indirlenTutar = value
            ' The label is recomputed on every assignment, so resetting the amount to 0 also
            ' restores the default caption.
            TahsilatIndirimYazisi()
        End Set
    End Property

    Private Sub TahsilatIndirimYazisi()
        ' Both values must be nonzero; rate text that does not parse becomes 0 through CDec_'s
        ' default, which avoids dividing by zero. For example, an amount of 100 at rate 2 shows
        ' the rounded 50.
        If _indirlenTutar <> 0 AndAlso Sabitler.CDec_(TahsilatDovizKur.Text, 0D) <> 0D Then
            TAHSILAT_INDIRIMI.Text = Sabitler.Yuvarla(_indirlenTutar / Sabitler.CDec_(TahsilatDovizKur.Text, 0D)).ToString
        Else
            TAHSILAT_INDIRIMI.Text = SabitTexList.GetInstance().TahsilatIndirimi
        End If

    End Sub

#End Region

#Region "Methods"

    Public Overloads Sub Yeni()
        Tahsilatlar = New List(Of Tahsilat)
        ' Uses the property rather than the field, so the discount label is reset as well.
        IndirlenTutar = 0
        PosEkranindaGeciciIskontoVarmi = False
        If Not IsNothing(Carii) Then
            ' The id is saved before Carii is cleared, so it survives the reset.
            _oncekiCariId = Carii.Id
            Carii = Nothing
        End If
        BelgeBilgi = New BelgeTipi
        VarsayilanBasimTipi = 0
        TahsilattakiGarsoniyeTutari = 0
        GelenBelgeTipiSabit = False
        _tahsilatiOtomatikKapatanKart = 0

        _tahsilatiOtomatikKapatanKart = 0
        GiderPusulasiYapilaMaz = False
        _posEkranindanGelenTutar = 0
        _geciciPosIskontoUstLimit = 0
        _klavyeNerde = "T"

        txtEmailTxt.Text = String.Empty
        txtFisNumarasiTxt.Text = String.Empty
        txtTahsilatTutari.Text = String.Empty
        txtPASAPORT_NO_TXT.Text = String.Empty
        txtParaUstuTutar.Text = String.Empty
        txtSeriNoTxt.Text = String.Empty
        txtParaTutari.Text = String.Empty
        txtVergiDairesiTxt.Text = String.Empty
        txtVergiNumarasiTxt.Text = String.Empty

        txtYerelParaUstu.Text = String.Empty
        txtTahsilIcinGelenTutar.Text = String.Empty
        txtMusteriAdiTxt.Text = String.Empty
        txtMusteriTipiLbl.Text = String.Empty
        txtENAZ_7_KAREKTER.Text = String.Empty
        txtONVEYA_11_KAREKTER.Text = String.Empty

        txtTELEFON.Text = String.Empty
        ' Returns the tab control to its first page.
        TABKONTROL.SelectedTabPageIndex = 0
    End Sub

#End Region

End Class
