Imports P_POS
Imports Extensions
Imports Utility
Imports System.ComponentModel
Imports System.Runtime.CompilerServices

Namespace Global.QUALALIA
''' <summary>
''' Lazily created singleton. Start lists the open receipts for this terminal, and FinansKayit
''' builds one ordered batch of finance rows per receipt and sends it to the server in a single
''' call.
''' </summary>
Public Class FinansKapat

#Region "Singleton"
    ''' <summary>
    ''' Lazy(Of T) in its default mode is thread-safe, so the first read of GetInstance builds the
    ''' single instance and every later read returns that same one.
    ''' </summary>
    Private Shared ReadOnly Lazy As New Lazy(Of FinansKapat)(Function() New FinansKapat)

    Public Shared ReadOnly Property GetInstance() As FinansKapat
        Get
            Return FinansKapat.Lazy.Value
        End Get
    End Property

    ''' <summary>
    ''' The constructor is private, so the only instance is the one GetInstance hands out.
    ''' </summary>
    Private Sub New()
    End Sub
#End Region

    ''' <summary>
    ''' Each row returned by POS_FINANS_KAPAT for this PcId is one receipt to close. Receipts are
    ''' handled one at a time, in the order the procedure returns them.
    ''' </summary>
    Public Sub Start()

        Using Dt = Sabitler.DblLocal.GetDataTable("EXEC POS_FINANS_KAPAT @PCID=" & PcId)

            ' NotNothing guards an empty result, and Value holds the actual table.
            If Dt.NotNothing Then
                For Each Dr As DataRow In Dt.Value.Rows
                    Dim id = Clng_(Dr("ID"), 0)
                    ' Rows whose ID reads as 0 or less are skipped without any posting.
                    If id > 0 Then
                        Dim kartId = Clng_(Dr("CARI"), 0)
                        Dim tarih = CDate(Dr("TARIH"))
                        ' The CARI_ADRES column is carried as masrafId. It becomes the debtor card
                        ' only for payment lines of type 2 or 3.
                        Dim masrafId = Clng_(Dr("CARI_ADRES"), 0)
                        Dim notu = "Pos " & Dr("NOTU").ToString
                        Dim tipi = Clng_(Dr("POS_SIPARIS_TIPI"), 0)
                        ' With synchronisation on, and POS_SIPARIS_TIPI not 6, the customer card
                        ' is sent to the server through CariToServer first. If that fails, the
                        ' receipt is not posted in this run. If it succeeds with a positive
                        ' CariId, that id replaces the local card id for every row built below.
                        If HasEszamanlama AndAlso Not tipi = 6 Then
                            Dim C = New CariToServer(id)
                            If Not C.Start Then
                                Continue For
                            Else
                                If C.CariId > 0 Then kartId = C.CariId
                            End If
                        End If
                        ' FinansKayit catches its own exceptions, so a failure on one receipt does
                        ' not stop the loop for the rest.
                        FinansKayit(kartId, id, tarih, masrafId, notu)
                    End If
                Next
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Builds ServerAktar, an ordered list of Hashtables: a FINANS header first, then FINANS_DETAY
    ''' rows for each payment line, then one FIS_POS row. It passes the list in that order to
    ''' FinansLocalToServer, then marks the POS_GECICI row as processed.
    ''' </summary>
    Private Sub FinansKayit(kart As Long, id As Long, tarih As Date, masrafId As Long, notu As String)

        ' This is a separate LocalDataLayer from the Sabitler.DblLocal used by Start. It serves
        ' both for reading the payment lines and for the final local update.
        Using DbLocal = New LocalDataLayer

            Try


                Using Pos = DbLocal.GetDataTable("EXEC POS_FINANS_KAPAT_TAHSILATLAR @ID=" & id)

                    If Pos.NotNothing Then
                        Dim ServerAktar As New ArrayList

                        ' Header row for the receipt. As on every row built here, ID is 0 and IS
                        ' is "S", and FIS carries the receipt id.
                        Dim H = New Hashtable From {
                            {"ID", 0},
                            {"PROJE", VarsayilanProje},
                            {"LOKASYON", Lokasyon},
                            {"KASA_AD", KullaniciKasasi},
                            {"BELGENO", GetBelgeNo(id)},
                            {"FIS", id},
                            {"TARIH", tarih},
                            {"IS", "S"},
                            {"TABLO", "FINANS"}}
                        ServerAktar.Add(H)

                        ' Starts at 4. It is overwritten by every payment line with ALACAK above 0
                        ' whose islem is 1, 15, 2, 3 or 16, so FIS_POS receives the value set by
                        ' the last such line. For example, lines of islem 1 then 15 give 4 and
                        ' then 5, and 5 is sent.
                        Dim pos_siparis_tipi = 4L

                        For Each pdr As DataRow In Pos.Value.Rows

                            ' For refunds, a KART_ID below -1 selects the customer-refund branch,
                            ' and its absolute value becomes the debtor card.
                            Dim yan_kasa As Long = Clng_(pdr("KART_ID"), 0)

                            Dim fd1 = New Hashtable
                            ' Lines whose ALACAK is zero or less add nothing, not even surcharge
                            ' or discount rows.
                            If CDec_(pdr("ALACAK"), 0) > 0 Then

                                Dim islem = Clng_(pdr("FINANS_ISLEM_TURU"), 0)

                                ' A surcharge is posted only for islem 1 or 15. It adds an extra
                                ' type-62 row for the ARTTIRIM amount, with kart as debtor and
                                ' DevirMasrafKarti as creditor.
                                If CDec_(pdr("ARTTIRIM"), 0) > 0 Then
                                    If islem.In(1, 15) Then 'PEŞİN SATIŞ
                                        H = New Hashtable From {
                                           {"ID", 0},
                                           {"FINANS", "FOREGEN_KEY"},
                                           {"DOVIZ_AD", pdr("DOVIZ_AD_ALACAK")},
                                           {"KUR", pdr("KUR_ALACAK")},
                                           {"FINANS_ISLEM_TURU", 62},                         'DEVİR
                                           {"KART_ALACAKLI", DevirMasrafKarti},
                                           {"KART_BORCLU", kart},
                                           {"VADE_TARIHI", tarih},
                                           {"TUTAR", pdr("ARTTIRIM")},
                                           {"SECIM", 0},
                                           {"FIS", id},
                                           {"ACIKLAMA", notu},
                                           {"IS", "S"},
                                           {"ISLEM_TARIHI", tarih},
                                           {"FK_PERSONEL", Kullanici},
                                           {"YENIDEN_TAKSIT", 0},
                                           {"TABLO", "FINANS_DETAY"}
                                       }
                                        ServerAktar.Add(H)
                                    End If
                                End If
                                ' For islem 1 or 15, a discount adds a type-63 row with the
                                ' direction reversed: kart is creditor and DevirMasrafKarti is
                                ' debtor. For islem 2 or 3, it adds a type-62 row in the surcharge
                                ' direction for the INDIRIM amount. Any other islem adds no
                                ' discount row.
                                If CDec_(pdr("INDIRIM"), 0) > 0 Then
                                    If islem.In(1, 15) Then 'PEŞİN SATIŞ
                                        H = New Hashtable From {
                                            {"ID", 0},
                                            {"FINANS", "FOREGEN_KEY"},
                                            {"DOVIZ_AD", pdr("DOVIZ_AD_ALACAK")},
                                            {"KUR", pdr("KUR_ALACAK")},
                                            {"FINANS_ISLEM_TURU", 63}, '"FIŞ İNDİRİMİ"
                                            {"KART_ALACAKLI", kart},
                                            {"KART_BORCLU", DevirMasrafKarti},
                                            {"VADE_TARIHI", tarih},
                                            {"TUTAR", pdr("INDIRIM")},
                                            {"SECIM", 0},
                                            {"FIS", id},
                                            {"ACIKLAMA", notu},
                                            {"IS", "S"},
                                            {"ISLEM_TARIHI", tarih},
                                            {"FK_PERSONEL", Kullanici},
                                            {"YENIDEN_TAKSIT", 0},
                                            {"TABLO", "FINANS_DETAY"}
                                        }
                                        ServerAktar.Add(H)
                                    ElseIf islem.In(2, 3) Then
                                        'TUTAR KADAR TAHSİLAT KAYDEDİYORUM
                                        H = New Hashtable From {
                                            {"ID", 0},
                                            {"FINANS", "FOREGEN_KEY"},
                                            {"DOVIZ_AD", pdr("DOVIZ_AD_ALACAK")},
                                            {"KUR", pdr("KUR_ALACAK")},
                                            {"FINANS_ISLEM_TURU", 62},                         'DEVİR
                                            {"KART_ALACAKLI", DevirMasrafKarti},
                                            {"KART_BORCLU", kart},
                                            {"VADE_TARIHI", tarih},
                                            {"TUTAR", pdr("INDIRIM")},
                                            {"SECIM", 0},
                                            {"FIS", id},
                                            {"ACIKLAMA", notu},
                                            {"IS", "S"},
                                            {"ISLEM_TARIHI", tarih},
                                            {"FK_PERSONEL", Kullanici},
                                            {"YENIDEN_TAKSIT", 0},
                                            {"TABLO", "FINANS_DETAY"}
                                        }
                                        ServerAktar.Add(H)
                                    End If
                                End If

                                ' fd1 is the main row for the payment line. FINANS_ISLEM_TURU is
                                ' islem unless the refund branch below replaces it.
                                fd1.Add("ID", 0)
                                fd1.Add("FINANS", "FOREGEN_KEY")
                                fd1.Add("DOVIZ_AD", pdr("DOVIZ_AD_ALACAK"))
                                fd1.Add("KUR", pdr("KUR_ALACAK"))
                                fd1.Add("FINANS_ISLEM_TURU", islem)
                                ' The Select fixes the card direction, the due date and
                                ' pos_siparis_tipi. An islem outside 1, 15, 2, 3 and 16 still
                                ' sends fd1, but without KART_ALACAKLI, KART_BORCLU or
                                ' VADE_TARIHI.
                                Select Case islem
                                    Case 1 '"TAHSİLAT FİNANS_ISLEM_TURU"
                                        ' Collection: the customer is creditor and the line's card
                                        ' is debtor, and the type becomes 4.
                                        fd1.Add("KART_ALACAKLI", kart)
                                        fd1.Add("KART_BORCLU", pdr("KART_ID"))
                                        fd1.Add("VADE_TARIHI", tarih)
                                        pos_siparis_tipi = 4D

                                    Case 15 '"TAHIL ALIM TAHSİLATI" 
                                        ' Grain-purchase collection reverses the direction of case
                                        ' 1, and the type becomes 5.
                                        fd1.Add("KART_ALACAKLI", pdr("KART_ID"))
                                        fd1.Add("KART_BORCLU", kart)
                                        fd1.Add("VADE_TARIHI", tarih)
                                        pos_siparis_tipi = 5D

                                    Case 2, 3                       ' '"TAHSİLAT İNDİRİMİ"
                                        ' The line's card is creditor and masrafId from the
                                        ' receipt row is debtor, and the type becomes 6.
                                        fd1.Add("KART_ALACAKLI", pdr("KART_ID"))
                                        fd1.Add("KART_BORCLU", masrafId)
                                        fd1.Add("VADE_TARIHI", tarih)
                                        pos_siparis_tipi = 6D

                                    Case 16 'İADE

                                        ' When KART_ID is below -1, the type is switched to 68 and
                                        ' the debtor is its absolute value, so for example -37
                                        ' posts against card 37. KART_ID values of -1 and above
                                        ' take the plain cash-refund branch.
                                        If yan_kasa < -1 Then
                                            'Müşteri Satış İade Mevcutsa
                                            fd1("FINANS_ISLEM_TURU") = 68 'AVANS_IADE
                                            fd1.Add("KART_ALACAKLI", kart)
                                            fd1.Add("KART_BORCLU", Math.Abs(yan_kasa))
                                            fd1.Add("VADE_TARIHI", tarih)
                                        Else
                                            'Normal Nakit İade
                                            fd1.Add("KART_ALACAKLI", kart)
                                            fd1.Add("KART_BORCLU", pdr("KART_ID"))
                                            ' Unlike every other row, this due date comes from
                                            ' Taksitci.GetPosVadesi using today's date rather than
                                            ' the receipt date.
                                            fd1.Add("VADE_TARIHI", Taksitci.GetInstance.GetPosVadesi(yan_kasa, Date.Now.Date))
                                        End If
                                        pos_siparis_tipi = 4D
                                End Select

                                ' The main row's amount is always ALACAK, whatever the type or
                                ' direction.
                                fd1.Add("TUTAR", pdr("ALACAK"))
                                fd1.Add("SECIM", 0)
                                fd1.Add("FIS", id)
                                fd1.Add("ACIKLAMA", notu)
                                fd1.Add("IS", "S")
                                fd1.Add("ISLEM_TARIHI", tarih)
                                fd1.Add("FK_PERSONEL", Kullanici)
                                fd1.Add("YENIDEN_TAKSIT", 0)
                                fd1.Add("TABLO", "FINANS_DETAY")

                                ServerAktar.Add(fd1)
                            End If
                        Next

                        ' The FIS_POS row closes the receipt on the server. It carries the chosen
                        ' pos_siparis_tipi and this terminal's PcId, with MASA, KISI and GUN_NO
                        ' set to 0.
                        H = New Hashtable From {
                                    {"ID", 0},
                                    {"FIS", id},
                                    {"MASA", 0},
                                    {"KISI", 0},
                                    {"GUN_NO", 0},
                                    {"KAPANIS_TARIHI", tarih},
                                    {"PC_ID", PcId},
                                    {"POS_SIPARIS_TIPI", pos_siparis_tipi},
                                    {"IS", "S"},
                                    {"TABLO", "FIS_POS"}}
                        ServerAktar.Add(H)


                        If ServerAktar.Count > 1 Then


                            Using Db As New ServerDataLayer
                                ' Without synchronisation, the statement marking the POS_GECICI
                                ' row is handed to the server layer through AddLastRunSql before
                                ' the batch is sent.
                                If Not HasEszamanlama Then Db.AddLastRunSql("UPDATE POS_GECICI SET ANA_DATAYA_ISLENDI=1,FIS=" & id & " WHERE ID=" & id)
                                Db.FinansLocalToServer(ServerAktar)

                                'bir ihtimal raslandı serverdan hatalı geldi.
                                If HasEszamanlama Then
                                    ' With synchronisation, the local row is set to
                                    ' ANA_DATAYA_ISLENDI=1 only when KayitDurumu reports no error.
                                    ' Otherwise the receipt stays unmarked.
                                    If Not Db.KayitDurumu.Hatavarmi Then DbLocal.SaveRow("UPDATE POS_GECICI SET ANA_DATAYA_ISLENDI=1,FIS=" & id & " WHERE ID=" & id, True)
                                End If

                            End Using


                        End If
                    End If
                End Using

            Catch ex As Exception

                ' Any exception is logged under the class name and swallowed, so Start carries on
                ' with the next receipt.
                GetLog(GetType(FinansKapat).ToString).WriteError(ex)

            End Try

        End Using

    End Sub


End Class
End Namespace
