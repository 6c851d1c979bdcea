''' <summary>
''' Posts each unposted POS slip of this PC that has financial collection rows to the server. Basla
''' selects the slips and calls FinansKayit once per slip. FinansKayit builds an ordered list of
''' hashtable records: a FINANS header first, then FINANS_DETAY rows for each collection and
''' discount, and a FIS_POS closing row last. It sends that list through DataServer.LocalToServer
''' and sets ANA_DATAYA_ISLENDI on the slip. Exceptions are logged inside FinansKayit, so one
''' failing slip does not stop the loop. Dispose only sets a flag.
''' </summary>
Public Class FinansKapat : Implements IDisposable
    Private _disposed As Boolean = False

    Sub Basla()
        ' The query returns one row per slip that has at least one qualifying collection, so
        ' each slip is passed to FinansKayit once.
        Dim dtFinans As DataTable = Sabitler.DblLocal.GetDataTable("SELECT POS_GECICI.ID,POS_GECICI.CARI,dbo.POS_GECICI.TARIH,dbo.POS_GECICI.NOTU,ISNULL(dbo.POS_GECICI.CARI_ADRES,0) AS CARI_ADRES  
                         FROM POS_GECICI
                         WHERE EXISTS (SELECT 1 FROM POS_TAHSILATLAR WHERE POS_GECICI.ID = POS_TAHSILATLAR.POS_GECICI AND (PC_ID=" & Sabitler.PcId & ") AND  (ISNULL(POS_TAHSILATLAR.FINANS_ISLEM_TURU, 0) <> 0)) AND (POS_GECICI.ANA_DATAYA_ISLENDI = 0)")
        ' When the query returns Nothing, no slip is processed and no error is raised.
        If Not IsNothing(dtFinans) Then
            For Each dr As DataRow In dtFinans.Rows
                ' Rows whose ID is not numeric are skipped. CARI_ADRES was already turned into 0
                ' by ISNULL in SQL and is passed on as masrafId, which is the debtor card for type
                ' 3 collections.
                If IsNumeric(dr("ID")) Then

                    FinansKayit(Clng_(dr("CARI"), 0), Clng_(dr("ID"), 0), dr("TARIH"), Clng_(dr("CARI_ADRES"), 0), dr("NOTU").ToString)
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Works inside its own DataLayer scope, and the list order is fixed: the header is added
    ''' first, detail rows follow in query order, and FIS_POS is added last.
    ''' </summary>
    Private Sub FinansKayit(ByVal kart As Long, ByVal posGecici As Long, ByVal tarih As Date, ByVal masrafId As Long, ByVal notu As String)
        Using dl As New DataLayer
            Try
                Dim tkc As New Taksitci
                Dim MyarrayList As New ArrayList()
                ' This query has no PC_ID or FINANS_ISLEM_TURU filter, unlike Basla's. Rows of any
                ' type with ALACAK above zero still get a detail record, but without card or
                ' due-date keys.
                Dim sorgu As String = "SELECT ID, KART_ID, AD, DOVIZ_AD_ALACAK, KUR_ALACAK, ALACAK,FINANS_ISLEM_TURU,ISNULL(INDIRIM,0) AS INDIRIM FROM POS_TAHSILATLAR  WHERE POS_GECICI =" & posGecici
                Dim dtPosDegerler As DataTable = dl.GetDataTable(sorgu)

                'Finans Foreign_Key başlık bilgisi
                Dim table_FINAS As New Hashtable() From {
                    {"ID", 0},
                    {"PROJE", Sabitler.VarsayilanProje},
                    {"LOKASYON", Sabitler.Lokasyon},
                    {"KASA_AD", Sabitler.KullaniciKasasi}}
                ' Subtracts a fixed offset from the slip ID. For example, PcId 3 and posGecici
                ' 8000000000000000125 give "PRI:3-125", while an ID of 100 gives
                ' "PRI:3--7999999999999999900".
                Dim belgeno As String = "PRI:" & Sabitler.PcId & "-" & (posGecici - 8000000000000000000).ToString()
                table_FINAS.Add("BELGENO", belgeno)
                table_FINAS.Add("FIS", posGecici)
                table_FINAS.Add("TARIH", tarih)
                table_FINAS.Add("IS", "S")
                table_FINAS.Add("TABLO", "FINANS")
                MyarrayList.Add(table_FINAS)

                ' Starts at 4 and is overwritten by every row of type 1, 2, 3 or 15, so the last
                ' such row decides the FIS_POS type. For example, rows of type 2 and then type 1
                ' leave 4.
                Dim pos_Siparis_Tipi As Long = 4

                If Not IsNothing(dtPosDegerler) Then
                    For Each dr As DataRow In dtPosDegerler.Rows
                        Dim posKartId As Long = Clng_(dr("KART_ID"), 0)
                        Dim table_FinansDetay As New Hashtable

                        ' Rows with a zero or negative ALACAK add no detail record and no discount
                        ' record.
                        If CDec_(dr("ALACAK"), 0) > 0 Then
                            table_FinansDetay.Add("ID", 0)
                            table_FinansDetay.Add("FINANS", "FOREGEN_KEY")
                            table_FinansDetay.Add("DOVIZ_AD", dr("DOVIZ_AD_ALACAK"))
                            table_FinansDetay.Add("KUR", dr("KUR_ALACAK"))
                            Dim finans_Islem_Turu As Long = Clng_(dr("FINANS_ISLEM_TURU"), 0)
                            table_FinansDetay.Add("FINANS_ISLEM_TURU", finans_Islem_Turu)

                            ' Type 1 credits the slip card and debits the collection card. Type 2
                            ' does the reverse. Type 3 credits the collection card and debits
                            ' masrafId. Other values set no card fields.
                            Select Case finans_Islem_Turu
                                Case 1
                                    table_FinansDetay.Add("KART_ALACAKLI", kart)
                                    table_FinansDetay.Add("KART_BORCLU", dr("KART_ID"))
                                    table_FinansDetay.Add("VADE_TARIHI", tarih)
                                    pos_Siparis_Tipi = 4
                                Case 2
                                    table_FinansDetay.Add("KART_ALACAKLI", dr("KART_ID"))
                                    table_FinansDetay.Add("KART_BORCLU", kart)
                                    table_FinansDetay.Add("VADE_TARIHI", tarih)
                                    pos_Siparis_Tipi = 5
                                Case 3
                                    table_FinansDetay.Add("KART_ALACAKLI", dr("KART_ID"))
                                    table_FinansDetay.Add("KART_BORCLU", masrafId)
                                    table_FinansDetay.Add("VADE_TARIHI", tarih)
                                    pos_Siparis_Tipi = 6
                                Case 15
                                    ' A KART_ID below -1 gets type 68 and the absolute value as
                                    ' debtor; for example, -42 gives debtor 42. PosVadesiVer still
                                    ' receives the signed -42. The local finans_Islem_Turu stays
                                    ' 15, so the discount branch below treats the row as type 15.
                                    If posKartId < -1 Then
                                        ' Uses the indexer because the key was already added
                                        ' above; calling Add again would throw a duplicate-key
                                        ' ArgumentException.
                                        table_FinansDetay("FINANS_ISLEM_TURU") = 68
                                        table_FinansDetay.Add("KART_ALACAKLI", kart)
                                        table_FinansDetay.Add("KART_BORCLU", Math.Abs(posKartId))
                                        table_FinansDetay.Add("VADE_TARIHI", tkc.PosVadesiVer(posKartId))
                                    Else
                                        table_FinansDetay.Add("KART_ALACAKLI", kart)
                                        table_FinansDetay.Add("KART_BORCLU", dr("KART_ID"))
                                        table_FinansDetay.Add("VADE_TARIHI", tkc.PosVadesiVer(posKartId))
                                    End If
                                    pos_Siparis_Tipi = 4
                            End Select

                            table_FinansDetay.Add("TUTAR", dr("ALACAK"))
                            table_FinansDetay.Add("SECIM", 0)
                            table_FinansDetay.Add("FIS", posGecici)
                            table_FinansDetay.Add("ACIKLAMA", notu)
                            table_FinansDetay.Add("IS", "S")
                            table_FinansDetay.Add("ISLEM_TARIHI", tarih)
                            table_FinansDetay.Add("FK_PERSONEL", Sabitler.Kullanici)
                            table_FinansDetay.Add("YENIDEN_TAKSIT", 0)
                            table_FinansDetay.Add("TABLO", "FINANS_DETAY")
                            MyarrayList.Add(table_FinansDetay)

                            'Indirim kaydı var ise

                            If CDec_(dr("INDIRIM"), 0) > 0 Then

                                ' Discounts for types 1 and 15 become a type 63 record that
                                ' credits the slip card and debits DevirMasrafKarti. Discounts for
                                ' types 2 and 3 become type 62 with the two sides swapped. Other
                                ' types get no discount record.
                                If finans_Islem_Turu = 1 OrElse finans_Islem_Turu = 15 Then

                                    'Ciro satısında verilen indirim
                                    Dim table_FinansDetayDevir As New Hashtable() From
                                            {{"ID", 0},
                                            {"FINANS", "FOREGEN_KEY"},
                                            {"DOVIZ_AD", dr("DOVIZ_AD_ALACAK")},
                                            {"KUR", dr("KUR_ALACAK")},
                                            {"FINANS_ISLEM_TURU", 63},
                                            {"KART_ALACAKLI", kart},
                                            {"KART_BORCLU", Sabitler.DevirMasrafKarti},
                                            {"VADE_TARIHI", tarih},
                                            {"TUTAR", dr("INDIRIM")},
                                            {"SECIM", 0},
                                            {"FIS", posGecici},
                                            {"ACIKLAMA", notu},
                                            {"IS", "S"},
                                            {"ISLEM_TARIHI", tarih},
                                            {"FK_PERSONEL", Sabitler.Kullanici},
                                            {"YENIDEN_TAKSIT", 0},
                                            {"TABLO", "FINANS_DETAY"}}
                                    MyarrayList.Add(table_FinansDetayDevir)
                                ElseIf finans_Islem_Turu = 2 OrElse finans_Islem_Turu = 3 Then

                                    'iade satısında verilen indirim

                                    Dim table_FinansDetayDevir As New Hashtable() From
                                            {{"ID", 0},
                                            {"FINANS", "FOREGEN_KEY"},
                                            {"DOVIZ_AD", dr("DOVIZ_AD_ALACAK")},
                                            {"KUR", dr("KUR_ALACAK")},
                                            {"FINANS_ISLEM_TURU", 62},
                                            {"KART_ALACAKLI", Sabitler.DevirMasrafKarti},
                                            {"KART_BORCLU", kart},
                                            {"VADE_TARIHI", tarih},
                                            {"TUTAR", dr("INDIRIM")},
                                            {"SECIM", 0},
                                            {"FIS", posGecici},
                                            {"ACIKLAMA", notu},
                                            {"IS", "S"},
                                            {"ISLEM_TARIHI", tarih},
                                            {"FK_PERSONEL", Sabitler.Kullanici},
                                            {"YENIDEN_TAKSIT", 0},
                                            {"TABLO", "FINANS_DETAY"}}
                                    MyarrayList.Add(table_FinansDetayDevir)

                                End If

                            End If

                        End If
                    Next

                    'Pos hareketler tablosuna yeni kayıt
                    Dim table_POS_Hareket As New Hashtable() From {
                        {"ID", 0},
                        {"FIS", posGecici},
                        {"MASA", 0},
                        {"KISI", 0},
                        {"GUN_NO", 0},
                        {"KAPANIS_TARIHI", tarih},
                        {"PC_ID", Sabitler.PcId},
                        {"POS_SIPARIS_TIPI", pos_Siparis_Tipi},
                        {"IS", "S"},
                        {"TABLO", "FIS_POS"}
                    }
                    ' Added only when the collection query returned a table, so FIS_POS always
                    ' follows every detail record in the list.
                    MyarrayList.Add(table_POS_Hareket)
                End If

                ' The FIS_POS row alone makes the count 2. A slip whose collections all have
                ' ALACAK at or below zero is still sent, as a header plus FIS_POS. If the
                ' collection query returned Nothing, only the header exists, nothing is sent, and
                ' the slip is selected again on the next Basla.
                If MyarrayList.Count > 1 Then
                    Dim dsrv As New DataServer
                    ' Without synchronization, the processed-flag update is handed to dsrv through
                    ' Ek_sorgual before LocalToServer runs.
                    If Not Sabitler.EszamanlamaVarmi Then
                        dsrv.Ek_sorgual("UPDATE POS_GECICI SET ANA_DATAYA_ISLENDI=1,FIS=" & posGecici & " WHERE ID=" & posGecici)
                    End If
                    dsrv.LocalToServer(MyarrayList, "FINAS_KAPAT", Nothing)
                    If Sabitler.EszamanlamaVarmi AndAlso Not dsrv.KayitDurumu.Hatavarmi Then
                        ' With synchronization, the slip is marked only after LocalToServer
                        ' reports no error. A failed slip keeps ANA_DATAYA_ISLENDI = 0 and Basla
                        ' picks it up again.
                        dl.SaveRow("UPDATE POS_GECICI SET ANA_DATAYA_ISLENDI=1,FIS=" & posGecici & " WHERE ID=" & posGecici, True)
                    End If
                End If
            Catch ex As Exception
                ' The exception is logged and swallowed, so Basla continues with the next slip.
                ' The slip stays unmarked unless the Ek_sorgual update was already issued.
                Sabitler.GetLog(GetType(FinansKapat).ToString()).WriteError(ex)
            End Try
        End Using
    End Sub
    ''' <summary>
    ''' Holds no resources; disposing only records that Dispose ran, and repeated calls do nothing
    ''' further.
    ''' </summary>
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not _disposed Then
            _disposed = True
        End If
    End Sub
    ''' <summary>
    ''' Calls the overridable overload with True, so a subclass can add cleanup there.
    ''' </summary>
    Overloads Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
End Class
