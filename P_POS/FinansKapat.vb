' Posts closed POS receipts to the finance ledger. Start asks the local database for the receipts
' pending for this PC, can first sync each receipt's customer to the server, and passes each
' receipt to FinansKayit. FinansKayit reads the receipt's payment lines and builds a list of
' hashtables: one FINANS master, FINANS_DETAY entries for each payment and one FIS_POS entry. That
' list goes to ServerDataLayer.FinansLocalToServer, and the POS_GECICI row is marked processed.
' Errors are logged and swallowed for each receipt, so one failing receipt does not stop the rest.
Imports P_POS.PARAMETRELER
Imports Utility
Imports Extensions

Public Class FinansKapat

    ''' <summary>
    ''' Lazy(Of T) builds the single instance on first access to GetInstance, and its default mode
    ''' lets only one thread run the factory.
    ''' </summary>
    Private Shared ReadOnly Lazy As New Lazy(Of FinansKapat)(Function() New FinansKapat())

    Private Sub New()

    End Sub

    Public Shared ReadOnly Property GetInstance As FinansKapat
        Get
            Return Lazy.Value
        End Get
    End Property
    Public Sub Start()
        ' PcId limits the procedure to this workstation's receipts, and Using disposes the result
        ' even when a row throws.
        Using dt = Sabitler.DblLocal.GetDataTable("EXEC POS_FINANS_KAPAT @PCID=" & PcId)
            If dt.NotNothing Then
                For Each dr As DataRow In dt.Value.Rows
                    Dim id As Long = Sabitler.Clng_(dr("ID"), 0)
                    ' Rows with an ID of 0 or less are skipped.
                    If id > 0 Then
                        Dim kart As Long = Sabitler.Clng_(dr("CARI"), 0)
                        Dim tarih = CDate(dr("TARIH"))
                        ' CARI_ADRES is passed on as masrafId, which FinansKayit uses as
                        ' KART_BORCLU for FINANS_ISLEM_TURU 2.
                        Dim masrafId As Long = Sabitler.Clng_(dr("CARI_ADRES"), 0)
                        Dim notu As String = "Pos " & dr("NOTU").ToString()
                        Dim posOdeTipi = Sabitler.Clng_(dr("POS_SIPARIS_TIPI"), 0)
                        ' With synchronization on, every receipt except POS_SIPARIS_TIPI 6 first
                        ' goes through CariToServer. A False Start skips the receipt entirely, and
                        ' a positive CariId replaces the local customer card.
                        If HasEszamanlama AndAlso posOdeTipi <> 6 Then
                            Dim clsCariToServer As New CariToServer(id)
                            If clsCariToServer.Start = False Then Continue For
                            If clsCariToServer.CariId > 0 Then
                                kart = clsCariToServer.CariId
                            End If
                        End If
                        FinansKayit(kart, id, tarih, masrafId, notu)
                    End If
                Next
            End If
        End Using
    End Sub
    Private Sub FinansKayit(kart As Long, id As Long, tarih As DateTime, masrafId As Long, notu As String)
        ' The Taksitci instance is used only for the due date in case 7.
        Dim clsTaksit As Utility.Taksitci = Utility.Taksitci.GetInstance
        ' A separate LocalDataLayer is opened for each receipt and disposed in Finally, also when
        ' the server call throws.
        Dim ldl As New LocalDataLayer
        Try
            Using dt = ldl.GetDataTable("EXEC POS_FINANS_KAPAT_TAHSILATLAR @ID=" & id)
                If dt.NotNothing Then
                    Dim al As New ArrayList
                    ' The master entry goes first in the list, and FIS and BELGENO tie it to the
                    ' receipt ID.
                    Dim clsMaster = New Hashtable From {
                                {"ID", 0},
                                {"PROJE", VarsayilanProje},
                                {"LOKASYON", Lokasyon},
                                {"KASA_AD", KullaniciKasasi}
                            }
                    Dim belgeNo = GetBelgeNo(id)
                    clsMaster.Add("BELGENO", belgeNo)
                    clsMaster.Add("FIS", id)
                    clsMaster.Add("TARIH", tarih)
                    clsMaster.Add("IS", "S")
                    clsMaster.Add("TABLO", "FINANS")
                    al.Add(clsMaster)
                    ' posDegeri starts at 4 and is overwritten by each payment row whose type is
                    ' matched below. The FIS_POS entry therefore records the type of the last such
                    ' row: a type 1 row followed by a type 3 row gives 5.
                    Dim posDegeri As Long = 4
                    For Each dr As DataRow In dt.Value.Rows
                        Dim finansKartId As Long = Sabitler.Clng_(dr("KART_ID"), 0)
                        ''alacağı varsa borca yaz
                        Dim clsFinansBorc = New Hashtable()
                        ' Only rows with ALACAK above zero produce ledger entries. Every entry
                        ' built from a row uses the ALACAK-side currency and rate.
                        If Sabitler.CDec_(dr("ALACAK")) > 0 Then

                            Dim islemTuru As Long = Sabitler.Clng_(dr("FINANS_ISLEM_TURU"))
                            ' For types 1 or 15, a surcharge adds a type 62 entry with
                            ' DevirMasrafKarti as KART_ALACAKLI and the customer as KART_BORCLU,
                            ' placed before the payment entry. For example, ALACAK 100 with
                            ' ARTTIRIM 10 gives an entry of 10 and then one of 100.
                            If Sabitler.CDec_(dr("ARTTIRIM")) > 0 AndAlso islemTuru.In(1, 15) Then
                                Dim clsFinansAlacak = New Hashtable From {
                                            {"ID", 0},
                                            {"FINANS", "FOREGEN_KEY"},
                                            {"DOVIZ_AD", dr("DOVIZ_AD_ALACAK")},
                                            {"KUR", dr("KUR_ALACAK")},
                                            {"FINANS_ISLEM_TURU", 62}, ''62 müşteri borç artış fiş türü
                                            {"KART_ALACAKLI", DevirMasrafKarti},
                                            {"KART_BORCLU", kart},
                                            {"VADE_TARIHI", tarih},
                                            {"TUTAR", dr("ARTTIRIM")},
                                            {"SECIM", 0},
                                            {"FIS", id},
                                            {"ACIKLAMA", notu},
                                            {"IS", "S"},
                                            {"ISLEM_TARIHI", tarih},
                                            {"FK_PERSONEL", Kullanici},
                                            {"YENIDEN_TAKSIT", 0},
                                            {"TABLO", "FINANS_DETAY"}
                                           }
                                al.Add(clsFinansAlacak)
                            End If
                            ' A discount is booked in opposite directions by type. For 1 or 15 it
                            ' becomes type 63 with the customer as KART_ALACAKLI; for 2 or 3 it
                            ' becomes type 62 with the customer as KART_BORCLU. Other types record
                            ' no discount entry.
                            If Sabitler.CDec_(dr("INDIRIM"), 0) > 0 Then
                                If islemTuru.In(1, 15) Then
                                    Dim clsFinansiDecrease = New Hashtable From {
                                            {"ID", 0},
                                            {"FINANS", "FOREGEN_KEY"},
                                            {"DOVIZ_AD", dr("DOVIZ_AD_ALACAK")},
                                            {"KUR", dr("KUR_ALACAK")},
                                            {"FINANS_ISLEM_TURU", 63}, ''63 müşteri borç azaltma türü
                                            {"KART_ALACAKLI", kart},
                                            {"KART_BORCLU", DevirMasrafKarti},
                                            {"VADE_TARIHI", tarih},
                                            {"TUTAR", dr("INDIRIM")},
                                            {"SECIM", 0},
                                            {"FIS", id},
                                            {"ACIKLAMA", notu},
                                            {"IS", "S"},
                                            {"ISLEM_TARIHI", tarih},
                                            {"FK_PERSONEL", Kullanici},
                                            {"YENIDEN_TAKSIT", 0},
                                            {"TABLO", "FINANS_DETAY"}
                                           }
                                    al.Add(clsFinansiDecrease)

                                ElseIf islemTuru.In(2, 3) Then
                                    Dim clsFinansiDecrease = New Hashtable From {
                                            {"ID", 0},
                                            {"FINANS", "FOREGEN_KEY"},
                                            {"DOVIZ_AD", dr("DOVIZ_AD_ALACAK")},
                                            {"KUR", dr("KUR_ALACAK")},
                                            {"FINANS_ISLEM_TURU", 62}, ''62 müşteri borç artış fiş türü
                                            {"KART_ALACAKLI", DevirMasrafKarti},
                                            {"KART_BORCLU", kart},
                                            {"VADE_TARIHI", tarih},
                                            {"TUTAR", dr("INDIRIM")},
                                            {"SECIM", 0},
                                            {"FIS", id},
                                            {"ACIKLAMA", notu},
                                            {"IS", "S"},
                                            {"ISLEM_TARIHI", tarih},
                                            {"FK_PERSONEL", Kullanici},
                                            {"YENIDEN_TAKSIT", 0},
                                            {"TABLO", "FINANS_DETAY"}
                                           }
                                    al.Add(clsFinansiDecrease)

                                End If

                            End If
                            clsFinansBorc.Add("ID", 0)
                            clsFinansBorc.Add("FINANS", "FOREGEN_KEY")
                            clsFinansBorc.Add("DOVIZ_AD", dr("DOVIZ_AD_ALACAK"))
                            clsFinansBorc.Add("KUR", dr("KUR_ALACAK"))
                            ' The row's own type is stored first. Case 7 may replace it, which
                            ' needs indexer assignment because Hashtable.Add throws on an existing
                            ' key.
                            clsFinansBorc.Add("FINANS_ISLEM_TURU", islemTuru)
                            ' Types other than 1, 2, 3, 7 and 15 get no card or due-date keys and
                            ' leave posDegeri unchanged.
                            Select Case islemTuru
                                Case 1, 15
                                    clsFinansBorc.Add("KART_ALACAKLI", kart)
                                    clsFinansBorc.Add("KART_BORCLU", dr("KART_ID"))
                                    clsFinansBorc.Add("VADE_TARIHI", tarih)
                                    posDegeri = 4 ''nakit POS_SIPARIS_TIPI
                                Case 3
                                    clsFinansBorc.Add("KART_ALACAKLI", dr("KART_ID"))
                                    clsFinansBorc.Add("KART_BORCLU", kart)
                                    clsFinansBorc.Add("VADE_TARIHI", tarih)
                                    posDegeri = 5 ''kredi Kartı POS_SIPARIS_TIPI
                                Case 2
                                    clsFinansBorc.Add("KART_ALACAKLI", dr("KART_ID"))
                                    clsFinansBorc.Add("KART_BORCLU", masrafId)
                                    clsFinansBorc.Add("VADE_TARIHI", tarih)
                                    posDegeri = 6 ''yemek kartı POS_SIPARIS_TIPI
                                Case 7

                                    ' A KART_ID below -1 turns the entry into type 68 with the
                                    ' absolute value as debtor, so -12 gives KART_BORCLU 12. A
                                    ' KART_ID of -1 and above takes the Else branch, where
                                    ' Taksitci derives the due date from today rather than from
                                    ' the receipt date.
                                    If finansKartId < -1 Then
                                        clsFinansBorc("FINANS_ISLEM_TURU") = 68
                                        clsFinansBorc.Add("KART_ALACAKLI", kart)
                                        clsFinansBorc.Add("KART_BORCLU", Math.Abs(finansKartId))
                                        clsFinansBorc.Add("VADE_TARIHI", tarih)
                                    Else
                                        clsFinansBorc.Add("KART_ALACAKLI", kart)
                                        clsFinansBorc.Add("KART_BORCLU", dr("KART_ID"))
                                        clsFinansBorc.Add("VADE_TARIHI", clsTaksit.GetPosVadesi(finansKartId, Date.Now.Date))
                                    End If
                                    posDegeri = 4 ''Açık Hesap POS_SIPARIS_TIPI

                            End Select
                            ' TUTAR is the full ALACAK amount; the surcharge and discount entries
                            ' above are separate and do not change it.
                            clsFinansBorc.Add("TUTAR", dr("ALACAK"))
                            clsFinansBorc.Add("SECIM", 0)
                            clsFinansBorc.Add("FIS", id)
                            clsFinansBorc.Add("ACIKLAMA", notu)
                            clsFinansBorc.Add("IS", "S")
                            clsFinansBorc.Add("ISLEM_TARIHI", tarih)
                            clsFinansBorc.Add("FK_PERSONEL", Kullanici)
                            clsFinansBorc.Add("YENIDEN_TAKSIT", 0)
                            clsFinansBorc.Add("TABLO", "FINANS_DETAY")
                            al.Add(clsFinansBorc)

                        End If
                    Next
                    ' One FIS_POS entry per receipt closes it with this PC and the payment type
                    ' gathered above, with MASA, KISI and GUN_NO left at zero.
                    Dim clsFisPos = New Hashtable From {
                            {"ID", 0},
                            {"FIS", id},
                            {"MASA", 0},
                            {"KISI", 0},
                            {"GUN_NO", 0},
                            {"KAPANIS_TARIHI", tarih},
                            {"PC_ID", PcId},
                            {"POS_SIPARIS_TIPI", posDegeri},
                            {"IS", "S"},
                            {"TABLO", "FIS_POS"}
                        }
                    al.Add(clsFisPos)


                    If al.Count > 1 Then
                        Dim server = New ServerDataLayer
                        ' Without synchronization, the POS_GECICI update is handed to the server
                        ' layer before the transfer. With synchronization, the local row is
                        ' updated only after FinansLocalToServer reports no error, so a failed
                        ' transfer leaves the row unmarked.
                        If not HasEszamanlama Then
                            server.AddLastRunSql("UPDATE POS_GECICI SET ANA_DATAYA_ISLENDI=1,FIS=" & id & " WHERE ID=" & id)
                        End If
                                                
                        server.FinansLocalToServer(al)
                        if HasEszamanlama AndAlso server.KayitDurumu.Hatavarmi=False Then
                            ldl.SaveRow("UPDATE POS_GECICI SET ANA_DATAYA_ISLENDI=1,FIS=" & id & " WHERE ID=" & id)
                        End If
                    End If
                End If
            End Using
        Catch ex As Exception
            ' The failure is logged under this class's name and not rethrown, so Start moves on to
            ' the next receipt.
            Sabitler.GetLog(GetType(FinansKapat).ToString).WriteError(ex)
        Finally
            ldl.Dispose()
        End Try
    End Sub
End Class
