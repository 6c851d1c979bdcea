' Fills customer details from a typed tax or identity number, checks that the chosen document type
' can be issued with the entered number, series, document number, name, address and e-mail, and
' drives the keypad target and amount shortcuts of the payment dialog. The number editor's button
' runs VERGI_NO_KOTROL, which calls MUSTERI_ADINI_VER to read the CARI table and then the newest
' FIS row, and switches FIS_TIPI_TXT to 3 when E_FATURA_MULLEFIMI holds. VergiKotrolunuGecti reads
' that same FIS_TIPI_TXT value and the boxes the lookup filled, so its result depends on what the
' lookup left there. The keypad buttons set the shared _klavyeNerde field to mark which box takes
' input, and Kapat turns the Tahsilatlar count into the dialog result.
Partial Public Class TahsilatFrm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Looks up a customer only when the current account is the default one (Carii.Id equals
    ''' Sabitler.VarsayilanCari) and a number has been typed; otherwise it just points
    ''' BelgeBilgi.Cari at the current account. Data comes from two sources in order: a matching
    ''' CARI record first, then the newest FIS row that has an e-mail, which only fills boxes still
    ''' blank.
    ''' </summary>
    Private Sub MUSTERI_ADINI_VER()

        If Carii.Id = Sabitler.VarsayilanCari AndAlso VERGI_NUMARASI_TEXT.Text.Trim <> "" Then
            ' The typed text is matched against either VERGI_NUMARASI or KIMLIK_NO, with single
            ' quotes doubled so they stay inside the SQL literal; if several rows match, only the
            ' first returned row is used.
            Dim tablo As DataTable = Sabitler.DblLocal.GetDataTable("SELECT ID,AD,EMAIL,VERGI_DAIRESI FROM CARI WHERE VERGI_NUMARASI='" & VERGI_NUMARASI_TEXT.Text.Replace("'", "''") & "' OR KIMLIK_NO='" & VERGI_NUMARASI_TEXT.Text.Replace("'", "''") & "'")
            If Not IsNothing(tablo) AndAlso tablo.Rows.Count > 0 Then
                MUSTERI_AD_TXT.Text = tablo.Rows(0)("AD").ToString()
                ' The document is tied to the found CARI record instead of the default account.
                BelgeBilgi.Cari = Sabitler.Clng_(tablo.Rows(0)("ID"), 0)
                EMAIL_TXT.Text = tablo.Rows(0)("EMAIL").ToString()
                VERGI_DAIRESI_TXT.Text = tablo.Rows(0)("VERGI_DAIRESI").ToString()
                ' Marks the customer as registered; the FIS step below reads this text to decide
                ' whether to change the label.
                MUSTERI_TIPI_XX.Text = Sabitler.SabitText.KayitliMusteri

                ' Builds the address as street text plus two ILILCE names joined by '/', the
                ' second taken from the parent (USTID) row of the first. Because both joins are
                ' inner joins, an address whose ILILCE row or parent row is missing returns no row
                ' from this query.
                ADRES_TXT.Text = Sabitler.DblLocal.GetString("SELECT CARI_ADRES.ADRES + '   ' + dbo.ILILCE.AD + '/' + ILILCE_1.AD AS ADRES
                          FROM  CARI_ADRES INNER JOIN ILILCE ON CARI_ADRES.ILILCE = ILILCE.ID INNER JOIN
                          ILILCE AS ILILCE_1 ON ILILCE.USTID = ILILCE_1.ID WHERE (CARI_ADRES.CARI =" & Sabitler.Clng_(tablo.Rows(0)("ID"), 0) & ")")
            Else
                ' No CARI match: keep the current account and clear e-mail and customer type.
                ' Name, tax office and address are not cleared here, so any earlier text in them
                ' stays and stops the FIS step below from filling those boxes.
                BelgeBilgi.Cari = Carii.Id
                EMAIL_TXT.Text = String.Empty
                MUSTERI_TIPI_XX.Text = String.Empty
            End If

            ' Runs whether or not CARI matched: takes the newest (highest ID) FIS row for this tax
            ' number that has a non-empty e-mail. Unlike the CARI query it does not match on
            ' KIMLIK_NO.
            tablo = Sabitler.DblLocal.GetDataTable("SELECT TOP 1 EMAIL,MUSTERI_AD,VERGI_DAIRESI,ADRES FROM FIS WHERE ISNULL(EMAIL,'')<>'' AND VERGI_NUMARASI='" & VERGI_NUMARASI_TEXT.Text.Replace("'", "''") & "' ORDER BY ID DESC")
            If Not IsNothing(tablo) AndAlso tablo.Rows.Count > 0 Then
                ' Each box is filled only if still blank, so CARI data wins over FIS data.
                ' Example: CARI found with an empty EMAIL and the FIS row has an e-mail, so the
                ' name stays from CARI and the e-mail comes from FIS.
                If MUSTERI_AD_TXT.Text.Trim = "" Then MUSTERI_AD_TXT.Text = tablo.Rows(0)("MUSTERI_AD").ToString()
                If EMAIL_TXT.Text.Trim = "" Then EMAIL_TXT.Text = tablo.Rows(0)("EMAIL").ToString()
                If VERGI_DAIRESI_TXT.Text.Trim = "" Then VERGI_DAIRESI_TXT.Text = tablo.Rows(0)("VERGI_DAIRESI").ToString()
                If ADRES_TXT.Text.Trim = "" Then ADRES_TXT.Text = tablo.Rows(0)("ADRES").ToString()
                ' A registered customer keeps its label; in every other case with a FIS hit the
                ' label becomes IslemYapilmisMusteri.
                If MUSTERI_TIPI_XX.Text <> Sabitler.SabitText.KayitliMusteri Then
                    MUSTERI_TIPI_XX.Text = Sabitler.SabitText.IslemYapilmisMusteri
                End If
            End If
        Else
            ' Non-default account or empty number: no lookup, the document simply uses the current
            ' account.
            BelgeBilgi.Cari = Carii.Id

        End If

    End Sub
    Private Sub VERGI_NUMARASI_TEXT_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles VERGI_NUMARASI_TEXT.ButtonClick
        VERGI_NO_KOTROL()

    End Sub
    ''' <summary>
    ''' The lookup runs before the E_FATURA_MULLEFIMI check. Type 3 is also the type for which
    ''' VergiKotrolunuGecti demands that E_FATURA_MULLEFIMI be true, so this switch keeps the
    ''' selected type consistent with that rule.
    ''' </summary>
    Private Sub VERGI_NO_KOTROL()

        MUSTERI_ADINI_VER()
        If E_FATURA_MULLEFIMI() Then
            If Sabitler.CInt_(Me.FIS_TIPI_TXT.EditValue, 0) <> 3 Then


                FIS_TIPI_TXT.EditValue = 3

            End If
        End If
    End Sub
#Region "Belge kontrolleri"
    ''' <summary>
    ''' On the first failed rule it shows a message by key, focuses the offending box with the caret
    ''' at its end and returns False; True lets the document proceed. Type 0 is limited only by
    ''' amount; other types are checked only when a device brand is set (Marka not None) or
    ''' Sabitler.EFatura is on, and with neither every type passes.
    ''' </summary>
    Private Function VergiKotrolunuGecti() As Boolean
        If Sabitler.CInt_(FIS_TIPI_TXT.EditValue, 0) = 0 Then
            If YazarKasaUtil.Marka <> YazarKasaUtil.Markalar.None Then



                ' With a device brand configured, a type 0 document whose _posEkranindanGelenTutar
                ' exceeds Sabitler.FisLimiti is refused; an amount equal to the limit passes.
                If _posEkranindanGelenTutar > Sabitler.FisLimiti Then
                    Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Kisitli, "FIS_LIMITI_ASILDI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                    Return False
                End If

            End If
            Return True
        Else
            If YazarKasaUtil.Marka <> YazarKasaUtil.Markalar.None OrElse Sabitler.EFatura = True Then
                ' Type values not listed in the cases below reach Return True with no checks.
                Select Case Sabitler.CInt_(FIS_TIPI_TXT.EditValue, 0)
                    Case 1, 7
                        ' Types 1 and 7 need a number that passes Sabitler.Tcn or Sabitler.Vkn,
                        ' must not satisfy E_FATURA_MULLEFIMI, and need a series plus a document
                        ' number of at least 6 trimmed characters.
                        If Sabitler.Tcn(VERGI_NUMARASI_TEXT.Text.Trim()) OrElse Sabitler.Vkn(VERGI_NUMARASI_TEXT.Text.Trim()) Then
                            If Me.E_FATURA_MULLEFIMI = True Then
                                Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Kisitli, "E_FATURA_MUKLEFINE_KAGIT_FATURA_KESEMEZSINIZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                                VERGI_NUMARASI_TEXT.SelectionStart = VERGI_NUMARASI_TEXT.Text.Length
                                VERGI_NUMARASI_TEXT.Focus()
                                Return False
                            End If
                            If SERI_NO_TEXT.Text.Trim() = "" Then
                                Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Kisitli, "SERI_NO_BOS_GECILEMEZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                                SERI_NO_TEXT.SelectionStart = SERI_NO_TEXT.Text.Length
                                SERI_NO_TEXT.Focus()
                                Return False
                            End If
                            ' The length test also covers the empty case; for example '12345'
                            ' fails and '123456' passes.
                            If FIS_NUMARASI_TEXT.Text.Trim() = "" OrElse FIS_NUMARASI_TEXT.Text.Trim().Length < 6 Then

                                Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Kisitli, "BELGE_NO_BOS_GECILEMEZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                                FIS_NUMARASI_TEXT.SelectionStart = FIS_NUMARASI_TEXT.Text.Length
                                FIS_NUMARASI_TEXT.Focus()
                                Return False
                            End If
                        Else
                            Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Kisitli, "VERGI_NO_BOSVEYA_HATLI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                            VERGI_NUMARASI_TEXT.SelectionStart = VERGI_NUMARASI_TEXT.Text.Length
                            VERGI_NUMARASI_TEXT.Focus()
                            Return False
                        End If
                    Case 2 'perakende
                        ' Type 2 checks only the document number and needs at least 7 trimmed
                        ' characters, one more than types 1 and 7.
                        If FIS_NUMARASI_TEXT.Text.Trim() = "" OrElse FIS_NUMARASI_TEXT.Text.Trim().Length < 7 Then

                            Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Kisitli, "BELGE_NO_BOS_GECILEMEZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                            FIS_NUMARASI_TEXT.SelectionStart = FIS_NUMARASI_TEXT.Text.Length
                            FIS_NUMARASI_TEXT.Focus()
                            Return False
                        End If

                    Case 3
                        ' Type 3 is the reverse of types 1 and 7: the number must satisfy
                        ' E_FATURA_MULLEFIMI.
                        If Sabitler.Tcn(VERGI_NUMARASI_TEXT.Text.Trim()) OrElse Sabitler.Vkn(VERGI_NUMARASI_TEXT.Text.Trim()) Then
                            If Not Me.E_FATURA_MULLEFIMI = True Then
                                Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Kisitli, "VERGI_NO_EFATURA_MUKELLEFINE_AIT_DEGIL", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                                VERGI_NUMARASI_TEXT.SelectionStart = VERGI_NUMARASI_TEXT.Text.Length
                                VERGI_NUMARASI_TEXT.Focus()
                                Return False
                            End If
                            ' On success the series box is overwritten with a fixed marker, so any
                            ' series the user typed is replaced.
                            SERI_NO_TEXT.Text = "$".ToString()
                        Else
                            Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Kisitli, "VERGI_NO_BOSVEYA_HATLI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                            VERGI_NUMARASI_TEXT.SelectionStart = VERGI_NUMARASI_TEXT.Text.Length
                            VERGI_NUMARASI_TEXT.Focus()
                            Return False
                        End If
                    Case 4
                        ' Type 4 requires Sabitler.EArsiv, then writes the '€' series marker
                        ' before checking name and address, so the marker stays even when a later
                        ' check fails.
                        If Sabitler.Tcn(VERGI_NUMARASI_TEXT.Text.Trim()) OrElse Sabitler.Vkn(VERGI_NUMARASI_TEXT.Text.Trim()) Then
                            If Not Sabitler.EArsiv Then
                                Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Kisitli, "E_ARSIV_KESMEMEZSINIZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                                VERGI_NUMARASI_TEXT.SelectionStart = VERGI_NUMARASI_TEXT.Text.Length
                                VERGI_NUMARASI_TEXT.Focus()
                                Return False
                            End If
                            SERI_NO_TEXT.Text = "€".ToString()
                            If MUSTERI_AD_TXT.Text.Trim() = "" Then
                                Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Kisitli, "MUSTERI_AD_BOS", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                                MUSTERI_AD_TXT.SelectionStart = EMAIL_TXT.Text.Length
                                MUSTERI_AD_TXT.Focus()
                                Return False
                            End If

                            If ADRES_TXT.Text.Trim() = "" Then
                                Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Kisitli, "ADRES_BOS", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                                ADRES_TXT.SelectionStart = EMAIL_TXT.Text.Length
                                ADRES_TXT.Focus()
                                Return False
                            End If


                        Else
                            Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Kisitli, "VERGI_NO_BOSVEYA_HATLI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                            VERGI_NUMARASI_TEXT.SelectionStart = VERGI_NUMARASI_TEXT.Text.Length
                            VERGI_NUMARASI_TEXT.Focus()
                            Return False
                        End If
                    Case 5
                        ' Type 5 repeats the type 4 rules and also needs a non-empty e-mail that
                        ' EmailValidator.Dogrumu accepts.
                        If Sabitler.Tcn(VERGI_NUMARASI_TEXT.Text.Trim()) OrElse Sabitler.Vkn(VERGI_NUMARASI_TEXT.Text.Trim()) Then
                            If Not Sabitler.EArsiv Then
                                Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Kisitli, "E_ARSIV_KESMEMEZSINIZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                                VERGI_NUMARASI_TEXT.SelectionStart = VERGI_NUMARASI_TEXT.Text.Length
                                VERGI_NUMARASI_TEXT.Focus()
                                Return False
                            End If
                            SERI_NO_TEXT.Text = "€".ToString()
                            If MUSTERI_AD_TXT.Text.Trim() = "" Then
                                Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Kisitli, "MUSTERI_AD_BOS", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                                MUSTERI_AD_TXT.SelectionStart = EMAIL_TXT.Text.Length
                                MUSTERI_AD_TXT.Focus()
                                Return False
                            End If
                            If ADRES_TXT.Text.Trim() = "" Then
                                Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Kisitli, "ADRES_BOS", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                                ADRES_TXT.SelectionStart = EMAIL_TXT.Text.Length
                                ADRES_TXT.Focus()
                                Return False
                            End If
                            If EMAIL_TXT.Text.Trim() = "" Then
                                Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Kisitli, "EMAIL_BOS", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                                EMAIL_TXT.SelectionStart = EMAIL_TXT.Text.Length
                                EMAIL_TXT.Focus()
                                Return False
                            End If
                            Dim _mailkontrol As New EmailValidator()

                            If Not _mailkontrol.Dogrumu(EMAIL_TXT.Text.Trim()) Then
                                Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Kisitli, "EMAIL_HATALI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                                EMAIL_TXT.SelectionStart = EMAIL_TXT.Text.Length
                                EMAIL_TXT.Focus()
                                Return False
                            End If

                        Else
                            Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Kisitli, "VERGI_NO_BOSVEYA_HATLI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                            VERGI_NUMARASI_TEXT.SelectionStart = VERGI_NUMARASI_TEXT.Text.Length
                            VERGI_NUMARASI_TEXT.Focus()
                            Return False
                        End If
                End Select

            End If
            ' Reached when every check for the selected type passes or when neither a device brand
            ' nor e-invoicing is configured.
            Return True

        End If
    End Function
#End Region

    Private Sub TABKONTROL_CustomHeaderButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraTab.ViewInfo.CustomHeaderButtonEventArgs) Handles TABKONTROL.CustomHeaderButtonClick
        Kapat()
    End Sub


    ''' <summary>
    ''' The result depends only on whether any Tahsilatlar entry exists: at least one gives OK, none
    ''' gives Cancel. Setting DialogResult on a form shown modally closes it.
    ''' </summary>
    Private Sub Kapat()

        If Tahsilatlar.Count > 0 Then
            DialogResult = Windows.Forms.DialogResult.OK
        Else
            DialogResult = Windows.Forms.DialogResult.Cancel
        End If

    End Sub
 
    Private Sub PARA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PARA.Click
        ' _klavyeNerde set to 'P' marks PARA_TXT as the keypad target; a crimson background with
        ' white text marks the active box, and the other two are reset to white and black so only
        ' one box is highlighted.
        _klavyeNerde = "P"
        PARA_TXT.Focus()
        PARA_TXT.SelectAll()

        TUTAR_TXT.BackColor = Color.White
        PARAUSTU_TXT.BackColor = Color.White
        PARA_TXT.BackColor = Color.Crimson
        TUTAR_TXT.ForeColor = Color.Black
        PARAUSTU_TXT.ForeColor = Color.Black
        PARA_TXT.ForeColor = Color.White
    End Sub

    Private Sub TUTAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TUTAR.Click
        TutariSec()
    End Sub

    ''' <summary>
    ''' With isLoad, Sabitler.PosTahsilattaParayaKonumlan decides whether PARA_TXT ('P') or
    ''' TUTAR_TXT ('T') gets focus; without it TUTAR_TXT is always selected.
    ''' </summary>
    Private Sub TutariSec(Optional ByVal isLoad As Boolean = False)
        If isLoad Then
            If Sabitler.PosTahsilattaParayaKonumlan Then
                _klavyeNerde = "P"
                PARA_TXT.Focus()
                PARA_TXT.SelectAll()

                TUTAR_TXT.BackColor = Color.White
                PARAUSTU_TXT.BackColor = Color.White
                PARA_TXT.BackColor = Color.Crimson
                TUTAR_TXT.ForeColor = Color.Black
                PARAUSTU_TXT.ForeColor = Color.Black
                PARA_TXT.ForeColor = Color.White
            Else
                _klavyeNerde = "T"
                TUTAR_TXT.Focus()
                TUTAR_TXT.SelectAll()

                TUTAR_TXT.BackColor = Color.Crimson
                PARAUSTU_TXT.BackColor = Color.White
                PARA_TXT.BackColor = Color.White
                TUTAR_TXT.ForeColor = Color.White
                PARAUSTU_TXT.ForeColor = Color.Black
                PARA_TXT.ForeColor = Color.Black
            End If
        Else

            _klavyeNerde = "T"
            TUTAR_TXT.Focus()
            TUTAR_TXT.SelectAll()

            TUTAR_TXT.BackColor = Color.Crimson
            PARAUSTU_TXT.BackColor = Color.White
            PARA_TXT.BackColor = Color.White
            TUTAR_TXT.ForeColor = Color.White
            PARAUSTU_TXT.ForeColor = Color.Black
            PARA_TXT.ForeColor = Color.Black
        End If
    End Sub
    Private Sub PARAUSTU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PARAUSTU.Click
        ' 'PU' makes PARAUSTU_TXT the keypad target, with the same highlight scheme as the other
        ' two boxes.
        _klavyeNerde = "PU"
        PARAUSTU_TXT.Focus()
        PARAUSTU_TXT.SelectAll()

        TUTAR_TXT.BackColor = Color.White
        PARAUSTU_TXT.BackColor = Color.Crimson
        PARA_TXT.BackColor = Color.White
        TUTAR_TXT.ForeColor = Color.Black
        PARAUSTU_TXT.ForeColor = Color.White
        PARA_TXT.ForeColor = Color.Black
    End Sub


    Private Sub GELEN_TUTAR_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GELEN_TUTAR.TextChanged

        DovizTutariGoster()
    End Sub

    ''' <summary>
    ''' Runs only when Sabitler.TahsilatEkranindaDovizKurlariGozukurmu is set: divides GELEN_TUTAR
    ''' by the rates from GetKur(2, 0) and GetKur(3, 0), rounds with YuvarlaSatir and prefixes the
    ''' currency name. Example: an amount of 100 and a rate of 40 give 2.5 before YuvarlaSatir
    ''' rounding.
    ''' </summary>
    Private Sub DovizTutariGoster()
        If Sabitler.TahsilatEkranindaDovizKurlariGozukurmu Then
            D1.Text = Sabitler.GetDoviz1Ad & " ".ToString() & Sabitler.YuvarlaSatir(Sabitler.CDec_(GELEN_TUTAR.Text, 0) / Sabitler.DblLocal.GetKur(2, 0)).ToString()
            D2.Text = Sabitler.GetDoviz2Ad & " ".ToString() & Sabitler.YuvarlaSatir(Sabitler.CDec_(GELEN_TUTAR.Text, 0) / Sabitler.DblLocal.GetKur(3, 0)).ToString
        End If
    End Sub

    Private Sub S1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles S1.Click
        ' Quick-amount button: copies its caption into TUTAR_TXT, then makes TUTAR_TXT the keypad
        ' target.
        TUTAR_TXT.Text = S1.Text

        TutariSec()
    End Sub

    Private Sub S2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles S2.Click

        TUTAR_TXT.Text = S2.Text
        TutariSec()
    End Sub

  

    Private Sub TUTAR_TXT_Properties_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TUTAR_TXT.KeyPress
        Try


            ' Marking the '-' key as handled stops a minus sign from being typed into the amount
            ' box.
            If (e.KeyChar = "-"c) Then e.Handled = True
        Catch ex As Exception
        End Try
    End Sub

    Private Sub BirBolu2Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles birBolu2.Click

        ' Splits what remains after IndirlenTutar into equal parts rounded with YuvarlaAlt; for
        ' example GELEN_TUTAR 100 and IndirlenTutar 10 give 90 / 2 = 45.
        TUTAR_TXT.Text = Sabitler.YuvarlaAlt((Sabitler.CDec_(GELEN_TUTAR.Text, 0) - IndirlenTutar) / 2).ToString
    End Sub

    Private Sub BirBolu3Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles birBolu3.Click

        ' Same split into three parts: 100 minus 10 gives 90 / 3 = 30.
        TUTAR_TXT.Text = Sabitler.YuvarlaAlt((Sabitler.CDec_(GELEN_TUTAR.Text, 0) - IndirlenTutar) / 3).ToString
    End Sub

    Private Sub BirBolu4Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles birBolu4.Click

        ' Same split into four parts: 100 minus 10 gives 90 / 4 = 22.5 before YuvarlaAlt rounding.
        TUTAR_TXT.Text = Sabitler.YuvarlaAlt((Sabitler.CDec_(GELEN_TUTAR.Text, 0) - IndirlenTutar) / 4).ToString
    End Sub

    Private Sub BirBolunNClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles birBolun.Click
        ' The divisor is asked for in a modal SayiGirisiFrm with decimal point entry turned off;
        ' the Using block disposes the form after its value is read.
        Using sayiGirisi As New SayiGirisiFrm()
            sayiGirisi.girilenDeger.ToolTipTitle = "MASK_INT".ToString()
            sayiGirisi.Ortala = True
            sayiGirisi.NoktaGirileBilirmi = False
            sayiGirisi.BASLIK_LBL.Name = "KACA_BOLUNECEK"
            sayiGirisi.ACIKLAMA_LBL.Text = "1/n".ToString()
            sayiGirisi.Barkod = String.Empty
            sayiGirisi.ShowDialog()
            Dim tutar As Integer = Sabitler.CInt_(sayiGirisi.girilenDeger.Text, 0)
            ' A divisor of 0 or less leaves TUTAR_TXT unchanged, which also keeps the division
            ' below from dividing by zero.
            If tutar > 0 Then
                TUTAR_TXT.Text = Sabitler.YuvarlaAlt((Sabitler.CDec_(GELEN_TUTAR.Text, 0) - IndirlenTutar) / tutar).ToString()
            End If
        End Using
    End Sub

    
    Private Sub ADRES_TXT_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ADRES_TXT.TextChanged
        ' A box holding only a single space is emptied, so the address reads as blank to the
        ' checks that test it.
        If Me.ADRES_TXT.Text = " ".ToString() Then
            Me.ADRES_TXT.Text = String.Empty
        End If

    End Sub
    
    Protected Overrides Sub OnResizeBegin(e As EventArgs)
        ' SuspendLayout here is paired with ResumeLayout in OnResizeEnd, so layout is deferred
        ' while the user drags the border and performed once when resizing ends.
        Me.SuspendLayout()
        MyBase.OnResizeBegin(e)
    End Sub

    Protected Overrides Sub OnResizeEnd(e As EventArgs)
        ' Releases the layout suspension started in OnResizeBegin and applies the pending layout
        ' in one pass.
        Me.ResumeLayout()
        MyBase.OnResizeEnd(e)
    End Sub
End Class
