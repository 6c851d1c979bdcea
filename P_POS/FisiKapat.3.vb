Imports GUI
Public Class FisiKapat
    Implements IDisposable
    ''' <summary>
    ''' Written by Dispose(Boolean) and read nowhere else in the class, so the public methods still
    ''' run after Dispose has been called.
    ''' </summary>
    Private _disposed As Boolean = False

    ''' <summary>
    ''' The constructor sets nothing. PcId, DblLocal, DblServer, EszamanlamaVarmi and the other
    ''' shared values come from outside this class and are read when each method runs.
    ''' </summary>
    Sub New()

    End Sub
    ''' <summary>
    ''' Sends one local POS_GECICI record chosen by id. The WHERE clause keeps the row only if it
    ''' belongs to this PcId, has non-zero TUTAR, KAPANDI = 1 and ANA_DATAYA_ISLENDI = 0. An open,
    ''' zero-amount or already transferred record therefore returns no row and the method does
    ''' nothing. With TOP 1 the loop runs at most once.
    ''' </summary>
    Sub TekGonder(ByVal id As Long)
        Dim dt As DataTable = DblLocal.GetDataTable("SELECT TOP 1 ID,ISNULL(FIS_TIPI,0) AS FIS_TIPI FROM POS_GECICI " & _
                                                    " WHERE ID=" & id & " AND PC_ID=" & PcId & " AND TUTAR<>0" & _
                                                    " AND KAPANDI=1 AND ANA_DATAYA_ISLENDI=0")
        ' GetDataTable may return Nothing, and in that case the method just returns without error.
        If Not IsNothing(dt) Then
            For Each tr As DataRow In dt.Rows
                ' Clng_ with default 0 turns a NULL or non-numeric ID into 0, and such a row is
                ' skipped.
                If Clng_(tr.Item("ID"), 0) > 0 Then
                    ' In the query, ISNULL maps a NULL FIS_TIPI to 0. Only FIS_TIPI 2 goes to
                    ' GiderPusulasiKaydet. Every other value, including 0, goes to FisKaydet,
                    ' which reads FIS_TIPI again to pick its own FIS_TURU.
                    If CInt_(tr.Item("FIS_TIPI"), 0) = 2 Then   'Giderpusulası
                        GiderPusulasiKaydet(Clng_(tr.Item("ID"), 0))
                    Else
                        FisKaydet(Clng_(tr.Item("ID"), 0))
                    End If
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Writes Z report numbers in two passes: first sales records into FIS_POS, then cancellations
    ''' into FIS_POS_IPTAL. In both passes the server UPDATE runs first, and the local Z_NO_ISLENDI
    ''' flag is set only when that update reports success. A row whose server update fails stays
    ''' unflagged, so the stored procedures return it again on the next call and it is retried.
    ''' </summary>
    Sub ZGonder()
        ' Both stored procedures in this method receive the same parameter table, which filters
        ' them by this PC.
        Dim htParam As New Hashtable From {{"PC_ID", PcId}}
        Dim dt As DataTable = DblLocal.GetDataTable("POS_YAZILMAMIS_ZLER", htParam)
        If Not IsNothing(dt) AndAlso dt.Rows.Count > 0 Then
            For Each tr As DataRow In dt.Rows
                ' FIS is the FIS id that was stored locally after the record was transferred. The
                ' server row is found by FIS together with PC_ID, and ID is the local POS_GECICI
                ' row that gets flagged afterwards.
                Dim fis As Long = Clng_(tr.Item("FIS"), 0)
                Dim zNo As Integer = CInt_(tr.Item("Z_NO"), 0)
                Dim posGecici As Long = Clng_(tr.Item("ID"), 0)
                ' The converted date goes into the UPDATE text between single quotes, so
                ' Tarih_cevir must produce a string the server can read as a date literal.
                Dim zTarihi As String = Tarih_cevir(CDate_(tr.Item("TARIH")))
                Dim query As String = "UPDATE FIS_POS SET " & _
                                                    "Z_NO = " & zNo & "," & _
                                                    "Z_TARIHI='" & zTarihi & "' " & _
                                                    "WHERE " & _
                                                    "FIS = " & fis & " AND " & _
                                                    "PC_ID = " & PcId
                ' The local flag depends on the server result. If the server write fails,
                ' Z_NO_ISLENDI stays 0.
                If DblServer.SaveRow(query) Then
                    query = "UPDATE POS_GECICI SET " & _
                            "Z_NO_ISLENDI=1 " & _
                            "WHERE ID=" & posGecici
                    DblLocal.SaveRow(query, True)
                End If

            Next
        End If
        ' Second pass over cancellations, with the same write-server-then-flag order as the sales
        ' pass.
        dt = DblLocal.GetDataTable("POS_YAZILMAMIS_ZLER_IPTAL", htParam)
        If Not IsNothing(dt) AndAlso dt.Rows.Count > 0 Then
            For Each tr As DataRow In dt.Rows
                ' POS_GECICI in this result is the original sale that the cancellation row points
                ' to, and it is matched against FIS_POS_IPTAL.POS_GECICI on the server. ID is the
                ' local POS_GECICI_IPTAL row flagged afterwards.
                Dim posGeciciIptal As Long = Clng_(tr.Item("POS_GECICI"), 0)
                Dim zNo As Integer = CInt_(tr.Item("Z_NO"), 0)
                Dim posGecici As Long = Clng_(tr.Item("ID"), 0)
                Dim zTarihi As String = Tarih_cevir(CDate_(tr.Item("TARIH")))
                Dim query As String = "UPDATE FIS_POS_IPTAL SET Z_NO = " & zNo & "," & _
                "Z_TARIHI='" & zTarihi & "' " & _
                "WHERE POS_GECICI = " & posGeciciIptal & " AND PC_ID = " & PcId
                If DblServer.SaveRow(query) Then
                    query = "UPDATE POS_GECICI_IPTAL SET Z_NO_ISLENDI=1 WHERE ID=" & posGecici
                    DblLocal.SaveRow(query, True)
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Builds the document number stored in FIS.BELGENO and FINANS.BELGENO. If seriNo or
    ''' belgeNumarasi is non-empty, the result is the two strings joined, for example "A" and "0042"
    ''' give "A0042", and both PcId and id are ignored. Otherwise the number is "PRI:" plus PcId
    ''' plus the id reduced by 8000000000000000000. For example, PcId 5 and id 8000000000000000123
    ''' give "PRI:5-123". An id below that constant gives a negative suffix.
    ''' </summary>
    Public Function BelgeNoVer(ByVal id As Long, _
                               Optional ByVal seriNo As String = "", _
                               Optional ByVal belgeNumarasi As String = "") As String
        BelgeNoVer = "PRI:" & PcId & "-" & (id - 8000000000000000000).ToString
        If (seriNo <> "" OrElse belgeNumarasi <> "") Then
            BelgeNoVer = seriNo & belgeNumarasi
        End If
    End Function

    ''' <summary>
    ''' Copies one cancelled local record (POS_GECICI_IPTAL with this id) and its detail rows to
    ''' FIS_POS_IPTAL and FIS_POS_IPTAL_DETAY on the server. Unlike the sale paths, it makes no
    ''' FisGonderilmisMi check and builds no finance rows. It also sets POS_PAKET_DURUMU to 6 on a
    ''' linked central record. Exceptions are logged and not rethrown, and both data objects are
    ''' disposed in Finally.
    ''' </summary>
    Public Sub IptalKaydet(ByVal id As Long)
        Dim dblL As New DataLayer
        Dim dbl As New DataServer
        Try
            ' The stored procedure returns the header of the cancelled record. Only the first row
            ' is read, and an empty or Nothing result skips the whole transfer.
            Dim storedProcedureName As String = "EXEC POS_IPTAL_KAPAT_POS_GECICI @ID=" & id
            Dim dt As DataTable = dblL.GetDataTable(storedProcedureName)
            If Not IsNothing(dt) AndAlso dt.Rows.Count > 0 Then
                Dim eklenecekDegerler As New ArrayList
                ' Rows passed to LocalToServer start with "ID" 0 and end with "TABLO", which names
                ' the target table, and "IS". This header row is added to the list first and the
                ' detail rows follow it.
                Dim htPosGecici As New Hashtable From {{"ID", 0},
                                                      {"POS_GECICI", dt.Rows(0).Item("POS_GECICI")},
                                                      {"LOKASYON", dt.Rows(0).Item("LOKASYON")},
                                                      {"CARI", dt.Rows(0).Item("CARI")},
                                                      {"MASA", dt.Rows(0).Item("MASA")},
                                                      {"PERSONEL", dt.Rows(0).Item("PERSONEL")},
                                                      {"TARIH", dt.Rows(0).Item("TARIH")},
                                                      {"ODENEN_TUTAR", dt.Rows(0).Item("ODENEN_TUTAR")},
                                                      {"TUTAR", dt.Rows(0).Item("TUTAR")},
                                                      {"PC_ID", dt.Rows(0).Item("PC_ID")},
                                                      {"IPTAL_SEBEBI", dt.Rows(0).Item("IPTAL_SEBEBI")},
                                                      {"GUN_NO", dt.Rows(0).Item("GUN_NO")},
                                                      {"Z_NO", dt.Rows(0).Item("Z_NO")},
                                                      {"SATIR_MI", dt.Rows(0).Item("SATIR_MI")},
                                                      {"TARIH_IPTAL", dt.Rows(0).Item("TARIH_IPTAL")}}
                ' ADISYON_YAZMA_TARIHI is included only when IsDate accepts it. A NULL or
                ' unparseable value leaves the key out rather than sending DBNull.
                If IsDate(dt.Rows(0).Item("ADISYON_YAZMA_TARIHI")) Then
                    htPosGecici.Add("ADISYON_YAZMA_TARIHI", dt.Rows(0).Item("ADISYON_YAZMA_TARIHI"))
                End If
                htPosGecici.Add("IS", "S")
                htPosGecici.Add("TABLO", "FIS_POS_IPTAL")
                eklenecekDegerler.Add(htPosGecici)

                ' Detail rows are read by POS_GECICI_IPTAL = id, meaning the cancellation's own
                ' id, not the original sale's id.
                Dim dtDetay As DataTable = dblL.GetDataTable("SELECT STOK,BARKOD,KDV_PAREKENDE,DOVIZ_AD,FIYAT," & _
                                               "DEPARTMAN,MIKTAR,YAZILDI,ISLEM_DURUMU,GARSON," & _
                                               "SAAT,FIYAT_CARPANI,KAB,MASA" & _
                                               " FROM POS_GECICI_DETAY_IPTAL " & _
                                               " WHERE POS_GECICI_IPTAL=" & id)
                If Not IsNothing(dtDetay) AndAlso dtDetay.Rows.Count > 0 Then
                    For Each tr As DataRow In dtDetay.Rows
                        ' The FIS_POS_IPTAL column gets the same "FOREGEN_KEY" value used for the
                        ' parent-key columns of child rows in the other save methods.
                        Dim htPosGeciciDetay As New Hashtable From {{"ID", 0},
                                                                    {"FIS_POS_IPTAL", "FOREGEN_KEY"},
                                                                    {"STOK", tr.Item("STOK")},
                                                                    {"BARKOD", tr.Item("BARKOD")},
                                                                    {"KDV_PAREKENDE", tr.Item("KDV_PAREKENDE")},
                                                                    {"DOVIZ_AD", tr.Item("DOVIZ_AD")},
                                                                    {"FIYAT", tr.Item("FIYAT")},
                                                                    {"DEPARTMAN", tr.Item("DEPARTMAN")},
                                                                    {"MIKTAR", tr.Item("MIKTAR")},
                                                                    {"YAZILDI", tr.Item("YAZILDI")},
                                                                    {"ISLEM_DURUMU", tr.Item("ISLEM_DURUMU")},
                                                                    {"GARSON", tr.Item("GARSON")},
                                                                    {"SAAT", tr.Item("SAAT")},
                                                                    {"FIYAT_CARPANI", tr.Item("FIYAT_CARPANI")},
                                                                    {"KAB", tr.Item("KAB")},
                                                                    {"MASA", tr.Item("MASA")},
                                                                    {"IS", "S"},
                                                                    {"TABLO", "FIS_POS_IPTAL_DETAY"}}
                        eklenecekDegerler.Add(htPosGeciciDetay)
                    Next
                End If
                ' Authorization records are looked up by the original sale's POS_GECICI from the
                ' header, not by the cancellation id, so they follow the sale that was cancelled.
                FisPosYetkiBilgileri(dblL, eklenecekDegerler, Clng_(dt.Rows(0).Item("POS_GECICI"), 0))
                ' With EszamanlamaVarmi off, the flag UPDATE is registered on dbl before
                ' LocalToServer and uses FOREGEN_KEY for FIS_POS. With it on, the flag is written
                ' locally after a successful transfer, using KayitDurumu.Id.
                If Not EszamanlamaVarmi Then
                    dbl.Ek_sorgual("UPDATE POS_GECICI_IPTAL SET FIS_POS=FOREGEN_KEY, ANA_DATAYA_ISLENDI = 1 WHERE ID=" & id)
                End If
                ' A non-zero MERKEZ_ID links this record to a central POS_GECICI row. That row's
                ' POS_PAKET_DURUMU becomes 6 here, whereas the sale paths set it to 5.
                If Clng_(dt.Rows(0).Item("MERKEZ_ID"), 0) <> 0 Then
                    dbl.Ek_sorgual("UPDATE POS_GECICI SET POS_PAKET_DURUMU=6 WHERE ID=" & dt.Rows(0).Item("MERKEZ_ID").ToString)
                End If
                ' Nothing is passed as the finance list because a cancellation carries no payment
                ' rows.
                dbl.LocalToServer(eklenecekDegerler, "FIS_POS_IPTAL", Nothing)
                If EszamanlamaVarmi AndAlso Not dbl.KayitDurumu.Hatavarmi Then
                    ' Eşzamanlamaya rağmen de flag işaretleme işlemine günceleme yapıyoruz.
                    ' eşzamanlama çalışmasa da online kayıt işlemleri sırasında, başka fişe de üretmesin diye POS_GECICI_IPTAL'a ANA_DATAYA_ISLENDI flağ ınının update edilmesi gerekiyor.
                    dblL.SaveRow("UPDATE POS_GECICI_IPTAL SET FIS_POS=" & dbl.KayitDurumu.Id & ", ANA_DATAYA_ISLENDI = 1 WHERE ID=" & id, True)
                End If
            End If
        Catch ex As Exception
            ' Any exception, including one thrown by LocalToServer, ends up here. The record is
            ' then not flagged and can be sent again later.
            GetLog(GetType(FisiKapat).ToString).WriteError(ex)
        Finally
            dblL.Dispose()
            dbl.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Sends a complimentary record as a FIS_TURU 11 document. Every price, discount, VAT and total
    ''' field is zero, while the stock quantities still move through MIKTAR_GIRIS or MIKTAR_CIKIS.
    ''' The finance list is still built, with the document amount fixed at 0, and the payment rows
    ''' come from the POS_TAHSILAT procedures. As in the other save methods, failures are logged and
    ''' the DataLayer and DataServer are disposed.
    ''' </summary>
    Public Sub IkramKaydet(ByVal id As Long)
        Dim dblL As New DataLayer
        Dim dbl As New DataServer
        Try
            Dim eklenecekDegerler As New ArrayList
            ' tutar stays 0 throughout, so bb.Tutar gives the finance builder a zero document
            ' amount.
            Dim tutar As Decimal = 0
            Dim sp_AdiParametrelerle As String = "EXEC POS_IKRAM_KAPAT_POS_GECICI @ID=" & id
            Dim dt As DataTable = dblL.GetDataTable(sp_AdiParametrelerle)

            ' The server-side check runs before anything is built. If the record already exists
            ' there, FisGonderilmisMi records that locally and this method exits without creating
            ' a second document.
            If FisGonderilmisMi(dbl, dblL, id, dt.Rows(0)) Then Exit Sub
            Dim belgeNo As String = Me.BelgeNoVer(id, dt.Rows(0).Item("SERI_NO").ToString, dt.Rows(0).Item("BELGE_NUMARASI").ToString)

            Dim parametreler As New Hashtable From {{"POS_GECICI", id}}
            Dim dtDetay As DataTable
            ' PosRenkBeden selects the variant of the detail procedure. The column names read
            ' below are the same for both variants.
            If PosRenkBeden = True Then
                dtDetay = dblL.GetDataTable("POS_GECICI_DETAY_PROCEDURE_RENK_BEDEN", parametreler)
            Else
                dtDetay = dblL.GetDataTable("POS_GECICI_DETAY_PROCEDURE", parametreler)
            End If
            ' Header location is used for every companion row, and for detail rows whose own
            ' LOKASYON is not positive.
            Dim lokasyon As Long = Clng_(dt.Rows(0).Item("LOKASYON"), 0)
            For Each trDetay As DataRow In dtDetay.Rows
                ' GetSatirNo is called once per detail row. The value goes into both SATIR and
                ' BAGLI_SATIR of that row and of its serial row, and into BAGLI_SATIR of its
                ' companion rows, which is how they are tied to the row.
                Dim satirNo As Long = dbl.GetSatirNo()
                ' Quantity on the document is MIKTAR times FIYAT_CARPANI, for example 2 × 0.5 = 1.
                ' A missing FIYAT_CARPANI defaults to 0 and makes the quantity 0.
                Dim miktarFis As Decimal = CDec_(trDetay.Item("MIKTAR"), 0) * CDec_(trDetay.Item("FIYAT_CARPANI"), 0)
                Dim lokasyonb As Long = Clng_(trDetay.Item("LOKASYON"), 0)
                ' If the detail row's LOKASYON is above 0 it wins. For example, lokasyonb 0 and
                ' header 3 give 3.
                Dim htPosGeciciDetay As New Hashtable From {{"ID", 0},
                                                            {"FIS", "FOREGEN_KEY"},
                                                            {"LOKASYON", If(lokasyonb > 0, lokasyonb, lokasyon)},
                                                            {"STOK", trDetay.Item("STOK")},
                                                            {"KOD", trDetay.Item("KOD")},
                                                            {"STOK_CINSI", trDetay.Item("STOK_CINSI")},
                                                            {"STOK_BIRIM", trDetay.Item("STOK_BIRIM")}}
                ' When an inner barcode exists, BARKOD takes IC_BARKOD and the row's own BARKOD
                ' moves to KOLI_BARKODU. Otherwise only BARKOD is set.
                If trDetay.Item("IC_BARKOD").ToString <> "" Then
                    htPosGeciciDetay.Add("BARKOD", trDetay.Item("IC_BARKOD"))
                    htPosGeciciDetay.Add("KOLI_BARKODU", trDetay.Item("BARKOD"))
                Else
                    htPosGeciciDetay.Add("BARKOD", trDetay.Item("BARKOD"))
                End If
                htPosGeciciDetay.Add("DOVIZ_AD", DovizAdId)
                htPosGeciciDetay.Add("CARPAN", trDetay.Item("CARPAN"))
                htPosGeciciDetay.Add("MIKTAR_FIS", miktarFis)
                htPosGeciciDetay.Add("MIKTAR_BEDELSIZ", 0)
                ' The sign decides the stock direction. For example, miktarFis -2 with CARPAN 6
                ' gives MIKTAR_GIRIS 12 and MIKTAR_CIKIS 0, while 3 with CARPAN 6 gives
                ' MIKTAR_CIKIS 18. A zero quantity falls into the Else branch and both values are
                ' 0.
                If miktarFis < 0 Then
                    htPosGeciciDetay.Add("MIKTAR_GIRIS", Math.Abs(miktarFis) * CDec_(trDetay.Item("CARPAN"), 0))
                    htPosGeciciDetay.Add("MIKTAR_CIKIS", 0)
                Else
                    htPosGeciciDetay.Add("MIKTAR_GIRIS", 0)
                    htPosGeciciDetay.Add("MIKTAR_CIKIS", miktarFis * CDec_(trDetay.Item("CARPAN"), 0))
                End If
                ' Every monetary field is 0 on this path, so the header totals below are also
                ' written as 0.
                htPosGeciciDetay.Add("ANLASMA_FIYAT", 0)
                htPosGeciciDetay.Add("FIYAT", 0)
                htPosGeciciDetay.Add("HESAPLANAN_FIYAT", 0)
                htPosGeciciDetay.Add("DAHIL_FIYAT", 0)
                htPosGeciciDetay.Add("TUTAR", 0)
                htPosGeciciDetay.Add("DAHIL_TUTAR", 0)
                htPosGeciciDetay.Add("ISKONTO", 0)
                htPosGeciciDetay.Add("ISKONTO_HESAP", 0)
                htPosGeciciDetay.Add("OTV_ORAN", "")
                htPosGeciciDetay.Add("OTV_TUTAR", "")
                htPosGeciciDetay.Add("KDV_TOPTAN", trDetay.Item("KDV_PAREKENDE"))
                htPosGeciciDetay.Add("TEVKIF", "")
                htPosGeciciDetay.Add("KUR", 1)
                htPosGeciciDetay.Add("PUAN", 0)
                htPosGeciciDetay.Add("FIYAT_FARKI", "")
                htPosGeciciDetay.Add("SERINO_ZORUNLU", trDetay.Item("SERINO_ZORUNLU"))
                htPosGeciciDetay.Add("FK_PERSONEL", trDetay.Item("GARSON"))
                htPosGeciciDetay.Add("KAB", trDetay.Item("KAB"))
                htPosGeciciDetay.Add("SATIR", satirNo)
                htPosGeciciDetay.Add("BAGLI_SATIR", satirNo)
                htPosGeciciDetay.Add("MASA", trDetay.Item("MASA"))
                ' CARPAN defaults to 1 here but to 0 in the quantity lines. For example,
                ' SON_ALIS_FIYAT 4.50 with CARPAN 12 gives 54, and with CARPAN missing it gives
                ' 4.50.
                htPosGeciciDetay.Add("YEREL_KARSI_FIYAT", CDec_(trDetay.Item("SON_ALIS_FIYAT"), 0) * CDec_(trDetay.Item("CARPAN"), 1))
                htPosGeciciDetay.Add("BELGE_TARIHINDEKI_SON_ALIS_FIYATI", CDec_(trDetay.Item("SON_ALIS_FIYAT"), 0) * CDec_(trDetay.Item("CARPAN"), 1))
                htPosGeciciDetay.Add("HK_MIKTAR_FIS", "")
                htPosGeciciDetay.Add("FATRALANDIRILMIS_IRSALIYEMI", 0)
                htPosGeciciDetay.Add("URETILENMI", 0)
                htPosGeciciDetay.Add("TOPLAM_SATIR_ISKONTOSU", 0)
                htPosGeciciDetay.Add("TOPLAM_FIS_ISKONTOSU", 0)
                htPosGeciciDetay.Add("TOPLAM_OTV", 0)
                htPosGeciciDetay.Add("TOPLAM_KDV_MATRAHI", 0)
                htPosGeciciDetay.Add("TOPLAM_KDV", 0)
                htPosGeciciDetay.Add("TOPLAM_TEVKIF", 0)
                htPosGeciciDetay.Add("FIS_DETAY_SATIR_TURU", trDetay.Item("ISLEM_DURUMU"))
                ' Adds FK_VERGI_MUAFIYET_KODU when e-invoicing is enabled and the row has zero
                ' KDV. It must run once per Hashtable because Hashtable.Add throws on a duplicate
                ' key.
                MuafiyetKoduEkle(trDetay, htPosGeciciDetay)
                'Online ikramlar fişe normal giriyor.
                If IsNumeric(trDetay.Item("IKRAM_ONCESI_FIYAT")) AndAlso CDec_(trDetay.Item("IKRAM_ONCESI_FIYAT"), 0) > 0 Then
                    ' LISTE_FIYATI is stored without KDV. IKRAM_ONCESI_FIYAT is preferred when it
                    ' is numeric and above 0. For example, 118 with KDV_PAREKENDE 18 gives 118 /
                    ' 118 × 100 = 100.
                    htPosGeciciDetay.Add("LISTE_FIYATI", (CDec_(trDetay.Item("IKRAM_ONCESI_FIYAT"), 0) / (100 + (CDec_(trDetay.Item("KDV_PAREKENDE"), 0)))) * 100)
                Else
                    htPosGeciciDetay.Add("LISTE_FIYATI", (CDec_(trDetay.Item("LISTE_FIYATI"), 0) / (100 + (CDec_(trDetay.Item("KDV_PAREKENDE"), 0)))) * 100)
                End If
                htPosGeciciDetay.Add("FIS_TARIHI", dt.Rows(0).Item("KAPANIS_TARIHI"))
                htPosGeciciDetay.Add("FIS_TURU", 11)
                htPosGeciciDetay.Add("TABLO", "FIS_DETAY")
                htPosGeciciDetay.Add("IS", "S")
                eklenecekDegerler.Add(htPosGeciciDetay)
                ' A SERI_NO row is added only when the stock requires a serial number and one was
                ' entered. GARANTI_SURESI is read from the server's SERI_NO table, and single
                ' quotes in the serial number are doubled first.
                If CBool_(trDetay.Item("SERINO_ZORUNLU"), False) AndAlso trDetay.Item("SERI_NO").ToString.Trim <> "" Then
                    Dim garantiSuresi As Integer = dbl.GetInt("SELECT GARANTI_SURESI FROM SERI_NO WHERE SERI_NO='" & trDetay.Item("SERI_NO").ToString.Trim.Replace("'", "''") & "' AND STOK=" & trDetay.Item("STOK").ToString)
                    Dim htSeriNo As New Hashtable From {{"ID", 0},
                                                        {"STOK", trDetay.Item("STOK")},
                                                        {"FIS", "FOREGEN_KEY"},
                                                        {"FIS_DETAY", 0},
                                                        {"SERI_NO", trDetay.Item("SERI_NO")},
                                                        {"GARANTI_SURESI", garantiSuresi},
                                                        {"SATIR", satirNo},
                                                        {"SAYIM_MI", 0},
                                                        {"PASIF_YAPAN_FIS", 0},
                                                        {"TABLO", "SERI_NO"},
                                                        {"IS", "S"}}
                    eklenecekDegerler.Add(htSeriNo)
                End If
                ' Companion items for this detail row come from a procedure called with the row's
                ' ID, STOK and MIKTAR. Each returned row becomes an extra FIS_DETAY row.
                Dim htBirlikte As New Hashtable From {{"POS_GECICI_DETAY", trDetay.Item("ID")},
                                                     {"STOK", trDetay.Item("STOK")},
                                                     {"MIKTAR", trDetay.Item("MIKTAR")}}

                ' If this call returns Nothing, the For Each below throws, and the Catch logs it
                ' without sending anything.
                Dim dtBirlikte As DataTable = dblL.GetDataTable("POS_GECICI_DETAY_BIRLIKTE_SATILANLAR_AKTAR", htBirlikte)
                For Each trBirlikte As DataRow In dtBirlikte.Rows
                    ' Companion rows use the header location, a zero price, SATIR "", and
                    ' BAGLI_SATIR set to the parent's satirNo. FK_PERSONEL, MASA and
                    ' FIS_DETAY_SATIR_TURU come from the parent row. MIKTAR_CIKIS is MIKTAR ×
                    ' CARPAN whatever the sign, and MIKTAR_GIRIS is always 0.
                    Dim htPosGeciciDetayBirlikte As New Hashtable From {{"ID", 0},
                                                                        {"FIS", "FOREGEN_KEY"},
                                                                        {"LOKASYON", lokasyon},
                                                                        {"STOK", trBirlikte.Item("STOK")},
                                                                        {"KOD", trBirlikte.Item("KOD")},
                                                                        {"STOK_CINSI", trBirlikte.Item("STOK_CINSI")},
                                                                        {"STOK_BIRIM", trBirlikte.Item("STOK_BIRIM")},
                                                                        {"DOVIZ_AD", DovizAdId},
                                                                        {"CARPAN", trBirlikte.Item("CARPAN")},
                                                                        {"MIKTAR_FIS", trBirlikte.Item("MIKTAR")},
                                                                        {"MIKTAR_BEDELSIZ", 0},
                                                                        {"MIKTAR_GIRIS", 0},
                                                                        {"MIKTAR_CIKIS", CDec_(trBirlikte.Item("MIKTAR"), 0) * CDec_(trBirlikte.Item("CARPAN"), 0)},
                                                                        {"ANLASMA_FIYAT", 0},
                                                                        {"FIYAT", 0},
                                                                        {"DAHIL_FIYAT", 0},
                                                                        {"TUTAR", 0},
                                                                        {"DAHIL_TUTAR", 0},
                                                                        {"ISKONTO", ""},
                                                                        {"ISKONTO_HESAP", 0},
                                                                        {"OTV_ORAN", ""},
                                                                        {"OTV_TUTAR", ""},
                                                                        {"KDV_TOPTAN", 0},
                                                                        {"TEVKIF", ""},
                                                                        {"KUR", 1},
                                                                        {"PUAN", 0},
                                                                        {"FIYAT_FARKI", ""},
                                                                        {"SERINO_ZORUNLU", ""},
                                                                        {"FK_PERSONEL", trDetay.Item("GARSON")},
                                                                        {"SATIR", ""},
                                                                        {"BAGLI_SATIR", satirNo},
                                                                        {"MASA", trDetay.Item("MASA")},
                                                                        {"YEREL_KARSI_FIYAT", CDec_(trBirlikte.Item("SON_ALIS_FIYAT"), 0) * CDec_(trBirlikte.Item("CARPAN"), 1)},
                                                                        {"BELGE_TARIHINDEKI_SON_ALIS_FIYATI", CDec_(trBirlikte.Item("SON_ALIS_FIYAT"), 0) * CDec_(trBirlikte.Item("CARPAN"), 1)},
                                                                        {"HK_MIKTAR_FIS", ""},
                                                                        {"FATRALANDIRILMIS_IRSALIYEMI", 0},
                                                                        {"URETILENMI", 0},
                                                                        {"TOPLAM_SATIR_ISKONTOSU", 0},
                                                                        {"TOPLAM_FIS_ISKONTOSU", 0},
                                                                        {"TOPLAM_OTV", 0},
                                                                        {"TOPLAM_KDV_MATRAHI", 0},
                                                                        {"TOPLAM_KDV", 0},
                                                                        {"TOPLAM_TEVKIF", 0},
                                                                        {"FIS_DETAY_SATIR_TURU", trDetay.Item("ISLEM_DURUMU")},
                                                                        {"HESAPLANAN_FIYAT", 0},
                                                                        {"LISTE_FIYATI", 0},
                                                                        {"FIS_TARIHI", dt.Rows(0).Item("KAPANIS_TARIHI")},
                                                                        {"FIS_TURU", 11},
                                                                        {"TABLO", "FIS_DETAY"},
                                                                        {"IS", "S"}}
                    If trBirlikte.Item("IC_BARKOD").ToString <> "" Then
                        htPosGeciciDetayBirlikte.Add("BARKOD", trBirlikte.Item("IC_BARKOD"))
                        htPosGeciciDetayBirlikte.Add("KOLI_BARKODU", trBirlikte.Item("BARKOD"))
                    Else
                        htPosGeciciDetayBirlikte.Add("BARKOD", trBirlikte.Item("BARKOD"))
                    End If
                    eklenecekDegerler.Add(htPosGeciciDetayBirlikte)
                Next

            Next
            ' The header has FIS_TURU 11, every total at 0, and VADE_SECENEKLERI fixed at 17.
            ' YAZAR_KASA_FIS_NO keeps the local id.
            Dim htFis As New Hashtable From {{"ID", 0},
                                                {"FIS_TURU", 11},
                                                {"LOKASYON", lokasyon},
                                                {"CARI", dt.Rows(0).Item("CARI")},
                                                {"CARI_ADRES", dt.Rows(0).Item("CARI_ADRES")},
                                                {"PROJE", VarsayilanProje},
                                                {"BELGENO", belgeNo},
                                                {"FIS_TARIHI", dt.Rows(0).Item("KAPANIS_TARIHI")},
                                                {"ISLEM_TARIHI", dt.Rows(0).Item("KAPANIS_TARIHI")},
                                                {"DOVIZ_AD", DovizAdId},
                                                {"DOVIZ_KUR", 1},
                                                {"CARI_PERSONEL", dt.Rows(0).Item("PERSONEL")},
                                                {"SATIR_TOPLAM", 0},
                                                {"SATIR_ISKONTO_TOPLAM", 0},
                                                {"FIS_ISKONTO_ORAN", 0},
                                                {"FIS_ISKONTO_TOPLAM", 0},
                                                {"YUVARLAMA", 0},
                                                {"KDV_TOPLAM", 0},
                                                {"OTV_TOPLAM", 0},
                                                {"TEFKIFAT_TOPLAM", 0},
                                                {"GENELTOPLAM", 0},
                                                {"DURUM", 1},
                                                {"VADE_SECENEKLERI", 17},
                                                {"ACIKLAMA", dt.Rows(0).Item("NOTU")},
                                                {"YAZAR_KASA_NO", dt.Rows(0).Item("PC_ID")},
                                                {"YAZAR_KASA_FIS_NO", id},
                                                {"FIS_CARIYI_ETKILERMI", 1},
                                                {"CARI_DOVIZ_AD", 1},
                                                {"FIS_OZEL_KOD_1", Clng_(dt.Rows(0).Item("OZEL_KOD_1"), 0)},
                                                {"TABLO", "FIS"},
                                                {"IS", "S"}}
            ' The due date here is the current time, not a date worked out from VADE as in
            ' FisKaydet and GiderPusulasiKaydet.
            Dim vadeTarihi As Date = DateTime.Now
            htFis.Add("VADE", vadeTarihi)
            ' List order on this path: FIS header, then FIS_POS, then authorization rows, then the
            ' detail, serial and companion rows copied from eklenecekDegerler.
            Dim lsFis As New ArrayList From {htFis}
            Dim htFisPos As New Hashtable From {{"ID", 0},
                                                {"FIS", "FOREGEN_KEY"},
                                                {"MASA", dt.Rows(0).Item("MASA")},
                                                {"KISI", dt.Rows(0).Item("KISI")},
                                                {"GUN_NO", dt.Rows(0).Item("GUN_NO")},
                                                {"KAPANIS_TARIHI", dt.Rows(0).Item("KAPANIS_TARIHI")},
                                                {"PC_ID", PcId},
                                                {"POS_SIPARIS_TIPI", dt.Rows(0).Item("POS_SIPARIS_TIPI")},
                                                {"IS", "S"},
                                                {"TABLO", "FIS_POS"}}
            lsFis.Add(htFisPos)
            FisPosYetkiBilgileri(dblL, lsFis, id)
            For i = 0 To eklenecekDegerler.Count - 1
                lsFis.Add(eklenecekDegerler(i))
            Next
            ' BelgeBilgileri carries the values the finance builders need. PosGecici = id is what
            ' FisTahsilatBilgileri and GeriOdeme use to find the payments.
            Dim bb As New BelgeBilgileri
            bb.VadeTarihi = vadeTarihi
            bb.Cari = Clng_(dt.Rows(0).Item("CARI"), 0)
            bb.Tutar = tutar
            bb.PosGecici = id
            bb.Tarih = CDate_(dt.Rows(0).Item("KAPANIS_TARIHI"))
            bb.Aciklama = dt.Rows(0).Item("NOTU").ToString
            bb.FisTipi = 11
            bb.BelgeNo = belgeNo
            ' FisFinansBilgileri returns Nothing when the payment query fails. In that case
            ' nothing below runs, so no transfer happens and no flag is set.
            Dim fisFinans As ArrayList = FisFinansBilgileri(bb)

            If Not IsNothing(fisFinans) Then
                If Not EszamanlamaVarmi Then
                    ' These statements are registered on dbl before LocalToServer, and FOREGEN_KEY
                    ' appears where the new FIS id is written.
                    dbl.Ek_sorgual("UPDATE POS_GECICI SET FIS=FOREGEN_KEY, ANA_DATAYA_ISLENDI = 1  WHERE ID=" & id)
                    ' BELGE_NUMARASI is written only when the stored value is NULL or blank, so a
                    ' number already assigned by the POS is kept. Quotes in belgeNo are doubled.
                    dbl.Ek_sorgual("UPDATE POS_GECICI SET BELGE_NUMARASI='" & belgeNo.Replace("'", "''") & "' WHERE ID=" & id & " AND  RTRIM(LTRIM(ISNULL(BELGE_NUMARASI,'')))=''")
                End If
                If Clng_(dt.Rows(0).Item("MERKEZ_ID"), 0) <> 0 Then
                    dbl.SaveRow("UPDATE POS_GECICI SET POS_PAKET_DURUMU=5 WHERE ID=" & dt.Rows(0).Item("MERKEZ_ID").ToString)
                End If
                ' The EXEC is registered on dbl before LocalToServer and uses the same FOREGEN_KEY
                ' value.
                dbl.Ek_sorgual("EXEC FIS_DETAY_BELGE_DETAY_SATIR_ID_UPDATE_POS @FIS =FOREGEN_KEY")
                dbl.LocalToServer(lsFis, "FIS", fisFinans)
                ' With EszamanlamaVarmi on, the flag is written locally and only after
                ' LocalToServer reports no error, using KayitDurumu.Id as the FIS id. The existing
                ' comments say why.
                If EszamanlamaVarmi AndAlso Not dbl.KayitDurumu.Hatavarmi Then
                    ' Eşzamanlamaya rağmen de flag işaretleme işlemine günceleme yapıyoruz.
                    ' eşzamanlama çalışmasa da online kayıt işlemleri sırasında, başka fişe de üretmesin diye POS_GECICI'ye ANA_DATAYA_ISLENDI flağ ının update edilmesi gerekiyor.
                    dblL.SaveRow("UPDATE POS_GECICI SET FIS=" & dbl.KayitDurumu.Id & ", ANA_DATAYA_ISLENDI = 1 WHERE ID=" & id, True)
                End If
            End If
        Catch ex As Exception
            GetLog(GetType(FisiKapat).ToString).WriteError(ex)
        Finally
            dblL.Dispose()
            dbl.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Returns True when the server already has a document for this POS record, so the caller
    ''' should stop. POS_FIS_NO_VER_FIS_KAPAT is called with the closing date, POS_GECICI, PC_ID,
    ''' LOKASYON and CARI. A result of 0 with belgeVar False means not sent (False), and 0 with
    ''' belgeVar True means sent (True). A non-zero result is taken as the existing FIS id: its
    ''' BELGENO is read, the link is stored locally through POS_ANADATAYA_ISLEDI with ISLEDI 1, and
    ''' True is returned.
    ''' </summary>
    Private Function FisGonderilmisMi(ByVal serverData As DataServer, ByVal localData As DataLayer, ByVal posGecici As Long, ByVal row As DataRow) As Boolean
        Dim param As New Hashtable From {{"FIS_TARIHI", CDate_(row.Item("KAPANIS_TARIHI"))},
                                        {"POS_GECICI", posGecici},
                                        {"PC_ID", PcId},
                                        {"LOKASYON", Clng_(row.Item("LOKASYON"), 0)},
                                        {"CARI", Clng_(row.Item("CARI"), 0)}}
        Dim belgeVar As Boolean
        ' belgeVar is passed to GetLong and tested straight afterwards, so GetLong is what tells
        ' the two zero cases apart.
        Dim mevcutBelgeNo As Long = serverData.GetLong("POS_FIS_NO_VER_FIS_KAPAT", param, belgeVar)

        If mevcutBelgeNo = 0 Then
            If belgeVar Then
                FisGonderilmisMi = True
            Else
                FisGonderilmisMi = False
            End If
        Else
            ' The BELGENO lookup goes through DblLocal, not serverData, and the FIS id returned by
            ' the server is used as the key.
            Dim sorguStr As String = DblLocal.GetString("SELECT BELGENO FROM FIS WHERE ID = " & mevcutBelgeNo)
            Dim ht As New Hashtable From {{"ID", posGecici},
                                          {"ISLEDI", 1},
                                          {"FIS", mevcutBelgeNo},
                                          {"BELGE_NO", sorguStr}}
            ' Saving ISLEDI 1 with the existing FIS id stops the next run from reaching the server
            ' check again for this record.
            localData.SaveRow("POS_ANADATAYA_ISLEDI", ht)
            FisGonderilmisMi = True
        End If
    End Function


    ''' <summary>
    ''' Sends a closed sale as a FIS document. FIS_TURU is chosen from FIS_TIPI. For each detail
    ''' row, the net unit price, price with KDV, line discount and KDV base are derived from the POS
    ''' totals. The row totals are then rounded and reconciled with the header TUTAR, either by
    ''' adjusting the general discount or by adding a YUVARLAMA amount. The finance rows, points
    ''' rows and an optional gift voucher go out in the same LocalToServer call.
    ''' </summary>
    Public Sub FisKaydet(ByVal id As Long)
        Dim dblL As New DataLayer
        Dim dbl As New DataServer
        Try
            Dim dt As DataTable = dblL.GetDataTable("EXEC POS_FISI_KAPAT_POS_GECICI @ID=" & id)
            ' Already-sent records stop here, before the e-invoice lookup and before any row is
            ' built.
            If FisGonderilmisMi(dbl, dblL, id, dt.Rows(0)) Then Exit Sub

            ' Runs only when EFatura is on and the record has a tax number. The IsFind result is
            ' not read here.
            If EFatura AndAlso dt.Rows(0).Item("VERGI_NUMARASI").ToString.Trim <> "" Then
                'Mükellef mi kontrolu kartın üzerinde tutuluyor.[Kullanıcı bir kere verdikten sonra o kalıyor.]
                'Kullanıcı kodunu verdiği sürece o kalıyor.
                'Kartın üzerinde daha önce bir veriş yapmışsam, default gelen fatura bilgilerini kullanacak.
                ' yoksa fatura formuna gidecek.
                'Buradan da yalnızca kart üzerine yazılıp çıkılıyor.
                dblL.IsFind("EXEC POS_EFATURA_MUKELLEFI_MI_VERGI_NO @VERGI_NUMARASI = '" & dt.Rows(0).Item("VERGI_NUMARASI").ToString.Trim.Replace("'", "''") & "'")
            End If
            Dim belgeNo As String = Me.BelgeNoVer(id, dt.Rows(0).Item("SERI_NO").ToString, dt.Rows(0).Item("BELGE_NUMARASI").ToString)
            If IsNothing(dt) OrElse dt.Rows.Count = 0 Then Exit Sub
            Dim dtDetay As DataTable
            If PosRenkBeden = True Then
                dtDetay = dblL.GetDataTable("EXEC POS_GECICI_DETAY_PROCEDURE_RENK_BEDEN @POS_GECICI=" & id)
            Else
                dtDetay = dblL.GetDataTable("EXEC POS_GECICI_DETAY_PROCEDURE @POS_GECICI=" & id)
            End If

            Dim toplamTutar As Decimal = 0
            Dim satirIskontoToplam As Decimal = 0
            Dim eklenecekDegerler As New ArrayList
            Dim toplamKdvTutari As Decimal = 0
            Dim fisTuru As Integer = 11
            ' fisTuru starts at 11. FIS_TIPI 1, 3, 4 and 5 give 35 and FIS_TIPI 7 gives 36. Every
            ' other value, such as 0, 2 or 6, stays 11, and later the YUVARLAMA step and the
            ' finance FINANS_ISLEM_TURU depend on this value.
            Select Case CInt_(dt.Rows(0).Item("FIS_TIPI"), 0)
                Case 1, 3, 4, 5 '1:Parekende  3:E-Fatura  4: E-Arşiv 5 e fatura ve earşiv  olmak üzere pos fatura
                    fisTuru = 35
                Case 7 'Toptan
                    fisTuru = 36
            End Select

            ' The general discount is the sum of the payment-level discounts returned by this
            ' procedure and the header's CARI_INDIRIM_TOPLAMI.
            Dim fisGeneldenIskonto As Decimal = dblL.GetDecimal("EXEC POS_FISI_KAPAT_TAHSILAT_ISKONTO_TOPLAMI @POS_GECICI=" & id)
            Dim toplamGeneldenIskonto As Decimal = CDec_(dt.Rows(0).Item("CARI_INDIRIM_TOPLAMI"), 0) + fisGeneldenIskonto
            Dim ISK_ORAN As Decimal
            ' ISK_ORAN is the general discount as a percentage of the amount before it. For
            ' example, TUTAR 90 and total general discount 10 give tutarP 100 and ISK_ORAN 10. The
            ' outer test also includes SATIR_ISKONTO_TOPLAMI, but the divisor does not, and the
            ' inner test keeps a zero tutarP from dividing.
            If CDec_(dt.Rows(0).Item("TUTAR"), 0) + toplamGeneldenIskonto + CDec_(dt.Rows(0).Item("SATIR_ISKONTO_TOPLAMI"), 0) <> 0 Then
                Dim tutarP As Decimal = CDec_(dt.Rows(0).Item("TUTAR"), 0) + toplamGeneldenIskonto
                If tutarP <> 0 Then
                    ISK_ORAN = (toplamGeneldenIskonto * 100) / tutarP
                Else
                    ISK_ORAN = 0
                End If
            Else
                ISK_ORAN = 0
            End If
            Dim lokasyon As Long = Clng_(dt.Rows(0).Item("LOKASYON"), 0)
            ' Each detail row adds to toplamTutar, satirIskontoToplam and toplamKdvTutari, and
            ' these running sums feed the header and the reconciliation after the loop.
            For Each trDetay As DataRow In dtDetay.Rows
                Dim fiyat As Decimal = 0
                Dim dahilFiyat As Decimal = 0
                Dim satirNo As Long = dbl.GetSatirNo()
                Dim miktarFis As Decimal = CDec_(trDetay.Item("MIKTAR"), 0) * CDec_(trDetay.Item("FIYAT_CARPANI"), 0)
                Dim toplamSatirIskontosu As Decimal
                Dim toplamFisIskontosu As Decimal = 0
                Dim toplamOtv As Decimal = 0
                Dim toplamKdvMatrahi As Decimal
                Dim toplamKdv As Decimal
                Dim toplamTevkifat As Decimal = 0
                Dim hesapFiyat As Decimal
                ' When MIKTAR is 0, fiyat and dahilFiyat stay 0, so the row is sent with zero
                ' amounts and adds nothing to the totals. A non-zero MIKTAR with a zero
                ' FIYAT_CARPANI makes miktarFis 0, and the divisions below then throw a
                ' DivideByZeroException, which the outer Catch logs.
                If CDec_(trDetay.Item("MIKTAR"), 0) <> 0 Then
                    ' With no line discount, the unit price is TUTAR / |miktarFis|, made positive.
                    ' For example, TUTAR 236, quantity 2 and KDV 18 with KDV_DAHILMI true give
                    ' hesapFiyat 118, fiyat 118 / 118 × 100 = 100 and dahilFiyat 118. With
                    ' KDV_DAHILMI false, 118 is taken as net and dahilFiyat becomes 139.24.
                    If CDec_(trDetay.Item("ISKONTO_HESAP"), 0) = 0 Then
                        hesapFiyat = CDec_(trDetay.Item("TUTAR"), 0) / Math.Abs(miktarFis)
                        hesapFiyat = Math.Abs(hesapFiyat)
                        If hesapFiyat > 0 Then
                            If CBool_(trDetay.Item("KDV_DAHILMI"), False) = True Then
                                fiyat = (hesapFiyat / (100 + CDec_(trDetay.Item("KDV_PAREKENDE"), 0))) * 100
                                dahilFiyat = hesapFiyat
                            Else
                                fiyat = hesapFiyat
                                dahilFiyat = (fiyat / 100) * (100 + CDec_(trDetay.Item("KDV_PAREKENDE"), 0))
                            End If
                        Else
                            fiyat = 0
                            dahilFiyat = 0
                        End If
                    Else
                        ' When ISKONTO_TUTAR is present, the gross price is (TUTAR +
                        ' ISKONTO_TUTAR) / |miktarFis| and ISKONTO_HESAP is rewritten in the
                        ' DataRow as a percentage. For example, TUTAR 90 and ISKONTO_TUTAR 10 give
                        ' 100 - 9000 / 100 = 10. Later lines read this rewritten value. A TUTAR of
                        ' 0 or less zeroes the price and the percentage.
                        If IsDBNull(trDetay.Item("ISKONTO_TUTAR")) = False Then
                            If CDec_(trDetay.Item("TUTAR"), 0) > 0 Then
                                hesapFiyat = (CDec_(trDetay.Item("TUTAR"), 0) + CDec_(trDetay.Item("ISKONTO_TUTAR"), 0)) / Math.Abs(miktarFis)
                                trDetay.Item("ISKONTO_HESAP") = 100 - ((CDec_(trDetay.Item("TUTAR"), 0) * 100) / (CDec_(trDetay.Item("TUTAR"), 0) + CDec_(trDetay.Item("ISKONTO_TUTAR"), 0)))
                                hesapFiyat = Math.Abs(hesapFiyat)
                                If CBool_(trDetay.Item("KDV_DAHILMI"), False) = True Then
                                    fiyat = (hesapFiyat / (100 + CDec_(trDetay.Item("KDV_PAREKENDE"), 0))) * 100
                                    dahilFiyat = hesapFiyat
                                Else
                                    fiyat = hesapFiyat
                                    dahilFiyat = (fiyat / 100) * (100 + CDec_(trDetay.Item("KDV_PAREKENDE"), 0))
                                End If
                            Else
                                hesapFiyat = 0
                                fiyat = 0
                                dahilFiyat = 0
                                trDetay.Item("ISKONTO_HESAP") = 0
                            End If
                        Else
                            ' When ISKONTO_TUTAR is NULL, the gross price is rebuilt from the
                            ' stored percentage. For example, with KDV_DAHILMI true, TUTAR 106.2,
                            ' KDV 18, ISKONTO_HESAP 10 and quantity 1: 106.2 / 118 × 100 = 90,
                            ' then 90 / 90 × 100 = 100, so fiyat is 100 and dahilFiyat is 118.
                            If CBool_(trDetay.Item("KDV_DAHILMI"), False) = True Then
                                hesapFiyat = ((((CDec_(trDetay.Item("TUTAR"), 0) / (100 + CDec_(trDetay.Item("KDV_PAREKENDE"), 0))) * 100) / (100 - CDec_(trDetay.Item("ISKONTO_HESAP"), 0))) * 100) / Math.Abs(miktarFis)
                                fiyat = hesapFiyat
                                dahilFiyat = (hesapFiyat / 100) * (100 + CDec_(trDetay.Item("KDV_PAREKENDE"), 0))
                            Else
                                hesapFiyat = ((CDec_(trDetay.Item("TUTAR"), 0) / (100 - CDec_(trDetay.Item("ISKONTO_HESAP"), 0))) * 100) / Math.Abs(miktarFis)
                                fiyat = hesapFiyat
                                dahilFiyat = (hesapFiyat / 100) * (100 + CDec_(trDetay.Item("KDV_PAREKENDE"), 0))
                            End If
                        End If
                    End If
                End If
                ' The line figures follow from the net price. Taking fiyat 100, quantity 1,
                ' ISKONTO_HESAP 10, ISK_ORAN 5 and KDV 18: line discount 10, base 90, after the
                ' general discount 90 / 100 × 95 = 85.5, and KDV 85.5 × 18 / 100 = 15.39.
                ' toplamTutar adds the undiscounted 100.
                toplamSatirIskontosu = (((fiyat / 100) * CDec_(CDec_(trDetay.Item("ISKONTO_HESAP"), 0), 0)) * miktarFis)
                toplamKdvMatrahi = ((fiyat * miktarFis) - toplamSatirIskontosu)
                toplamKdvMatrahi = ((toplamKdvMatrahi / 100) * (100 - ISK_ORAN))
                toplamKdv = ((toplamKdvMatrahi / 100) * CDec_(trDetay.Item("KDV_PAREKENDE"), 0))
                toplamTutar = toplamTutar + (fiyat * miktarFis)
                toplamKdvTutari = toplamKdvTutari + toplamKdv
                satirIskontoToplam = satirIskontoToplam + toplamSatirIskontosu
                Dim lokasyonb As Long = Clng_(trDetay.Item("LOKASYON"), 0)
                ' Replace runs once, so three spaces become two, not one. Trim then removes the
                ' outer spaces.
                Dim htPosGeciciDetay As New Hashtable From {{"ID", 0},
                                                            {"FIS", "FOREGEN_KEY"},
                                                            {"LOKASYON", If(lokasyonb > 0, lokasyonb, lokasyon)},
                                                            {"STOK", trDetay.Item("STOK")},
                                                            {"KOD", trDetay.Item("KOD")},
                                                            {"STOK_CINSI", trDetay.Item("STOK_CINSI")},
                                                            {"STOK_BIRIM", trDetay.Item("STOK_BIRIM")},
                                                            {"ACIKLAMA", trDetay.Item("ACIKLAMA").ToString.Replace("  ", " ").Trim}}
                htPosGeciciDetay.Add("DOVIZ_AD", DovizAdId)
                htPosGeciciDetay.Add("CARPAN", trDetay.Item("CARPAN"))
                htPosGeciciDetay.Add("MIKTAR_FIS", miktarFis)
                htPosGeciciDetay.Add("MIKTAR_BEDELSIZ", 0)
                htPosGeciciDetay.Add("ANLASMA_FIYAT", 0)
                htPosGeciciDetay.Add("FIYAT", fiyat)
                htPosGeciciDetay.Add("HESAPLANAN_FIYAT", fiyat)
                htPosGeciciDetay.Add("DAHIL_FIYAT", dahilFiyat)
                htPosGeciciDetay.Add("TUTAR", fiyat * miktarFis)
                htPosGeciciDetay.Add("DAHIL_TUTAR", dahilFiyat * miktarFis)
                ' ISKONTO keeps the row's own discount value as written. The loop after the header
                ' may turn it into a combined expression with ISK_ORAN for ISKONTO_HESAP.
                htPosGeciciDetay.Add("ISKONTO", trDetay.Item("ISKONTO_HESAP"))
                htPosGeciciDetay.Add("ISKONTO_HESAP", CDec_(trDetay.Item("ISKONTO_HESAP"), 0))
                htPosGeciciDetay.Add("OTV_ORAN", "")
                htPosGeciciDetay.Add("OTV_TUTAR", "")
                htPosGeciciDetay.Add("KDV_TOPTAN", trDetay.Item("KDV_PAREKENDE"))
                htPosGeciciDetay.Add("TEVKIF", "")
                htPosGeciciDetay.Add("KUR", 1)
                htPosGeciciDetay.Add("PUAN", trDetay.Item("PUAN"))
                htPosGeciciDetay.Add("FIYAT_FARKI", "")
                htPosGeciciDetay.Add("SERINO_ZORUNLU", trDetay.Item("SERINO_ZORUNLU"))
                htPosGeciciDetay.Add("FK_PERSONEL", trDetay.Item("GARSON"))
                htPosGeciciDetay.Add("SATIR", satirNo)
                htPosGeciciDetay.Add("BAGLI_SATIR", satirNo)
                htPosGeciciDetay.Add("KAB", trDetay.Item("KAB"))
                htPosGeciciDetay.Add("MASA", trDetay.Item("MASA"))
                htPosGeciciDetay.Add("YEREL_KARSI_FIYAT", CDec_(trDetay.Item("SON_ALIS_FIYAT"), 0) * CDec_(trDetay.Item("CARPAN"), 1))
                htPosGeciciDetay.Add("BELGE_TARIHINDEKI_SON_ALIS_FIYATI", CDec_(trDetay.Item("SON_ALIS_FIYAT"), 0) * CDec_(trDetay.Item("CARPAN"), 1))
                htPosGeciciDetay.Add("HK_MIKTAR_FIS", "")
                htPosGeciciDetay.Add("FATRALANDIRILMIS_IRSALIYEMI", 0)
                htPosGeciciDetay.Add("URETILENMI", 0)
                htPosGeciciDetay.Add("TOPLAM_SATIR_ISKONTOSU", toplamSatirIskontosu)
                htPosGeciciDetay.Add("TOPLAM_FIS_ISKONTOSU", toplamFisIskontosu)
                htPosGeciciDetay.Add("TOPLAM_OTV", toplamOtv)
                htPosGeciciDetay.Add("TOPLAM_KDV_MATRAHI", toplamKdvMatrahi)
                htPosGeciciDetay.Add("TOPLAM_KDV", toplamKdv)
                htPosGeciciDetay.Add("TOPLAM_TEVKIF", toplamTevkifat)
                htPosGeciciDetay.Add("FIS_DETAY_SATIR_TURU", trDetay.Item("ISLEM_DURUMU"))
                htPosGeciciDetay.Add("FIS_TARIHI", dt.Rows(0).Item("KAPANIS_TARIHI"))
                htPosGeciciDetay.Add("FIS_TURU", fisTuru)
                htPosGeciciDetay.Add("TABLO", "FIS_DETAY")
                htPosGeciciDetay.Add("IS", "S")
                ' This is called before the barcode and quantity keys are added. The order does
                ' not matter for a Hashtable, but each key may be added only once.
                MuafiyetKoduEkle(trDetay, htPosGeciciDetay)
                If trDetay.Item("IC_BARKOD").ToString <> "" Then
                    htPosGeciciDetay.Add("BARKOD", trDetay.Item("IC_BARKOD"))
                    htPosGeciciDetay.Add("KOLI_BARKODU", trDetay.Item("BARKOD"))
                Else
                    htPosGeciciDetay.Add("BARKOD", trDetay.Item("BARKOD"))
                End If
                ' Same sign rule as in IkramKaydet. MIKTAR_FIS and TUTAR keep the sign of
                ' miktarFis here, so a returned item lowers the totals.
                If miktarFis < 0 Then
                    htPosGeciciDetay.Add("MIKTAR_GIRIS", Math.Abs(miktarFis) * CDec_(trDetay.Item("CARPAN"), 0))
                    htPosGeciciDetay.Add("MIKTAR_CIKIS", 0)
                Else
                    htPosGeciciDetay.Add("MIKTAR_GIRIS", 0)
                    htPosGeciciDetay.Add("MIKTAR_CIKIS", miktarFis * CDec_(trDetay.Item("CARPAN"), 0))
                End If
                If IsNumeric(trDetay.Item("IKRAM_ONCESI_FIYAT")) AndAlso CDec_(trDetay.Item("IKRAM_ONCESI_FIYAT"), 0) > 0 Then
                    htPosGeciciDetay.Add("LISTE_FIYATI", (CDec_(trDetay.Item("IKRAM_ONCESI_FIYAT"), 0) / (100 + (CDec_(trDetay.Item("KDV_PAREKENDE"), 0)))) * 100)
                Else
                    htPosGeciciDetay.Add("LISTE_FIYATI", (CDec_(trDetay.Item("LISTE_FIYATI"), 0) / (100 + (CDec_(trDetay.Item("KDV_PAREKENDE"), 0)))) * 100)
                End If
                eklenecekDegerler.Add(htPosGeciciDetay)
                ' The serial row is built as in IkramKaydet and shares the detail row's satirNo.
                If CBool_(trDetay.Item("SERINO_ZORUNLU"), False) AndAlso trDetay.Item("SERI_NO").ToString.Trim <> "" Then
                    Dim garantiSuresi As Integer = dbl.GetInt("SELECT GARANTI_SURESI FROM SERI_NO WHERE SERI_NO='" & trDetay.Item("SERI_NO").ToString.Trim.Replace("'", "''") & "' AND STOK=" & trDetay.Item("STOK").ToString)
                    Dim htSeriNo As New Hashtable From {{"ID", 0},
                                                        {"STOK", trDetay.Item("STOK")},
                                                        {"FIS", "FOREGEN_KEY"},
                                                        {"FIS_DETAY", 0},
                                                        {"SERI_NO", trDetay.Item("SERI_NO")},
                                                        {"GARANTI_SURESI", garantiSuresi},
                                                        {"SATIR", satirNo},
                                                        {"SAYIM_MI", 0},
                                                        {"PASIF_YAPAN_FIS", 0},
                                                        {"TABLO", "SERI_NO"},
                                                        {"IS", "S"}}
                    eklenecekDegerler.Add(htSeriNo)
                End If
                ' Companion rows on this path get FIS_DETAY_SATIR_TURU 4, while IkramKaydet copies
                ' the parent's ISLEM_DURUMU. They are zero-priced and sit in the same list as the
                ' priced rows.
                Dim htBirlikteSatilan As New Hashtable From {{"POS_GECICI_DETAY", trDetay.Item("ID")},
                                                             {"STOK", trDetay.Item("STOK")},
                                                             {"MIKTAR", trDetay.Item("MIKTAR")}}
                Dim dtBirlikte As DataTable = dblL.GetDataTable("POS_GECICI_DETAY_BIRLIKTE_SATILANLAR_AKTAR", htBirlikteSatilan)
                For Each trBirlikte As DataRow In dtBirlikte.Rows
                    Dim htPosGeciciDetayBirlikte As New Hashtable From {{"ID", 0},
                                                                        {"FIS", "FOREGEN_KEY"},
                                                                        {"LOKASYON", lokasyon},
                                                                        {"STOK", trBirlikte.Item("STOK")},
                                                                        {"KOD", trBirlikte.Item("KOD")},
                                                                        {"STOK_CINSI", trBirlikte.Item("STOK_CINSI")},
                                                                        {"STOK_BIRIM", trBirlikte.Item("STOK_BIRIM")},
                                                                        {"ACIKLAMA", trBirlikte.Item("ACIKLAMA").ToString.Replace("  ", " ").Trim}}

                    If trBirlikte.Item("IC_BARKOD").ToString <> "" Then
                        htPosGeciciDetayBirlikte.Add("BARKOD", trBirlikte.Item("IC_BARKOD"))
                        htPosGeciciDetayBirlikte.Add("KOLI_BARKODU", trBirlikte.Item("BARKOD"))
                    Else
                        htPosGeciciDetayBirlikte.Add("BARKOD", trBirlikte.Item("BARKOD"))
                    End If
                    htPosGeciciDetayBirlikte.Add("DOVIZ_AD", DovizAdId)
                    htPosGeciciDetayBirlikte.Add("CARPAN", trBirlikte.Item("CARPAN"))
                    htPosGeciciDetayBirlikte.Add("MIKTAR_FIS", trBirlikte.Item("MIKTAR"))
                    htPosGeciciDetayBirlikte.Add("MIKTAR_BEDELSIZ", 0)
                    htPosGeciciDetayBirlikte.Add("MIKTAR_GIRIS", 0)
                    htPosGeciciDetayBirlikte.Add("MIKTAR_CIKIS", CDec_(trBirlikte.Item("MIKTAR"), 0) * CDec_(trBirlikte.Item("CARPAN"), 0))
                    htPosGeciciDetayBirlikte.Add("ANLASMA_FIYAT", 0)
                    htPosGeciciDetayBirlikte.Add("FIYAT", 0)
                    htPosGeciciDetayBirlikte.Add("DAHIL_FIYAT", 0)
                    htPosGeciciDetayBirlikte.Add("TUTAR", 0)
                    htPosGeciciDetayBirlikte.Add("DAHIL_TUTAR", 0)
                    htPosGeciciDetayBirlikte.Add("ISKONTO", "")
                    htPosGeciciDetayBirlikte.Add("ISKONTO_HESAP", 0)
                    htPosGeciciDetayBirlikte.Add("OTV_ORAN", "")
                    htPosGeciciDetayBirlikte.Add("OTV_TUTAR", "")
                    htPosGeciciDetayBirlikte.Add("KDV_TOPTAN", 0)
                    htPosGeciciDetayBirlikte.Add("TEVKIF", "")
                    htPosGeciciDetayBirlikte.Add("KUR", 1)
                    htPosGeciciDetayBirlikte.Add("PUAN", 0)
                    htPosGeciciDetayBirlikte.Add("FIYAT_FARKI", "")
                    htPosGeciciDetayBirlikte.Add("SERINO_ZORUNLU", "")
                    htPosGeciciDetayBirlikte.Add("FK_PERSONEL", trDetay.Item("GARSON"))
                    htPosGeciciDetayBirlikte.Add("SATIR", "")
                    htPosGeciciDetayBirlikte.Add("BAGLI_SATIR", satirNo)
                    htPosGeciciDetayBirlikte.Add("MASA", trDetay.Item("MASA"))
                    htPosGeciciDetayBirlikte.Add("YEREL_KARSI_FIYAT", CDec_(trBirlikte.Item("SON_ALIS_FIYAT"), 0) * CDec_(trBirlikte.Item("CARPAN"), 1))
                    htPosGeciciDetayBirlikte.Add("BELGE_TARIHINDEKI_SON_ALIS_FIYATI", CDec_(trBirlikte.Item("SON_ALIS_FIYAT"), 0) * CDec_(trBirlikte.Item("CARPAN"), 1))
                    htPosGeciciDetayBirlikte.Add("HK_MIKTAR_FIS", "")
                    htPosGeciciDetayBirlikte.Add("FATRALANDIRILMIS_IRSALIYEMI", 0)
                    htPosGeciciDetayBirlikte.Add("URETILENMI", 0)
                    htPosGeciciDetayBirlikte.Add("TOPLAM_SATIR_ISKONTOSU", 0)
                    htPosGeciciDetayBirlikte.Add("TOPLAM_FIS_ISKONTOSU", 0)
                    htPosGeciciDetayBirlikte.Add("TOPLAM_OTV", 0)
                    htPosGeciciDetayBirlikte.Add("TOPLAM_KDV_MATRAHI", 0)
                    htPosGeciciDetayBirlikte.Add("TOPLAM_KDV", 0)
                    htPosGeciciDetayBirlikte.Add("TOPLAM_TEVKIF", 0)
                    htPosGeciciDetayBirlikte.Add("FIS_DETAY_SATIR_TURU", 4)
                    htPosGeciciDetayBirlikte.Add("HESAPLANAN_FIYAT", 0)
                    htPosGeciciDetayBirlikte.Add("LISTE_FIYATI", 0)
                    htPosGeciciDetayBirlikte.Add("FIS_TARIHI", dt.Rows(0).Item("KAPANIS_TARIHI"))
                    htPosGeciciDetayBirlikte.Add("FIS_TURU", fisTuru)
                    htPosGeciciDetayBirlikte.Add("TABLO", "FIS_DETAY")
                    htPosGeciciDetayBirlikte.Add("IS", "S")
                    eklenecekDegerler.Add(htPosGeciciDetayBirlikte)
                Next
            Next
            ' Totals are rounded by YuvarlaSatir, and the general discount is then recomputed from
            ' the rounded figures and ISK_ORAN. Continuing the example: (100 - 10) / 100 × 5 =
            ' 4.5.
            toplamTutar = YuvarlaSatir(toplamTutar)
            satirIskontoToplam = YuvarlaSatir(satirIskontoToplam)
            toplamGeneldenIskonto = ((toplamTutar - satirIskontoToplam) / 100) * ISK_ORAN
            toplamGeneldenIskonto = YuvarlaSatir(toplamGeneldenIskonto)
            toplamKdvTutari = YuvarlaSatir(toplamKdvTutari)
            ' Continuing the example: 100 - 10 - 4.5 + 15.39 = 100.89, which is then compared with
            ' the TUTAR stored by the POS.
            Dim genelToplam As Decimal = toplamTutar - satirIskontoToplam - toplamGeneldenIskonto + toplamKdvTutari
            Dim yuvarlama As Decimal
            Dim birDahaHesapla As Boolean
            ' A mismatch is absorbed into the general discount when one exists. With TUTAR 100.90
            ' and 100.89 computed, the difference is 0.01, the discount becomes 4.49, ISK_ORAN
            ' becomes 449 / (100.89 - 15.39 + 4.49) ≈ 4.9894, and genelToplam becomes 100.90.
            If (CDec_(dt.Rows(0).Item("TUTAR"), 0)) <> genelToplam Then
                If toplamGeneldenIskonto > 0 Then
                    Dim iskontoFarki As Decimal = CDec_(dt.Rows(0).Item("TUTAR"), 0) - genelToplam
                    If iskontoFarki <> 0 Then
                        toplamGeneldenIskonto = toplamGeneldenIskonto - iskontoFarki
                        ISK_ORAN = ((toplamGeneldenIskonto * 100) / (genelToplam - toplamKdvTutari + toplamGeneldenIskonto))
                        genelToplam = genelToplam + iskontoFarki
                        birDahaHesapla = True
                    End If
                End If
                ' When there is no general discount to adjust and fisTuru is 11, the difference
                ' goes to YUVARLAMA. For example, 100.02 computed against TUTAR 100 gives
                ' yuvarlama 0.02 and genelToplam 100. For types 35 and 36 the mismatch is left as
                ' it is and YUVARLAMA stays 0.
                If birDahaHesapla = False AndAlso fisTuru = 11 Then 'Parekende fişse
                    yuvarlama = genelToplam - CDec_(dt.Rows(0).Item("TUTAR"), 0)
                    genelToplam = genelToplam - yuvarlama
                End If
            End If
            ' The header takes the reconciled totals and ISK_ORAN together with the customer
            ' fields (VERGI_NUMARASI, MUSTERI_AD, EMAIL, VERGI_DAIRESI, ADRES) from the POS
            ' record. FIS_BASIM_TIPI keeps the raw FIS_TIPI.
            Dim htFis As New Hashtable From {{"ID", 0},
                                        {"FIS_TURU", fisTuru},
                                        {"LOKASYON", lokasyon},
                                        {"CARI", dt.Rows(0).Item("CARI")},
                                        {"CARI_ADRES", dt.Rows(0).Item("CARI_ADRES")},
                                        {"PROJE", VarsayilanProje},
                                        {"BELGENO", belgeNo},
                                        {"FIS_TARIHI", dt.Rows(0).Item("KAPANIS_TARIHI")},
                                        {"ISLEM_TARIHI", dt.Rows(0).Item("KAPANIS_TARIHI")},
                                        {"DOVIZ_AD", DovizAdId},
                                        {"DOVIZ_KUR", 1},
                                        {"CARI_DOVIZ_KUR", 1},
                                        {"DOVIZ_KUR_SECIMI", DovizKurSecimiId},
                                        {"CARI_PERSONEL", dt.Rows(0).Item("PERSONEL")},
                                        {"SATIR_TOPLAM", toplamTutar},
                                        {"SATIR_ISKONTO_TOPLAM", satirIskontoToplam},
                                        {"FIS_ISKONTO_ORAN", ISK_ORAN},
                                        {"FIS_ISKONTO_TOPLAM", toplamGeneldenIskonto},
                                        {"YUVARLAMA", yuvarlama},
                                        {"KDV_TOPLAM", toplamKdvTutari},
                                        {"OTV_TOPLAM", 0},
                                        {"TEFKIFAT_TOPLAM", 0},
                                        {"GENELTOPLAM", genelToplam},
                                        {"DURUM", 1},
                                        {"VADE_SECENEKLERI", dt.Rows(0).Item("VADE_SECENEKLERI")},
                                        {"ACIKLAMA", dt.Rows(0).Item("NOTU")},
                                        {"YAZAR_KASA_NO", dt.Rows(0).Item("PC_ID")},
                                        {"YAZAR_KASA_FIS_NO", id},
                                        {"FIS_CARIYI_ETKILERMI", 1},
                                        {"FIS_BASIM_TIPI", dt.Rows(0).Item("FIS_TIPI")},
                                        {"VERGI_NUMARASI", dt.Rows(0).Item("VERGI_NUMARASI")},
                                        {"MUSTERI_AD", dt.Rows(0).Item("MUSTERI_AD")},
                                        {"EMAIL", dt.Rows(0).Item("EMAIL")},
                                        {"VERGI_DAIRESI", dt.Rows(0).Item("VERGI_DAIRESI")},
                                        {"ADRES", dt.Rows(0).Item("ADRES")},
                                        {"CARI_DOVIZ_AD", 1},
                                        {"FIS_OZEL_KOD_1", Clng_(dt.Rows(0).Item("OZEL_KOD_1"), 0)},
                                        {"TABLO", "FIS"},
                                        {"IS", "S"}}
            ' The due date comes from VADE and VADE_SECENEKLERI, counted from the closing date. It
            ' is used for the header VADE and for the finance rows.
            Dim vadeTarihi As DateTime = VadeBilgisiniVer(Clng_(dt.Rows(0).Item("VADE"), 0), Clng_(dt.Rows(0).Item("VADE_SECENEKLERI"), 0), CDate_(dt.Rows(0).Item("KAPANIS_TARIHI")))
            htFis.Add("VADE", vadeTarihi)
            Dim lsFis As New ArrayList From {htFis}
            ' When a general discount applies, every priced row gets ISKONTO_HESAP =
            ' IndirimYuzdesi of its ISKONTO and ISK_ORAN joined by "+", for example "10+5". Rows
            ' with FIYAT not above 0, such as companion rows, keep their values. The rows are
            ' added after the header, and FIS_POS follows them.
            For i = 0 To eklenecekDegerler.Count - 1
                If ISK_ORAN > 0 Then
                    Dim htSatir As Hashtable = TryCast(eklenecekDegerler(i), Hashtable)
                    If CDec_(htSatir("FIYAT"), 0) > 0 Then
                        htSatir("ISKONTO_HESAP") = IndirimYuzdesi(htSatir("ISKONTO").ToString & "+" & ISK_ORAN.ToString)
                    End If
                    lsFis.Add(htSatir)
                Else
                    lsFis.Add(eklenecekDegerler(i))
                End If
            Next

            ' YS_ORDER_ID and NORSATIA_PAKET are copied into FIS_POS only in this path.
            Dim htFisPos As New Hashtable From {{"ID", 0},
                                                {"FIS", "FOREGEN_KEY"},
                                                {"MASA", dt.Rows(0).Item("MASA")},
                                                {"KISI", dt.Rows(0).Item("KISI")},
                                                {"GUN_NO", dt.Rows(0).Item("GUN_NO")},
                                                {"KAPANIS_TARIHI", dt.Rows(0).Item("KAPANIS_TARIHI")},
                                                {"YS_ORDER_ID", dt.Rows(0).Item("YS_ORDER_ID")},
                                                {"NORSATIA_PAKET", dt.Rows(0).Item("NORSATIA_PAKET")},
                                                {"PC_ID", PcId},
                                                {"POS_SIPARIS_TIPI", dt.Rows(0).Item("POS_SIPARIS_TIPI")},
                                                {"IS", "S"},
                                                {"TABLO", "FIS_POS"}}
            lsFis.Add(htFisPos)
            ' Authorization rows are appended after FIS_POS, at the end of the document list.
            FisPosYetkiBilgileri(dblL, lsFis, id)
            Dim bb As New BelgeBilgileri
            bb.VadeTarihi = vadeTarihi
            ' A CARI of 0 or less leaves bb.Cari at its initial value, and the finance rows then
            ' use that value as the customer card.
            If Clng_(dt.Rows(0).Item("CARI"), 0) > 0 Then
                bb.Cari = Clng_(dt.Rows(0).Item("CARI"), 0)
            End If

            ' Yuvarla15 is applied only to the finance amount, while the header GENELTOPLAM keeps
            ' the reconciled value.
            bb.Tutar = Yuvarla15(genelToplam)
            bb.PosGecici = id
            bb.Tarih = CDate_(dt.Rows(0).Item("KAPANIS_TARIHI"))
            bb.Aciklama = dt.Rows(0).Item("NOTU").ToString
            bb.FisTipi = fisTuru
            bb.BelgeNo = belgeNo
            Dim fisFinans As ArrayList = FisFinansBilgileri(bb)
            ' PuanBilgileri runs before the Nothing check. If fisFinans is Nothing and PUAN_GECICI
            ' has rows, its Add throws and is logged inside PuanBilgileri, and the check below
            ' then stops the transfer.
            PuanBilgileri(fisFinans, bb)
            If Not IsNothing(fisFinans) Then
                ' A row with ISLEDI 0 is written locally before sending. If that write fails, the
                ' method returns and nothing goes to the server. The existing comments explain why
                ' BELGE_NO is stored.
                Dim htPosAnadataIslendi As New Hashtable From {{"ID", id},
                                                               {"ISLEDI", 0},
                                                               {"FIS", 0},
                                                               {"BELGE_NO", belgeNo}}
                'ANADATAYA AKTAR FLAGIMI Like ile ama merkeze gönderilirken de
                'BELGE_NUMARASI'ne göre filtreliyorum index kullanılsın diye.
                If Not dblL.SaveRow("POS_ANADATAYA_ISLEDI", htPosAnadataIslendi) Then Exit Sub
                If Not EszamanlamaVarmi Then
                    dbl.Ek_sorgual("UPDATE POS_GECICI SET FIS=FOREGEN_KEY, ANA_DATAYA_ISLENDI = 1  WHERE ID=" & id)
                    dbl.Ek_sorgual("UPDATE POS_GECICI SET BELGE_NUMARASI='" & belgeNo.Replace("'", "''") & "' WHERE ID=" & id & " AND  RTRIM(LTRIM(ISNULL(BELGE_NUMARASI,'')))=''")
                    ' Points rows staged in PUAN_GECICI get the new FIS id with the same
                    ' FOREGEN_KEY value.
                    dbl.Ek_sorgual("UPDATE PUAN_GECICI SET FIS =FOREGEN_KEY   WHERE POS_GECICI=" & id)
                End If
                If Clng_(dt.Rows(0).Item("MERKEZ_ID"), 0) <> 0 Then
                    dbl.SaveRow("UPDATE POS_GECICI SET POS_PAKET_DURUMU=5 WHERE ID=" & dt.Rows(0).Item("MERKEZ_ID").ToString)
                End If
                ' A gift voucher is issued only when both a voucher number and a positive amount
                ' exist. SON_KULLANMA_TARIHI is the current time plus HediyeCekiGecerlilikSuresi
                ' days, so with 30 it falls 30 days after sending, not after closing. The row is
                ' appended at the end of lsFis.
                If dt.Rows(0).Item("HEDIYE_CEK_NO").ToString.Trim <> "" AndAlso CDec_(dt.Rows(0).Item("HEDIYE_CEK_TUTARI"), 0) > 0 Then
                    Dim ht As New Hashtable From {{"ID", 0},
                                                  {"ACIKLAMA", dt.Rows(0).Item("HEDIYE_CEK_NO").ToString},
                                                  {"TUTAR", dt.Rows(0).Item("HEDIYE_CEK_TUTARI")},
                                                  {"YUZDE", 0},
                                                  {"URETILEN_FIS", "FOREGEN_KEY"},
                                                  {"SON_KULLANMA_TARIHI", DateAdd(DateInterval.Day, HediyeCekiGecerlilikSuresi, DateTime.Now)},
                                                  {"IS", "S"},
                                                  {"TABLO", "POS_HEDIYE_CEKI"}}
                    lsFis.Add(ht)
                End If
                dbl.Ek_sorgual("EXEC FIS_DETAY_BELGE_DETAY_SATIR_ID_UPDATE_POS @FIS =FOREGEN_KEY")
                dbl.LocalToServer(lsFis, "FIS", fisFinans)
                ' After a successful transfer, the local record is updated to ISLEDI 1 with the
                ' new FIS id. If that save fails, the flags are written straight to POS_GECICI and
                ' PUAN_GECICI as a fallback.
                If EszamanlamaVarmi AndAlso Not dbl.KayitDurumu.Hatavarmi Then
                    'Eşzamanlama çalışmadığı zaman flag işaretlemenin çalışması için POS_ANADATAYA_ISLEDI tablosuna    INSERT INTO  yapıyorum.
                    'Aynı işleme tekrar gitmesin diye.
                    htPosAnadataIslendi("ISLEDI") = 1
                    htPosAnadataIslendi("FIS") = dbl.KayitDurumu.Id
                    If Not dblL.SaveRow("POS_ANADATAYA_ISLEDI", htPosAnadataIslendi) Then
                        dblL.SaveRow("UPDATE POS_GECICI SET FIS=" & dbl.KayitDurumu.Id & ", ANA_DATAYA_ISLENDI = 1  WHERE ID=" & id, True)
                        dblL.SaveRow("UPDATE POS_GECICI SET BELGE_NUMARASI='" & belgeNo.Replace("'", "''") & "' WHERE ID=" & id & " AND  RTRIM(LTRIM(ISNULL(BELGE_NUMARASI,'')))=''", True)
                        dblL.SaveRow("UPDATE PUAN_GECICI SET FIS =" & dbl.KayitDurumu.Id & "   WHERE POS_GECICI=" & id, True)
                    End If
                End If
            End If
        Catch ex As Exception
            GetLog(GetType(FisiKapat).ToString).WriteError(ex)
        Finally
            dblL.Dispose()
            dbl.Dispose()
        End Try
    End Sub


    ''' <summary>
    ''' Adds a tax exemption code to a detail Hashtable. This happens only when EFatura or EArsiv is
    ''' on and the row's KDV_PAREKENDE is 0. The code is looked up per stock through
    ''' GET_MUAFIYET_KODU. If that lookup returns 0, the ID of the FK_VERGI_MUAFIYET_KODU row with
    ''' KOD 351 is used instead, and if that lookup also returns 0, the key is added with 0.
    ''' </summary>
    Private Sub MuafiyetKoduEkle(ByVal geciciDeyat As DataRow, ByVal fisDetay As Hashtable)
        If EFatura = True OrElse EArsiv = True Then
            If CDec_(geciciDeyat.Item("KDV_PAREKENDE"), 0) = 0 Then
                Dim fktMuafiyet As Long = DblLocal.GetLong("EXEC GET_MUAFIYET_KODU @ID=" & geciciDeyat.Item("STOK").ToString)
                If fktMuafiyet = 0 Then
                    fktMuafiyet = DblLocal.GetLong("SELECT ID  FROM FK_VERGI_MUAFIYET_KODU WHERE KOD=351")
                End If
                fisDetay.Add("FK_VERGI_MUAFIYET_KODU", fktMuafiyet)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the finance list for a sale document. It holds a FINANS header, one FINANS_DETAY row
    ''' charging the document amount to the customer (KART_BORCLU = Cari), and the payment rows from
    ''' FisTahsilatBilgileri. If the payment builder returns Nothing, this function returns Nothing
    ''' too, and the save methods take that as a signal not to send. Exceptions are logged and also
    ''' give Nothing.
    ''' </summary>
    Private Function FisFinansBilgileri(ByVal belgeBilgileri As BelgeBilgileri) As ArrayList
        Try
            Dim lsFinans As New ArrayList
            ' LOKASYON and KASA_AD come from the shared Lokasyon and KullaniciKasasi values, not
            ' from the POS record's own location.
            Dim htFinans As New Hashtable From {{"ID", 0},
                                                {"PROJE", VarsayilanProje},
                                                {"LOKASYON", Lokasyon},
                                                {"KASA_AD", KullaniciKasasi},
                                                {"BELGENO", belgeBilgileri.BelgeNo},
                                                {"TARIH", belgeBilgileri.Tarih},
                                                {"FIS", "FOREGEN_KEY"},
                                                {"IS", "S"},
                                                {"TABLO", "FINANS"}}
            lsFinans.Add(htFinans)
            ' Finance detail rows point to their FINANS header with "FOREGEN_KEY_2" and to the
            ' document with "FOREGEN_KEY".
            Dim lsFinansDetay As New Hashtable From {{"ID", 0},
                                                    {"FINANS", "FOREGEN_KEY_2"},
                                                    {"DOVIZ_AD", DovizAdId},
                                                    {"KUR", 1},
                                                    {"KART_BORCLU", belgeBilgileri.Cari},
                                                    {"KART_ALACAKLI", 0}}
            ' The type of the document-amount row follows FisTipi: 35 gives 100, 36 gives 114, and
            ' anything else gives 53, including 11 from IkramKaydet and FisKaydet.
            If belgeBilgileri.FisTipi = 35 Then
                lsFinansDetay.Add("FINANS_ISLEM_TURU", 100)
            ElseIf belgeBilgileri.FisTipi = 36 Then
                lsFinansDetay.Add("FINANS_ISLEM_TURU", 114)
            Else
                lsFinansDetay.Add("FINANS_ISLEM_TURU", 53)
            End If
            lsFinansDetay.Add("TUTAR", belgeBilgileri.Tutar)
            lsFinansDetay.Add("SECIM", 0)
            lsFinansDetay.Add("ACIKLAMA", belgeBilgileri.Aciklama)
            lsFinansDetay.Add("FIS", "FOREGEN_KEY")
            lsFinansDetay.Add("IS", "S")
            lsFinansDetay.Add("VADE_TARIHI", belgeBilgileri.VadeTarihi)
            lsFinansDetay.Add("ISLEM_TARIHI", belgeBilgileri.Tarih)
            lsFinansDetay.Add("FK_PERSONEL", Kullanici)
            lsFinansDetay.Add("TABLO", "FINANS_DETAY")
            lsFinans.Add(lsFinansDetay)
            ' Payment rows follow the document-amount row in the list. A Nothing result makes the
            ' whole finance list Nothing.
            Dim lf As ArrayList = FisTahsilatBilgileri(belgeBilgileri)
            If Not IsNothing(lf) Then
                For i = 0 To lf.Count - 1
                    lsFinans.Add(lf(i))
                Next
                Return lsFinans
            Else
                Return Nothing
            End If
        Catch ex As Exception
            GetLog(GetType(FisiKapat).ToString).WriteError(ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Turns the payment rows of POS_FISI_KAPAT_TAHSILAT_BILGILER into FINANS_DETAY rows. Each
    ''' source row can give up to three entries (ALACAK, BORC, YEREL_BORC) plus a POS_HEDIYE_CEKI
    ''' row, and the refund rows from GeriOdeme are appended at the end. An empty or Nothing result
    ''' still returns a list, which holds only the refund rows. Nothing is returned only after an
    ''' exception.
    ''' </summary>
    Private Function FisTahsilatBilgileri(ByVal belgeBilgileri As BelgeBilgileri) As ArrayList
        Try
            Dim t As New Taksitci
            Dim lsFinansDetay As New ArrayList
            Dim storedPrc As String = "EXEC POS_FISI_KAPAT_TAHSILAT_BILGILER @POS_GECICI =" & belgeBilgileri.PosGecici
            Using dt As DataTable = DblLocal.GetDataTable(storedPrc)
                If Not IsNothing(dt) AndAlso dt.Rows.Count > 0 Then
                    For Each tr As DataRow In dt.Rows
                        Dim kartId As Long = Clng_(tr.Item("KART_ID"), 0)
                        ' A non-zero ALACAK is money received. The card it was paid to becomes
                        ' KART_BORCLU and the customer becomes KART_ALACAKLI.
                        If CDec_(tr.Item("ALACAK"), 0) <> 0 Then
                            Dim htFinansDetayAlacak As New Hashtable From {{"ID", 0},
                                                                           {"FINANS", "FOREGEN_KEY_2"},
                                                                           {"DOVIZ_AD", tr.Item("DOVIZ_AD_ALACAK")},
                                                                           {"KUR", tr.Item("KUR_ALACAK")}}
                            ' The tests run in order, so a kartId that is in NakitKasalar, or
                            ' equals KullaniciKasasi, gets type 1 even if it also equals
                            ' PuanKartId. Cash, points, 119 and negative-id payments are due on
                            ' the document date, while other cards get their date from
                            ' Taksitci.PosVadesiVer.
                            If NakitKasalar.Contains(kartId) OrElse kartId = KullaniciKasasi Then
                                htFinansDetayAlacak.Add("FINANS_ISLEM_TURU", 1)
                                htFinansDetayAlacak.Add("VADE_TARIHI", belgeBilgileri.Tarih)
                            ElseIf kartId = PuanKartId Then
                                htFinansDetayAlacak.Add("FINANS_ISLEM_TURU", 79)
                                htFinansDetayAlacak.Add("VADE_TARIHI", belgeBilgileri.Tarih)
                            ElseIf kartId = 119 Then
                                htFinansDetayAlacak.Add("FINANS_ISLEM_TURU", 119)
                                htFinansDetayAlacak.Add("VADE_TARIHI", belgeBilgileri.Tarih)
                                htFinansDetayAlacak.Add("unboundKUPON", Clng_(tr.Item("KUPON"), 0))
                            ElseIf kartId < -1 Then    'Havale tahsilat
                                htFinansDetayAlacak.Add("FINANS_ISLEM_TURU", 68)
                                htFinansDetayAlacak.Add("VADE_TARIHI", belgeBilgileri.Tarih)
                            Else
                                htFinansDetayAlacak.Add("FINANS_ISLEM_TURU", 15)
                                htFinansDetayAlacak.Add("VADE_TARIHI", t.PosVadesiVer(kartId))
                            End If
                            ' The sign is dropped from the card id, so a transfer row with kartId
                            ' -5 records card 5.
                            htFinansDetayAlacak.Add("KART_BORCLU", Math.Abs(kartId))
                            htFinansDetayAlacak.Add("KART_ALACAKLI", belgeBilgileri.Cari)
                            htFinansDetayAlacak.Add("TUTAR", tr.Item("ALACAK"))
                            htFinansDetayAlacak.Add("SECIM", 0)
                            htFinansDetayAlacak.Add("FIS", "FOREGEN_KEY")
                            htFinansDetayAlacak.Add("IS", "S")
                            htFinansDetayAlacak.Add("ISLEM_TARIHI", belgeBilgileri.Tarih)
                            htFinansDetayAlacak.Add("FK_PERSONEL", Kullanici)
                            htFinansDetayAlacak.Add("TABLO", "FINANS_DETAY")
                            lsFinansDetay.Add(htFinansDetayAlacak)
                        End If
                        ' A non-zero BORC reverses the direction: the customer becomes
                        ' KART_BORCLU, KART_ALACAKLI takes the raw KART_ID without Math.Abs, and
                        ' cash uses type 2 instead of 1.
                        If CDec_(tr.Item("BORC"), 0) <> 0 Then
                            Dim htFinansDetay As New Hashtable From {{"ID", 0},
                                                                     {"FINANS", "FOREGEN_KEY_2"},
                                                                     {"DOVIZ_AD", tr.Item("DOVIZ_AD_BORC")},
                                                                     {"KUR", tr.Item("KUR_BORC")}}
                            If NakitKasalar.Contains(kartId) OrElse kartId = KullaniciKasasi Then
                                htFinansDetay.Add("FINANS_ISLEM_TURU", 2)
                                htFinansDetay.Add("VADE_TARIHI", belgeBilgileri.Tarih)
                            ElseIf kartId = PuanKartId Then
                                htFinansDetay.Add("FINANS_ISLEM_TURU", 79)
                                htFinansDetay.Add("VADE_TARIHI", belgeBilgileri.Tarih)
                            Else
                                htFinansDetay.Add("FINANS_ISLEM_TURU", 15)
                                htFinansDetay.Add("VADE_TARIHI", t.PosVadesiVer(kartId))
                            End If
                            htFinansDetay.Add("KART_BORCLU", belgeBilgileri.Cari)
                            htFinansDetay.Add("KART_ALACAKLI", tr.Item("KART_ID"))
                            htFinansDetay.Add("TUTAR", tr.Item("BORC"))
                            htFinansDetay.Add("SECIM", 0)
                            htFinansDetay.Add("FIS", "FOREGEN_KEY")
                            htFinansDetay.Add("IS", "S")
                            htFinansDetay.Add("ISLEM_TARIHI", belgeBilgileri.Tarih)
                            htFinansDetay.Add("FK_PERSONEL", Kullanici)
                            htFinansDetay.Add("TABLO", "FINANS_DETAY")
                            lsFinansDetay.Add(htFinansDetay)
                        End If
                        ' YEREL_BORC is booked the same way as BORC, but with DOVIZ_AD 1 and KUR 1
                        ' instead of the row's currency columns.
                        If CDec_(tr.Item("YEREL_BORC"), 0) <> 0 Then
                            Dim htFinansDetay As New Hashtable From {{"ID", 0},
                                                                     {"FINANS", "FOREGEN_KEY_2"},
                                                                     {"DOVIZ_AD", 1},
                                                                     {"KUR", 1}}
                            If NakitKasalar.Contains(kartId) OrElse kartId = KullaniciKasasi Then
                                htFinansDetay.Add("FINANS_ISLEM_TURU", 2)
                                htFinansDetay.Add("VADE_TARIHI", belgeBilgileri.Tarih)
                            ElseIf kartId = PuanKartId Then
                                htFinansDetay.Add("FINANS_ISLEM_TURU", 79)
                                htFinansDetay.Add("VADE_TARIHI", belgeBilgileri.Tarih)
                            Else
                                htFinansDetay.Add("FINANS_ISLEM_TURU", 15)
                                htFinansDetay.Add("VADE_TARIHI", t.PosVadesiVer(kartId))
                            End If
                            htFinansDetay.Add("KART_BORCLU", belgeBilgileri.Cari)
                            htFinansDetay.Add("KART_ALACAKLI", tr.Item("KART_ID"))
                            htFinansDetay.Add("TUTAR", tr.Item("YEREL_BORC"))
                            htFinansDetay.Add("SECIM", 0)
                            htFinansDetay.Add("FIS", "FOREGEN_KEY")
                            htFinansDetay.Add("IS", "S")
                            htFinansDetay.Add("ISLEM_TARIHI", belgeBilgileri.Tarih)
                            htFinansDetay.Add("FK_PERSONEL", Kullanici)
                            htFinansDetay.Add("TABLO", "FINANS_DETAY")
                            lsFinansDetay.Add(htFinansDetay)
                        End If
                        ' A positive HEDIYE_CEKI_ID adds a POS_HEDIYE_CEKI row with that existing
                        ' ID and the document's FOREGEN_KEY.
                        If Clng_(tr.Item("HEDIYE_CEKI_ID"), 0) > 0 Then
                            Dim ht As New Hashtable From {{"ID", Clng_(tr.Item("HEDIYE_CEKI_ID"), 0)},
                                                          {"FIS", "FOREGEN_KEY"},
                                                          {"IS", "S"},
                                                          {"TABLO", "POS_HEDIYE_CEKI"}}
                            lsFinansDetay.Add(ht)
                        End If
                    Next

                    ' Refund rows are appended to the same list in both branches, so they come
                    ' after every payment row.
                    GeriOdeme(lsFinansDetay, belgeBilgileri)
                    Return lsFinansDetay
                Else
                    GeriOdeme(lsFinansDetay, belgeBilgileri)
                    Return lsFinansDetay
                End If
            End Using
        Catch ex As Exception
            GetLog(GetType(FisiKapat).ToString).WriteError(ex)
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' Adds one FINANS_DETAY row to valueArray for each non-zero GERI_ODENECK_TUTAR from the refund
    ''' procedure. Each row is of type 2, runs from the customer (KART_BORCLU) to KullaniciKasasi,
    ''' and uses currency 1 and rate 1. Unlike the other detail rows it has no "FIS" key. Exceptions
    ''' are logged and not rethrown, so rows added before a failure stay in valueArray.
    ''' </summary>
    Private Sub GeriOdeme(ByVal valueArray As ArrayList, ByVal belgeBilgileri As BelgeBilgileri)
        Try
            Dim storedPrc As String = "EXEC POS_FISI_KAPAT_TAHSILAT_BILGILER_GERI_ODEME @POS_GECICI =" & belgeBilgileri.PosGecici
            Using dt As DataTable = DblLocal.GetDataTable(storedPrc)
                If Not IsNothing(dt) AndAlso dt.Rows.Count > 0 Then
                    For Each tr As DataRow In dt.Rows
                        If CDec_(tr.Item("GERI_ODENECK_TUTAR"), 0) <> 0 Then
                            Dim htFinansDetayAlacak As New Hashtable From {{"ID", 0},
                                                                           {"FINANS", "FOREGEN_KEY_2"},
                                                                           {"DOVIZ_AD", 1},
                                                                           {"KUR", 1}}
                            htFinansDetayAlacak.Add("FINANS_ISLEM_TURU", 2)
                            htFinansDetayAlacak.Add("VADE_TARIHI", belgeBilgileri.Tarih)
                            htFinansDetayAlacak.Add("KART_BORCLU", belgeBilgileri.Cari)
                            htFinansDetayAlacak.Add("KART_ALACAKLI", KullaniciKasasi)
                            htFinansDetayAlacak.Add("TUTAR", tr.Item("GERI_ODENECK_TUTAR"))
                            htFinansDetayAlacak.Add("SECIM", 0)
                            htFinansDetayAlacak.Add("IS", "S")
                            htFinansDetayAlacak.Add("ISLEM_TARIHI", belgeBilgileri.Tarih)
                            htFinansDetayAlacak.Add("FK_PERSONEL", Kullanici)
                            htFinansDetayAlacak.Add("TABLO", "FINANS_DETAY")
                            valueArray.Add(htFinansDetayAlacak)
                        End If
                    Next
                End If
            End Using
        Catch ex As Exception
            GetLog(GetType(FisiKapat).ToString).WriteError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Works out a due date. Option 17 adds vadegunu days to tarih, so VADE 30 gives the closing
    ''' date plus 30 days. Any other option is passed to VadeTarihiHesapla.GetExpiryDate with tarih
    ''' and 0, and vadegunu is ignored.
    ''' </summary>
    Private Function VadeBilgisiniVer(ByVal vadegunu As Long, ByVal vadesecenegi As Long, ByVal tarih As Date) As Date
        Dim vadeTarihi As Date
        If vadesecenegi = 17 Then
            vadeTarihi = DateAdd(DateInterval.Day, vadegunu, tarih)
        Else
            vadeTarihi = VadeTarihiHesapla.GetExpiryDate(tarih, vadesecenegi, 0)
        End If
        Return vadeTarihi
    End Function

    ''' <summary>
    ''' Sends a FIS_TIPI 2 record as a FIS_TURU 12 document. Quantities and amounts are made
    ''' positive, and stock is booked as incoming (MIKTAR_GIRIS). The finance list comes from
    ''' GiderPusulasiFinansBilgileri, which credits the customer instead of charging it. The server
    ''' check, reconciliation, flagging and fallback steps follow FisKaydet, with the differences
    ''' noted below.
    ''' </summary>
    Public Sub GiderPusulasiKaydet(ByVal id As Long)
        Dim dblL As New DataLayer
        Dim dbl As New DataServer
        Try
            Dim storedProcName As String = "EXEC POS_GIDER_PUSULASI_KAPAT_POS_GECICI @ID=" & id
            Dim dt As DataTable = dblL.GetDataTable(storedProcName)
            If FisGonderilmisMi(dbl, dblL, id, dt.Rows(0)) Then Exit Sub
            Dim belgeNo As String = BelgeNoVer(id, dt.Rows(0).Item("SERI_NO").ToString, dt.Rows(0).Item("BELGE_NUMARASI").ToString)
            Dim parametreler As New Hashtable From {{"POS_GECICI", id}}
            Dim dtDetay As DataTable
            If PosRenkBeden = True Then
                dtDetay = dblL.GetDataTable("POS_GECICI_DETAY_PROCEDURE_RENK_BEDEN", parametreler)
            Else
                dtDetay = dblL.GetDataTable("POS_GECICI_DETAY_PROCEDURE", parametreler)
            End If
            Dim toplamTutar As Decimal = 0
            Dim satirIskontoToplam As Decimal = 0
            Dim eklenecekDegerler As New ArrayList
            Dim toplamKdvTutari As Decimal = 0
            ' The general discount here is summed straight from POS_TAHSILATLAR as KUR_ALACAK ×
            ' INDIRIM plus HEDIYE_CEKI_TUTAR. A NULL HEDIYE_CEKI_TUTAR counts as 0 through ISNULL.
            Dim parekendeIskontoTutari As Decimal = dblL.GetDecimal("SELECT SUM((KUR_ALACAK *  INDIRIM)  + ISNULL(HEDIYE_CEKI_TUTAR,0)) FROM POS_TAHSILATLAR " & _
                                                                                                                             " WHERE POS_GECICI =" & id)
            Dim toplamIskonto As Decimal = CDec_(dt.Rows(0).Item("CARI_INDIRIM_TOPLAMI"), 0) + parekendeIskontoTutari
            Dim ISK_ORAN As Decimal
            If CDec_(dt.Rows(0).Item("TUTAR"), 0) + toplamIskonto + CDec_(dt.Rows(0).Item("SATIR_ISKONTO_TOPLAMI"), 0) <> 0 Then
                Dim tutarP As Decimal = CDec_(dt.Rows(0).Item("TUTAR"), 0) + toplamIskonto
                If tutarP <> 0 Then
                    ISK_ORAN = (toplamIskonto * 100) / tutarP
                Else
                    ISK_ORAN = 0
                End If
            Else
                ISK_ORAN = 0
            End If
            Dim lokasyon As Long = Clng_(dt.Rows(0).Item("LOKASYON"), 0)
            For i = 0 To dtDetay.Rows.Count - 1
                Dim fiyat As Decimal = 0
                Dim dahilFiyat As Decimal = 0
                Dim satirNo As Long = dbl.GetSatirNo()
                Dim miktarFis As Decimal = CDec_(dtDetay.Rows(i).Item("MIKTAR"), 0) * CDec_(dtDetay.Rows(i).Item("FIYAT_CARPANI"), 0)
                ' The quantity is forced positive, so -3 becomes 3, and every later figure on this
                ' row is positive.
                miktarFis = Math.Abs(miktarFis)
                Dim toplamSatirIskontosu As Decimal
                Dim toplamFisIskontosu As Decimal = 0
                Dim toplamOtv As Decimal = 0
                Dim toplamKdvMatrahi As Decimal
                Dim toplamKdv As Decimal
                Dim toplamTevkifat As Decimal = 0
                Dim hesapFiyat As Decimal
                If CDec_(dtDetay.Rows(i).Item("MIKTAR"), 0) <> 0 Then
                    If CDec_(dtDetay.Rows(i).Item("ISKONTO_HESAP"), 0) = 0 Then
                        hesapFiyat = CDec_(dtDetay.Rows(i).Item("TUTAR"), 0) / Math.Abs(miktarFis)
                        hesapFiyat = Math.Abs(hesapFiyat)
                        ' This branch does not test hesapFiyat > 0 as FisKaydet does. A zero TUTAR
                        ' still gives fiyat 0 and dahilFiyat 0.
                        If CBool_(dtDetay.Rows(i).Item("KDV_DAHILMI"), False) = True Then
                            fiyat = (hesapFiyat / (100 + CDec_(dtDetay.Rows(i).Item("KDV_PAREKENDE"), 0))) * 100
                            dahilFiyat = hesapFiyat
                        Else
                            fiyat = hesapFiyat
                            dahilFiyat = (fiyat / 100) * (100 + CDec_(dtDetay.Rows(i).Item("KDV_PAREKENDE"), 0))
                        End If
                    Else
                        ' The percentage is rebuilt with a guard for a zero sum. For example,
                        ' TUTAR -90 with ISKONTO_TUTAR -10 gives dvmp -100 and ISKONTO_HESAP 100 -
                        ' (-9000 / -100) = 10, and the unit price becomes |(-100)| / quantity.
                        ' Unlike FisKaydet, there is no branch for TUTAR ≤ 0.
                        If IsDBNull(dtDetay.Rows(i).Item("ISKONTO_TUTAR")) = False Then
                            hesapFiyat = (CDec_(dtDetay.Rows(i).Item("TUTAR"), 0) + CDec_(dtDetay.Rows(i).Item("ISKONTO_TUTAR"), 0)) / Math.Abs(miktarFis)
                            Dim dvmp As Decimal = (CDec_(dtDetay.Rows(i).Item("TUTAR"), 0) + CDec_(dtDetay.Rows(i).Item("ISKONTO_TUTAR"), 0))
                            If dvmp <> 0 Then
                                dtDetay.Rows(i).Item("ISKONTO_HESAP") = 100 - ((CDec_(dtDetay.Rows(i).Item("TUTAR"), 0) * 100) / dvmp)
                            Else
                                dtDetay.Rows(i).Item("ISKONTO_HESAP") = 0
                            End If
                            hesapFiyat = Math.Abs(hesapFiyat)
                            If CBool_(dtDetay.Rows(i).Item("KDV_DAHILMI"), False) = True Then
                                fiyat = (hesapFiyat / (100 + CDec_(dtDetay.Rows(i).Item("KDV_PAREKENDE"), 0))) * 100
                                dahilFiyat = hesapFiyat
                            Else
                                fiyat = hesapFiyat
                                dahilFiyat = (fiyat / 100) * (100 + CDec_(dtDetay.Rows(i).Item("KDV_PAREKENDE"), 0))
                            End If
                        Else
                            If CBool_(dtDetay.Rows(i).Item("KDV_DAHILMI"), False) = True Then
                                hesapFiyat = ((((CDec_(dtDetay.Rows(i).Item("TUTAR"), 0) / (100 + CDec_(dtDetay.Rows(i).Item("KDV_PAREKENDE"), 0))) * 100) / (100 - CDec_(dtDetay.Rows(i).Item("ISKONTO_HESAP"), 0))) * 100) / Math.Abs(miktarFis)
                                fiyat = hesapFiyat
                                dahilFiyat = (hesapFiyat / 100) * (100 + CDec_(dtDetay.Rows(i).Item("KDV_PAREKENDE"), 0))
                            Else
                                hesapFiyat = ((CDec_(dtDetay.Rows(i).Item("TUTAR"), 0) / (100 - CDec_(dtDetay.Rows(i).Item("ISKONTO_HESAP"), 0))) * 100) / Math.Abs(miktarFis)
                                fiyat = hesapFiyat
                                dahilFiyat = (hesapFiyat / 100) * (100 + CDec_(dtDetay.Rows(i).Item("KDV_PAREKENDE"), 0))
                            End If
                        End If
                    End If
                End If
                ' Same line formulas as in FisKaydet, but miktarFis is positive, so the line
                ' discount, KDV base and KDV all come out non-negative.
                toplamSatirIskontosu = (((fiyat / 100) * CDec_(CDec_(dtDetay.Rows(i).Item("ISKONTO_HESAP"), 0), 0)) * miktarFis)
                toplamKdvMatrahi = ((fiyat * miktarFis) - toplamSatirIskontosu)
                toplamKdvMatrahi = ((toplamKdvMatrahi / 100) * (100 - ISK_ORAN))
                toplamKdv = ((toplamKdvMatrahi / 100) * CDec_(dtDetay.Rows(i).Item("KDV_PAREKENDE"), 0))
                toplamTutar = toplamTutar + (fiyat * miktarFis)
                toplamKdvTutari = toplamKdvTutari + toplamKdv
                satirIskontoToplam = satirIskontoToplam + toplamSatirIskontosu
                Dim lokasyonb As Long = Clng_(dtDetay.Rows(i).Item("LOKASYON"), 0)
                Dim htPosGeciciDetay As New Hashtable From {{"ID", 0},
                                                            {"FIS", "FOREGEN_KEY"},
                                                            {"LOKASYON", If(lokasyonb > 0, lokasyonb, lokasyon)},
                                                            {"STOK", dtDetay.Rows(i).Item("STOK")},
                                                            {"KOD", dtDetay.Rows(i).Item("KOD")},
                                                            {"STOK_CINSI", dtDetay.Rows(i).Item("STOK_CINSI")},
                                                            {"STOK_BIRIM", dtDetay.Rows(i).Item("STOK_BIRIM")}}
                If dtDetay.Rows(i).Item("IC_BARKOD").ToString <> "" Then
                    htPosGeciciDetay.Add("BARKOD", dtDetay.Rows(i).Item("IC_BARKOD"))
                    htPosGeciciDetay.Add("KOLI_BARKODU", dtDetay.Rows(i).Item("BARKOD"))
                Else
                    htPosGeciciDetay.Add("BARKOD", dtDetay.Rows(i).Item("BARKOD"))
                End If
                ' ACIKLAMA is taken from the detail's AD column as it is, while FisKaydet uses
                ' ACIKLAMA with spaces collapsed.
                htPosGeciciDetay.Add("ACIKLAMA", dtDetay.Rows(i).Item("AD").ToString)
                htPosGeciciDetay.Add("DOVIZ_AD", DovizAdId)
                htPosGeciciDetay.Add("CARPAN", dtDetay.Rows(i).Item("CARPAN"))
                htPosGeciciDetay.Add("MIKTAR_FIS", miktarFis)
                htPosGeciciDetay.Add("MIKTAR_BEDELSIZ", 0)
                ' Stock always enters here. For example, quantity 3 with CARPAN 6 gives
                ' MIKTAR_GIRIS 18 and MIKTAR_CIKIS 0.
                htPosGeciciDetay.Add("MIKTAR_GIRIS", miktarFis * CDec_(dtDetay.Rows(i).Item("CARPAN"), 0))
                htPosGeciciDetay.Add("MIKTAR_CIKIS", 0)
                htPosGeciciDetay.Add("ANLASMA_FIYAT", 0)
                htPosGeciciDetay.Add("FIYAT", fiyat)
                htPosGeciciDetay.Add("HESAPLANAN_FIYAT", fiyat)
                htPosGeciciDetay.Add("DAHIL_FIYAT", dahilFiyat)
                htPosGeciciDetay.Add("TUTAR", fiyat * miktarFis)
                htPosGeciciDetay.Add("DAHIL_TUTAR", dahilFiyat * miktarFis)
                htPosGeciciDetay.Add("ISKONTO", dtDetay.Rows(i).Item("ISKONTO_HESAP"))
                htPosGeciciDetay.Add("ISKONTO_HESAP", CDec_(dtDetay.Rows(i).Item("ISKONTO_HESAP"), 0))
                htPosGeciciDetay.Add("OTV_ORAN", "")
                htPosGeciciDetay.Add("OTV_TUTAR", "")
                htPosGeciciDetay.Add("KDV_TOPTAN", dtDetay.Rows(i).Item("KDV_PAREKENDE"))
                htPosGeciciDetay.Add("TEVKIF", "")
                htPosGeciciDetay.Add("KUR", 1)
                htPosGeciciDetay.Add("PUAN", dtDetay.Rows(i).Item("PUAN"))
                htPosGeciciDetay.Add("FIYAT_FARKI", "")
                htPosGeciciDetay.Add("SERINO_ZORUNLU", dtDetay.Rows(i).Item("SERINO_ZORUNLU"))
                htPosGeciciDetay.Add("FK_PERSONEL", dtDetay.Rows(i).Item("GARSON"))
                htPosGeciciDetay.Add("KAB", dtDetay.Rows(i).Item("KAB"))
                htPosGeciciDetay.Add("SATIR", satirNo)
                htPosGeciciDetay.Add("BAGLI_SATIR", satirNo)
                htPosGeciciDetay.Add("MASA", dtDetay.Rows(i).Item("MASA"))
                htPosGeciciDetay.Add("YEREL_KARSI_FIYAT", CDec_(dtDetay.Rows(i).Item("SON_ALIS_FIYAT"), 0) * CDec_(dtDetay.Rows(i).Item("CARPAN"), 1))
                htPosGeciciDetay.Add("BELGE_TARIHINDEKI_SON_ALIS_FIYATI", CDec_(dtDetay.Rows(i).Item("SON_ALIS_FIYAT"), 0) * CDec_(dtDetay.Rows(i).Item("CARPAN"), 1))
                htPosGeciciDetay.Add("HK_MIKTAR_FIS", "")
                htPosGeciciDetay.Add("FATRALANDIRILMIS_IRSALIYEMI", 0)
                htPosGeciciDetay.Add("URETILENMI", 0)
                htPosGeciciDetay.Add("TOPLAM_SATIR_ISKONTOSU", toplamSatirIskontosu)
                htPosGeciciDetay.Add("TOPLAM_FIS_ISKONTOSU", toplamFisIskontosu)
                htPosGeciciDetay.Add("TOPLAM_OTV", toplamOtv)
                htPosGeciciDetay.Add("TOPLAM_KDV_MATRAHI", toplamKdvMatrahi)
                htPosGeciciDetay.Add("TOPLAM_KDV", toplamKdv)
                htPosGeciciDetay.Add("TOPLAM_TEVKIF", toplamTevkifat)
                htPosGeciciDetay.Add("FIS_DETAY_SATIR_TURU", dtDetay.Rows(i).Item("ISLEM_DURUMU"))
                MuafiyetKoduEkle(dtDetay.Rows(i), htPosGeciciDetay)
                If IsNumeric(dtDetay.Rows(i).Item("IKRAM_ONCESI_FIYAT")) AndAlso CDec_(dtDetay.Rows(i).Item("IKRAM_ONCESI_FIYAT"), 0) > 0 Then
                    htPosGeciciDetay.Add("LISTE_FIYATI", (CDec_(dtDetay.Rows(i).Item("IKRAM_ONCESI_FIYAT"), 0) / (100 + (CDec_(dtDetay.Rows(i).Item("KDV_PAREKENDE"), 0)))) * 100)
                Else
                    htPosGeciciDetay.Add("LISTE_FIYATI", (CDec_(dtDetay.Rows(i).Item("LISTE_FIYATI"), 0) / (100 + (CDec_(dtDetay.Rows(i).Item("KDV_PAREKENDE"), 0)))) * 100)
                End If
                htPosGeciciDetay.Add("FIS_TARIHI", dt.Rows(0).Item("KAPANIS_TARIHI"))
                htPosGeciciDetay.Add("FIS_TURU", 12)
                htPosGeciciDetay.Add("TABLO", "FIS_DETAY")
                htPosGeciciDetay.Add("IS", "S")
                eklenecekDegerler.Add(htPosGeciciDetay)
                If CBool_(dtDetay.Rows(i).Item("SERINO_ZORUNLU"), False) AndAlso dtDetay.Rows(i).Item("SERI_NO").ToString.Trim <> "" Then
                    Dim garantiSuresi As Integer = dbl.GetInt("SELECT GARANTI_SURESI FROM SERI_NO WHERE SERI_NO='" & dtDetay.Rows(i).Item("SERI_NO").ToString.Trim.Replace("'", "''") & "' AND STOK=" & dtDetay.Rows(i).Item("STOK").ToString)
                    Dim htSeriNo As New Hashtable From {{"ID", 0},
                                                        {"STOK", dtDetay.Rows(i).Item("STOK")},
                                                        {"FIS", "FOREGEN_KEY"},
                                                        {"FIS_DETAY", 0},
                                                        {"SERI_NO", dtDetay.Rows(i).Item("SERI_NO")},
                                                        {"GARANTI_SURESI", garantiSuresi},
                                                        {"SATIR", satirNo},
                                                        {"SAYIM_MI", 0},
                                                        {"PASIF_YAPAN_FIS", 0},
                                                        {"TABLO", "SERI_NO"},
                                                        {"IS", "S"}}
                    eklenecekDegerler.Add(htSeriNo)
                End If
                'Burada da birlikte satışlar eklenecek. Verilerini POS_GECICI_DETAY tablosundan alıyor
                Dim storedPrctb As String = "POS_GECICI_DETAY_BIRLIKTE_SATILANLAR_AKTAR"

                Dim htb As New Hashtable From {{"POS_GECICI_DETAY", dtDetay.Rows(i).Item("ID")},
                                               {"STOK", dtDetay.Rows(i).Item("STOK")},
                                               {"MIKTAR", dtDetay.Rows(i).Item("MIKTAR")}}

                ' Companion rows mirror FisKaydet's, but their quantity is made positive and
                ' booked as MIKTAR_GIRIS, with FIS_TURU 12.
                Dim dtBirlikte As DataTable = dblL.GetDataTable(storedPrctb, htb)
                For j As Integer = 0 To dtBirlikte.Rows.Count - 1
                    Dim htPosGeciciDetayBirlikte As New Hashtable From {{"ID", 0},
                                                                        {"FIS", "FOREGEN_KEY"},
                                                                        {"LOKASYON", lokasyon},
                                                                        {"STOK", dtBirlikte.Rows(j).Item("STOK")},
                                                                        {"KOD", dtBirlikte.Rows(j).Item("KOD")},
                                                                        {"STOK_CINSI", dtBirlikte.Rows(j).Item("STOK_CINSI")},
                                                                        {"STOK_BIRIM", dtBirlikte.Rows(j).Item("STOK_BIRIM")}}
                    If dtBirlikte.Rows(j).Item("IC_BARKOD").ToString <> "" Then
                        htPosGeciciDetayBirlikte.Add("BARKOD", dtBirlikte.Rows(j).Item("IC_BARKOD"))
                        htPosGeciciDetayBirlikte.Add("KOLI_BARKODU", dtBirlikte.Rows(j).Item("BARKOD"))
                    Else
                        htPosGeciciDetayBirlikte.Add("BARKOD", dtBirlikte.Rows(j).Item("BARKOD"))
                    End If
                    htPosGeciciDetayBirlikte.Add("DOVIZ_AD", DovizAdId)
                    htPosGeciciDetayBirlikte.Add("CARPAN", dtBirlikte.Rows(j).Item("CARPAN"))
                    htPosGeciciDetayBirlikte.Add("MIKTAR_FIS", Math.Abs(CDec_(dtBirlikte.Rows(j).Item("MIKTAR"), 0)))
                    htPosGeciciDetayBirlikte.Add("MIKTAR_BEDELSIZ", 0)
                    htPosGeciciDetayBirlikte.Add("MIKTAR_GIRIS", Math.Abs(CDec_(dtBirlikte.Rows(j).Item("MIKTAR"), 0)) * CDec_(dtBirlikte.Rows(j).Item("CARPAN"), 0))
                    htPosGeciciDetayBirlikte.Add("MIKTAR_CIKIS", 0)
                    htPosGeciciDetayBirlikte.Add("ANLASMA_FIYAT", 0)
                    htPosGeciciDetayBirlikte.Add("FIYAT", 0)
                    htPosGeciciDetayBirlikte.Add("DAHIL_FIYAT", 0)
                    htPosGeciciDetayBirlikte.Add("TUTAR", 0)
                    htPosGeciciDetayBirlikte.Add("DAHIL_TUTAR", 0)
                    htPosGeciciDetayBirlikte.Add("ISKONTO", "")
                    htPosGeciciDetayBirlikte.Add("ISKONTO_HESAP", 0)
                    htPosGeciciDetayBirlikte.Add("OTV_ORAN", "")
                    htPosGeciciDetayBirlikte.Add("OTV_TUTAR", "")
                    htPosGeciciDetayBirlikte.Add("KDV_TOPTAN", 0)
                    htPosGeciciDetayBirlikte.Add("TEVKIF", "")
                    htPosGeciciDetayBirlikte.Add("KUR", 1)
                    htPosGeciciDetayBirlikte.Add("PUAN", 0)
                    htPosGeciciDetayBirlikte.Add("FIYAT_FARKI", "")
                    htPosGeciciDetayBirlikte.Add("SERINO_ZORUNLU", "")
                    htPosGeciciDetayBirlikte.Add("FK_PERSONEL", dtDetay.Rows(i).Item("GARSON"))
                    htPosGeciciDetayBirlikte.Add("SATIR", "")
                    htPosGeciciDetayBirlikte.Add("BAGLI_SATIR", satirNo)
                    htPosGeciciDetayBirlikte.Add("MASA", dtDetay.Rows(i).Item("MASA"))
                    htPosGeciciDetayBirlikte.Add("YEREL_KARSI_FIYAT", CDec_(dtBirlikte.Rows(j).Item("SON_ALIS_FIYAT"), 0) * CDec_(dtBirlikte.Rows(j).Item("CARPAN"), 1))
                    htPosGeciciDetayBirlikte.Add("BELGE_TARIHINDEKI_SON_ALIS_FIYATI", CDec_(dtBirlikte.Rows(j).Item("SON_ALIS_FIYAT"), 0) * CDec_(dtBirlikte.Rows(j).Item("CARPAN"), 1))
                    htPosGeciciDetayBirlikte.Add("HK_MIKTAR_FIS", "")
                    htPosGeciciDetayBirlikte.Add("FATRALANDIRILMIS_IRSALIYEMI", 0)
                    htPosGeciciDetayBirlikte.Add("URETILENMI", 0)
                    htPosGeciciDetayBirlikte.Add("TOPLAM_SATIR_ISKONTOSU", 0)
                    htPosGeciciDetayBirlikte.Add("TOPLAM_FIS_ISKONTOSU", 0)
                    htPosGeciciDetayBirlikte.Add("TOPLAM_OTV", 0)
                    htPosGeciciDetayBirlikte.Add("TOPLAM_KDV_MATRAHI", 0)
                    htPosGeciciDetayBirlikte.Add("TOPLAM_KDV", 0)
                    htPosGeciciDetayBirlikte.Add("TOPLAM_TEVKIF", 0)
                    htPosGeciciDetayBirlikte.Add("FIS_DETAY_SATIR_TURU", 4)
                    htPosGeciciDetayBirlikte.Add("HESAPLANAN_FIYAT", 0)
                    htPosGeciciDetayBirlikte.Add("LISTE_FIYATI", 0)
                    htPosGeciciDetayBirlikte.Add("FIS_TARIHI", dt.Rows(0).Item("KAPANIS_TARIHI"))
                    htPosGeciciDetayBirlikte.Add("FIS_TURU", 12)
                    htPosGeciciDetayBirlikte.Add("TABLO", "FIS_DETAY")
                    htPosGeciciDetayBirlikte.Add("IS", "S")
                    eklenecekDegerler.Add(htPosGeciciDetayBirlikte)
                Next
            Next
            ' The rounding mirrors FisKaydet but compares against |TUTAR|. When no discount
            ' absorbs the gap, YUVARLAMA is applied whatever the document type. For example, 50.03
            ' computed against a TUTAR of -50 gives yuvarlama 0.03 and genelToplam 50.
            toplamTutar = YuvarlaSatir(toplamTutar)
            satirIskontoToplam = YuvarlaSatir(satirIskontoToplam)
            toplamIskonto = ((toplamTutar - satirIskontoToplam) / 100) * ISK_ORAN
            toplamIskonto = YuvarlaSatir(toplamIskonto)
            toplamKdvTutari = YuvarlaSatir(toplamKdvTutari)
            Dim genelToplam As Decimal = toplamTutar - satirIskontoToplam - toplamIskonto + toplamKdvTutari
            Dim yuvarlama As Decimal
            Dim birDahaHesapla As Boolean
            If Math.Abs(CDec_(dt.Rows(0).Item("TUTAR"), 0)) <> genelToplam Then
                If toplamIskonto > 0 Then
                    Dim iskontoFarki As Decimal = Math.Abs(CDec_(dt.Rows(0).Item("TUTAR"), 0)) - genelToplam
                    If iskontoFarki <> 0 Then
                        toplamIskonto = toplamIskonto - iskontoFarki
                        ISK_ORAN = ((toplamIskonto * 100) / (genelToplam - toplamKdvTutari + toplamIskonto))
                        genelToplam = genelToplam + iskontoFarki
                        birDahaHesapla = True
                    End If
                End If
                If birDahaHesapla = False Then
                    yuvarlama = genelToplam - Math.Abs(CDec_(dt.Rows(0).Item("TUTAR"), 0))
                    genelToplam = genelToplam - yuvarlama
                End If
            End If
            Dim htFis As New Hashtable From {{"ID", 0},
                                                {"FIS_TURU", 12},
                                                {"LOKASYON", lokasyon},
                                                {"CARI", dt.Rows(0).Item("CARI")},
                                                {"CARI_ADRES", dt.Rows(0).Item("CARI_ADRES")},
                                                {"PROJE", VarsayilanProje},
                                                {"BELGENO", belgeNo},
                                                {"FIS_TARIHI", dt.Rows(0).Item("KAPANIS_TARIHI")},
                                                {"ISLEM_TARIHI", dt.Rows(0).Item("KAPANIS_TARIHI")},
                                                {"DOVIZ_AD", DovizAdId},
                                                {"DOVIZ_KUR", 1},
                                                {"CARI_DOVIZ_KUR", 1},
                                                {"DOVIZ_KUR_SECIMI", DovizKurSecimiId},
                                                {"CARI_PERSONEL", dt.Rows(0).Item("PERSONEL")},
                                                {"SATIR_TOPLAM", toplamTutar},
                                                {"SATIR_ISKONTO_TOPLAM", satirIskontoToplam},
                                                {"FIS_ISKONTO_ORAN", ISK_ORAN},
                                                {"FIS_ISKONTO_TOPLAM", toplamIskonto},
                                                {"YUVARLAMA", yuvarlama},
                                                {"KDV_TOPLAM", toplamKdvTutari},
                                                {"OTV_TOPLAM", 0},
                                                {"TEFKIFAT_TOPLAM", 0},
                                                {"GENELTOPLAM", genelToplam},
                                                {"DURUM", 1},
                                                {"VADE_SECENEKLERI", dt.Rows(0).Item("VADE_SECENEKLERI")},
                                                {"ACIKLAMA", dt.Rows(0).Item("NOTU")},
                                                {"YAZAR_KASA_NO", dt.Rows(0).Item("PC_ID")},
                                                {"YAZAR_KASA_FIS_NO", id},
                                                {"FIS_CARIYI_ETKILERMI", 1},
                                                {"FIS_BASIM_TIPI", dt.Rows(0).Item("FIS_TIPI")},
                                                {"CARI_DOVIZ_AD", 1},
                                                {"FIS_OZEL_KOD_1", Clng_(dt.Rows(0).Item("OZEL_KOD_1"), 0)},
                                                {"TABLO", "FIS"},
                                                {"IS", "S"}}
            Dim vadeTarihi As DateTime = VadeBilgisiniVer(Clng_(dt.Rows(0).Item("VADE"), 0),
                                                          Clng_(dt.Rows(0).Item("VADE_SECENEKLERI"), 0),
                                                          CDate_(dt.Rows(0).Item("KAPANIS_TARIHI")))
            htFis.Add("VADE", vadeTarihi)
            Dim lsFis As New ArrayList From {htFis}
            ' With a general discount, priced rows get the combined ISKONTO_HESAP as in FisKaydet.
            ' Without one, AddRange copies the rows unchanged.
            If ISK_ORAN > 0 Then
                For i = 0 To eklenecekDegerler.Count - 1
                    Dim htSatir As Hashtable = TryCast(eklenecekDegerler(i), Hashtable)
                    If CDec_(htSatir("FIYAT"), 0) > 0 Then
                        htSatir("ISKONTO_HESAP") = IndirimYuzdesi(htSatir("ISKONTO").ToString & "+" & ISK_ORAN.ToString)
                    End If
                    lsFis.Add(htSatir)
                Next
            Else
                lsFis.AddRange(eklenecekDegerler)
            End If
            ' FIS_POS and the authorization rows follow the detail rows, as in FisKaydet.
            Dim htFisPos As New Hashtable From {{"ID", 0},
                                                {"FIS", "FOREGEN_KEY"},
                                                {"MASA", dt.Rows(0).Item("MASA")},
                                                {"KISI", dt.Rows(0).Item("KISI")},
                                                {"GUN_NO", dt.Rows(0).Item("GUN_NO")},
                                                {"KAPANIS_TARIHI", dt.Rows(0).Item("KAPANIS_TARIHI")},
                                                {"PC_ID", PcId},
                                                {"POS_SIPARIS_TIPI", dt.Rows(0).Item("POS_SIPARIS_TIPI")},
                                                {"IS", "S"},
                                                {"TABLO", "FIS_POS"}}
            lsFis.Add(htFisPos)
            FisPosYetkiBilgileri(dblL, lsFis, id)
            Dim bb As New BelgeBilgileri
            bb.VadeTarihi = vadeTarihi
            bb.Cari = Clng_(dt.Rows(0).Item("CARI"), 0)
            ' The finance amount is genelToplam as it is, without the Yuvarla15 step used in
            ' FisKaydet.
            bb.Tutar = genelToplam
            bb.PosGecici = id
            bb.Tarih = CDate_(dt.Rows(0).Item("KAPANIS_TARIHI"))
            bb.Aciklama = dt.Rows(0).Item("NOTU").ToString
            ' FisTipi 11 is set here, but GiderPusulasiFinansBilgileri does not read FisTipi.
            bb.FisTipi = 11
            bb.BelgeNo = belgeNo
            Dim fisFinans As ArrayList = GiderPusulasiFinansBilgileri(bb)
            PuanBilgileri(fisFinans, bb)
            If Not IsNothing(fisFinans) Then
                ' From here the local pre-write, server UPDATEs, transfer and post-transfer
                ' flagging follow the same order and fallback as FisKaydet. No gift voucher row is
                ' added on this path.
                Dim htPosAnadataIslendi As New Hashtable From {{"ID", id},
                                                           {"ISLEDI", 0},
                                                           {"FIS", 0},
                                                           {"BELGE_NO", belgeNo}}
                'ANADATAYA AKTAR FLAGIMI Like ile ama merkeze gönderilirken de
                'BELGE_NUMARASI'ne göre filtreliyorum index kullanılsın diye.
                If Not dblL.SaveRow("POS_ANADATAYA_ISLEDI", htPosAnadataIslendi) Then Exit Sub
                If Not EszamanlamaVarmi Then
                    dbl.Ek_sorgual("UPDATE POS_GECICI SET FIS=FOREGEN_KEY, ANA_DATAYA_ISLENDI = 1  WHERE ID=" & id)
                    dbl.Ek_sorgual("UPDATE POS_GECICI SET BELGE_NUMARASI='" & belgeNo.Replace("'", "''") & "' WHERE ID=" & id & " AND  RTRIM(LTRIM(ISNULL(BELGE_NUMARASI,'')))=''")
                    dbl.Ek_sorgual("UPDATE PUAN_GECICI SET FIS =FOREGEN_KEY   WHERE POS_GECICI=" & id)
                End If
                dbl.Ek_sorgual("EXEC FIS_DETAY_BELGE_DETAY_SATIR_ID_UPDATE_POS @FIS =FOREGEN_KEY")
                dbl.LocalToServer(lsFis, "FIS", fisFinans)
                If EszamanlamaVarmi AndAlso Not dbl.KayitDurumu.Hatavarmi Then
                    htPosAnadataIslendi("ISLEDI") = 1
                    htPosAnadataIslendi("FIS") = dbl.KayitDurumu.Id
                    If Not dblL.SaveRow("POS_ANADATAYA_ISLEDI", htPosAnadataIslendi) Then
                        dblL.SaveRow("UPDATE POS_GECICI SET FIS=" & dbl.KayitDurumu.Id & ", ANA_DATAYA_ISLENDI = 1  WHERE ID=" & id, True)
                        dblL.SaveRow("UPDATE POS_GECICI SET BELGE_NUMARASI='" & belgeNo.Replace("'", "''") & "' WHERE ID=" & id & " AND  RTRIM(LTRIM(ISNULL(BELGE_NUMARASI,'')))=''", True)
                        dblL.SaveRow("UPDATE PUAN_GECICI SET FIS =" & dbl.KayitDurumu.Id & "   WHERE POS_GECICI=" & id, True)
                    End If
                End If
            End If

        Catch ex As Exception
            GetLog(GetType(FisiKapat).ToString).WriteError(ex)
        Finally
            dblL.Dispose()
            dbl.Dispose()
        End Try
    End Sub


    ''' <summary>
    ''' Builds the finance list for a FIS_TURU 12 document. It holds a FINANS header and one
    ''' FINANS_DETAY row of type 54 that credits the customer (KART_ALACAKLI = Cari, KART_BORCLU 0)
    ''' with the document amount. The rows from GiderPusulasiTahsilatBilgileri are appended after
    ''' it. A Nothing from that builder, or an exception here, returns Nothing, and the caller then
    ''' sends nothing.
    ''' </summary>
    Private Function GiderPusulasiFinansBilgileri(ByVal belgeBilgileri As BelgeBilgileri) As ArrayList
        Try
            Dim lsFinans As New ArrayList
            Dim htFinans As New Hashtable From {{"ID", 0},
                                                {"PROJE", VarsayilanProje},
                                                {"LOKASYON", Lokasyon},
                                                {"KASA_AD", KullaniciKasasi},
                                                {"BELGENO", belgeBilgileri.BelgeNo},
                                                {"TARIH", belgeBilgileri.Tarih},
                                                {"FIS", "FOREGEN_KEY"},
                                                {"IS", "S"},
                                                {"TABLO", "FINANS"}}
            lsFinans.Add(htFinans)
            Dim hsFinansDetay As New Hashtable From {{"ID", 0},
                                                    {"FINANS", "FOREGEN_KEY_2"},
                                                    {"DOVIZ_AD", DovizAdId},
                                                    {"KUR", 1},
                                                    {"KART_BORCLU", 0},
                                                    {"KART_ALACAKLI", belgeBilgileri.Cari},
                                                    {"FINANS_ISLEM_TURU", 54},
                                                    {"TUTAR", belgeBilgileri.Tutar},
                                                    {"SECIM", 0},
                                                    {"ACIKLAMA", belgeBilgileri.Aciklama},
                                                    {"FIS", "FOREGEN_KEY"},
                                                    {"IS", "S"},
                                                    {"VADE_TARIHI", belgeBilgileri.VadeTarihi},
                                                    {"ISLEM_TARIHI", belgeBilgileri.Tarih},
                                                    {"FK_PERSONEL", Kullanici},
                                                    {"TABLO", "FINANS_DETAY"}}
            lsFinans.Add(hsFinansDetay)
            Dim ls As ArrayList = GiderPusulasiTahsilatBilgileri(belgeBilgileri)
            If Not IsNothing(ls) Then
                For i = 0 To ls.Count - 1
                    lsFinans.Add(ls(i))
                Next
                Return lsFinans
            Else
                Return Nothing
            End If
        Catch ex As Exception
            GetLog(GetType(FisiKapat).ToString).WriteError(ex)
            Return Nothing
        End Try
    End Function 'GiderPusulasiFinansBilgileri


    ''' <summary>
    ''' Turns the ALACAK amounts of POS_FISI_KAPAT_TAHSILAT_BILGILER into payment rows for a
    ''' FIS_TURU 12 document. The customer is KART_BORCLU, the card is KART_ALACAKLI, and the amount
    ''' is made positive. BORC, YEREL_BORC, gift voucher and refund rows are not produced here. A
    ''' Nothing result from GetDataTable makes the For Each throw, and the function then returns
    ''' Nothing.
    ''' </summary>
    Private Function GiderPusulasiTahsilatBilgileri(ByVal belgeBilgileri As BelgeBilgileri) As ArrayList
        Try
            Dim t As New Taksitci
            Dim lsFinansDetay As New ArrayList
            Dim storedPrc As String = "EXEC POS_FISI_KAPAT_TAHSILAT_BILGILER @POS_GECICI =" & belgeBilgileri.PosGecici
            Dim dt As DataTable = DblLocal.GetDataTable(storedPrc)
            Dim htFinans As New Hashtable From {{"ID", 0},
                                            {"PROJE", VarsayilanProje},
                                            {"LOKASYON", Lokasyon},
                                            {"KASA_AD", KullaniciKasasi},
                                            {"BELGENO", belgeBilgileri.BelgeNo},
                                            {"TARIH", belgeBilgileri.Tarih},
                                            {"FIS", "FOREGEN_KEY"},
                                            {"IS", "S"},
                                            {"TABLO", "FINANS"}}
            For Each tr As DataRow In dt.Rows
                Dim kartId As Long = Clng_(tr.Item("KART_ID"), 0)
                Dim htFinansDetayAlacak As New Hashtable
                ' Rows with zero ALACAK are skipped. Each remaining row gets its own Hashtable
                ' filled from here.
                If CDec_(tr.Item("ALACAK"), 0) <> 0 Then
                    htFinansDetayAlacak.Add("ID", 0)
                    htFinansDetayAlacak.Add("FINANS", "FOREGEN_KEY_2")
                    htFinansDetayAlacak.Add("DOVIZ_AD", tr.Item("DOVIZ_AD_ALACAK"))
                    htFinansDetayAlacak.Add("KUR", tr.Item("KUR_ALACAK"))
                    ' Cash pays out as type 2 here, while FisTahsilatBilgileri uses type 1 for
                    ' received cash. Points use 79, kartId 119 uses 119 with the KUPON value, and
                    ' ids below -1 use 68. Any other card uses 55, and both 68 and 55 take their
                    ' due date from PosVadesiVer.
                    If NakitKasalar.Contains(kartId) OrElse kartId = KullaniciKasasi Then
                        htFinansDetayAlacak.Add("FINANS_ISLEM_TURU", 2)
                        htFinansDetayAlacak.Add("VADE_TARIHI", belgeBilgileri.Tarih)
                    ElseIf kartId = PuanKartId Then
                        htFinansDetayAlacak.Add("FINANS_ISLEM_TURU", 79)
                        htFinansDetayAlacak.Add("VADE_TARIHI", belgeBilgileri.Tarih)
                    ElseIf kartId = 119 Then
                        htFinansDetayAlacak.Add("FINANS_ISLEM_TURU", 119)
                        htFinansDetayAlacak.Add("VADE_TARIHI", belgeBilgileri.Tarih)
                        htFinansDetayAlacak.Add("unboundKUPON", Clng_(tr.Item("KUPON"), 0))
                    ElseIf kartId < -1 Then
                        htFinansDetayAlacak.Add("FINANS_ISLEM_TURU", 68)
                        htFinansDetayAlacak.Add("VADE_TARIHI", t.PosVadesiVer(kartId))
                    Else
                        htFinansDetayAlacak.Add("FINANS_ISLEM_TURU", 55)
                        htFinansDetayAlacak.Add("VADE_TARIHI", t.PosVadesiVer(kartId))
                    End If
                    htFinansDetayAlacak.Add("KART_BORCLU", belgeBilgileri.Cari)
                    ' Both the card id and the amount lose their sign. For example, kartId -4 with
                    ' ALACAK -250 gives card 4 and TUTAR 250.
                    htFinansDetayAlacak.Add("KART_ALACAKLI", Math.Abs(kartId))
                    htFinansDetayAlacak.Add("TUTAR", Math.Abs(CDec_(tr.Item("ALACAK"), 0)))
                    htFinansDetayAlacak.Add("SECIM", 0)
                    htFinansDetayAlacak.Add("FIS", "FOREGEN_KEY")
                    htFinansDetayAlacak.Add("IS", "S")
                    htFinansDetayAlacak.Add("ISLEM_TARIHI", belgeBilgileri.Tarih)
                    htFinansDetayAlacak.Add("FK_PERSONEL", Kullanici)
                    htFinansDetayAlacak.Add("TABLO", "FINANS_DETAY")
                    lsFinansDetay.Add(htFinansDetayAlacak)
                End If
            Next
            GiderPusulasiTahsilatBilgileri = lsFinansDetay
        Catch ex As Exception
            GetLog(GetType(FisiKapat).ToString).WriteError(ex)
            Return Nothing
        End Try
    End Function 'GiderPusulasiTahsilatBilgileri



    ''' <summary>
    ''' Appends a PUAN row to valueArray, the finance list, for each PUAN_GECICI row staged for this
    ''' POS record. The rows copy CARI, KAZANILAN and HARCANAN and point to the document through
    ''' FOREGEN_KEY. Unlike the other rows, ID is "". Errors, including an Add on a Nothing list,
    ''' are logged and not rethrown.
    ''' </summary>
    Private Sub PuanBilgileri(ByRef valueArray As ArrayList, ByVal belgeBilgileri As BelgeBilgileri)
        Dim storedPrc As String = "SELECT CARI,POS_GECICI,FIS,KAZANILAN,HARCANAN FROM PUAN_GECICI " & _
                                  " WHERE  POS_GECICI ="
        Try
            ' The POS_GECICI id is added to the end of the SELECT text, which ends with
            ' "POS_GECICI =".
            Using dt As DataTable = DblLocal.GetDataTable(storedPrc & belgeBilgileri.PosGecici)
                For Each tr As DataRow In dt.Rows
                    Dim htPuan As New Hashtable From {{"ID", ""},
                                                      {"CARI", tr.Item("CARI")},
                                                      {"POS_GECICI", tr.Item("POS_GECICI")},
                                                      {"FIS", "FOREGEN_KEY"},
                                                      {"KAZANILAN", tr.Item("KAZANILAN")},
                                                      {"HARCANAN", tr.Item("HARCANAN")},
                                                      {"TABLO", "PUAN"},
                                                      {"IS", "S"}}
                    valueArray.Add(htPuan)
                Next
            End Using

        Catch ex As Exception
            GetLog(GetType(FisiKapat).ToString).WriteError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Copies the POS_YETKILI_ISLEMLERI rows stored for this POS record into
    ''' FIS_POS_YETKILI_ISLEMLERI rows at the end of valueArray. The caller decides which id to
    ''' pass: IptalKaydet passes the original sale, and the other save methods pass their own id.
    ''' When the query returns Nothing, nothing is added.
    ''' </summary>
    Private Sub FisPosYetkiBilgileri(ByVal dbl As DataLayer, ByRef valueArray As ArrayList, ByVal id As Long)
        Dim sorgu As String = "SELECT SATIR,POS_YETKI_SORUSU,TARIH,KULLANICI,YETKILI_KULLANICI FROM POS_YETKILI_ISLEMLERI WHERE POS_GECICI=" & id
        Dim dt As DataTable = dbl.GetDataTable(sorgu)
        If Not IsNothing(dt) Then
            For Each tr As DataRow In dt.Rows
                Dim hsur As New Hashtable From {{"ID", 0},
                                                {"FIS", "FOREGEN_KEY"},
                                                {"SATIR", tr.Item("SATIR")},
                                                {"POS_YETKI_SORUSU", tr.Item("POS_YETKI_SORUSU")},
                                                {"TARIH", tr.Item("TARIH")},
                                                {"KULLANICI", tr.Item("KULLANICI")},
                                                {"YETKILI_KULLANICI", tr.Item("YETKILI_KULLANICI")},
                                                {"IS", "S"},
                                                {"TABLO", "FIS_POS_YETKILI_ISLEMLERI"}}
                valueArray.Add(hsur)
            Next
        End If
    End Sub


    ''' <summary>
    ''' Calls Dispose(True), then SuppressFinalize. The class has no finalizer, so the second call
    ''' changes nothing.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
    ''' <summary>
    ''' Sets _disposed on the first call, and later calls do nothing. Whether disposing is True or
    ''' False, no other object is released here.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not _disposed Then

            _disposed = True
        End If
    End Sub

End Class
