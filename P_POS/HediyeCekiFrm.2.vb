' A gift-voucher entry dialog for the POS screen: the user types a voucher number, and the lookup
' checks that it exists, is not expired, is not already on the current receipt and is not in the
' caller's exclusion list. A valid voucher sets HediyeCekiTutari and KullanilanHediyeCekiId and
' closes with OK. In till mode (card id 0) it also appends a Tahsilat to Tahsilatlar for the
' caller to read. In card mode only the amount is exposed and the button that cancels all vouchers
' is hidden.
Imports Extensions
Imports Utility

Public Class HediyeCekiFrm

    ''' <summary>
    ''' Amount still owed. Fixed vouchers are compared against it and percentage vouchers are
    ''' computed from it.
    ''' </summary>
    Private ReadOnly _kalan As Decimal = 0
    Private ReadOnly _hediyeCekiniKullananKartId As Long

    Public Tahsilatlar As New List(Of Tahsilat)
    Public HediyeCekiTutari As Decimal
    Public KullanilanHediyeCekiId As Long
    ''' <summary>
    ''' May be Nothing or empty, so the lookup checks it with ExNotEmptyList before calling
    ''' Contains.
    ''' </summary>
    Private _kullanilamayacakHediyeCekleri As List(Of Long)


    Public Sub New(hediyeCekiniKullananKartId As Long, kalan As Decimal, kullanilamayacakHediyeCekleri As List(Of Long))
        InitializeComponent()
        _kalan = kalan
        _hediyeCekiniKullananKartId = hediyeCekiniKullananKartId
        _kullanilamayacakHediyeCekleri = kullanilamayacakHediyeCekleri
    End Sub

    Private Sub HEDIYE_CEKI_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.KeyPreview = True
        ' A card id of 0 means till mode, where the cancel-all-vouchers button stays visible. In
        ' card mode, hiding that button lets the keyboard button span both columns.
        If _hediyeCekiniKullananKartId = 0 Then
            SetLocationProductListTop(Me)
        Else
            HEDIYE_CEKLERINI_IPTAL_ET.Visible = False
            anapanel.SetColumnSpan(klavyex, 2)
            SetLocationCenter(Me)
        End If

        Dil.Change(Me)
    End Sub

    Private Sub SEC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SEC.Click
        SecEvent()
    End Sub

    Private Sub SecEvent()
        ' Any positive card id selects card mode, which skips TahsilatIsle, so Tahsilatlar stays
        ' unchanged.
        If (_hediyeCekiniKullananKartId > 0) Then
            'eger hediye ceki kullanan kartda para iadesi yapilacaksa tahsilata yazmaz sadece tahsilat icin uygunsa tutarini degiskene atar ve busekilde form kapatilir.
            HediyeCekiileTahsilat(False)
        Else
            HediyeCekiileTahsilat(True)
        End If
    End Sub

    Private Sub HediyeCekiileTahsilat(tahsilatlarIslenecek As Boolean)
        Try
            If CEK_NO.Text.ExNotEmpty() Then
                DRM.Text = String.Empty
                Try
                    Dim cariId = Pos_ekrani.Carii.Id
                    ' The default customer is sent as 0 to the voucher search rather than by its
                    ' own id.
                    If (cariId = VarsayilanCari) Then
                        cariId = 0
                    End If
                    ' Single quotes in the typed number are doubled, so the text stays one string
                    ' literal inside the EXEC statement.
                    Using dt As ResultDataTable = DblLocal.GetDataTable("EXEC POS_HEDIYE_CEKI_ARA @CARI=" & cariId & ", @CEKNO='" & CEK_NO.Text.Trim.Replace("'", "''") & "'")
                        If dt.NotNothing Then
                            ' Only the first returned row is read. A voucher expiring at the
                            ' current moment still passes because the comparison is >=.
                            If CDate_(dt.Value.Rows(0).Item("SON_KULLANMA_TARIHI")) >= CDate_(Date.Now) Then
                                ' Rejects a voucher id that is already among the current receipt's
                                ' totals.
                                If (Not Pos_ekrani.Toplamlar.HasHediyeCeki(Clng_(dt.Value.Rows(0).Item("ID")))) Then
                                    If (_kullanilamayacakHediyeCekleri.ExNotEmptyList() AndAlso _kullanilamayacakHediyeCekleri.Contains(Clng_(dt.Value.Rows(0).Item("ID")))) Then
                                        DRM.Text = Dil.Cevir("BU_CEK_KULLANILDI")
                                        Return
                                    End If

                                    If (Not CBool_(dt.Value.Rows(0).Item("YUZDE"), False)) Then
                                        ' A fixed voucher must not exceed what is still owed, at
                                        ' the till and for a card. E.g. owed 100, voucher 100:
                                        ' accepted.
                                        If _kalan >= CDec_(dt.Value.Rows(0).Item("TUTAR")) Then
                                            HediyeCekiTutari = CDec_(dt.Value.Rows(0).Item("TUTAR"))
                                            KullanilanHediyeCekiId = Clng_(dt.Value.Rows(0).Item("ID"))
                                            If (tahsilatlarIslenecek) Then TahsilatIsle()
                                            DialogResult = DialogResult.OK
                                        Else
                                            DRM.Text = Dil.Cevir("CEK_TUTARI_FISTOPLAMINDAN_BUYUK")
                                        End If
                                    Else
                                        ' A percentage voucher takes that share of what is owed
                                        ' and is never rejected for size. For example, owed 250
                                        ' with TUTAR 10 gives 25, which is then passed through
                                        ' Yuvarla.
                                        HediyeCekiTutari = (_kalan / 100) * CDec_(dt.Value.Rows(0).Item("TUTAR"))
                                        HediyeCekiTutari = Yuvarla(HediyeCekiTutari)
                                        KullanilanHediyeCekiId = Clng_(dt.Value.Rows(0).Item("ID"))
                                        If (tahsilatlarIslenecek) Then TahsilatIsle()
                                        DialogResult = DialogResult.OK
                                    End If
                                Else
                                    DRM.Text = Dil.Cevir("BU_CEK_KULLANILDI")
                                End If
                            Else
                                DRM.Text = Dil.Cevir("CEKIN_SON_KULLANIM_TARIHI_GECMIS") & " ".ToString & CDate_(dt.Value.Rows(0).Item("SON_KULLANMA_TARIHI")).ToShortDateString
                            End If
                        Else
                            DRM.Text = Dil.Cevir("CEK_NO_BULUNAMADI")
                        End If
                    End Using
                Catch ex As Exception
                    ' Any failure, including the query itself, is shown in DRM and leaves the
                    ' dialog open for another attempt.
                    DRM.Text = ex.Message
                End Try
            Else
                DRM.Text = Dil.Cevir("CEK_NO_GIRINIZ")
            End If
        Finally
            ' Finally also runs after the early Return and after errors, so the number box is
            ' always ready for the next entry.
            CEK_NO.Focus()
            CEK_NO.SelectAll()
        End Try
    End Sub

    Private Sub TahsilatIsle()
        Dim tahsilat As New Tahsilat
        ' The entry carries its value only in HediyeCekiTutar and HediyeCekiId. Exchange rates are
        ' 1 and debit, credit and discount are 0.
        tahsilat.Id = 0
        tahsilat.KartId = _hediyeCekiniKullananKartId
        tahsilat.Ad = Dil.Cevir("HEDIYE_CEKI")
        tahsilat.DovizAdAlacak = 1
        tahsilat.KurAlacak = 1
        tahsilat.DovizAdBorc = 1
        tahsilat.KurBorc = 1
        tahsilat.Alacak = 0
        tahsilat.Borc = 0
        tahsilat.Indirim = 0
        tahsilat.HediyeCekiTutar = HediyeCekiTutari
        tahsilat.HediyeCekiId = KullanilanHediyeCekiId
        Tahsilatlar.Add(tahsilat)
    End Sub

    Private Sub Klavye_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles klavyex.Click
        KlavyeButon.LaunchOnScreenKeyboard("false 7 " & Me.Name)
        CEK_NO.Focus()

    End Sub

    Private Sub HediyeCeki_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ProgramKapat("osk")
    End Sub

    Private Sub VAZGEC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VAZGEC.Click
        ' Cancelling discards any collected entries. Closing without setting DialogResult leaves
        ' the caller with Cancel.
        Tahsilatlar.Clear()
        Me.Close()
    End Sub

    Private Sub HediyeCeki_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Escape goes through the cancel button, so it also clears Tahsilatlar.
        If e.KeyCode = Keys.Escape Then VAZGEC.PerformClick()
    End Sub


    Private Sub HediyeCekleriniIptalEt_Click(sender As System.Object, e As System.EventArgs) Handles HEDIYE_CEKLERINI_IPTAL_ET.Click
        ' Removes every voucher payment row of the current temporary receipt from the database,
        ' then refreshes the totals so the screen matches.
        DblLocal.SaveRow("DELETE POS_TAHSILATLAR WHERE POS_GECICI=" & Pos_ekrani.Id & " AND ISNULL(HEDIYE_CEKI_ID ,0) >0", True)
        Tahsilatlar.Clear()
        Pos_ekrani.Toplamlar.SetTahsilatToDataRefres(Pos_ekrani.Id)
        Close()
    End Sub

    Private Sub CekNo_KeyDown(sender As Object, e As KeyEventArgs) Handles CEK_NO.KeyDown
        ' Enter runs the same check as the select button.
        If e.KeyCode = Keys.Enter Then
            SecEvent()
        End If
    End Sub

    Private Sub HediyeCeki_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        CEK_NO.Focus()
    End Sub
End Class
