Imports P_POS.Base
Imports P_POS.CommonClass
Imports P_POS.FaturaGonderici
Imports P_POS.Utilities
Imports Utility
Imports Extensions

''' <summary>
''' Sends closed POS receipts from the local database to the server: sales, cancellations,
''' complimentary receipts and expense vouchers. It also sends Z numbers and drawer logs, and stores
''' receipt totals locally. TekGonder routes each pending id to KaydetFis or KaydetGiderPusulasi.
''' Each Kaydet method reads the local header and detail rows, builds hashtables tagged with TABLO
''' and IS, and passes them in lists to one ServerDataLayer save. Private helpers append the
''' FIS_POS, e-invoice, authorisation, finance, installment and loyalty rows to those lists. Local
''' rows are marked as sent either by SQL queued with AddLastRunSql or, in sync mode, after a save
''' that reports no error.
''' </summary>
Public Class FisiKapat
    ''' <summary>
    ''' Lazy(Of T) in its default mode creates the single instance thread-safely on first use. The
    ''' private constructor leaves GetInstance as the only way to get it.
    ''' </summary>
    Private Shared ReadOnly Lazy As New Lazy(Of FisiKapat)(Function() New FisiKapat())
    Private Sub New()

    End Sub
    ''' <summary>
    ''' Every caller shares this one instance. The class has no field besides Lazy, so separate
    ''' calls share no per-receipt state through the instance. Each method keeps its working values
    ''' in locals and reads its settings from Sabitler.
    ''' </summary>
    Public Shared ReadOnly Property GetInstance As FisiKapat
        Get
            Return Lazy.Value
        End Get
    End Property

    ''' <summary>
    ''' Sends the pending receipts for this PC. FIS_TIPI 2 goes to KaydetGiderPusulasi and all other
    ''' types to KaydetFis. Rows with a non-positive ID are skipped.
    ''' </summary>
    Public Sub TekGonder(id As Long)
        ' The id and Sabitler.PcId are written into the EXEC text as plain numbers. Which rows
        ' come back, and how the id narrows them, is decided by POS_FIS_KAPAT_BEKLEYEN. The Using
        ' disposes the result after the loop, so the rows must be used inside the block.
        Using result As ResultDataTable = Sabitler.DblLocal.GetDataTable($"EXEC POS_FIS_KAPAT_BEKLEYEN @ID={id},@PCID={Sabitler.PcId}")
            ' With no result nothing is sent, no exception is raised and the method simply
            ' returns. The pending rows stay as they are for a later call.
            If result.NotNothing Then
                For Each row As DataRow In result.Value.Rows
                    If Sabitler.Clng_(row("ID")) > 0 Then
                        ' Rows are handled one after another on the calling thread, so a slow
                        ' server save delays the rows after it. Each Kaydet method logs exceptions
                        ' from its main body in its own Catch, so a receipt that fails while it is
                        ' being built or saved does not end this loop.
                        If Sabitler.CInt_(row("FIS_TIPI")) = 2 Then
                            KaydetGiderPusulasi(Sabitler.Clng_(row("ID")))
                        Else
                            KaydetFis(Sabitler.Clng_(row("ID")))
                        End If
                    End If
                Next
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Pushes Z numbers for closed receipts, then for cancellations, then the cash-drawer logs. An
    ''' exception in any step is logged and ends the method, so the later steps wait for the next
    ''' call.
    ''' </summary>
    Public Sub ZVeCekmeceGonder()
        Try
            ' One table holding only PC_ID is shared by both Z queries, so each stored procedure
            ' receives this PC's id as its single parameter. It is built once before the first
            ' query and never changed.
            Dim table As Hashtable = New Hashtable From {{"PC_ID", Sabitler.PcId}}
            Using result As ResultDataTable = Sabitler.DblLocal.GetDataTable("POS_YAZILMAMIS_ZLER", table)
                If result.NotNothing Then
                    For Each row As DataRow In result.Value.Rows
                        Dim fis As Long = Sabitler.Clng_(row("FIS"))
                        Dim zNo As Integer = Sabitler.CInt_(row("Z_NO"))
                        Dim posGeciciId = Sabitler.Clng_(row("ID"))
                        ' Tarih_cevir turns the Z date into the text placed between quotes in the
                        ' server UPDATE. Z_NO and FIS go into the statement unquoted, as numbers.
                        Dim zTarihi As String = Sabitler.Tarih_cevir(Sabitler.CDate_(row("TARIH")))
                        ' The server row is matched on receipt number FIS together with this PC's
                        ' id, so the same FIS number closed on another PC is not touched by this
                        ' update.
                        Dim sql = $"UPDATE FIS_POS SET Z_NO = {zNo},Z_TARIHI='{zTarihi}' WHERE FIS = {fis} AND PC_ID = {Sabitler.PcId}"
                        ' The local row is flagged only after the server update succeeds, so a
                        ' failed row keeps Z_NO_ISLENDI unset.
                        Dim createResult = Sabitler.DblServer.SaveRow(sql, True)
                        If createResult Then
                            sql = $"UPDATE POS_GECICI SET Z_NO_ISLENDI=1 WHERE ID={posGeciciId}"
                            Sabitler.DblLocal.SaveRow(sql, True)
                        End If
                    Next

                    ' Runs once after the loop, whenever the query returned a result, and only
                    ' when a card type to clear is configured.
                    If Sabitler.ZRaporuAlindigindaBosaltilacakKartTuru > 0 Then
                        Sabitler.DblServer.SaveRow($"EXEC POS_KARTNO_BOSALT @KART_TURU={Sabitler.ZRaporuAlindigindaBosaltilacakKartTuru}", True)
                    End If
                End If
            End Using

            ' Cancellations follow the same pattern as closed receipts. FIS_POS_IPTAL is matched
            ' by POS_GECICI instead of FIS, and POS_GECICI_IPTAL is flagged after each server
            ' update that succeeds. This block runs only if the first block did not throw.
            Using result As ResultDataTable = Sabitler.DblLocal.GetDataTable("POS_YAZILMAMIS_ZLER_IPTAL", table)
                If result.NotNothing Then
                    For Each row As DataRow In result.Value.Rows
                        Dim posGecici As Long = Sabitler.Clng_(row("POS_GECICI"))
                        Dim zNo As Integer = Sabitler.CInt_(row("Z_NO"))
                        Dim posGeciciId = Sabitler.Clng_(row("ID"))
                        Dim zTarihi As String = Sabitler.Tarih_cevir(Sabitler.CDate_(row("TARIH")))
                        Dim sql = $"UPDATE FIS_POS_IPTAL SET Z_NO = {zNo},Z_TARIHI='{zTarihi}' WHERE POS_GECICI = {posGecici} AND PC_ID = {Sabitler.PcId}"
                        Dim createResult = Sabitler.DblServer.SaveRow(sql, True)
                        If createResult Then
                            sql = $"UPDATE POS_GECICI_IPTAL SET Z_NO_ISLENDI=1 WHERE ID={posGeciciId}"
                            Sabitler.DblLocal.SaveRow(sql, True)
                        End If
                    Next
                End If
            End Using

            ' Unlike the two Z queries, the drawer query takes no PC parameter. Its rows are sent
            ' as they come from POS_GONNEDILMEMIS_CEKMECE_BILGILERI.
            Using result As ResultDataTable = Sabitler.DblLocal.GetDataTable("EXEC POS_GONNEDILMEMIS_CEKMECE_BILGILERI")
                If result.NotNothing Then
                    ' All drawer rows are collected first and sent as one batch. A single error in
                    ' the batch therefore leaves every drawer row unflagged, and the whole batch
                    ' is offered again on the next call.
                    Dim valueArray As New ArrayList
                    For Each row As DataRow In result.Value.Rows
                        ' Each drawer row is copied with ID 0 and its target table named in TABLO.
                        ' Only POS_GECICI, TARIH, KULLANICI, PC_AD and LOKASYON are carried over
                        ' from the local row.
                        Dim h As New Hashtable From {
                            {"ID", 0},
                            {"POS_GECICI", row("POS_GECICI")},
                            {"TARIH", row("TARIH")},
                            {"KULLANICI", row("KULLANICI")},
                            {"PC_AD", row("PC_AD")},
                            {"LOKASYON", row("LOKASYON")},
                            {"IS", "S"},
                            {"TABLO", "FIS_POS_CEKMECE"}
                        }
                        valueArray.Add(h)
                    Next
                    ' This ServerDataLayer exists only for the drawer batch. KayitDurumu is read
                    ' while it is still alive, inside the Using, before it is disposed.
                    Using serverData As ServerDataLayer = New ServerDataLayer()
                        serverData.CekmeceLocalToServer(valueArray)
                        ' The drawer rows are flagged as sent only when the whole batch saves
                        ' without error.
                        If Not serverData.KayitDurumu.Hatavarmi Then
                            ' The UPDATE does not list the ids read above. It marks every row
                            ' whose ANA_DATAYA_GONDERILDI is null or 0 at the moment it runs.
                            Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI_CEKMECE SET ANA_DATAYA_GONDERILDI= 1 WHERE ISNULL(ANA_DATAYA_GONDERILDI,0) = 0", True)
                        End If
                    End Using
                End If
            End Using
        Catch ex As Exception
            ' The logger is keyed by the full type name of the class. Every method here uses that
            ' same key except Platform, which logs under its own text.
            Sabitler.GetLog(GetType(FisiKapat).ToString()).WriteError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' If either part is non-blank, the two parts are concatenated: "A" and "" give "A". Only when
    ''' both are blank does GetBelgeNo supply the number.
    ''' </summary>
    Public Function BelgeNoVer(id As Long, Optional seriNo As String = "", Optional belgeNumarasi As String = "") As String
        ' GetBelgeNo is called on every call, even when its value is then replaced by the two
        ' given parts.
        Dim belgeNo = Sabitler.GetBelgeNo(id)
        If Not String.IsNullOrWhiteSpace(seriNo) OrElse Not String.IsNullOrWhiteSpace(belgeNumarasi) Then
            ' The parts are joined with no separator and no trimming. Series "AB" and number
            ' "0012" give "AB0012", and a leading space in " AB" is kept in the result.
            belgeNo = seriNo + belgeNumarasi
        End If

        Return belgeNo
    End Function

    ''' <summary>
    ''' Builds a sales document from one local receipt and sends it to the server with its lines,
    ''' finance rows, installments and loyalty points. Errors are logged, not rethrown, and both
    ''' data layers are disposed in Finally.
    ''' </summary>
    Public Sub KaydetFis(posGeciciId As Long)
        ' In sync mode the customer is pushed to the server first. If that fails, the receipt is
        ' left for a later call.
        If Sabitler.HasEszamanlama Then
            If Not New CariToServer(posGeciciId).Start Then
                Exit Sub
            End If
            ' Utility.Cache.RemoveIn is given the name of the procedure that the sync check in
            ' KaydetIptal runs. This happens only on the sync path and only after the customer
            ' sync has succeeded.
            Utility.Cache.RemoveIn("POS_BELGESI_KAPATILMAMIS_SATIR_IPTAL")
        End If
        ' Both data layers are created before the Try, so the Finally disposes them on every path
        ' through it, including the early Return and Exit Sub statements below.
        Dim localData As LocalDataLayer = New LocalDataLayer
        Dim serverData As ServerDataLayer = New ServerDataLayer
        Try
            Dim posGecici As DataTable
            ' The header comes from POS_FISI_KAPAT_POS_GECICI. From here on only Rows(0) is read,
            ' so any further rows in the result are ignored.
            Using result As ResultDataTable = localData.GetDataTable("EXEC POS_FISI_KAPAT_POS_GECICI @ID=" + posGeciciId.ToString)
                ' Return inside the Try still runs the Finally block, so both layers are disposed
                ' even when the header query gives no result.
                If Not result.NotNothing Then
                    Return
                End If
                posGecici = result.Value
            End Using

            ' A receipt the server already holds is not built again. FisGonderilmisMi also records
            ' the link locally in that case.
            If FisGonderilmisMi(serverData, localData, posGeciciId, posGecici.Rows(0)) Then
                Exit Sub
            End If
            ' The document number is fixed once, before the line loop. The FIS row, the finance
            ' header and the link row all carry this same text.
            Dim belgeNo As String = BelgeNoVer(posGeciciId, posGecici.Rows(0)("SERI_NO").ToString, posGecici.Rows(0)("BELGE_NUMARASI").ToString)
            If IsNothing(posGecici) OrElse posGecici.Rows.Count = 0 Then
                Exit Sub
            End If

            Dim posGeciciDetay As DataTable
            ' PosRenkBeden only decides which of the two detail procedures runs. Both results are
            ' read through the same column names in the loops below.
            If Sabitler.PosRenkBeden Then
                Using result As ResultDataTable = localData.GetDataTable("EXEC POS_GECICI_DETAY_PROCEDURE_RENK_BEDEN @POS_GECICI=" & posGeciciId)
                    If Not result.NotNothing Then
                        Return
                    End If
                    posGeciciDetay = result.Value
                End Using
            Else
                Using result As ResultDataTable = localData.GetDataTable("EXEC POS_GECICI_DETAY_PROCEDURE @POS_GECICI=" & posGeciciId)
                    If Not result.NotNothing Then
                        Return
                    End If
                    posGeciciDetay = result.Value
                End Using
            End If

            ' toplam, iskontoHesaplanacakToplam and kdvHesaplanacakToplam are Decimal locals, so
            ' they start at 0. They are summed only over detail lines whose TUTAR is zero or
            ' positive.
            Dim toplam As Decimal
            Dim iskontoHesaplanacakToplam As Decimal
            Dim valueArray As New ArrayList
            Dim kdvHesaplanacakToplam As Decimal
            ' The stored FIS_TIPI is mapped to the FIS_TURU written to the server. Values 1, 3, 4,
            ' 5 and 8 give 35; 7, 10 and 11 give 36; every other value stays 11. Only 8 also sets
            ' the exemption code 501 that MuafiyetKoduEkle looks up.
            Dim fisTipi As Integer = 11
            Dim muafiyetKoduGerekliMi As Integer = 0
            Select Case Sabitler.CInt_(posGecici.Rows(0)("FIS_TIPI"))
                Case 1, 3, 4, 5
                    fisTipi = 35
                Case 8
                    fisTipi = 35
                    muafiyetKoduGerekliMi = 501
                Case 7, 10, 11
                    fisTipi = 36
            End Select
            ' The header TUTAR is the stored receipt amount. It feeds the rate check below and is
            ' the figure that the rounding step later forces GENELTOPLAM to match.
            Dim toplamTutar As Decimal = Sabitler.CDec_(posGecici.Rows(0)("TUTAR"))
            ' The extra discount comes from a separate procedure keyed by the receipt id.
            ' KaydetGiderPusulasi and SaveFisToplamlar run the same procedure and add it to
            ' CARI_INDIRIM_TOPLAMI in the same way.
            Dim iskontoToplami As Decimal = localData.GetDecimal("EXEC POS_FISI_KAPAT_TAHSILAT_ISKONTO_TOPLAMI @POS_GECICI=" & posGeciciId.ToString)
            ' The receipt discount starts as the stored customer discount plus the discount taken
            ' at payment time. The loop below then adds the negative detail lines to it.
            Dim cariIndirimToplami As Decimal = Sabitler.CDec_(posGecici.Rows(0)("CARI_INDIRIM_TOPLAMI")) + iskontoToplami
            ' SATIR_ISKONTO_TOPLAMI enters only the outer zero check, never the rate itself. With
            ' TUTAR 0, no receipt discount and a line discount of 5, the outer check passes but
            ' toplam1 is 0, so the rate stays 0.
            Dim satirIskontoToplami As Decimal = Sabitler.CDec_(posGecici.Rows(0)("SATIR_ISKONTO_TOPLAMI"))
            ' A detail line with a negative TUTAR counts as receipt discount: TUTAR -5 adds 5
            ' here. The main loop writes only lines with TUTAR >= 0, so such a line never becomes
            ' a document line.
            For Each it As DataRow In posGeciciDetay.Rows
                Dim t As Decimal = Sabitler.CDec_(it("TUTAR"))
                If t < 0 Then
                    cariIndirimToplami = cariIndirimToplami + (t * -1)
                End If
            Next
            Dim fisIskontoOrani As Decimal
            If toplamTutar + cariIndirimToplami + satirIskontoToplami <> 0 Then
                Dim toplam1 As Decimal = toplamTutar + cariIndirimToplami
                If toplam1 <> 0 Then
                    ' The receipt discount rate is a percent of the total before that discount.
                    ' With TUTAR 90 and a receipt discount of 10, the rate is 10 * 100 / (90 + 10)
                    ' = 10. Both zero checks leave the rate at 0 rather than divide by zero.
                    fisIskontoOrani = cariIndirimToplami * 100 / toplam1
                Else
                    fisIskontoOrani = 0
                End If

            Else
                fisIskontoOrani = 0
            End If

            ' The header LOKASYON is used for lines that have no positive location of their own.
            ' It is also the location of every bundled line and of the FIS row.
            Dim lokasyon As Long = Sabitler.Clng_(posGecici.Rows(0)("LOKASYON"))
            For Each row As DataRow In posGeciciDetay.Rows
                ' geciciTutar decides two things: whether the line is written at all (zero or
                ' more) and which price branch applies. Negative lines were already added to the
                ' receipt discount above.
                Dim geciciTutar As Decimal = Sabitler.CDec_(row("TUTAR"))
                If geciciTutar >= 0 Then
                    Dim fiyat As Decimal = 0
                    Dim dahilFiyat As Decimal = 0
                    ' Each line gets a fresh number that serves as both SATIR and BAGLI_SATIR. The
                    ' serial-number row and the bundled lines below point back to it.
                    Dim satirSira As Long = serverData.GetSatirNo
                    Dim carpan As Decimal = Sabitler.CDec_(row("FIYAT_CARPANI"))
                    ' A zero multiplier is taken as 1. This keeps miktar nonzero whenever MIKTAR
                    ' is nonzero, so the unit-price divisions below never divide by zero.
                    If carpan = 0 Then
                        carpan = 1
                    End If
                    ' miktar keeps the sign of MIKTAR. Math.Abs below keeps the unit price
                    ' positive, so a negative quantity makes TUTAR, the VAT base and the VAT
                    ' negative and turns the stock movement into an incoming one.
                    Dim miktar As Decimal = Sabitler.CDec_(row("MIKTAR")) * carpan
                    Dim isk As Decimal
                    ' PROMASYON is added to ISKONTO_TUTAR, so a promotion takes the same branch
                    ' and the same derived rate as an ordinary line discount.
                    Dim satirIskonto As Decimal = Sabitler.CDec_(row("ISKONTO_TUTAR")) + Sabitler.CDec_(row("PROMASYON"))
                    Dim kdv As Decimal = Sabitler.CDec_(row("KDV_PAREKENDE"))
                    ' The text in ISKONTO is turned into a percent by IndirimYuzdesi. When the
                    ' line has a discount amount and a positive TUTAR, the branch below replaces
                    ' this rate with one derived from the amounts.
                    Dim iskontoOrani As Decimal = Sabitler.CDec_(Utility.Util.IndirimYuzdesi(row("ISKONTO").ToString))
                    Dim rowLokasyon As Long = Sabitler.Clng_(row("LOKASYON"))

                    ' When MIKTAR is zero no price is derived. The line is still written, with
                    ' zero price, amount and VAT.
                    If Sabitler.CDec_(row("MIKTAR")) <> 0 Then
                        Dim ivmi As Boolean = Sabitler.CBool_(row("KDV_DAHILMI"), False)
                        ' Without a line discount, the unit price is the line amount over the
                        ' absolute quantity. Take TUTAR 118, quantity 2 and VAT 18. With
                        ' VAT-included prices, dahilFiyat is 59 and the net fiyat is 59 / 118 *
                        ' 100 = 50. With VAT-excluded prices, fiyat is 59 and dahilFiyat is 69.62.
                        If satirIskonto = 0 Then
                            isk = geciciTutar / Math.Abs(miktar)
                            isk = Math.Abs(isk)
                            ' A zero TUTAR gives isk 0, so both prices stay 0 and the line is
                            ' written with no value.
                            If isk > 0 Then
                                If ivmi Then
                                    fiyat = isk / (100 + kdv) * 100
                                    dahilFiyat = isk
                                Else
                                    fiyat = isk
                                    dahilFiyat = fiyat / 100 * (100 + kdv)
                                End If
                            End If
                        ElseIf geciciTutar > 0 Then
                            ' With a line discount, the price is rebuilt from the amount before
                            ' discount. With VAT-excluded prices, TUTAR 90, discount 10 and
                            ' quantity 2 give isk (90 + 10) / 2 = 50. The rate is 100 - 90 * 100 /
                            ' 100 = 10, so the line discount rebuilt below is again 50 / 100 * 10
                            ' * 2 = 10.
                            isk = (geciciTutar + satirIskonto) / Math.Abs(miktar)
                            iskontoOrani = 100 - (geciciTutar * 100 / (geciciTutar + satirIskonto))
                            isk = Math.Abs(isk)
                            If ivmi Then
                                fiyat = isk / (100 + kdv) * 100
                                dahilFiyat = isk
                            Else
                                fiyat = isk
                                dahilFiyat = fiyat / 100 * (100 + kdv)
                            End If
                        Else
                            ' Only TUTAR 0 reaches this branch here, because negative lines were
                            ' filtered out earlier. A fully discounted line therefore ends with
                            ' price and rate 0 and adds nothing to any total.
                            fiyat = 0
                            dahilFiyat = 0
                            iskontoOrani = 0
                        End If
                    End If

                    ' All per-line amounts are net of VAT. Take fiyat 50, quantity 2, line rate
                    ' 10, receipt rate 5 and VAT 18. The line discount is 10, the VAT base is (100
                    ' - 10) * 95 / 100 = 85.5, the VAT is 15.39 and the line's share of the
                    ' receipt discount is 4.5.
                    Dim satirIskontoTutar As Decimal = fiyat / 100 * iskontoOrani * miktar
                    Dim kdvMatrahi As Decimal = fiyat * miktar - satirIskontoTutar
                    kdvMatrahi = kdvMatrahi / 100 * (100 - fisIskontoOrani)
                    Dim kdvTutari As Decimal = kdvMatrahi / 100 * kdv
                    ' This sums the line gross before any discount and becomes SATIR_TOPLAM.
                    iskontoHesaplanacakToplam += (fiyat * miktar)
                    kdvHesaplanacakToplam += kdvTutari
                    ' In this method toplam sums line discounts, not line amounts, and is written
                    ' as SATIR_ISKONTO_TOPLAM. KaydetGiderPusulasi and SaveFisToplamlar use the
                    ' same name for the line gross.
                    toplam = toplam + satirIskontoTutar
                    Dim ffIskontotutar As Decimal = ((fiyat * miktar) - satirIskontoTutar) / 100 * fisIskontoOrani
                    ' IndirimYuzdesi receives the text "line rate+receipt rate" and returns the
                    ' combined percent. The loop after the FIS row rebuilds ISKONTO_HESAP once
                    ' more for priced rows whenever the receipt rate is positive.
                    Dim toplamfisiskontoOrani As Decimal = Sabitler.CDec_(Utility.Util.IndirimYuzdesi(CStr(iskontoOrani) & "+" & CStr(fisIskontoOrani)))
                    ' Like most rows built here, the line carries ID 0, the text FOREGEN_KEY in
                    ' FIS, TABLO naming its target table and IS "S". TUTAR and DAHIL_TUTAR are
                    ' unit price times the signed quantity.
                    Dim h As Hashtable = New Hashtable From {
                    {"ID", 0},
                    {"FIS", "FOREGEN_KEY"},
                    {"LOKASYON", If(rowLokasyon > 0, rowLokasyon, lokasyon)},
                    {"STOK", row("STOK")},
                    {"KOD", row("KOD")},
                    {"STOK_CINSI", row("STOK_CINSI")},
                    {"STOK_BIRIM", row("STOK_BIRIM")},
                    {"ACIKLAMA", row("ACIKLAMA").ToString.ExTrimTwoSpace},
                    {"DOVIZ_AD", Sabitler.DovizAdId},
                    {"CARPAN", row("CARPAN")},
                    {"MIKTAR_FIS", miktar},
                    {"MIKTAR_BEDELSIZ", 0},
                    {"ANLASMA_FIYAT", 0},
                    {"FIYAT", fiyat},
                    {"HESAPLANAN_FIYAT", fiyat},
                    {"DAHIL_FIYAT", dahilFiyat},
                    {"TUTAR", fiyat * miktar},
                    {"DAHIL_TUTAR", dahilFiyat * miktar},
                    {"ISKONTO", iskontoOrani},
                    {"ISKONTO_HESAP", toplamfisiskontoOrani},
                    {"OTV_ORAN", ""},
                    {"OTV_TUTAR", ""},
                    {"KDV_TOPTAN", row("KDV_PAREKENDE")},
                    {"TEVKIF", ""},
                    {"KUR", 1},
                    {"PUAN", row("PUAN")},
                    {"FIYAT_FARKI", ""},
                    {"SERINO_ZORUNLU", row("SERINO_ZORUNLU")},
                    {"FK_PERSONEL", row("GARSON")},
                    {"SATIR", satirSira},
                    {"BAGLI_SATIR", satirSira},
                    {"KAB", row("KAB")},
                    {"MASA", row("MASA")},
                    {"YEREL_KARSI_FIYAT", Sabitler.CDec_(row("SON_ALIS_FIYAT")) * Sabitler.CDec_(row("CARPAN"), 1)},
                    {"BELGE_TARIHINDEKI_SON_ALIS_FIYATI", Sabitler.CDec_(row("SON_ALIS_FIYAT")) * Sabitler.CDec_(row("CARPAN"), 1)},
                    {"HK_MIKTAR_FIS", ""},
                    {"FATRALANDIRILMIS_IRSALIYEMI", 0},
                    {"URETILENMI", 0},
                    {"TOPLAM_SATIR_ISKONTOSU", satirIskontoTutar},
                    {"TOPLAM_FIS_ISKONTOSU", ffIskontotutar},
                    {"TOPLAM_OTV", 0},
                    {"TOPLAM_KDV_MATRAHI", kdvMatrahi},
                    {"TOPLAM_KDV", kdvTutari},
                    {"TOPLAM_TEVKIF", 0},
                    {"FIS_DETAY_SATIR_TURU", row("ISLEM_DURUMU")},
                    {"FIS_TARIHI", posGecici.Rows(0)("KAPANIS_TARIHI")},
                    {"FIS_TURU", fisTipi},
                    {"TABLO", "FIS_DETAY"},
                    {"IS", "S"}
                        }
                    ' This call comes before the barcode, quantity and list-price keys are added.
                    ' Hashtable.Add throws on a duplicate key, so each key may be added only once
                    ' per line.
                    MuafiyetKoduEkle(row, h, muafiyetKoduGerekliMi)
                    ' When an inner barcode exists it is written as BARKOD, and the row's own
                    ' barcode moves to KOLI_BARKODU.
                    If Not String.IsNullOrWhiteSpace(row("IC_BARKOD").ToString) Then
                        h.Add("BARKOD", row("IC_BARKOD"))
                        h.Add("KOLI_BARKODU", row("BARKOD"))
                    Else
                        h.Add("BARKOD", row("BARKOD"))
                    End If
                    ' A negative quantity is stock coming in, and any other quantity is stock
                    ' going out. Both are scaled by CARPAN: quantity -2 with CARPAN 6 gives
                    ' MIKTAR_GIRIS 12 and MIKTAR_CIKIS 0.
                    If miktar < 0 Then
                        h.Add("MIKTAR_GIRIS", Math.Abs(miktar) * Sabitler.CDec_(row("CARPAN")))
                        h.Add("MIKTAR_CIKIS", 0)
                    Else
                        h.Add("MIKTAR_GIRIS", 0)
                        h.Add("MIKTAR_CIKIS", miktar * Sabitler.CDec_(row("CARPAN")))
                    End If
                    Dim ikramOncesiFiyat As Decimal
                    ' The list price is stored net of VAT and is always treated as VAT-included,
                    ' whatever KDV_DAHILMI says: a stored 118 at VAT 18 becomes 100.
                    ' IKRAM_ONCESI_FIYAT is used instead of LISTE_FIYATI when it is numeric and
                    ' positive.
                    If IsNumeric(row("IKRAM_ONCESI_FIYAT")) AndAlso Sabitler.CDec_(row("IKRAM_ONCESI_FIYAT")) > 0 Then
                        ikramOncesiFiyat = Sabitler.CDec_(row("IKRAM_ONCESI_FIYAT")) / (100 + kdv) * 100
                        h.Add("LISTE_FIYATI", ikramOncesiFiyat)
                    Else
                        h.Add("LISTE_FIYATI", Sabitler.CDec_(row("LISTE_FIYATI")) / (100 + kdv) * 100)
                    End If
                    ' The line is added before its serial-number row and its bundled lines. Each
                    ' line is therefore followed in the list by the rows that refer to its SATIR
                    ' number.
                    valueArray.Add(h)
                    ' A serial-number row is added only for stock that requires one and only when
                    ' the line carries a serial. The warranty period is read from the server's
                    ' SERI_NO table, with single quotes doubled in the literal.
                    If Sabitler.CBool_(row("SERINO_ZORUNLU"), False) Then
                        If Not String.IsNullOrWhiteSpace(row("SERI_NO").ToString) Then
                            Dim guranti_suresi As Integer = serverData.GetInt("SELECT GARANTI_SURESI FROM SERI_NO WHERE SERI_NO='" + row("SERI_NO").ToString.Trim.Replace("'", "''") + "' AND STOK=" + row("STOK").ToString)
                            ' FIS_DETAY is sent as 0. The serial row is tied to its line only
                            ' through SATIR, which holds the same number as the line's SATIR.
                            Dim anaHashtable = New Hashtable From {
                                {"ID", 0},
                                {"STOK", row("STOK")},
                                {"FIS", "FOREGEN_KEY"},
                                {"FIS_DETAY", 0},
                                {"SERI_NO", row("SERI_NO")},
                                {"GARANTI_SURESI", guranti_suresi},
                                {"SATIR", satirSira},
                                {"SAYIM_MI", 0},
                                {"PASIF_YAPAN_FIS", 0},
                                {"TABLO", "SERI_NO"},
                                {"IS", "S"}
                            }
                            valueArray.Add(anaHashtable)
                        End If
                    End If

                    ' The bundled-items procedure is keyed by the detail row's ID, its stock and
                    ' the original MIKTAR, not the quantity multiplied by FIYAT_CARPANI.
                    Dim geciciDetayTable As New Hashtable From {
                        {"POS_GECICI_DETAY", row("ID")},
                        {"STOK", row("STOK")},
                        {"MIKTAR", row("MIKTAR")}
                    }

                    ' Items sold together with the line become extra zero-price lines. They have
                    ' an empty SATIR, BAGLI_SATIR set to the parent line, FIS_DETAY_SATIR_TURU 4,
                    ' and the receipt's location rather than the line's.
                    Using result As ResultDataTable = localData.GetDataTable("POS_GECICI_DETAY_BIRLIKTE_SATILANLAR_AKTAR", geciciDetayTable)
                        If result.NotNothing Then
                            For Each rowB As DataRow In result.Value.Rows
                                Dim hb = New Hashtable From {
                                    {"ID", 0},
                                    {"FIS", "FOREGEN_KEY"},
                                    {"LOKASYON", lokasyon},
                                    {"STOK", rowB("STOK")},
                                    {"KOD", rowB("KOD")},
                                    {"STOK_CINSI", rowB("STOK_CINSI")},
                                    {"STOK_BIRIM", rowB("STOK_BIRIM")},
                                    {"ACIKLAMA", rowB("ACIKLAMA").ToString.ExTrimTwoSpace}
                                }
                                If Not String.IsNullOrWhiteSpace(rowB("IC_BARKOD").ToString) Then
                                    hb.Add("BARKOD", rowB("IC_BARKOD"))
                                    hb.Add("KOLI_BARKODU", rowB("BARKOD"))
                                Else
                                    hb.Add("BARKOD", rowB("BARKOD"))
                                End If
                                hb.Add("DOVIZ_AD", Sabitler.DovizAdId)
                                hb.Add("CARPAN", rowB("CARPAN"))
                                hb.Add("MIKTAR_FIS", rowB("MIKTAR"))
                                hb.Add("MIKTAR_BEDELSIZ", 0)
                                hb.Add("MIKTAR_GIRIS", 0)
                                ' Bundled quantities are written as outgoing stock. MIKTAR 2 with
                                ' CARPAN 3 gives MIKTAR_CIKIS 6, and a negative MIKTAR gives a
                                ' negative MIKTAR_CIKIS rather than an incoming amount.
                                hb.Add("MIKTAR_CIKIS", Sabitler.CDec_(rowB("MIKTAR")) * Sabitler.CDec_(rowB("CARPAN")))
                                hb.Add("ANLASMA_FIYAT", 0)
                                hb.Add("FIYAT", 0)
                                hb.Add("DAHIL_FIYAT", 0)
                                hb.Add("TUTAR", 0)
                                hb.Add("DAHIL_TUTAR", 0)
                                hb.Add("ISKONTO", "")
                                hb.Add("ISKONTO_HESAP", 0)
                                hb.Add("OTV_ORAN", "")
                                hb.Add("OTV_TUTAR", "")
                                hb.Add("KDV_TOPTAN", Sabitler.CDec_(rowB("KDV_PAREKENDE")))
                                hb.Add("TEVKIF", "")
                                hb.Add("KUR", 1)
                                hb.Add("PUAN", 0)
                                hb.Add("FIYAT_FARKI", "")
                                hb.Add("SERINO_ZORUNLU", "")
                                ' The staff member and the table come from the parent line, not
                                ' from the bundled row.
                                hb.Add("FK_PERSONEL", row("GARSON"))
                                hb.Add("SATIR", "")
                                hb.Add("BAGLI_SATIR", satirSira)
                                hb.Add("MASA", row("MASA"))
                                hb.Add("YEREL_KARSI_FIYAT", Sabitler.CDec_(rowB("SON_ALIS_FIYAT")) * Sabitler.CDec_(rowB("CARPAN"), 1))
                                hb.Add("BELGE_TARIHINDEKI_SON_ALIS_FIYATI", Sabitler.CDec_(rowB("SON_ALIS_FIYAT")) * Sabitler.CDec_(rowB("CARPAN"), 1))
                                hb.Add("HK_MIKTAR_FIS", "")
                                hb.Add("FATRALANDIRILMIS_IRSALIYEMI", 0)
                                hb.Add("URETILENMI", 0)
                                hb.Add("TOPLAM_SATIR_ISKONTOSU", 0)
                                hb.Add("TOPLAM_FIS_ISKONTOSU", 0)
                                hb.Add("TOPLAM_OTV", 0)
                                hb.Add("TOPLAM_KDV_MATRAHI", 0)
                                hb.Add("TOPLAM_KDV", 0)
                                hb.Add("TOPLAM_TEVKIF", 0)
                                hb.Add("FIS_DETAY_SATIR_TURU", 4)
                                hb.Add("HESAPLANAN_FIYAT", 0)
                                hb.Add("LISTE_FIYATI", 0)
                                hb.Add("FIS_TARIHI", posGecici.Rows(0)("KAPANIS_TARIHI"))
                                hb.Add("FIS_TURU", fisTipi)
                                hb.Add("TABLO", "FIS_DETAY")
                                hb.Add("IS", "S")
                                valueArray.Add(hb)
                            Next
                        End If
                    End Using
                End If
            Next

            ' Totals are rounded first, and the receipt discount amount is then rebuilt from the
            ' rounded figures. FIS_ISKONTO_TOPLAM therefore equals (SATIR_TOPLAM -
            ' SATIR_ISKONTO_TOPLAM) times the rate: (200 - 20) * 10 / 100 = 18.
            iskontoHesaplanacakToplam = Aritmetik.GetInstance.Yuvarla(iskontoHesaplanacakToplam)
            toplam = Aritmetik.GetInstance.Yuvarla(toplam)
            cariIndirimToplami = (((iskontoHesaplanacakToplam - toplam) / 100) * fisIskontoOrani)
            cariIndirimToplami = Aritmetik.GetInstance.Yuvarla(cariIndirimToplami)
            kdvHesaplanacakToplam = Aritmetik.GetInstance.Yuvarla(kdvHesaplanacakToplam)
            ' The grand total is lines minus line discount minus receipt discount plus VAT.
            Dim genelToplam As Decimal = (iskontoHesaplanacakToplam - toplam - cariIndirimToplami + kdvHesaplanacakToplam)
            Dim yuvarlamaHesaplama As Decimal
            ' For types 11 and 35 the grand total is forced to the stored receipt amount, and the
            ' gap goes into YUVARLAMA. A computed 100.02 against TUTAR 100.00 gives YUVARLAMA 0.02
            ' and GENELTOPLAM 100.00. Type 36 keeps the computed total and YUVARLAMA 0.
            If toplamTutar <> genelToplam AndAlso {11, 35}.In(fisTipi) Then
                yuvarlamaHesaplama = genelToplam - toplamTutar
                genelToplam -= yuvarlamaHesaplama
            End If
            cariIndirimToplami = Aritmetik.GetInstance.Yuvarla(cariIndirimToplami)
            ' FIS_BASIM_TIPI carries the stored FIS_TIPI unmapped, next to the mapped FIS_TURU.
            ' GONDERIM_ADRESI repeats CARI_ADRES, and CARI_DOVIZ_AD is fixed at 1 while DOVIZ_AD
            ' comes from Sabitler.DovizAdId.
            Dim fis As Hashtable = New Hashtable From {
                {"ID", 0},
                {"FIS_TURU", fisTipi},
                {"LOKASYON", lokasyon},
                {"CARI", posGecici.Rows(0)("CARI")},
                {"CARI_ADRES", posGecici.Rows(0)("CARI_ADRES")},
                {"GONDERIM_ADRESI", posGecici.Rows(0)("CARI_ADRES")},
                {"PROJE", Sabitler.VarsayilanProje},
                {"BELGENO", belgeNo},
                {"FIS_TARIHI", posGecici.Rows(0)("KAPANIS_TARIHI")},
                {"ISLEM_TARIHI", posGecici.Rows(0)("KAPANIS_TARIHI")},
                {"DOVIZ_AD", Sabitler.DovizAdId},
                {"DOVIZ_KUR", 1},
                {"CARI_DOVIZ_KUR", 1},
                {"DOVIZ_KUR_SECIMI", Sabitler.DovizKurSecimiId},
                {"CARI_PERSONEL", posGecici.Rows(0)("PERSONEL")},
                {"SATIR_TOPLAM", iskontoHesaplanacakToplam},
                {"SATIR_ISKONTO_TOPLAM", toplam},
                {"FIS_ISKONTO_ORAN", fisIskontoOrani},
                {"FIS_ISKONTO_TOPLAM", cariIndirimToplami},
                {"YUVARLAMA", yuvarlamaHesaplama},
                {"KDV_TOPLAM", kdvHesaplanacakToplam},
                {"OTV_TOPLAM", 0},
                {"TEFKIFAT_TOPLAM", 0},
                {"GENELTOPLAM", genelToplam},
                {"DURUM", 1},
                {"VADE_SECENEKLERI", posGecici.Rows(0)("VADE_SECENEKLERI")},
                {"ACIKLAMA", posGecici.Rows(0)("NOTU")},
                {"YAZAR_KASA_NO", posGecici.Rows(0)("PC_ID")},
                {"YAZAR_KASA_FIS_NO", posGeciciId},
                {"FIS_CARIYI_ETKILERMI", 1},
                {"FIS_BASIM_TIPI", posGecici.Rows(0)("FIS_TIPI")},
                {"CARI_DOVIZ_AD", 1},
                {"E_FATURA_GIDIS_KODU_GECICI", posGecici.Rows(0)("E_FATURA_GIDIS_KODU_GECICI")},
                {"E_FATURA_BELGE_NO_GEICICI", posGecici.Rows(0)("E_FATURA_BELGE_NO_GEICICI")},
                {"VERGI_MUAFIYET_KODU", muafiyetKoduGerekliMi},
                {"TABLO", "FIS"}, {"IS", "S"}
            }

            ' VADE and VADE_SECENEKLERI from the header are passed to VadeBilgisiniVer together
            ' with the closing date. The resulting date is also the due date of the customer debit
            ' row in the finance list.
            Dim vadeTarihi = VadeBilgisiniVer(Sabitler.Clng_(posGecici.Rows(0)("VADE")), Sabitler.Clng_(posGecici.Rows(0)("VADE_SECENEKLERI")), Sabitler.CDate_(posGecici.Rows(0)("KAPANIS_TARIHI")))

            ' VADE is added after the initializer, so it must not also appear in the initializer
            ' list, or Add would throw on the duplicate key.
            fis.Add("VADE", vadeTarihi)

            ' The FIS header is first in the list passed to FisLocalToServer. It is followed by
            ' the detail, serial and bundled rows in the order they were built, then by the
            ' FIS_POS, e-invoice, authorisation and gift-voucher rows.
            Dim valueArray2 As New ArrayList From {
                fis
            }

            ' With a receipt discount, ISKONTO_HESAP on each row with a positive FIYAT is rebuilt
            ' from its line rate plus the receipt rate. Zero-price rows, such as bundled items,
            ' keep their earlier value. The hashtables are changed in place, so valueArray holds
            ' the same change.
            For i2 As Integer = 0 To valueArray.Count - 1
                If fisIskontoOrani > 0 Then
                    ' Only hashtables were added to valueArray, so TryCast always yields a
                    ' Hashtable here.
                    Dim h As Hashtable = TryCast(valueArray(i2), Hashtable)
                    If Sabitler.CDec_(h("FIYAT")) > 0 Then
                        h("ISKONTO_HESAP") = Utility.Util.IndirimYuzdesi(h("ISKONTO").ToString & "+" & fisIskontoOrani.ToString)
                    End If
                    valueArray2.Add(h)
                Else
                    valueArray2.Add(valueArray(i2))
                End If
            Next

            ' These three helpers append after the lines, in this order: the FIS_POS row, the
            ' FIS_EK_EFATURA row, then the authorisation and bill rows. The last helper also
            ' writes to the local database before it reads.
            FisPosBilgileri(posGecici, valueArray2)
            FisEkEfaturaBilgileri(posGecici, valueArray2)
            FisPosYetkiVeAdisyonYazdirmaBilgileri(localData, valueArray2, posGeciciId)

            ' bb gathers what the finance builders need. FisFinansBilgileri adds to
            ' bb.TahsilatlarToplami while it runs, and Taksitler reads that sum afterwards.
            Dim bb = New BelgeBilgileri With {.VadeTarihi = vadeTarihi}

            ' Only a positive CARI is copied. Otherwise bb.Cari keeps the BelgeBilgileri default,
            ' which FinansKapat and TaksitBilgileriniEkle compare with Sabitler.VarsayilanCari.
            If Sabitler.Clng_(posGecici.Rows(0)("CARI")) > 0 Then
                bb.Cari = Sabitler.Clng_(posGecici.Rows(0)("CARI"))
            End If

            ' The finance amount is the grand total after the rounding adjustment, rounded once
            ' more with Yuvarla15.
            bb.Tutar = Sabitler.Yuvarla15(genelToplam)
            ' PosGecici is the key the payment, refund and loyalty queries use to find the local
            ' rows of this receipt.
            bb.PosGecici = posGeciciId
            bb.Tarih = Sabitler.CDate_(posGecici.Rows(0)("KAPANIS_TARIHI"))
            bb.Aciklama = posGecici.Rows(0)("NOTU").ToString
            bb.FisTipi = fisTipi
            bb.BelgeNo = belgeNo

            ' The finance rows are built first, and PuanBilgileri then appends the loyalty rows to
            ' the same list. When the finance rows come back as Nothing, the block below is
            ' skipped: the receipt is neither sent nor marked.
            Dim valueArray3 = FisFinansBilgileri(bb)
            ' PuanBilgileri appends to the same list object FisFinansBilgileri returned. The
            ' loyalty rows therefore travel with the finance rows, not with the document rows.
            PuanBilgileri(valueArray3, bb)
            If Not IsNothing(valueArray3) Then
                ' The link row is first written with ISLEDI 0. If even this local write fails, the
                ' receipt is not sent. In sync mode the row is rewritten with ISLEDI 1 and the
                ' server id after a successful save.
                Dim tav As Hashtable = New Hashtable From {
                    {"ID", posGeciciId},
                    {"ISLEDI", 0},
                    {"FIS", 0},
                    {"BELGE_NO", belgeNo}
                }
                If Not localData.SaveRow("POS_ANADATAYA_ISLEDI", tav) Then
                    Exit Sub
                End If
                ' Without sync, the local marks are queued through AddLastRunSql and name
                ' FOREGEN_KEY instead of an id. With sync, they are written locally after the
                ' save, using KayitDurumu.Id.
                If Not Sabitler.HasEszamanlama Then
                    serverData.AddLastRunSql("UPDATE POS_GECICI SET FIS=FOREGEN_KEY, ANA_DATAYA_ISLENDI = 1  WHERE ID=" + posGeciciId.ToString) 'İşlendikten hemen sonra
                    ' BELGE_NUMARASI is filled only when it is blank, so a number already on the
                    ' receipt is kept. Single quotes in belgeNo are doubled.
                    serverData.AddLastRunSql("UPDATE POS_GECICI SET BELGE_NUMARASI='" + Replace(belgeNo, "'", "''") + "' WHERE ID=" + posGeciciId.ToString + " AND  RTRIM(LTRIM(ISNULL(BELGE_NUMARASI,'')))=''")
                    ' The local loyalty rows of this receipt are tied to the new document through
                    ' the same FOREGEN_KEY text that the other queued statements use.
                    serverData.AddLastRunSql("UPDATE PUAN_GECICI SET FIS =FOREGEN_KEY   WHERE POS_GECICI=" + posGeciciId.ToString)
                    ' The e-receipt send row is queued only when EFis is on and the type is
                    ' neither 36 nor 11.
                    If FactoryFatura.GetInstance.Gonderici.EFis AndAlso Not {36, 11}.In(fisTipi) Then
                        serverData.AddLastRunSql("INSERT INTO POS_GECICI_EGONDER(STATUS,POS_GECICI,MESSAGE) VALUES (0," & posGeciciId & ",'Ana datay işlendi')")
                    End If
                End If

                ' MERKEZ_ID on the header names another POS_GECICI row. A value of 0 skips the
                ' update below.
                Dim bagliFisId As Long = Sabitler.Clng_(posGecici.Rows(0)("MERKEZ_ID"))
                ' A linked record from MERKEZ_ID is closed with POS_PAKET_DURUMU 5. Unlike the
                ' queued statements, this SaveRow runs at once, before the save below.
                If bagliFisId <> 0 Then
                    serverData.SaveRow("UPDATE POS_GECICI SET KAPANDI=1 , ANA_DATAYA_ISLENDI=1 , POS_PAKET_DURUMU=5 WHERE ID=" & bagliFisId.ToString, True)
                End If

                ' A gift voucher row is created only when there is both a voucher number and a
                ' positive amount. Its expiry counts HediyeCekiGecerlilikSuresi days from the
                ' current clock, not from the closing date.
                If Not String.IsNullOrWhiteSpace(posGecici.Rows(0)("HEDIYE_CEK_NO").ToString) AndAlso Sabitler.CDec_(posGecici.Rows(0)("HEDIYE_CEK_TUTARI")) > 0 Then
                    ' The voucher row goes into valueArray2, so it is sent with the document rows.
                    ' Its URETILEN_FIS holds FOREGEN_KEY like the FIS key on the other rows.
                    Dim v As Hashtable = New Hashtable From {
                        {"ID", 0},
                        {"ACIKLAMA", posGecici.Rows(0)("HEDIYE_CEK_NO").ToString},
                        {"TUTAR", posGecici.Rows(0)("HEDIYE_CEK_TUTARI")},
                        {"YUZDE", 0},
                        {"URETILEN_FIS", "FOREGEN_KEY"},
                        {"SON_KULLANMA_TARIHI", DateAdd(DateInterval.Day, Sabitler.HediyeCekiGecerlilikSuresi, Date.Now)},
                        {"IS", "S"},
                        {"TABLO", "POS_HEDIYE_CEKI"}
                    }
                    valueArray2.Add(v)
                End If

                ' FinansKapat only adds a statement to the queue, and only when the customer is
                ' not the default one. The detail update procedure is queued right after it.
                FinansKapat(serverData, bb)

                ' The detail update procedure is queued for every sale that reaches this point,
                ' whatever its type. It receives FOREGEN_KEY as @FIS.
                serverData.AddLastRunSql("EXEC FIS_DETAY_BELGE_DETAY_SATIR_ID_UPDATE_POS @FIS =FOREGEN_KEY")

                ' The document rows and the finance rows go to FisLocalToServer as two separate
                ' lists. KayitDurumu, read afterwards, reports whether an error occurred and holds
                ' the new document id.
                serverData.FisLocalToServer(valueArray2, valueArray3)
                If Sabitler.HasEszamanlama AndAlso Not serverData.KayitDurumu.Hatavarmi Then
                    tav("ISLEDI") = 1
                    tav("FIS") = serverData.KayitDurumu.Id
                    ' If the link row cannot be updated, the same marks are written directly to
                    ' POS_GECICI and PUAN_GECICI.
                    If Not localData.SaveRow("POS_ANADATAYA_ISLEDI", tav) Then
                        localData.SaveRow("UPDATE POS_GECICI SET FIS=" + serverData.KayitDurumu.Id.ToString + ", ANA_DATAYA_ISLENDI = 1  WHERE ID=" + posGeciciId.ToString, True)
                        localData.SaveRow("UPDATE POS_GECICI SET BELGE_NUMARASI='" + Replace(belgeNo, "'", "''") + "' WHERE ID=" + posGeciciId.ToString + " AND  RTRIM(LTRIM(ISNULL(BELGE_NUMARASI,'')))=''", True)
                        localData.SaveRow("UPDATE PUAN_GECICI SET FIS =" + serverData.KayitDurumu.Id.ToString + "   WHERE POS_GECICI=" + posGeciciId.ToString, True)
                    End If
                    ' In sync mode the e-send row is written locally after the save instead of
                    ' being queued, under the same EFis and type rule as the queued version.
                    If FactoryFatura.GetInstance.Gonderici.EFis AndAlso Not {36, 11}.In(fisTipi) Then
                        localData.SaveRow("INSERT INTO POS_GECICI_EGONDER(STATUS,POS_GECICI,MESSAGE) VALUES (0," & posGeciciId & ",'Ana datay işlendi')", True)
                    End If
                End If

                ' The send runs whenever the save reports no error, in both sync and non-sync
                ' mode. It follows the same EFis and type rule as the queued row.
                If Not serverData.KayitDurumu.Hatavarmi AndAlso Not {36, 11}.In(fisTipi) AndAlso FactoryFatura.GetInstance.Gonderici.EFis Then
                    ' The send carries the local receipt id, the server document id from
                    ' KayitDurumu and the receipt's E_FATURA_GIDIS_KODU_GECICI as Uid.
                    Dim eGonder As New SendInfoDto With {
                        .PosGecici = posGeciciId,
                        .Fis = serverData.KayitDurumu.Id,
                        .Uid = posGecici.Rows(0)("E_FATURA_GIDIS_KODU_GECICI").ToString
                    }
                    EFisManage.GetInstance.Send(eGonder)
                End If
            End If

        Catch ex As Exception
            ' An exception after the first write of the link row leaves that row at ISLEDI 0. The
            ' Finally block below still disposes both layers.
            Sabitler.GetLog(GetType(FisiKapat).ToString()).WriteError(ex)
        Finally
            localData.Dispose()
            serverData.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Maps ENT_TYPE to a platform name. Value 0, any unlisted value and any error all give "Pos".
    ''' </summary>
    Private Function Platform(posGecici As DataTable) As String
        '0=POS , 1=YEMEK SEPETI , 2= GETIR ,3= TRENDYOL ,4=BURDANBI ,5=NORSATIA PAKET, 6= YEMEK SEPETI ESKI
        Try
            If Not IsNothing(posGecici) AndAlso Not IsNothing(posGecici.Rows(0)) Then
                ' ENT_TYPE is read from the first header row through Sabitler.Conv. An empty table
                ' throws on Rows(0) inside the Try, and that also ends in "Pos".
                Select Case Sabitler.Conv.CInt_(posGecici.Rows(0)("ENT_TYPE"))
                    Case 1
                        Return "Yemek Sepeti"
                    Case 2
                        Return "Getir"
                    Case 3
                        Return "Trendyol"
                    Case 4
                        Return "Burdanbi"
                    Case 5
                        Return "Norsatia Paket"
                    Case 6
                        Return "Yemek sepeti (Eski)"
                End Select
            End If
        Catch ex As Exception
            ' This method logs under its own fixed text, not under the type-name key the other
            ' methods use.
            Sabitler.GetLog("FisiKapat / Platform").WriteError(ex)
        End Try

        Return "Pos"
    End Function

    ''' <summary>
    ''' The finance close procedure is queued only for a customer other than the default one.
    ''' </summary>
    Private Sub FinansKapat(serverData As ServerDataLayer, belgeBilgiler As BelgeBilgileri)
        If belgeBilgiler.Cari <> Sabitler.VarsayilanCari Then
            ' FINANS_ISLEM_KAPAT_FIS receives the text FOREGEN_KEY as its @ID, the same text the
            ' other queued statements use for the new document.
            serverData.AddLastRunSql("EXEC FINANS_ISLEM_KAPAT_FIS @ID = FOREGEN_KEY")
        End If
    End Sub

    ''' <summary>
    ''' Copies a cancelled receipt and its lines to FIS_POS_IPTAL and FIS_POS_IPTAL_DETAY. No
    ''' document or finance rows are made.
    ''' </summary>
    Public Sub KaydetIptal(id As Long)
        If Sabitler.HasEszamanlama Then
            ' The check runs the procedure whose name KaydetFis removes from Utility.Cache after a
            ' customer sync.
            Dim setCheck = Sabitler.DblLocal.HasResult("EXEC POS_BELGESI_KAPATILMAMIS_SATIR_IPTAL @ID =" + id.ToString, True, 5, "LOCAL")
            ' In sync mode the cancellation is skipped when the check fails, when it returns any
            ' row, or when the customer sync fails.
            If setCheck.IsError OrElse setCheck.Value OrElse Not New CariToServer(id, True).Start Then
                Exit Sub
            End If
        End If
        Dim localData As LocalDataLayer = New LocalDataLayer
        Dim serverData As ServerDataLayer = New ServerDataLayer
        Try
            Dim posGecici As DataTable
            ' POS_IPTAL_KAPAT_POS_GECICI returns the cancellation header. Its POS_GECICI column is
            ' copied to the server row and later selects the authorisation rows.
            Using result As ResultDataTable = localData.GetDataTable("EXEC POS_IPTAL_KAPAT_POS_GECICI @ID=" & id.ToString)
                If Not result.NotNothing Then
                    Return
                End If
                posGecici = result.Value
            End Using
            Dim geciciDetay As DataTable
            ' The detail rows come from a direct SELECT on POS_GECICI_DETAY_IPTAL by the
            ' cancellation id. Only the listed columns reach the copy below.
            Using result As ResultDataTable = localData.GetDataTable("SELECT STOK,BARKOD,KDV_PAREKENDE,DOVIZ_AD,FIYAT,DEPARTMAN,MIKTAR,YAZILDI,ISLEM_DURUMU,GARSON,SAAT,FIYAT_CARPANI,KAB,MASA FROM POS_GECICI_DETAY_IPTAL " & " WHERE POS_GECICI_IPTAL=" & id.ToString)
                If Not result.NotNothing Then
                    Return
                End If
                geciciDetay = result.Value
            End Using
            ' With no header row nothing is sent. A header without detail rows is still sent on
            ' its own.
            If Not IsNothing(posGecici) AndAlso posGecici.Rows.Count > 0 Then
                Dim valueArray As ArrayList = New ArrayList()
                ' The header is copied column for column, with no amounts recomputed. TUTAR and
                ' ODENEN_TUTAR go to the server as stored locally.
                Dim fisPosIptal As Hashtable = New Hashtable From {
                    {"ID", 0},
                    {"POS_GECICI", posGecici.Rows(0)("POS_GECICI")},
                    {"LOKASYON", posGecici.Rows(0)("LOKASYON")},
                    {"CARI", posGecici.Rows(0)("CARI")},
                    {"MASA", posGecici.Rows(0)("MASA")},
                    {"PERSONEL", posGecici.Rows(0)("PERSONEL")},
                    {"TARIH", posGecici.Rows(0)("TARIH")},
                    {"ODENEN_TUTAR", posGecici.Rows(0)("ODENEN_TUTAR")},
                    {"TUTAR", posGecici.Rows(0)("TUTAR")},
                    {"PC_ID", posGecici.Rows(0)("PC_ID")},
                    {"IPTAL_SEBEBI", posGecici.Rows(0)("IPTAL_SEBEBI")},
                    {"GUN_NO", posGecici.Rows(0)("GUN_NO")},
                    {"Z_NO", posGecici.Rows(0)("Z_NO")},
                    {"SATIR_MI", posGecici.Rows(0)("SATIR_MI")},
                    {"KASA_Z", posGecici.Rows(0)("KASA_Z")},
                    {"KASA_FIS", posGecici.Rows(0)("KASA_FIS")},
                    {"TARIH_IPTAL", posGecici.Rows(0)("TARIH_IPTAL")}
                }

                ' ADISYON_YAZMA_TARIHI is added only when it holds a date; otherwise the key is
                ' absent.
                If IsDate(posGecici.Rows(0)("ADISYON_YAZMA_TARIHI")) Then
                    fisPosIptal.Add("ADISYON_YAZMA_TARIHI", posGecici.Rows(0)("ADISYON_YAZMA_TARIHI"))
                End If

                fisPosIptal.Add("IS", "S")
                fisPosIptal.Add("TABLO", "FIS_POS_IPTAL")
                ' The header is placed first in the list, ahead of its detail rows. Each detail
                ' row carries the text FOREGEN_KEY in FIS_POS_IPTAL.
                valueArray.Add(fisPosIptal)

                If Not IsNothing(geciciDetay) AndAlso geciciDetay.Rows.Count > 0 Then
                    For Each row As DataRow In geciciDetay.Rows
                        Dim geciciDetayTable As Hashtable = New Hashtable From {
                            {"ID", 0},
                            {"FIS_POS_IPTAL", "FOREGEN_KEY"},
                            {"STOK", row("STOK")},
                            {"BARKOD", row("BARKOD")},
                            {"KDV_PAREKENDE", row("KDV_PAREKENDE")},
                            {"DOVIZ_AD", row("DOVIZ_AD")},
                            {"FIYAT", row("FIYAT")},
                            {"DEPARTMAN", row("DEPARTMAN")},
                            {"MIKTAR", row("MIKTAR")},
                            {"YAZILDI", row("YAZILDI")},
                            {"ISLEM_DURUMU", row("ISLEM_DURUMU")},
                            {"GARSON", row("GARSON")},
                            {"SAAT", row("SAAT")},
                            {"FIYAT_CARPANI", row("FIYAT_CARPANI")},
                            {"KAB", row("KAB")},
                            {"MASA", row("MASA")},
                            {"IS", "S"},
                            {"TABLO", "FIS_POS_IPTAL_DETAY"}
                        }
                        valueArray.Add(geciciDetayTable)
                    Next
                End If

                ' Authorisation and bill rows are collected under the original receipt's id from
                ' POS_GECICI, not the cancellation id.
                Dim posGeciciId As Long = Sabitler.Clng_(posGecici.Rows(0)("POS_GECICI"))
                FisPosYetkiVeAdisyonYazdirmaBilgileri(localData, valueArray, posGeciciId)

                ' Without sync the local mark is queued before the save. With sync it is written
                ' only after a save that reports no error.
                If Not Sabitler.HasEszamanlama Then
                    serverData.AddLastRunSql("UPDATE POS_GECICI_IPTAL SET FIS_POS=FOREGEN_KEY, ANA_DATAYA_ISLENDI = 1 WHERE ID=" + id.ToString) 'İşlendikten hemen sonra
                End If
                Dim bagliFisId As Long = Sabitler.Clng_(posGecici.Rows(0)("MERKEZ_ID"))
                ' The linked record is closed with POS_PAKET_DURUMU 6 and queued, where a sale
                ' uses 5 and runs the update at once.
                If bagliFisId <> 0 Then
                    serverData.AddLastRunSql("UPDATE POS_GECICI SET KAPANDI=1 , ANA_DATAYA_ISLENDI=1 , POS_PAKET_DURUMU=6 WHERE ID=" & bagliFisId.ToString)
                End If

                ' IptalFisLocalToServer takes a single list. Cancellations carry no finance,
                ' installment or loyalty rows.
                serverData.IptalFisLocalToServer(valueArray)
                If Sabitler.HasEszamanlama AndAlso Not serverData.KayitDurumu.Hatavarmi Then
                    ' The server id from KayitDurumu is stored in FIS_POS, so the cancellation is
                    ' tied to the server row it created.
                    localData.SaveRow("UPDATE POS_GECICI_IPTAL SET FIS_POS=" & serverData.KayitDurumu.Id.ToString & ", ANA_DATAYA_ISLENDI = 1 WHERE ID=" & id.ToString, True)
                End If
            End If
        Catch ex As Exception
            Sabitler.GetLog(GetType(FisiKapat).ToString()).WriteError(ex)
        Finally
            localData.Dispose()
            serverData.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' A complimentary receipt is always FIS_TURU 11, with prices, discounts, VAT and totals all
    ''' zero; only the quantities move stock.
    ''' </summary>
    Public Sub KaydetIkram(id As Long)
        ' Unlike KaydetFis, no cache entry is removed after the customer sync, and the check runs
        ' before the layers are created.
        If Sabitler.HasEszamanlama AndAlso Not New CariToServer(id).Start Then
            Exit Sub
        End If

        Dim localData As LocalDataLayer = New LocalDataLayer
        Dim serverData As ServerDataLayer = New ServerDataLayer()
        Try
            Dim valueArray As New ArrayList
            Dim posGecici As DataTable
            ' The header comes from POS_IKRAM_KAPAT_POS_GECICI. Only Rows(0) is read afterwards.
            Using result As ResultDataTable = localData.GetDataTable("EXEC POS_IKRAM_KAPAT_POS_GECICI @ID=" + id.ToString)
                If Not result.NotNothing Then
                    Return
                End If
                posGecici = result.Value
            End Using
            ' A receipt the server already holds is only linked and then skipped, as in KaydetFis.
            If FisGonderilmisMi(serverData, localData, id, posGecici.Rows(0)) Then
                Exit Sub
            End If

            Dim belgeNo As String = BelgeNoVer(id, posGecici.Rows(0)("SERI_NO").ToString, posGecici.Rows(0)("BELGE_NUMARASI").ToString)

            ' tableName is passed as the parameter table to the detail procedure, where KaydetFis
            ' builds the EXEC text itself.
            Dim tableName As New Hashtable From {
                {"POS_GECICI", id}
            }
            Dim posGeciciDetay As DataTable
            If Sabitler.PosRenkBeden Then
                Using result As ResultDataTable = localData.GetDataTable("POS_GECICI_DETAY_PROCEDURE_RENK_BEDEN", tableName)
                    If Not result.NotNothing Then
                        Return
                    End If
                    posGeciciDetay = result.Value
                End Using
            Else
                Using result As ResultDataTable = localData.GetDataTable("POS_GECICI_DETAY_PROCEDURE", tableName)
                    If Not result.NotNothing Then
                        Return
                    End If
                    posGeciciDetay = result.Value
                End Using
            End If


            Dim lokasyon As Long = Sabitler.Clng_(posGecici.Rows(0)("LOKASYON"))
            For Each row As DataRow In posGeciciDetay.Rows
                ' Each line still takes a fresh SATIR number from the server layer, so its serial
                ' row and its bundled lines can point back to it.
                Dim satirSira As Long = serverData.GetSatirNo
                ' There is no zero-multiplier default here: FIYAT_CARPANI 0 gives quantity 0.
                Dim miktar As Decimal = Sabitler.CDec_(row("MIKTAR")) * Sabitler.CDec_(row("FIYAT_CARPANI"))
                Dim rowLokasyon As Long = Sabitler.Clng_(row("LOKASYON"))
                Dim h As Hashtable = New Hashtable From {
                    {"ID", 0},
                    {"FIS", "FOREGEN_KEY"},
                    {"LOKASYON", If(rowLokasyon > 0, rowLokasyon, lokasyon)},
                    {"STOK", row("STOK")},
                    {"KOD", row("KOD")},
                    {"STOK_CINSI", row("STOK_CINSI")},
                    {"STOK_BIRIM", row("STOK_BIRIM")},
                    {"ACIKLAMA", row("ACIKLAMA").ToString.ExTrimTwoSpace}
                }
                If Not String.IsNullOrWhiteSpace(row("IC_BARKOD").ToString) Then
                    h.Add("BARKOD", row("IC_BARKOD"))
                    h.Add("KOLI_BARKODU", row("BARKOD"))
                Else
                    h.Add("BARKOD", row("BARKOD"))
                End If

                h.Add("DOVIZ_AD", Sabitler.DovizAdId)

                h.Add("CARPAN", row("CARPAN"))
                h.Add("MIKTAR_FIS", miktar)
                h.Add("MIKTAR_BEDELSIZ", 0)
                ' The stock direction follows the sign of miktar, as in KaydetFis. Quantity -2
                ' with CARPAN 6 gives MIKTAR_GIRIS 12.
                If miktar < 0 Then
                    h.Add("MIKTAR_GIRIS", Math.Abs(miktar) * Sabitler.CDec_(row("CARPAN")))
                    h.Add("MIKTAR_CIKIS", 0)
                Else
                    h.Add("MIKTAR_GIRIS", 0)
                    h.Add("MIKTAR_CIKIS", miktar * Sabitler.CDec_(row("CARPAN")))
                End If
                h.Add("ANLASMA_FIYAT", 0)
                ' Every price, amount, discount and VAT key is 0, so the line moves stock without
                ' value. LISTE_FIYATI below still records the list price net of VAT.
                h.Add("FIYAT", 0)
                h.Add("HESAPLANAN_FIYAT", 0)
                h.Add("DAHIL_FIYAT", 0)
                h.Add("TUTAR", 0)
                h.Add("DAHIL_TUTAR", 0)
                h.Add("ISKONTO", 0)
                h.Add("ISKONTO_HESAP", 0)
                h.Add("OTV_ORAN", "")
                h.Add("OTV_TUTAR", "")
                h.Add("KDV_TOPTAN", row("KDV_PAREKENDE"))
                h.Add("TEVKIF", "")
                h.Add("KUR", 1)
                h.Add("PUAN", 0)
                h.Add("FIYAT_FARKI", "")
                h.Add("SERINO_ZORUNLU", row("SERINO_ZORUNLU"))
                h.Add("FK_PERSONEL", row("GARSON"))
                h.Add("KAB", row("KAB"))
                h.Add("SATIR", satirSira)
                h.Add("BAGLI_SATIR", satirSira)
                h.Add("MASA", row("MASA"))
                h.Add("YEREL_KARSI_FIYAT", Sabitler.CDec_(row("SON_ALIS_FIYAT")) * Sabitler.CDec_(row("CARPAN"), 1))
                h.Add("BELGE_TARIHINDEKI_SON_ALIS_FIYATI", Sabitler.CDec_(row("SON_ALIS_FIYAT")) * Sabitler.CDec_(row("CARPAN"), 1))
                h.Add("HK_MIKTAR_FIS", "")
                h.Add("FATRALANDIRILMIS_IRSALIYEMI", 0)
                h.Add("URETILENMI", 0)
                h.Add("TOPLAM_SATIR_ISKONTOSU", 0)
                h.Add("TOPLAM_FIS_ISKONTOSU", 0)
                h.Add("TOPLAM_OTV", 0)
                h.Add("TOPLAM_KDV_MATRAHI", 0)
                h.Add("TOPLAM_KDV", 0)
                h.Add("TOPLAM_TEVKIF", 0)
                h.Add("FIS_DETAY_SATIR_TURU", row("ISLEM_DURUMU"))
                ' No code is passed here, so the exemption key can only come from the zero-VAT
                ' e-invoicing rule.
                MuafiyetKoduEkle(row, h)
                Dim ikramOncesiFiyat As Decimal
                ' A positive IKRAM_ONCESI_FIYAT replaces LISTE_FIYATI, as in the sale path. The
                ' VAT rate comes from KDV_PAREKENDE, so 118 at VAT 18 gives 100.
                If IsNumeric(row("IKRAM_ONCESI_FIYAT")) AndAlso Sabitler.CDec_(row("IKRAM_ONCESI_FIYAT")) > 0 Then
                    ikramOncesiFiyat = Sabitler.CDec_(row("IKRAM_ONCESI_FIYAT")) / (100 + Sabitler.CDec_(row("KDV_PAREKENDE"))) * 100
                    h.Add("LISTE_FIYATI", ikramOncesiFiyat)
                Else
                    h.Add("LISTE_FIYATI", Sabitler.CDec_(row("LISTE_FIYATI")) / (100 + Sabitler.CDec_(row("KDV_PAREKENDE"))) * 100)
                End If

                h.Add("FIS_TARIHI", posGecici.Rows(0)("KAPANIS_TARIHI"))
                h.Add("FIS_TURU", 11)

                h.Add("TABLO", "FIS_DETAY")
                h.Add("IS", "S")
                valueArray.Add(h)
                If Sabitler.CBool_(row("SERINO_ZORUNLU"), False) Then
                    If Not String.IsNullOrWhiteSpace(row("SERI_NO").ToString) Then
                        Dim guranti_suresi As Integer = serverData.GetInt("SELECT GARANTI_SURESI FROM SERI_NO WHERE SERI_NO='" + row("SERI_NO").ToString.Trim.Replace("'", "''") + "' AND STOK=" + row("STOK").ToString)
                        Dim anaHashtable = New Hashtable From {
                                {"ID", 0},
                                {"STOK", row("STOK")},
                                {"FIS", "FOREGEN_KEY"},
                                {"FIS_DETAY", 0},
                                {"SERI_NO", row("SERI_NO")},
                                {"GARANTI_SURESI", guranti_suresi},
                                {"SATIR", satirSira},
                                {"SAYIM_MI", 0},
                                {"PASIF_YAPAN_FIS", 0},
                                {"TABLO", "SERI_NO"},
                                {"IS", "S"}
                            }
                        valueArray.Add(anaHashtable)
                    End If
                End If

                Dim geciciDetayTable As New Hashtable From {
                    {"POS_GECICI_DETAY", row("ID")},
                    {"STOK", row("STOK")},
                    {"MIKTAR", row("MIKTAR")}
                }

                Using result As ResultDataTable = localData.GetDataTable("POS_GECICI_DETAY_BIRLIKTE_SATILANLAR_AKTAR", geciciDetayTable)
                    If result.NotNothing Then
                        For Each rowB As DataRow In result.Value.Rows
                            ' Bundled lines here take the parent's ISLEM_DURUMU and VAT 0, where
                            ' sales and expense vouchers use type 4.
                            Dim hb = New Hashtable From {
                                {"ID", 0},
                                {"FIS", "FOREGEN_KEY"},
                                {"LOKASYON", lokasyon},
                                {"STOK", rowB("STOK")},
                                {"KOD", rowB("KOD")},
                                {"STOK_CINSI", rowB("STOK_CINSI")},
                                {"STOK_BIRIM", rowB("STOK_BIRIM")},
                                {"DOVIZ_AD", Sabitler.DovizAdId},
                                {"CARPAN", rowB("CARPAN")},
                                {"MIKTAR_FIS", rowB("MIKTAR")},
                                {"MIKTAR_BEDELSIZ", 0},
                                {"MIKTAR_GIRIS", 0},
                                {"MIKTAR_CIKIS", Sabitler.CDec_(rowB("MIKTAR")) * Sabitler.CDec_(rowB("CARPAN"))},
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
                                {"FK_PERSONEL", row("GARSON")},
                                {"SATIR", ""},
                                {"BAGLI_SATIR", satirSira},
                                {"MASA", row("MASA")},
                                {"YEREL_KARSI_FIYAT", Sabitler.CDec_(rowB("SON_ALIS_FIYAT")) * Sabitler.CDec_(rowB("CARPAN"), 1)},
                                {"BELGE_TARIHINDEKI_SON_ALIS_FIYATI", Sabitler.CDec_(rowB("SON_ALIS_FIYAT")) * Sabitler.CDec_(rowB("CARPAN"), 1)},
                                {"HK_MIKTAR_FIS", ""},
                                {"FATRALANDIRILMIS_IRSALIYEMI", 0},
                                {"URETILENMI", 0},
                                {"TOPLAM_SATIR_ISKONTOSU", 0},
                                {"TOPLAM_FIS_ISKONTOSU", 0},
                                {"TOPLAM_OTV", 0},
                                {"TOPLAM_KDV_MATRAHI", 0},
                                {"TOPLAM_KDV", 0},
                                {"TOPLAM_TEVKIF", 0},
                                {"FIS_DETAY_SATIR_TURU", row("ISLEM_DURUMU")},
                                {"HESAPLANAN_FIYAT", 0},
                                {"LISTE_FIYATI", 0},
                                {"FIS_TARIHI", posGecici.Rows(0)("KAPANIS_TARIHI")},
                                {"FIS_TURU", 11},
                                {"TABLO", "FIS_DETAY"},
                                {"IS", "S"}
                            }
                            If Not String.IsNullOrWhiteSpace(rowB("IC_BARKOD").ToString) Then
                                hb.Add("BARKOD", rowB("IC_BARKOD"))
                                hb.Add("KOLI_BARKODU", rowB("BARKOD"))
                            Else
                                hb.Add("BARKOD", rowB("BARKOD"))
                            End If
                            valueArray.Add(hb)
                        Next
                    End If
                End Using
            Next

            ' VADE_SECENEKLERI is fixed at 17, and VADE is the current time rather than a computed
            ' due date.
            Dim fis As Hashtable = New Hashtable From {
                {"ID", 0},
                {"FIS_TURU", 11},
                {"LOKASYON", lokasyon},
                {"CARI", posGecici.Rows(0)("CARI")},
                {"CARI_ADRES", posGecici.Rows(0)("CARI_ADRES")},
                {"PROJE", Sabitler.VarsayilanProje},
                {"BELGENO", belgeNo},
                {"FIS_TARIHI", posGecici.Rows(0)("KAPANIS_TARIHI")},
                {"ISLEM_TARIHI", posGecici.Rows(0)("KAPANIS_TARIHI")},
                {"DOVIZ_AD", Sabitler.DovizAdId},
                {"DOVIZ_KUR", 1},
                {"CARI_PERSONEL", posGecici.Rows(0)("PERSONEL")},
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
                {"ACIKLAMA", posGecici.Rows(0)("NOTU")},
                {"YAZAR_KASA_NO", posGecici.Rows(0)("PC_ID")},
                {"YAZAR_KASA_FIS_NO", id},
                {"FIS_CARIYI_ETKILERMI", 1},
                {"CARI_DOVIZ_AD", 1},
                {"E_FATURA_GIDIS_KODU_GECICI", posGecici.Rows(0)("E_FATURA_GIDIS_KODU_GECICI")},
                {"E_FATURA_BELGE_NO_GEICICI", posGecici.Rows(0)("E_FATURA_BELGE_NO_GEICICI")},
                {"TABLO", "FIS"},
                {"IS", "S"}
            }

            Dim vadeTarihi As DateTime = DateTime.Now
            fis.Add("VADE", vadeTarihi)

            ' The order differs from KaydetFis: the FIS_POS and authorisation rows follow the
            ' header directly and come before the lines. No FIS_EK_EFATURA row is added.
            Dim valueArray2 As New ArrayList From {
                fis
            }
            FisPosBilgileri(posGecici, valueArray2)
            FisPosYetkiVeAdisyonYazdirmaBilgileri(localData, valueArray2, id)
            For i2 As Integer = 0 To valueArray.Count - 1
                valueArray2.Add(valueArray(i2))
            Next

            ' bb.Tutar is 0, because toplamTutar is declared here and not assigned, so the
            ' customer debit is 0.
            Dim toplamTutar As Decimal
            ' Cari is copied even when it is 0 or negative, unlike the sale path, which copies
            ' only a positive CARI. FisTipi 11 makes the customer debit row finance type 53.
            Dim bb = New BelgeBilgileri With {
                .VadeTarihi = vadeTarihi,
                .Cari = Sabitler.Clng_(posGecici.Rows(0)("CARI")),
                .Tutar = toplamTutar,
                .PosGecici = id,
                .Tarih = Sabitler.CDate_(posGecici.Rows(0)("KAPANIS_TARIHI")),
                .Aciklama = posGecici.Rows(0)("NOTU").ToString,
                .FisTipi = 11,
                .BelgeNo = belgeNo
            }

            ' PuanBilgileri is not called here, so complimentary receipts send no loyalty rows.
            Dim valueArray3 = FisFinansBilgileri(bb)

            If Not IsNothing(valueArray3) Then

                ' Without sync, only the document id and number are queued. No PUAN_GECICI or
                ' e-send statement is queued for complimentary receipts.
                If Not Sabitler.HasEszamanlama Then
                    serverData.AddLastRunSql("UPDATE POS_GECICI SET FIS=FOREGEN_KEY, ANA_DATAYA_ISLENDI = 1  WHERE ID=" + id.ToString) 'İşlendikten hemen sonra
                    serverData.AddLastRunSql("UPDATE POS_GECICI SET BELGE_NUMARASI='" + Replace(belgeNo, "'", "''") + "' WHERE ID=" + id.ToString + " AND  RTRIM(LTRIM(ISNULL(BELGE_NUMARASI,'')))=''")

                End If

                Dim bagliFisId As Long = Sabitler.Clng_(posGecici.Rows(0)("MERKEZ_ID"))
                If bagliFisId <> 0 Then
                    serverData.SaveRow("UPDATE POS_GECICI SET KAPANDI=1 , ANA_DATAYA_ISLENDI=1 , POS_PAKET_DURUMU=5 WHERE ID=" & bagliFisId.ToString, True)
                End If

                FinansKapat(serverData, bb)

                serverData.AddLastRunSql("EXEC FIS_DETAY_BELGE_DETAY_SATIR_ID_UPDATE_POS @FIS =FOREGEN_KEY")
                ' IkramFisLocalToServer gets the same two-list shape as the sale save: document
                ' rows first, finance rows second.
                serverData.IkramFisLocalToServer(valueArray2, valueArray3)

                ' In sync mode the link is written straight to POS_GECICI. This path writes no
                ' POS_ANADATAYA_ISLEDI row and does not touch BELGE_NUMARASI.
                If Sabitler.HasEszamanlama AndAlso Not serverData.KayitDurumu.Hatavarmi Then
                    localData.SaveRow("UPDATE POS_GECICI SET FIS=" + serverData.KayitDurumu.Id.ToString + ", ANA_DATAYA_ISLENDI = 1 WHERE ID=" + id.ToString, True)
                End If
            End If

        Catch ex As Exception
            Sabitler.GetLog(GetType(FisiKapat).ToString()).WriteError(ex)
        Finally
            localData.Dispose()
            serverData.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' True means the caller must skip the receipt. A failed lookup also returns True, so the
    ''' receipt is not sent on this call. Only a result of 0 returns False.
    ''' </summary>
    Private Function FisGonderilmisMi(serverData As ServerDataLayer, localData As LocalDataLayer, posGecici As Long, row As DataRow) As Boolean
        ' The server procedure receives the closing date, the local receipt id, this PC, the
        ' location and the customer. A nonzero result is used as the id of the document already on
        ' the server.
        Dim pa As New Hashtable From {{"FIS_TARIHI", Sabitler.CDate_(row("KAPANIS_TARIHI"))},
                                      {"POS_GECICI", posGecici},
                                      {"PC_ID", Sabitler.PcId},
                                      {"LOKASYON", Sabitler.Clng_(row("LOKASYON"))},
                                      {"CARI", Sabitler.Clng_(row("CARI"))}}
        Dim result As ResulLong = serverData.GetLongResult("POS_FIS_NO_VER_FIS_KAPAT", pa)
        If result.IsError Then
            Return True
        End If
        If result.Value = 0 Then
            Return False
        End If
        ' The document number is read through DblLocal for the id the server returned. The link
        ' row is then stored with ISLEDI 1.
        Dim belgeNo As String = Sabitler.DblLocal.GetString("SELECT BELGENO FROM FIS WHERE ID = " + result.Value.ToString)
        Dim gel As Hashtable = New Hashtable From {
            {"ID", posGecici},
            {"ISLEDI", 1},
            {"FIS", result.Value},
            {"BELGE_NO", belgeNo}
        }
        ' The SaveRow result is not checked; True is returned either way, so the caller skips the
        ' receipt.
        localData.SaveRow("POS_ANADATAYA_ISLEDI", gel)
        Return True
    End Function

    ''' <summary>
    ''' Adds the FIS_POS row. OKC_SERI_NO is filled only when a cash register brand is set. Z_NO and
    ''' Z_TARIHI are added only when the local Z info has a positive number.
    ''' </summary>
    Private Sub FisPosBilgileri(posGecici As DataTable, valueArray As ArrayList)
        ' PC_ID is this PC's id from Sabitler, not the header's PC_ID column. PLATFORM comes from
        ' Platform, and OKC_SERI_NO from YazarKasaUtil.
        Dim fisPos As Hashtable = New Hashtable From {
            {"ID", 0},
            {"FIS", "FOREGEN_KEY"},
            {"MASA", posGecici.Rows(0)("MASA")},
            {"KISI", posGecici.Rows(0)("KISI")},
            {"GUN_NO", posGecici.Rows(0)("GUN_NO")},
            {"KAPANIS_TARIHI", posGecici.Rows(0)("KAPANIS_TARIHI")},
            {"PC_ID", Sabitler.PcId},
            {"POS_SIPARIS_TIPI", posGecici.Rows(0)("POS_SIPARIS_TIPI")},
            {"KASA_Z", posGecici.Rows(0)("KASA_Z")},
            {"KASA_FIS", posGecici.Rows(0)("KASA_FIS")},
            {"OKC_SERI_NO", If(YazarKasaUtil.Marka.IsKasa(), YazarKasaUtil.Serino, "")},
            {"PAKETCI", posGecici.Rows(0)("PAKETCI")},
            {"PUAN_KART", posGecici.Rows(0)("PUAN_KART")},
            {"PLATFORM", Platform(posGecici)},
            {"IS", "S"},
            {"TABLO", "FIS_POS"}
        }

        ' The Z lookup uses the header's own ID column and reads only the first result row.
        Using result As ResultDataTable = Sabitler.DblLocal.GetDataTable("EXEC POS_FIS_KAPAT_GET_Z_INFO @ID=" & posGecici.Rows(0)("ID").ToString)
            If result.NotNothing Then
                Dim znNo As Long = Sabitler.Conv.Clng_(result.Value.Rows(0)("Z_NO"))
                If znNo > 0 Then
                    Dim ztrh As Date = Sabitler.Conv.CDate_(result.Value.Rows(0)("TARIH"))
                    ' Z_NO and Z_TARIHI are added together or not at all. When they are absent,
                    ' the FIS_POS row is sent without them, and ZVeCekmeceGonder later writes both
                    ' fields into FIS_POS on the server.
                    fisPos.Add("Z_NO", znNo)
                    fisPos.Add("Z_TARIHI", ztrh)
                End If
            End If
        End Using

        valueArray.Add(fisPos)
    End Sub

    ''' <summary>
    ''' Copies the buyer's invoice details from the receipt header into one FIS_EK_EFATURA row whose
    ''' FIS holds FOREGEN_KEY. Only the sale and expense-voucher paths call it.
    ''' </summary>
    Private Sub FisEkEfaturaBilgileri(posGecici As DataTable, valueArray As ArrayList)
        Dim fisEkEFaturaTable As Hashtable = New Hashtable From {
            {"ID", 0},
            {"FIS", "FOREGEN_KEY"},
            {"MUSTERI_AD", posGecici.Rows(0)("MUSTERI_AD")},
            {"VERGI_NUMARASI", posGecici.Rows(0)("VERGI_NUMARASI")},
            {"VERGI_DAIRESI", posGecici.Rows(0)("VERGI_DAIRESI")},
            {"ADRES", posGecici.Rows(0)("ADRES")},
            {"PASAPORT_NO", posGecici.Rows(0)("PASAPORT_NO")},
            {"PASAPORT_TARIHI", posGecici.Rows(0)("PASAPORT_TARIHI")},
            {"EMAIL", posGecici.Rows(0)("EMAIL")},
            {"ULKE", posGecici.Rows(0)("ULKE")},
            {"TELEFON", posGecici.Rows(0)("TELEFON")},
            {"IS", "S"},
            {"TABLO", "FIS_EK_EFATURA"}
        }
        valueArray.Add(fisEkEFaturaTable)
    End Sub

    ''' <summary>
    ''' With the default code 0, an exemption is added only for zero-VAT lines under e-invoicing. It
    ''' uses the stock's own code, falling back to the row with KOD 351. With a nonzero code, the
    ''' key is added only when that code exists. Otherwise the key is left out.
    ''' </summary>
    Private Sub MuafiyetKoduEkle(geciciDeyat As DataRow, fisDetay As Hashtable, Optional vergiMuafiyetKodu As Integer = 0)
        ' ekYazilacak starts at 0. Only the GetLong lookups below set it.
        Dim ekYazilacak As Long
        If vergiMuafiyetKodu = 0 Then
            If FactoryFatura.GetInstance.Gonderici.EFatura AndAlso Sabitler.CDec_(geciciDeyat("KDV_PAREKENDE")) = 0 Then
                ' GET_MUAFIYET_KODU is asked first for the stock's own exemption id.
                ekYazilacak = Sabitler.DblLocal.GetLong("EXEC GET_MUAFIYET_KODU @ID=" & geciciDeyat("STOK").ToString)

                If ekYazilacak = 0 Then
                    ' If the fallback lookup by KOD 351 also yields 0, the key is still added on
                    ' this branch, with the value 0.
                    ekYazilacak = Sabitler.DblLocal.GetLong("SELECT ID  FROM FK_VERGI_MUAFIYET_KODU WHERE KOD=351")
                End If
                ' Hashtable.Add throws on a key that already exists, so this method may run at
                ' most once for a given line hashtable.
                fisDetay.Add("FK_VERGI_MUAFIYET_KODU", ekYazilacak)
            End If
        Else
            ' Here the id is looked up by the given code, such as 501 from KaydetFis for FIS_TIPI
            ' 8. The zero-VAT and e-invoicing conditions are not checked on this branch.
            ekYazilacak = Sabitler.DblLocal.GetLong("SELECT ID  FROM FK_VERGI_MUAFIYET_KODU WHERE KOD=" & vergiMuafiyetKodu)
            If ekYazilacak > 0 Then
                fisDetay.Add("FK_VERGI_MUAFIYET_KODU", ekYazilacak)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Row order is FINANS header, then the customer debit for the whole amount, then payments,
    ''' then installments.
    ''' </summary>
    Private Function FisFinansBilgileri(belgeBilgileri As BelgeBilgileri) As ArrayList
        Try
            Dim valueArray As New ArrayList

            ' The finance header takes its location and cash desk from the session settings in
            ' Sabitler, not from the receipt header.
            Dim finans As Hashtable = New Hashtable From {
                {"ID", 0},
                {"PROJE", Sabitler.VarsayilanProje},
                {"LOKASYON", Sabitler.Lokasyon},
                {"KASA_AD", Sabitler.KullaniciKasasi},
                {"BELGENO", belgeBilgileri.BelgeNo},
                {"TARIH", belgeBilgileri.Tarih},
                {"FIS", "FOREGEN_KEY"},
                {"IS", "S"},
                {"TABLO", "FINANS"}
            }
            valueArray.Add(finans)

            ' This row debits the customer with the full document amount bb.Tutar, due on
            ' bb.VadeTarihi. It is the only row in the list with YENIDEN_TAKSIT 1; the payment and
            ' refund rows use 0.
            Dim finansDetay As New Hashtable From {
                {"ID", 0},
                {"FINANS", "FOREGEN_KEY_2"},
                {"DOVIZ_AD", Sabitler.DovizAdId},
                {"KUR", 1},
                {"KART_BORCLU", belgeBilgileri.Cari},
                {"KART_ALACAKLI", 0},
                {"TUTAR", belgeBilgileri.Tutar},
                {"SECIM", 0},
                {"ACIKLAMA", belgeBilgileri.Aciklama},
                {"FIS", "FOREGEN_KEY"},
                {"IS", "S"},
                {"VADE_TARIHI", belgeBilgileri.VadeTarihi},
                {"ISLEM_TARIHI", belgeBilgileri.Tarih},
                {"YENIDEN_TAKSIT", 1},
                {"TAKSIT_FISI", "FOREGEN_KEY"},
                {"FK_PERSONEL", Sabitler.Kullanici},
                {"TABLO", "FINANS_DETAY"}
            }

            ' Type 35 maps to finance type 100 and 36 to 114. Every other type, including 11 from
            ' KaydetIkram, maps to 53.
            If belgeBilgileri.FisTipi = 35 Then
                finansDetay.Add("FINANS_ISLEM_TURU", 100)
            ElseIf belgeBilgileri.FisTipi = 36 Then
                finansDetay.Add("FINANS_ISLEM_TURU", 114)
            Else
                finansDetay.Add("FINANS_ISLEM_TURU", 53)
            End If

            ' The debit row is added before the payment rows, so the header and debit are always
            ' the first two entries of a list that is returned.
            valueArray.Add(finansDetay)
            ' Payments must be built before installments. FisTahsilatBilgileri fills
            ' TahsilatlarToplami, and Taksitler uses that total for the down payment and the
            ' remainder.
            Dim r As ArrayList = FisTahsilatBilgileri(belgeBilgileri)
            If Not IsNothing(r) Then
                For i7 As Integer = 0 To r.Count - 1
                    valueArray.Add(r(i7))
                Next
            Else
                ' Returning Nothing here makes the caller skip the whole receipt, so no document
                ' is sent.
                Return Nothing
            End If

            TaksitBilgileriniEkle(belgeBilgileri, valueArray)

            Return valueArray

        Catch ex As Exception
            Sabitler.GetLog(GetType(FisiKapat).ToString()).WriteError(ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Installments are added only for a customer other than the default one, and only when both
    ''' Sabitler.Ts and Yetki.Veresiye are set.
    ''' </summary>
    Private Sub TaksitBilgileriniEkle(belgeBilgileri As BelgeBilgileri, valueArray As ArrayList)
        ' Cari.Equals compares by value. For the default customer no installment query reaches the
        ' server.
        If Not belgeBilgileri.Cari.Equals(Sabitler.VarsayilanCari) AndAlso Sabitler.Ts AndAlso Sabitler.Yetki.Veresiye Then
            Dim taksit = Taksitler(belgeBilgileri)
            If Not IsNothing(taksit) Then
                For i3 As Integer = 0 To taksit.Count - 1
                    valueArray.Add(taksit(i3))
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns Nothing when there is no data or the customer is not marked for installment sales.
    ''' Otherwise it returns the down payment row followed by the installment rows.
    ''' </summary>
    Private Function Taksitler(belgeBilgileri As BelgeBilgileri) As ArrayList
        ' POS_CARI_TAKSIT runs on the server for the customer id. Only the first row of its result
        ' is read.
        Dim result As ResultDataTable = Sabitler.DblServer.GetDataTable($"EXEC POS_CARI_TAKSIT @ID={belgeBilgileri.Cari}")
        If Not result.NotNothing Then
            Return Nothing
        End If

        ' A customer not flagged TAKSITLI_SATIS_CARISI gets no down payment row either, because
        ' the method returns before building any row.
        If Not Sabitler.Conv.CBool_(result.Value.Rows(0)("TAKSITLI_SATIS_CARISI"), False) Then
            Return Nothing
        End If
        Dim taksitGunu As Integer = Sabitler.Conv.CInt_(result.Value.Rows(0)("TAKSIT_GUNU"), 0)
        Dim taksitKesimGunu As Integer = Sabitler.Conv.CInt_(result.Value.Rows(0)("TAKSIT_KESIM_GUNU"), 0)
        Dim taksitSayisi As Integer = Sabitler.Conv.CInt_(result.Value.Rows(0)("TAKSIT_SAYISI"), 0)
        Dim arr As ArrayList = New ArrayList
        ' The sum of payments becomes a single "Peşinat" row due on the closing date.
        If belgeBilgileri.TahsilatlarToplami > 0 Then
            Dim pe As New Hashtable
            pe.Add("ID", 0)
            pe.Add("FIS", "FOREGEN_KEY")
            pe.Add("FINANS", "FOREGEN_KEY_2")
            pe.Add("VADE_TARIHI", belgeBilgileri.Tarih)
            pe.Add("TUTAR", belgeBilgileri.TahsilatlarToplami)
            pe.Add("KART", belgeBilgileri.Cari)
            pe.Add("ISLEM_TARIHI", belgeBilgileri.Tarih)
            ' YON is 1 for types 11, 35 and 36, and -1 for any other type, such as 12 from the
            ' expense voucher.
            pe.Add("YON", If({11, 35, 36}.In(belgeBilgileri.FisTipi), 1, -1))
            pe.Add("AD", "Peşinat")
            pe.Add("IS", "S")
            pe.Add("TABLO", "TAKSIT")
            arr.Add(pe)
        End If
        ' Only the unpaid part is split: a total of 1000 with 200 paid gives a down payment of 200
        ' and 800 spread over installments. When payments cover the total, only the down payment
        ' row is made.
        Dim foh As Decimal = belgeBilgileri.Tutar - belgeBilgileri.TahsilatlarToplami
        If foh > 0 Then
            ' The remainder is split monthly into TAKSIT_SAYISI installments from the closing
            ' date, using TAKSIT_GUNU as the day and TAKSIT_KESIM_GUNU as the delay.
            Dim taksitBilgiler = Taksitci.GetInstance.TaksitCari(New TaksitCariParametre With {.Tutar = foh, .BaslangigTarihi = belgeBilgileri.Tarih, .Gunu = taksitGunu, .Sayi = taksitSayisi, .Periyot = "AY", .ArtirimSayisi = 1, .ErtelemeGunu = taksitKesimGunu})

            ' Each installment returned by TaksitCari becomes one TAKSIT row with its own date and
            ' amount. FIS, FINANS, KART, ISLEM_TARIHI and YON match the down payment row.
            For Each row In taksitBilgiler.Select(Function(taksitBilgi)
                                                      Dim ag As New Hashtable
                                                      ag.Add("ID", 0)
                                                      ag.Add("FIS", "FOREGEN_KEY")
                                                      ag.Add("FINANS", "FOREGEN_KEY_2")
                                                      ag.Add("VADE_TARIHI", taksitBilgi.Tarih)
                                                      ag.Add("TUTAR", taksitBilgi.Tutar)
                                                      ag.Add("KART", belgeBilgileri.Cari)
                                                      ag.Add("ISLEM_TARIHI", belgeBilgileri.Tarih)
                                                      ag.Add("YON", If({11, 35, 36}.In(belgeBilgileri.FisTipi), 1, -1))
                                                      ag.Add("AD", "Taksit")
                                                      ag.Add("IS", "S")
                                                      ag.Add("TABLO", "TAKSIT")
                                                      Return ag
                                                  End Function)
                arr.Add(row)
            Next
        End If
        ' An empty list comes back when nothing was paid and nothing remains. A total of 0 with no
        ' payments is one example.
        Return arr
    End Function

    ''' <summary>
    ''' Builds one finance row per nonzero ALACAK, BORC and YEREL_BORC, plus a gift-voucher link
    ''' row, for every payment row of the receipt.
    ''' </summary>
    Private Function FisTahsilatBilgileri(belgeBilgileri As BelgeBilgileri) As ArrayList
        Try
            Dim valueArray As New ArrayList
            ' The payment rows come from POS_FISI_KAPAT_TAHSILAT_BILGILER for this receipt. The
            ' refunds are read separately by GeriOdeme.
            Using result As ResultDataTable = Sabitler.DblLocal.GetDataTable("EXEC POS_FISI_KAPAT_TAHSILAT_BILGILER @POS_GECICI =" & belgeBilgileri.PosGecici)
                If result.NotNothing Then
                    For Each row As DataRow In result.Value.Rows
                        ' The running total adds every row's ALACAK with its sign, including rows
                        ' that produce no finance line.
                        belgeBilgileri.TahsilatlarToplami += Sabitler.CDec_(row("ALACAK"))
                        ' The card id picks both the finance type and the debtor of the ALACAK
                        ' row.
                        Dim kartId As Long = Sabitler.Clng_(row("KART_ID"))
                        ' A payment without its own cash desk falls back to the user's cash desk
                        ' for the BORC rows.
                        Dim nakitKasa As Long = Sabitler.Clng_(row("ISLEM_NAKIT_KASA"))
                        If nakitKasa = 0 Then
                            nakitKasa = Sabitler.KullaniciKasasi
                        End If

                        ' An ALACAK row is booked with the payment card as debtor and the customer
                        ' as creditor, in the payment's own currency and rate.
                        If Sabitler.CDec_(row("ALACAK")) <> 0 Then
                            Dim finansDetay As New Hashtable From {
                                {"ID", 0},
                                {"FINANS", "FOREGEN_KEY_2"},
                                {"DOVIZ_AD", row("DOVIZ_AD_ALACAK")},
                                {"KUR", row("KUR_ALACAK")}
                            }

                            ' The card id picks the finance type. The cash desks and the user's
                            ' desk give 1, and the loyalty card gives 79. The literal id 119 gives
                            ' 119 with the coupon id, and ids below -1 give 68.
                            If Sabitler.NakitKasalar.Contains(kartId) OrElse kartId = Sabitler.KullaniciKasasi Then
                                ' The checks run in order, so a card id that is both a cash desk
                                ' and the loyalty card gets type 1.
                                finansDetay.Add("FINANS_ISLEM_TURU", 1)
                                finansDetay.Add("VADE_TARIHI", belgeBilgileri.Tarih)
                            ElseIf kartId = Sabitler.PuanKartId Then
                                finansDetay.Add("FINANS_ISLEM_TURU", 79)
                                finansDetay.Add("VADE_TARIHI", belgeBilgileri.Tarih)
                            ElseIf kartId = 119 Then
                                finansDetay.Add("FINANS_ISLEM_TURU", 119) ' HEDIYE CEKI TAHSILATI
                                finansDetay.Add("VADE_TARIHI", belgeBilgileri.Tarih)
                                ' The coupon id travels with this row under the key unboundKUPON.
                                ' It is set only for card 119.
                                finansDetay.Add("unboundKUPON", Sabitler.Clng_(row("KUPON")))
                            ElseIf kartId < -1 Then
                                finansDetay.Add("FINANS_ISLEM_TURU", 68)
                                finansDetay.Add("VADE_TARIHI", belgeBilgileri.Tarih)
                            Else
                                ' This branch takes -1, 0 and positive ids. Only a positive id
                                ' that exists in CARI gets 68 with the text "Pos"; everything else
                                ' gets 15. The due date comes from GetPosVadesi here, not from the
                                ' closing date.
                                Dim cariVarMi As Boolean = False
                                If kartId > 0 Then
                                    cariVarMi = Sabitler.DblLocal.HasResult("SELECT ID FROM CARI WHERE ID =" + kartId.ToString).Value
                                End If
                                If cariVarMi Then
                                    finansDetay.Add("FINANS_ISLEM_TURU", 68)
                                    finansDetay.Add("ACIKLAMA", "Pos")
                                Else
                                    finansDetay.Add("FINANS_ISLEM_TURU", 15)
                                End If
                                ' GetPosVadesi receives today's date, not the closing date, so a
                                ' receipt sent days later has its card due date counted from the
                                ' sending day.
                                finansDetay.Add("VADE_TARIHI", Taksitci.GetInstance.GetPosVadesi(kartId, Date.Now.Date))
                            End If
                            ' The debtor is stored as the absolute card id, so card -5 is written
                            ' as KART_BORCLU 5.
                            finansDetay.Add("KART_BORCLU", Math.Abs(kartId))
                            finansDetay.Add("KART_ALACAKLI", belgeBilgileri.Cari)
                            finansDetay.Add("TUTAR", row("ALACAK"))
                            finansDetay.Add("SECIM", 0)
                            finansDetay.Add("FIS", "FOREGEN_KEY")
                            finansDetay.Add("IS", "S")
                            finansDetay.Add("ISLEM_TARIHI", belgeBilgileri.Tarih)
                            finansDetay.Add("FK_PERSONEL", Sabitler.Kullanici)
                            finansDetay.Add("YENIDEN_TAKSIT", 0)
                            finansDetay.Add("TAKSIT_FISI", "FOREGEN_KEY")
                            finansDetay.Add("TABLO", "FINANS_DETAY")
                            valueArray.Add(finansDetay)
                        End If

                        ' A BORC amount is booked the other way round: the customer is debtor, the
                        ' cash desk is creditor, and the type is 2.
                        If Sabitler.CDec_(row("BORC")) <> 0 Then

                            ' BORC keeps its own currency and rate from DOVIZ_AD_BORC and
                            ' KUR_BORC. YEREL_BORC below does not.
                            Dim finansDetayBorc As New Hashtable From {
                                {"ID", 0},
                                {"FINANS", "FOREGEN_KEY_2"},
                                {"DOVIZ_AD", row("DOVIZ_AD_BORC")},
                                {"KUR", row("KUR_BORC")}
                            }

                            finansDetayBorc.Add("FINANS_ISLEM_TURU", 2)

                            finansDetayBorc.Add("VADE_TARIHI", belgeBilgileri.Tarih)
                            finansDetayBorc.Add("KART_BORCLU", belgeBilgileri.Cari)
                            finansDetayBorc.Add("KART_ALACAKLI", nakitKasa)
                            finansDetayBorc.Add("TUTAR", row("BORC"))
                            finansDetayBorc.Add("SECIM", 0)
                            finansDetayBorc.Add("FIS", "FOREGEN_KEY")
                            finansDetayBorc.Add("IS", "S")
                            finansDetayBorc.Add("ISLEM_TARIHI", belgeBilgileri.Tarih)
                            finansDetayBorc.Add("FK_PERSONEL", Sabitler.Kullanici)
                            finansDetayBorc.Add("YENIDEN_TAKSIT", 0)
                            finansDetayBorc.Add("TAKSIT_FISI", "FOREGEN_KEY")
                            finansDetayBorc.Add("TABLO", "FINANS_DETAY")
                            valueArray.Add(finansDetayBorc)
                        End If

                        ' YEREL_BORC uses the same booking as BORC, but always with DOVIZ_AD 1 and
                        ' KUR 1.
                        If Sabitler.CDec_(row("YEREL_BORC")) <> 0 Then
                            ' A row can yield up to three finance rows (ALACAK, BORC and
                            ' YEREL_BORC), each checked separately for a nonzero amount.
                            Dim finansDetayYerel As New Hashtable From {
                                {"ID", 0},
                                {"FINANS", "FOREGEN_KEY_2"},
                                {"DOVIZ_AD", 1},
                                {"KUR", 1}
                            }
                            finansDetayYerel.Add("FINANS_ISLEM_TURU", 2)
                            finansDetayYerel.Add("VADE_TARIHI", belgeBilgileri.Tarih)
                            finansDetayYerel.Add("KART_BORCLU", belgeBilgileri.Cari)
                            finansDetayYerel.Add("KART_ALACAKLI", nakitKasa)
                            finansDetayYerel.Add("TUTAR", row("YEREL_BORC"))
                            finansDetayYerel.Add("SECIM", 0)
                            finansDetayYerel.Add("FIS", "FOREGEN_KEY")
                            finansDetayYerel.Add("IS", "S")
                            finansDetayYerel.Add("ISLEM_TARIHI", belgeBilgileri.Tarih)
                            finansDetayYerel.Add("FK_PERSONEL", Sabitler.Kullanici)
                            finansDetayYerel.Add("YENIDEN_TAKSIT", 0)
                            finansDetayYerel.Add("TAKSIT_FISI", "FOREGEN_KEY")
                            finansDetayYerel.Add("TABLO", "FINANS_DETAY")
                            valueArray.Add(finansDetayYerel)
                        End If

                        ' The gift voucher row carries the existing voucher ID rather than 0, with
                        ' FIS set to FOREGEN_KEY.
                        If Sabitler.Clng_(row("HEDIYE_CEKI_ID")) > 0 Then
                            Dim hediyeCek As New Hashtable From {
                                {"ID", Sabitler.Clng_(row("HEDIYE_CEKI_ID"))},
                                {"FIS", "FOREGEN_KEY"},
                                {"IS", "S"},
                                {"TABLO", "POS_HEDIYE_CEKI"}
                            }
                            valueArray.Add(hediyeCek)
                        End If
                    Next

                    ' Refunds are appended on both paths, whether or not the payment query
                    ' returned rows.
                    GeriOdeme(valueArray, belgeBilgileri)
                    Return valueArray
                End If
                ' This is reached when the payment query gave no result. The list then holds only
                ' refund rows, and even an empty list lets the receipt be sent.
                GeriOdeme(valueArray, belgeBilgileri)
                Return valueArray
            End Using
        Catch ex As Exception
            Sabitler.GetLog(GetType(FisiKapat).ToString()).WriteError(ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Adds one type 2 row in local currency for each nonzero refund, with the customer as debtor
    ''' and the refund desk (or the user's desk) as creditor. Errors are logged and swallowed, so
    ''' the payment list built so far is still returned.
    ''' </summary>
    Private Sub GeriOdeme(valueArray As ArrayList, belgeBilgileri As BelgeBilgileri)
        Try
            ' Refunds come from a separate procedure keyed by the same receipt id. Their rows are
            ' appended after all payment rows.
            Using result As ResultDataTable = Sabitler.DblLocal.GetDataTable("EXEC POS_FISI_KAPAT_TAHSILAT_BILGILER_GERI_ODEME @POS_GECICI =" & belgeBilgileri.PosGecici)
                If result.NotNothing Then
                    For Each row As DataRow In result.Value.Rows
                        Dim nakitKasa As Long = Sabitler.Clng_(row("GERI_ODEME_KASA"))
                        If nakitKasa = 0 Then
                            nakitKasa = Sabitler.KullaniciKasasi
                        End If

                        ' GERI_ODENECK_TUTAR is written as TUTAR as stored, sign included. A row
                        ' with 0 adds nothing.
                        If Sabitler.CDec_(row("GERI_ODENECK_TUTAR")) <> 0 Then
                            Dim finansDetay As New Hashtable From {
                                {"ID", 0},
                                {"FINANS", "FOREGEN_KEY_2"},
                                {"DOVIZ_AD", 1},
                                {"KUR", 1}
                            }
                            finansDetay.Add("FINANS_ISLEM_TURU", 2)
                            finansDetay.Add("VADE_TARIHI", belgeBilgileri.Tarih)
                            finansDetay.Add("KART_BORCLU", belgeBilgileri.Cari)
                            finansDetay.Add("KART_ALACAKLI", nakitKasa)
                            finansDetay.Add("TUTAR", row("GERI_ODENECK_TUTAR"))
                            finansDetay.Add("SECIM", 0)
                            finansDetay.Add("IS", "S")
                            finansDetay.Add("ISLEM_TARIHI", belgeBilgileri.Tarih)
                            finansDetay.Add("FK_PERSONEL", Sabitler.Kullanici)
                            finansDetay.Add("YENIDEN_TAKSIT", 0)
                            finansDetay.Add("TAKSIT_FISI", "FOREGEN_KEY")
                            finansDetay.Add("TABLO", "FINANS_DETAY")
                            valueArray.Add(finansDetay)
                        End If
                    Next
                End If
            End Using
        Catch ex As Exception
            Sabitler.GetLog(GetType(FisiKapat).ToString()).WriteError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Option 17 adds vadegunu days to the closing date, for example the closing date plus 30 days.
    ''' Every other option goes to GetExpiryDate.
    ''' </summary>
    Private Function VadeBilgisiniVer(vadegunu As Long, vadesecenegi As Long, tarih As DateTime) As DateTime
        If vadesecenegi = 17 Then
            Return DateAdd(DateInterval.Day, vadegunu, tarih)
        End If
        ' For other options, VadeTarihiHesapla computes the date from the closing date and the
        ' option value. vadegunu is not used.
        Return VadeTarihiHesapla.GetExpiryDate(tarih, vadesecenegi)
    End Function

    ''' <summary>
    ''' Writes an expense voucher as FIS_TURU 12 with every line as incoming stock. Quantities and
    ''' payments are taken as absolute values.
    ''' </summary>
    Public Sub KaydetGiderPusulasi(id As Long)
        If Sabitler.HasEszamanlama AndAlso Not New CariToServer(id).Start Then
            Exit Sub
        End If

        Dim localData As LocalDataLayer = New LocalDataLayer()
        Dim serverData As ServerDataLayer = New ServerDataLayer()
        Try
            Dim posGecici As DataTable
            ' The voucher header comes from POS_GIDER_PUSULASI_KAPAT_POS_GECICI. Only Rows(0) is
            ' read afterwards.
            Using result As ResultDataTable = localData.GetDataTable("EXEC POS_GIDER_PUSULASI_KAPAT_POS_GECICI @ID=" + id.ToString)
                If Not result.NotNothing Then
                    Return
                End If
                posGecici = result.Value
            End Using
            If FisGonderilmisMi(serverData, localData, id, posGecici.Rows(0)) Then
                Exit Sub
            End If
            Dim belgeNo As String = BelgeNoVer(id, posGecici.Rows(0)("SERI_NO").ToString, posGecici.Rows(0)("BELGE_NUMARASI").ToString)

            ' As in KaydetIkram, the receipt id is passed to the detail procedure through a
            ' parameter table.
            Dim tableName As New Hashtable From {
                {"POS_GECICI", id}
            }

            Dim posGeciciDetay As DataTable
            If Sabitler.PosRenkBeden Then
                Using result As ResultDataTable = localData.GetDataTable("POS_GECICI_DETAY_PROCEDURE_RENK_BEDEN", tableName)
                    If Not result.NotNothing Then
                        Return
                    End If
                    posGeciciDetay = result.Value
                End Using
            Else
                Using result As ResultDataTable = localData.GetDataTable("POS_GECICI_DETAY_PROCEDURE", tableName)
                    If Not result.NotNothing Then
                        Return
                    End If
                    posGeciciDetay = result.Value
                End Using
            End If

            ' Here iskontoToplami sums the line discounts and toplam the line gross. Both are
            ' rounded before the totals are rebuilt.
            Dim iskontoToplami As Decimal
            Dim toplam As Decimal
            Dim valueArray As New ArrayList
            Dim kdvToplami As Decimal
            Dim fisTipi As Integer = 11
            ' This mapping differs from KaydetFis: only 7 gives 36, while 10 and 11 stay 11. The
            ' result is used only for the rounding check; the document is always type 12.
            Select Case Sabitler.CInt_(posGecici.Rows(0)("FIS_TIPI"))
                Case 1, 3, 4, 5
                    fisTipi = 35
                Case 8
                    fisTipi = 35
                Case 7
                    fisTipi = 36
            End Select
            Dim toplamTutar As Decimal = Sabitler.CDec_(posGecici.Rows(0)("TUTAR"))
            Dim iskontoToplam As Decimal = localData.GetDecimal("EXEC POS_FISI_KAPAT_TAHSILAT_ISKONTO_TOPLAMI @POS_GECICI=" & id.ToString)
            ' The receipt discount and its rate follow KaydetFis, except that negative detail
            ' lines are not added. With TUTAR 90 and a stored discount of 10, the rate is 10 * 100
            ' / 100 = 10.
            Dim cariIndirimToplami As Decimal = Sabitler.CDec_(posGecici.Rows(0)("CARI_INDIRIM_TOPLAMI")) + iskontoToplam
            Dim satirIskontoToplami As Decimal = Sabitler.CDec_(posGecici.Rows(0)("SATIR_ISKONTO_TOPLAMI"))
            Dim fisIskontoOrani As Decimal
            If toplamTutar + cariIndirimToplami + satirIskontoToplami <> 0 Then
                Dim toplam1 As Decimal = toplamTutar + cariIndirimToplami
                If toplam1 <> 0 Then
                    fisIskontoOrani = cariIndirimToplami * 100 / toplam1
                Else
                    fisIskontoOrani = 0
                End If
            Else
                fisIskontoOrani = 0
            End If
            Dim lokasyon As Long = Sabitler.Clng_(posGecici.Rows(0)("LOKASYON"))
            For Each row As DataRow In posGeciciDetay.Rows
                Dim fiyat As Decimal = 0
                Dim dahilFiyat As Decimal = 0
                ' Every detail line is written here, whatever the sign of its TUTAR; no line is
                ' filtered out as in KaydetFis.
                Dim satirSira As Long = serverData.GetSatirNo
                Dim carpan As Decimal = Sabitler.CDec_(row("FIYAT_CARPANI"))
                If carpan = 0 Then
                    carpan = 1
                End If
                Dim miktar As Decimal = Sabitler.CDec_(row("MIKTAR")) * carpan
                ' Because of Math.Abs, a negative line is written like a positive one; it is not
                ' turned into receipt discount as in KaydetFis.
                miktar = Math.Abs(miktar)
                Dim isk As Decimal
                Dim satirIskonto As Decimal = Sabitler.CDec_(row("ISKONTO_TUTAR")) + Sabitler.CDec_(row("PROMASYON"))
                Dim kdv As Decimal = Sabitler.CDec_(row("KDV_PAREKENDE"))
                ' tutar keeps its sign. Only miktar is made absolute, and the prices are made
                ' positive through Math.Abs below.
                Dim tutar As Decimal = Sabitler.CDec_(row("TUTAR"))
                Dim iskontoOrani As Decimal = Sabitler.CDec_(Utility.Util.IndirimYuzdesi(row("ISKONTO").ToString))
                Dim rowLokasyon As Long = Sabitler.Clng_(row("LOKASYON"))

                If Sabitler.CDec_(row("MIKTAR")) <> 0 Then
                    Dim ivmi As Boolean = Sabitler.CBool_(row("KDV_DAHILMI"), False)
                    If satirIskonto = 0 Then
                        isk = tutar / Math.Abs(miktar)
                        isk = Math.Abs(isk)

                        If isk > 0 Then
                            If ivmi Then
                                fiyat = isk / (100 + kdv) * 100
                                dahilFiyat = isk
                            Else
                                fiyat = isk
                                dahilFiyat = fiyat / 100 * (100 + kdv)
                            End If
                        End If
                    ElseIf tutar <> 0 Then
                        ' The condition is tutar <> 0, so a negative TUTAR with a line discount
                        ' also takes this branch. TUTAR -90, discount 10 and quantity 2 give isk
                        ' |(-90 + 10) / 2| = 40 and a rate of 100 - (-9000 / -80) = -12.5.
                        isk = (tutar + satirIskonto) / Math.Abs(miktar)

                        iskontoOrani = 100 - (tutar * 100 / (tutar + satirIskonto))
                        isk = Math.Abs(isk)
                        If ivmi Then
                            fiyat = isk / (100 + kdv) * 100

                            dahilFiyat = isk
                        Else
                            fiyat = isk
                            dahilFiyat = fiyat / 100 * (100 + kdv)
                        End If
                    Else
                        fiyat = 0
                        dahilFiyat = 0
                        iskontoOrani = 0
                    End If
                End If

                ' miktar is already absolute, so every amount derived from it here is computed on
                ' a positive quantity.
                Dim satirIskontoTutar As Decimal = (fiyat / 100 * iskontoOrani) * miktar
                'Satırların toplamından satır indirimini çıkartıyoruz.
                Dim kdvMatrahi As Decimal = ((fiyat * miktar) - satirIskontoTutar)
                'Satırlardan çıkan tutar üzerinde fişin genel indirimini hesaplıyoruz
                kdvMatrahi = kdvMatrahi / 100 * (100 - fisIskontoOrani)

                Dim kdvTutari As Decimal = kdvMatrahi / 100 * kdv
                ' The line's share of the receipt discount uses the same base as the VAT step:
                ' gross minus line discount, times the receipt rate.
                Dim ffIskontotutar As Decimal = ((fiyat * miktar) - satirIskontoTutar) / 100 * fisIskontoOrani
                Dim iskontoHesap As Decimal = Sabitler.CDec_(Utility.Util.IndirimYuzdesi(CStr(iskontoOrani) & "+" & CStr(fisIskontoOrani)))

                ' Here toplam is the line gross and iskontoToplami the line discount.
                toplam = toplam + (fiyat * miktar)
                ' isk is reused to hold the line discount amount, which is both added to
                ' iskontoToplami and written as TOPLAM_SATIR_ISKONTOSU.
                isk = satirIskontoTutar
                iskontoToplami = iskontoToplami + isk
                kdvToplami += kdvTutari

                Dim h As Hashtable = New Hashtable From {
                    {"ID", 0},
                    {"FIS", "FOREGEN_KEY"},
                    {"LOKASYON", If(rowLokasyon > 0, rowLokasyon, lokasyon)},
                    {"STOK", row("STOK")},
                    {"KOD", row("KOD")},
                    {"STOK_CINSI", row("STOK_CINSI")},
                    {"STOK_BIRIM", row("STOK_BIRIM")}
                }
                If Not String.IsNullOrWhiteSpace(row("IC_BARKOD").ToString) Then
                    h.Add("BARKOD", row("IC_BARKOD"))
                    h.Add("KOLI_BARKODU", row("BARKOD"))
                Else
                    h.Add("BARKOD", row("BARKOD"))
                End If

                ' The line text comes from the AD column here, not ACIKLAMA.
                h.Add("ACIKLAMA", row("AD").ToString.ExTrimTwoSpace)
                h.Add("DOVIZ_AD", Sabitler.DovizAdId)
                h.Add("CARPAN", row("CARPAN"))
                h.Add("MIKTAR_FIS", miktar)
                h.Add("MIKTAR_BEDELSIZ", 0)
                ' Every line is incoming stock. Quantity 2 with CARPAN 6 gives MIKTAR_GIRIS 12 and
                ' MIKTAR_CIKIS 0.
                h.Add("MIKTAR_GIRIS", miktar * Sabitler.CDec_(row("CARPAN")))
                h.Add("MIKTAR_CIKIS", 0)
                h.Add("ANLASMA_FIYAT", 0)
                h.Add("FIYAT", fiyat)
                h.Add("HESAPLANAN_FIYAT", fiyat)
                h.Add("DAHIL_FIYAT", dahilFiyat)
                h.Add("TUTAR", fiyat * miktar)
                h.Add("DAHIL_TUTAR", dahilFiyat * miktar)
                h.Add("ISKONTO", iskontoOrani)
                h.Add("ISKONTO_HESAP", iskontoHesap)
                h.Add("OTV_ORAN", "")
                h.Add("OTV_TUTAR", "")
                h.Add("KDV_TOPTAN", row("KDV_PAREKENDE"))
                h.Add("TEVKIF", "")
                h.Add("KUR", 1)
                h.Add("PUAN", row("PUAN"))
                h.Add("FIYAT_FARKI", "")
                h.Add("SERINO_ZORUNLU", row("SERINO_ZORUNLU"))
                h.Add("FK_PERSONEL", row("GARSON"))
                h.Add("KAB", row("KAB"))
                h.Add("SATIR", satirSira)
                h.Add("BAGLI_SATIR", satirSira)
                h.Add("MASA", row("MASA"))
                h.Add("YEREL_KARSI_FIYAT", Sabitler.CDec_(row("SON_ALIS_FIYAT")) * Sabitler.CDec_(row("CARPAN"), 1))
                h.Add("BELGE_TARIHINDEKI_SON_ALIS_FIYATI", Sabitler.CDec_(row("SON_ALIS_FIYAT")) * Sabitler.CDec_(row("CARPAN"), 1))
                h.Add("HK_MIKTAR_FIS", "")
                h.Add("FATRALANDIRILMIS_IRSALIYEMI", 0)
                h.Add("URETILENMI", 0)
                h.Add("TOPLAM_SATIR_ISKONTOSU", isk)
                h.Add("TOPLAM_FIS_ISKONTOSU", ffIskontotutar)
                h.Add("TOPLAM_OTV", 0)
                h.Add("TOPLAM_KDV_MATRAHI", kdvMatrahi)
                h.Add("TOPLAM_KDV", kdvTutari)
                h.Add("TOPLAM_TEVKIF", 0)
                h.Add("FIS_DETAY_SATIR_TURU", row("ISLEM_DURUMU"))
                ' No code is passed, so FIS_TIPI 8 gets no 501 exemption here; only the zero-VAT
                ' e-invoicing rule can add the key.
                MuafiyetKoduEkle(row, h)
                Dim ikramOncesiFiyat As Decimal
                If IsNumeric(row("IKRAM_ONCESI_FIYAT")) AndAlso Sabitler.CDec_(row("IKRAM_ONCESI_FIYAT")) > 0 Then
                    ikramOncesiFiyat = Sabitler.CDec_(row("IKRAM_ONCESI_FIYAT")) / (100 + Sabitler.CDec_(row("KDV_PAREKENDE"))) * 100
                    h.Add("LISTE_FIYATI", ikramOncesiFiyat)
                Else
                    h.Add("LISTE_FIYATI", Sabitler.CDec_(row("LISTE_FIYATI")) / (100 + Sabitler.CDec_(row("KDV_PAREKENDE"))) * 100)
                End If

                h.Add("FIS_TARIHI", posGecici.Rows(0)("KAPANIS_TARIHI"))
                h.Add("FIS_TURU", 12)

                h.Add("TABLO", "FIS_DETAY")
                h.Add("IS", "S")
                valueArray.Add(h)
                If Sabitler.CBool_(row("SERINO_ZORUNLU"), False) Then
                    If Not String.IsNullOrWhiteSpace(row("SERI_NO").ToString) Then
                        Dim guranti_suresi As Integer = serverData.GetInt("SELECT GARANTI_SURESI FROM SERI_NO WHERE SERI_NO='" + row("SERI_NO").ToString.Trim.Replace("'", "''") + "' AND STOK=" + row("STOK").ToString)
                        Dim anaHashtable = New Hashtable From {
                                {"ID", 0},
                                {"STOK", row("STOK")},
                                {"FIS", "FOREGEN_KEY"},
                                {"FIS_DETAY", 0},
                                {"SERI_NO", row("SERI_NO")},
                                {"GARANTI_SURESI", guranti_suresi},
                                {"SATIR", satirSira},
                                {"SAYIM_MI", 0},
                                {"PASIF_YAPAN_FIS", 0},
                                {"TABLO", "SERI_NO"},
                                {"IS", "S"}
                            }
                        valueArray.Add(anaHashtable)
                    End If
                End If

                Dim geciciDetayTable As New Hashtable From {
                    {"POS_GECICI_DETAY", row("ID")},
                    {"STOK", row("STOK")},
                    {"MIKTAR", row("MIKTAR")}
                }

                Using result As ResultDataTable = localData.GetDataTable("POS_GECICI_DETAY_BIRLIKTE_SATILANLAR_AKTAR", geciciDetayTable)
                    If result.NotNothing Then
                        For i3 As Integer = 0 To result.Value.Rows.Count - 1
                            Dim h2 = New Hashtable From {
                            {"ID", 0},
                            {"FIS", "FOREGEN_KEY"},
                            {"LOKASYON", lokasyon},
                            {"STOK", result.Value.Rows(i3)("STOK")},
                            {"KOD", result.Value.Rows(i3)("KOD")},
                            {"STOK_CINSI", result.Value.Rows(i3)("STOK_CINSI")},
                            {"STOK_BIRIM", result.Value.Rows(i3)("STOK_BIRIM")}
                        }
                            If Not String.IsNullOrWhiteSpace(result.Value.Rows(i3)("IC_BARKOD").ToString) Then
                                h2.Add("BARKOD", result.Value.Rows(i3)("IC_BARKOD"))
                                h2.Add("KOLI_BARKODU", result.Value.Rows(i3)("BARKOD"))
                            Else
                                h2.Add("BARKOD", result.Value.Rows(i3)("BARKOD"))
                            End If
                            h2.Add("DOVIZ_AD", Sabitler.DovizAdId)
                            h2.Add("CARPAN", result.Value.Rows(i3)("CARPAN"))
                            ' Bundled quantities are made absolute and booked as incoming,
                            ' matching the voucher's own lines.
                            h2.Add("MIKTAR_FIS", Math.Abs(Sabitler.CDec_(result.Value.Rows(i3)("MIKTAR"))))
                            h2.Add("MIKTAR_BEDELSIZ", 0)
                            h2.Add("MIKTAR_GIRIS", Math.Abs(Sabitler.CDec_(result.Value.Rows(i3)("MIKTAR"))) * Sabitler.CDec_(result.Value.Rows(i3)("CARPAN")))
                            h2.Add("MIKTAR_CIKIS", 0)
                            h2.Add("ANLASMA_FIYAT", 0)
                            h2.Add("FIYAT", 0)
                            h2.Add("DAHIL_FIYAT", 0)
                            h2.Add("TUTAR", 0)
                            h2.Add("DAHIL_TUTAR", 0)
                            h2.Add("ISKONTO", "")
                            h2.Add("ISKONTO_HESAP", 0)
                            h2.Add("OTV_ORAN", "")
                            h2.Add("OTV_TUTAR", "")
                            h2.Add("KDV_TOPTAN", 0)
                            h2.Add("TEVKIF", "")
                            h2.Add("KUR", 1)
                            h2.Add("PUAN", 0)
                            h2.Add("FIYAT_FARKI", "")
                            h2.Add("SERINO_ZORUNLU", "")
                            h2.Add("FK_PERSONEL", row("GARSON"))
                            h2.Add("SATIR", "")
                            h2.Add("BAGLI_SATIR", satirSira)
                            h2.Add("MASA", row("MASA"))
                            h2.Add("YEREL_KARSI_FIYAT", Sabitler.CDec_(result.Value.Rows(i3)("SON_ALIS_FIYAT")) * Sabitler.CDec_(result.Value.Rows(i3)("CARPAN"), 1))
                            h2.Add("BELGE_TARIHINDEKI_SON_ALIS_FIYATI", Sabitler.CDec_(result.Value.Rows(i3)("SON_ALIS_FIYAT")) * Sabitler.CDec_(result.Value.Rows(i3)("CARPAN"), 1))
                            h2.Add("HK_MIKTAR_FIS", "")
                            h2.Add("FATRALANDIRILMIS_IRSALIYEMI", 0)
                            h2.Add("URETILENMI", 0)
                            h2.Add("TOPLAM_SATIR_ISKONTOSU", 0)
                            h2.Add("TOPLAM_FIS_ISKONTOSU", 0)
                            h2.Add("TOPLAM_OTV", 0)
                            h2.Add("TOPLAM_KDV_MATRAHI", 0)
                            h2.Add("TOPLAM_KDV", 0)
                            h2.Add("TOPLAM_TEVKIF", 0)
                            ' Bundled lines get type 4 and VAT 0 here, and their LOKASYON is the
                            ' header location.
                            h2.Add("FIS_DETAY_SATIR_TURU", 4)
                            h2.Add("HESAPLANAN_FIYAT", 0)
                            h2.Add("LISTE_FIYATI", 0)
                            h2.Add("FIS_TARIHI", posGecici.Rows(0)("KAPANIS_TARIHI"))
                            h2.Add("FIS_TURU", 12)
                            h2.Add("TABLO", "FIS_DETAY")
                            h2.Add("IS", "S")
                            valueArray.Add(h2)
                        Next
                    End If
                End Using
            Next

            toplam = Aritmetik.GetInstance.Yuvarla(toplam)
            iskontoToplami = Aritmetik.GetInstance.Yuvarla(iskontoToplami)
            ' The receipt discount is rebuilt from the rounded gross and the rounded line
            ' discount, as in KaydetFis.
            cariIndirimToplami = ((toplam - iskontoToplami) / 100) * fisIskontoOrani
            cariIndirimToplami = Aritmetik.GetInstance.Yuvarla(cariIndirimToplami)
            kdvToplami = Aritmetik.GetInstance.Yuvarla(kdvToplami)
            ' Gross 200, line discount 20, receipt discount 18 and VAT 28.8 give a grand total of
            ' 190.8, before any rounding adjustment.
            Dim genelToplam As Decimal = toplam - iskontoToplami - cariIndirimToplami + kdvToplami

            Dim yuvarlamaHesaplama As Decimal
            ' Signs are ignored: TUTAR -100 against a computed 100 needs no adjustment, while -100
            ' against 100.02 gives YUVARLAMA 0.02.
            If Math.Abs(toplamTutar) <> Math.Abs(genelToplam) AndAlso {11, 35}.In(fisTipi) Then
                yuvarlamaHesaplama = genelToplam - Math.Abs(toplamTutar)
                genelToplam -= yuvarlamaHesaplama
            End If
            cariIndirimToplami = Aritmetik.GetInstance.Yuvarla(cariIndirimToplami)
            ' Unlike the sale header, this one has no GONDERIM_ADRESI and no VERGI_MUAFIYET_KODU
            ' key.
            Dim fis As Hashtable = New Hashtable From {
                {"ID", 0},
                {"FIS_TURU", 12},
                {"LOKASYON", lokasyon},
                {"CARI", posGecici.Rows(0)("CARI")},
                {"CARI_ADRES", posGecici.Rows(0)("CARI_ADRES")},
                {"PROJE", Sabitler.VarsayilanProje},
                {"BELGENO", belgeNo},
                {"FIS_TARIHI", posGecici.Rows(0)("KAPANIS_TARIHI")},
                {"ISLEM_TARIHI", posGecici.Rows(0)("KAPANIS_TARIHI")},
                {"DOVIZ_AD", Sabitler.DovizAdId},
                {"DOVIZ_KUR", 1},
                {"CARI_DOVIZ_KUR", 1},
                {"DOVIZ_KUR_SECIMI", Sabitler.DovizKurSecimiId},
                {"CARI_PERSONEL", posGecici.Rows(0)("PERSONEL")},
                {"SATIR_TOPLAM", toplam},
                {"SATIR_ISKONTO_TOPLAM", iskontoToplami},
                {"FIS_ISKONTO_ORAN", fisIskontoOrani},
                {"FIS_ISKONTO_TOPLAM", cariIndirimToplami},
                {"YUVARLAMA", yuvarlamaHesaplama},
                {"KDV_TOPLAM", kdvToplami},
                {"OTV_TOPLAM", 0},
                {"TEFKIFAT_TOPLAM", 0},
                {"GENELTOPLAM", genelToplam},
                {"DURUM", 1},
                {"VADE_SECENEKLERI", posGecici.Rows(0)("VADE_SECENEKLERI")},
                {"ACIKLAMA", posGecici.Rows(0)("NOTU")},
                {"YAZAR_KASA_NO", posGecici.Rows(0)("PC_ID")},
                {"YAZAR_KASA_FIS_NO", id},
                {"FIS_CARIYI_ETKILERMI", 1},
                {"FIS_BASIM_TIPI", posGecici.Rows(0)("FIS_TIPI")},
                {"CARI_DOVIZ_AD", 1},
                {"E_FATURA_GIDIS_KODU_GECICI", posGecici.Rows(0)("E_FATURA_GIDIS_KODU_GECICI")},
                {"E_FATURA_BELGE_NO_GEICICI", posGecici.Rows(0)("E_FATURA_BELGE_NO_GEICICI")},
                {"TABLO", "FIS"},
                {"IS", "S"}
            }

            Dim vadeTarihi = VadeBilgisiniVer(Sabitler.Clng_(posGecici.Rows(0)("VADE")), Sabitler.Clng_(posGecici.Rows(0)("VADE_SECENEKLERI")), Sabitler.CDate_(posGecici.Rows(0)("KAPANIS_TARIHI")))
            fis.Add("VADE", vadeTarihi)

            Dim valueArray2 As New ArrayList From {
                fis
            }

            ' This is the same rebuild as in KaydetFis: with a positive receipt rate,
            ' ISKONTO_HESAP on each priced row is recomputed from its ISKONTO and the receipt
            ' rate.
            For i2 As Integer = 0 To valueArray.Count - 1
                If fisIskontoOrani > 0 Then
                    Dim h As Hashtable = TryCast(valueArray(i2), Hashtable)
                    If Sabitler.CDec_(h("FIYAT")) > 0 Then
                        h("ISKONTO_HESAP") = Utility.Util.IndirimYuzdesi(h("ISKONTO").ToString & "+" & fisIskontoOrani.ToString)
                    End If
                    valueArray2.Add(h)
                Else
                    valueArray2.Add(valueArray(i2))
                End If

            Next

            FisPosBilgileri(posGecici, valueArray2)
            FisEkEfaturaBilgileri(posGecici, valueArray2)
            FisPosYetkiVeAdisyonYazdirmaBilgileri(localData, valueArray2, id)

            ' Tutar is the grand total after the rounding adjustment, without the extra Yuvarla15
            ' the sale path applies. Cari is copied even when it is 0.
            Dim bb = New BelgeBilgileri With {
                .VadeTarihi = vadeTarihi,
                .Cari = Sabitler.Clng_(posGecici.Rows(0)("CARI")),
                .Tutar = genelToplam,
                .PosGecici = id,
                .Tarih = Sabitler.CDate_(posGecici.Rows(0)("KAPANIS_TARIHI")),
                .Aciklama = posGecici.Rows(0)("NOTU").ToString,
                .FisTipi = 12,
                .BelgeNo = belgeNo
            }

            ' The finance rows run the other way from a sale: the customer is creditor.
            Dim valueArray3 = GiderPusulasiFinansBilgileri(bb)
            ' The loyalty rows are appended to the voucher's finance list, as for sales.
            PuanBilgileri(valueArray3, bb)
            If Not IsNothing(valueArray3) Then
                Dim tav As Hashtable = New Hashtable From {
                    {"ID", id},
                    {"ISLEDI", 0},
                    {"FIS", 0},
                    {"BELGE_NO", belgeNo}
                }
                ' As in KaydetFis, a failed write of the ISLEDI 0 link row stops the voucher
                ' before anything is queued or sent.
                If Not localData.SaveRow("POS_ANADATAYA_ISLEDI", tav) Then
                    Exit Sub
                End If

                ' No e-send row is queued for vouchers, and no linked MERKEZ_ID record is closed
                ' on this path.
                If Not Sabitler.HasEszamanlama Then
                    serverData.AddLastRunSql("UPDATE POS_GECICI SET FIS=FOREGEN_KEY, ANA_DATAYA_ISLENDI = 1  WHERE ID=" + id.ToString) 'İşlendikten hemen sonra
                    serverData.AddLastRunSql("UPDATE POS_GECICI SET BELGE_NUMARASI='" + Replace(belgeNo, "'", "''") + "' WHERE ID=" + id.ToString + " AND  RTRIM(LTRIM(ISNULL(BELGE_NUMARASI,'')))=''")
                    serverData.AddLastRunSql("UPDATE PUAN_GECICI SET FIS =FOREGEN_KEY   WHERE POS_GECICI=" + id.ToString)
                End If

                FinansKapat(serverData, bb)

                serverData.AddLastRunSql("EXEC FIS_DETAY_BELGE_DETAY_SATIR_ID_UPDATE_POS @FIS =FOREGEN_KEY")
                ' GiderPusulasiFisLocalToServer receives the document rows and the finance rows as
                ' two lists, like the sale save.
                serverData.GiderPusulasiFisLocalToServer(valueArray2, valueArray3)

                ' In sync mode the link row is rewritten with ISLEDI 1 and the server id. If that
                ' fails, the three direct updates follow, as in KaydetFis.
                If Sabitler.HasEszamanlama AndAlso Not serverData.KayitDurumu.Hatavarmi Then
                    tav("ISLEDI") = 1
                    tav("FIS") = serverData.KayitDurumu.Id
                    If Not localData.SaveRow("POS_ANADATAYA_ISLEDI", tav) Then
                        localData.SaveRow("UPDATE POS_GECICI SET FIS=" + serverData.KayitDurumu.Id.ToString + ", ANA_DATAYA_ISLENDI = 1  WHERE ID=" + id.ToString, True)
                        localData.SaveRow("UPDATE POS_GECICI SET BELGE_NUMARASI='" + Replace(belgeNo, "'", "''") + "' WHERE ID=" + id.ToString + " AND  RTRIM(LTRIM(ISNULL(BELGE_NUMARASI,'')))=''", True)
                        localData.SaveRow("UPDATE PUAN_GECICI SET FIS =" + serverData.KayitDurumu.Id.ToString + "   WHERE POS_GECICI=" + id.ToString, True)
                    End If
                End If
            End If
        Catch ex As Exception
            Sabitler.GetLog(GetType(FisiKapat).ToString()).WriteError(ex)
        Finally
            localData.Dispose()
            serverData.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Same layout as FisFinansBilgileri, but the customer is creditor (KART_ALACAKLI) and the type
    ''' is always 54.
    ''' </summary>
    Private Function GiderPusulasiFinansBilgileri(belgeBilgileri As BelgeBilgileri) As ArrayList
        Try
            Dim valueArray As New ArrayList

            Dim finans As Hashtable = New Hashtable From {
                {"ID", 0},
                {"PROJE", Sabitler.VarsayilanProje},
                {"LOKASYON", Sabitler.Lokasyon},
                {"KASA_AD", Sabitler.KullaniciKasasi},
                {"BELGENO", belgeBilgileri.BelgeNo},
                {"TARIH", belgeBilgileri.Tarih},
                {"FIS", "FOREGEN_KEY"},
                {"IS", "S"},
                {"TABLO", "FINANS"}
            }
            valueArray.Add(finans)

            Dim finansDetay As New Hashtable From {
                {"ID", 0},
                {"FINANS", "FOREGEN_KEY_2"},
                {"DOVIZ_AD", Sabitler.DovizAdId},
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
                {"YENIDEN_TAKSIT", 1},
                {"TAKSIT_FISI", "FOREGEN_KEY"},
                {"FK_PERSONEL", Sabitler.Kullanici},
                {"TABLO", "FINANS_DETAY"}
            }

            valueArray.Add(finansDetay)
            ' A Nothing from the payment builder makes this method return Nothing too, so the
            ' voucher is not sent or marked.
            Dim r As ArrayList = GiderPusulasiTahsilatBilgileri(belgeBilgileri)
            If Not IsNothing(r) Then
                For i7 As Integer = 0 To r.Count - 1
                    valueArray.Add(r(i7))
                Next
            Else
                Return Nothing
            End If

            ' Installments follow the sale rule, but TahsilatlarToplami here is a sum of absolute
            ' payments, and FisTipi 12 gives YON -1.
            TaksitBilgileriniEkle(belgeBilgileri, valueArray)

            Return valueArray

        Catch ex As Exception
            Sabitler.GetLog(GetType(FisiKapat).ToString()).WriteError(ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' With no payment rows and no error, this returns an empty list, so the voucher is still
    ''' saved. Nothing is returned only on an error.
    ''' </summary>
    Private Function GiderPusulasiTahsilatBilgileri(belgeBilgileri As BelgeBilgileri) As ArrayList
        Try
            ' The same payment procedure as for sales is used; only the booking direction and
            ' signs differ.
            Using result As ResultDataTable = Sabitler.DblLocal.GetDataTable("EXEC POS_FISI_KAPAT_TAHSILAT_BILGILER @POS_GECICI =" & belgeBilgileri.PosGecici)
                If result.NotNothing Then
                    Dim valueArray As New ArrayList

                    Dim finans As Hashtable = New Hashtable From {
                        {"ID", 0},
                        {"PROJE", Sabitler.VarsayilanProje},
                        {"LOKASYON", Sabitler.Lokasyon},
                        {"KASA_AD", Sabitler.KullaniciKasasi},
                        {"BELGENO", belgeBilgileri.BelgeNo},
                        {"TARIH", belgeBilgileri.Tarih},
                        {"FIS", "FOREGEN_KEY"},
                        {"IS", "S"},
                        {"TABLO", "FINANS"}
                    }


                    For Each row As DataRow In result.Value.Rows
                        ' The running total adds absolute values, so a payment of -50 counts as 50
                        ' toward the down payment.
                        belgeBilgileri.TahsilatlarToplami += Math.Abs(Sabitler.CDec_(row("ALACAK")))

                        Dim kartId As Long = Sabitler.Clng_(row("KART_ID"))
                        ' A new hashtable is made for every row, but it is filled and added only
                        ' when ALACAK is nonzero.
                        Dim finansDetay As New Hashtable
                        If Sabitler.CDec_(row("ALACAK")) <> 0 Then
                            finansDetay.Add("ID", 0)
                            finansDetay.Add("FINANS", "FOREGEN_KEY_2")
                            finansDetay.Add("DOVIZ_AD", row("DOVIZ_AD_ALACAK"))
                            finansDetay.Add("KUR", row("KUR_ALACAK"))
                            ' Cash desks give 2, the loyalty card 79, and id 119 gives 119. Ids
                            ' below -1 give 68 and all other ids 55, both with a due date from
                            ' GetPosVadesi.
                            If Sabitler.NakitKasalar.Contains(kartId) OrElse kartId = Sabitler.KullaniciKasasi Then
                                finansDetay.Add("FINANS_ISLEM_TURU", 2)
                                finansDetay.Add("VADE_TARIHI", belgeBilgileri.Tarih)
                            ElseIf kartId = Sabitler.PuanKartId Then
                                finansDetay.Add("FINANS_ISLEM_TURU", 79)
                                finansDetay.Add("VADE_TARIHI", belgeBilgileri.Tarih)
                            ElseIf kartId = 119 Then
                                finansDetay.Add("FINANS_ISLEM_TURU", 119) ' HEDIYE CEKI TAHSILATI
                                finansDetay.Add("VADE_TARIHI", belgeBilgileri.Tarih)
                                finansDetay.Add("unboundKUPON", Sabitler.Clng_(row("KUPON")))
                            Else
                                If kartId < -1 Then
                                    finansDetay.Add("FINANS_ISLEM_TURU", 68)
                                    finansDetay.Add("VADE_TARIHI", Taksitci.GetInstance.GetPosVadesi(kartId, Date.Now.Date))
                                Else
                                    finansDetay.Add("FINANS_ISLEM_TURU", 55)
                                    finansDetay.Add("VADE_TARIHI", Taksitci.GetInstance.GetPosVadesi(kartId, Date.Now.Date))
                                End If
                            End If

                            ' The customer is debtor and the absolute card id is creditor, the
                            ' reverse of a sale's payment rows.
                            finansDetay.Add("KART_BORCLU", belgeBilgileri.Cari)
                            finansDetay.Add("KART_ALACAKLI", Math.Abs(kartId))
                            ' The amount is made absolute, so ALACAK -50 is written as TUTAR 50.
                            finansDetay.Add("TUTAR", Math.Abs(Sabitler.CDec_(row("ALACAK"))))
                            finansDetay.Add("SECIM", 0)
                            finansDetay.Add("FIS", "FOREGEN_KEY")
                            finansDetay.Add("IS", "S")
                            finansDetay.Add("ISLEM_TARIHI", belgeBilgileri.Tarih)
                            finansDetay.Add("FK_PERSONEL", Sabitler.Kullanici)
                            finansDetay.Add("TABLO", "FINANS_DETAY")
                            valueArray.Add(finansDetay)
                        End If
                    Next
                    Return valueArray
                Else
                    If result.IsError Then
                        Return Nothing
                    End If
                    Return New ArrayList
                End If
            End Using
        Catch ex As Exception
            Sabitler.GetLog(GetType(FisiKapat).ToString()).WriteError(ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' In sync mode, the receipt's customer is first stamped onto the local loyalty rows. Each row
    ''' is then copied into the list with ID "" and FIS set to FOREGEN_KEY.
    ''' </summary>
    Private Sub PuanBilgileri(ByRef valueArray As ArrayList, belgeBilgileri As BelgeBilgileri)
        Try
            If Sabitler.HasEszamanlama Then
                Sabitler.DblLocal.SaveRow($"UPDATE PUAN_GECICI SET CARI={belgeBilgileri.Cari} WHERE POS_GECICI={belgeBilgileri.PosGecici}", True)
            End If

            ' Only the listed columns are read. The local FIS value is read but replaced by
            ' FOREGEN_KEY in the copy.
            Using result As ResultDataTable = Sabitler.DblLocal.GetDataTable("SELECT CARI,POS_GECICI,FIS,KAZANILAN,HARCANAN FROM PUAN_GECICI " & " WHERE  POS_GECICI =" & belgeBilgileri.PosGecici)
                If result.NotNothing Then
                    For Each row As DataRow In result.Value.Rows
                        Dim puan As Hashtable = New Hashtable From {
                        {"ID", ""},
                        {"CARI", row("CARI")},
                        {"POS_GECICI", row("POS_GECICI")},
                        {"FIS", "FOREGEN_KEY"},
                        {"KAZANILAN", row("KAZANILAN")},
                        {"HARCANAN", row("HARCANAN")},
                        {"TABLO", "PUAN"},
                        {"IS", "S"}
                    }
                        ' ByRef lets the method reach the caller's variable, but it only adds to
                        ' the list and never replaces it.
                        valueArray.Add(puan)
                    Next
                End If
            End Using

        Catch ex As Exception
            Sabitler.GetLog(GetType(FisiKapat).ToString()).WriteError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' An id of 0 adds nothing and binds nothing.
    ''' </summary>
    Private Sub FisPosYetkiVeAdisyonYazdirmaBilgileri(dbl As LocalDataLayer, ByRef valueArray As ArrayList, posGeciciId As Long)
        If posGeciciId = 0 Then
            Exit Sub
        End If
        ' Rows still at POS_GECICI 0 must be bound to this receipt before the query below, so that
        ' they are included in it.
        FiyatGorleriBuFiseBagla(dbl, posGeciciId)

        ' Each authorisation row is copied with its SATIR, question, date, both users and JOKER
        ' into FIS_POS_YETKILI_ISLEMLERI.
        Using result As ResultDataTable = dbl.GetDataTable("SELECT SATIR,POS_YETKI_SORUSU,TARIH,KULLANICI,YETKILI_KULLANICI,JOKER FROM POS_YETKILI_ISLEMLERI WHERE POS_GECICI=" & posGeciciId.ToString)
            If result.NotNothing Then
                For Each row As DataRow In result.Value.Rows
                    Dim adisyon As Hashtable = New Hashtable From {
                    {"ID", 0},
                    {"FIS", "FOREGEN_KEY"},
                    {"SATIR", row("SATIR")},
                    {"POS_YETKI_SORUSU", row("POS_YETKI_SORUSU")},
                    {"TARIH", row("TARIH")},
                    {"KULLANICI", row("KULLANICI")},
                    {"YETKILI_KULLANICI", row("YETKILI_KULLANICI")},
                    {"JOKER", row("JOKER")},
                    {"IS", "S"},
                    {"TABLO", "FIS_POS_YETKILI_ISLEMLERI"}
                }
                    valueArray.Add(adisyon)
                Next
            End If
        End Using

        ' Bill print rows from POS_GECICI_ADISYON become FIS_POS_ADISYON rows and are appended
        ' after all authorisation rows.
        Using result As ResultDataTable = dbl.GetDataTable("SELECT TARIH,KULLANICI,PARCALI_ADISYON FROM POS_GECICI_ADISYON WHERE POS_GECICI=" & posGeciciId.ToString)
            If result.NotNothing Then
                For Each row As DataRow In result.Value.Rows
                    Dim adisyon As Hashtable = New Hashtable() From {
                    {"ID", 0},
                    {"FIS", "FOREGEN_KEY"},
                    {"TARIH", row("TARIH")},
                    {"KULLANICI", row("KULLANICI")},
                    {"PARCALI_ADISYON", row("PARCALI_ADISYON")},
                    {"IS", "S"},
                    {"TABLO", "FIS_POS_ADISYON"}
                }
                    valueArray.Add(adisyon)
                Next
            End If
        End Using

    End Sub

    ''' <summary>
    ''' Claims every authorisation row with POS_GECICI 0 for this receipt.
    ''' </summary>
    Private Shared Sub FiyatGorleriBuFiseBagla(dbl As LocalDataLayer, posGeciciId As Long)
        ' Negative ids are also ignored here, while the caller screens out only 0.
        If posGeciciId > 0 Then
            Dim sql = "UPDATE POS_YETKILI_ISLEMLERI SET POS_GECICI = " & posGeciciId & " WHERE POS_GECICI = 0"
            dbl.SaveRow(sql, True)
        End If
    End Sub

    ''' <summary>
    ''' Stores the receipt totals locally. The math follows KaydetFis, but every line is counted
    ''' with its absolute quantity, and negative lines are not added to the receipt discount.
    ''' </summary>
    Public Sub SaveFisToplamlar(id As Long)
        Try
            Dim posGecici As DataTable
            ' This method reads its own KDV_HESAP header and detail procedures, not the ones
            ' KaydetFis uses.
            Using result As ResultDataTable = Sabitler.DblLocal.GetDataTable("EXEC POS_FISI_KAPAT_POS_GECICI_KDV_HESAP @ID=" & id.ToString)
                If result.NotNothing Then
                    posGecici = result.Value
                Else
                    Exit Sub
                End If
            End Using

            If IsNothing(posGecici) OrElse posGecici.Rows.Count = 0 Then
                Exit Sub
            End If

            Dim posGeciciDetay As DataTable
            Using result As ResultDataTable = Sabitler.DblLocal.GetDataTable("EXEC POS_GECICI_DETAY_PROCEDURE_KDV_HESAP @POS_GECICI=" & id.ToString)
                If result.NotNothing Then
                    posGeciciDetay = result.Value
                Else
                    Exit Sub
                End If
            End Using

            ' foh here sums the line discounts, the role toplam plays in KaydetFis, while toplam
            ' holds the line gross.
            Dim foh As Decimal = 0
            Dim toplam As Decimal = 0
            Dim kdvToplami As Decimal = 0
            Dim toplamTutar As Decimal = Sabitler.CDec_(posGecici.Rows(0)("TUTAR"))
            Dim iskontoToplami As Decimal = Sabitler.DblLocal.GetDecimal("EXEC POS_FISI_KAPAT_TAHSILAT_ISKONTO_TOPLAMI @POS_GECICI=" & id.ToString)
            Dim cariIndirimToplami As Decimal = Sabitler.CDec_(posGecici.Rows(0)("CARI_INDIRIM_TOPLAMI")) + iskontoToplami
            Dim satirIskontoToplami As Decimal = Sabitler.CDec_(posGecici.Rows(0)("SATIR_ISKONTO_TOPLAMI"))
            Dim fisIskontoOrani As Decimal
            If toplamTutar + cariIndirimToplami + satirIskontoToplami <> 0 Then
                Dim toplam1 As Decimal = toplamTutar + cariIndirimToplami
                If toplam1 <> 0 Then
                    fisIskontoOrani = cariIndirimToplami * 100 / toplam1
                Else
                    fisIskontoOrani = 0
                End If
            Else
                fisIskontoOrani = 0
            End If

            For Each row As DataRow In posGeciciDetay.Rows
                Dim fiyat As Decimal = 0
                Dim carpan As Decimal = Sabitler.CDec_(row("FIYAT_CARPANI"))
                If carpan = 0 Then
                    carpan = 1
                End If
                Dim miktar As Decimal = Sabitler.CDec_(row("MIKTAR")) * carpan
                ' miktar is made absolute, so a return line adds to the gross just like a sale
                ' line.
                miktar = Math.Abs(miktar)
                Dim isk As Decimal
                Dim satirIskonto As Decimal = Sabitler.CDec_(row("ISKONTO_TUTAR")) + Sabitler.CDec_(row("PROMASYON"))
                Dim kdv As Decimal = Sabitler.CDec_(row("KDV_PAREKENDE"))
                Dim tutar As Decimal = Sabitler.CDec_(row("TUTAR"))
                Dim iskontoOrani As Decimal = Sabitler.CDec_(Utility.Util.IndirimYuzdesi(row("ISKONTO").ToString))


                If Sabitler.CDec_(row("MIKTAR")) <> 0 Then
                    Dim ivmi As Boolean = Sabitler.CBool_(row("KDV_DAHILMI"), False)
                    If satirIskonto = 0 Then
                        isk = tutar / Math.Abs(miktar)
                        isk = Math.Abs(isk)
                        If isk > 0 Then
                            If ivmi Then
                                fiyat = isk / (100 + kdv) * 100
                            Else
                                fiyat = isk
                            End If
                        End If
                    ElseIf tutar > 0 Then
                        ' As in KaydetFis, only a positive TUTAR takes the discount branch. TUTAR
                        ' 90, discount 10 and absolute quantity 2 give a unit amount of 50 and a
                        ' rate of 10.
                        isk = (tutar + satirIskonto) / Math.Abs(miktar)
                        iskontoOrani = 100 - (tutar * 100 / (tutar + satirIskonto))
                        isk = Math.Abs(isk)
                        If ivmi Then
                            fiyat = isk / (100 + kdv) * 100
                        Else
                            fiyat = isk
                        End If
                    Else
                        fiyat = 0
                        iskontoOrani = 0
                    End If
                End If
                Dim satirIskontoTutar As Decimal = (fiyat / 100 * iskontoOrani) * miktar
                'Satırların toplamından satır indirimini çıkartıyoruz.
                Dim kdvMatrahi As Decimal = ((fiyat * miktar) - satirIskontoTutar)
                'Satırlardan çıkan tutar üzerinde fişin genel indirimini hesaplıyoruz
                kdvMatrahi = kdvMatrahi / 100 * (100 - fisIskontoOrani)
                Dim kdvTutari As Decimal = kdvMatrahi / 100 * kdv
                toplam = toplam + (fiyat * miktar)
                kdvToplami += kdvTutari
                ' foh collects each line's discount amount, which is stored as
                ' SATIR_ISKONTO_TOPLAM.
                foh = foh + satirIskontoTutar
            Next

            Dim aritmetikHesap As Utility.Aritmetik = Nothing
            ' Rounding uses Aritmetik only when the server is reachable and an instance can be
            ' obtained; otherwise Sabitler.Yuvarla is used.
            If Sabitler.DblServer.HasConnectDatabase() Then
                ' The same three rounding steps run on every branch. Only the rounding source
                ' differs.
                aritmetikHesap = GetAritmetik()
                If Not IsNothing(aritmetikHesap) Then
                    toplam = aritmetikHesap.Yuvarla(toplam)
                    foh = aritmetikHesap.Yuvarla(foh)
                    cariIndirimToplami = ((toplam - foh) / 100) * fisIskontoOrani
                    cariIndirimToplami = aritmetikHesap.Yuvarla(cariIndirimToplami)
                    kdvToplami = aritmetikHesap.Yuvarla(kdvToplami)
                Else
                    toplam = Sabitler.Yuvarla(toplam)
                    foh = Sabitler.Yuvarla(foh)
                    cariIndirimToplami = ((toplam - foh) / 100) * fisIskontoOrani
                    cariIndirimToplami = Sabitler.Yuvarla(cariIndirimToplami)
                    kdvToplami = Sabitler.Yuvarla(kdvToplami)
                End If
            Else
                toplam = Sabitler.Yuvarla(toplam)
                foh = Sabitler.Yuvarla(foh)
                cariIndirimToplami = ((toplam - foh) / 100) * fisIskontoOrani
                cariIndirimToplami = Sabitler.Yuvarla(cariIndirimToplami)
                kdvToplami = Sabitler.Yuvarla(kdvToplami)
            End If

            ' Gross 200, line discount 20, receipt discount 18 and VAT 28.8 give 190.8 before any
            ' adjustment.
            Dim genelToplamHesaplama As Decimal = toplam - foh - cariIndirimToplami + kdvToplami
            Dim yuvarlamaHesaplama As Decimal
            ' The total is forced to the receipt amount for every type, unlike KaydetFis, which
            ' does this only for 11 and 35.
            If Math.Abs(toplamTutar) <> Math.Abs(genelToplamHesaplama) Then
                ' TUTAR -100 against a computed 100.02 gives YUVARLAMA 0.02 and a stored total of
                ' 100, so the total is positive even when TUTAR is negative.
                yuvarlamaHesaplama = genelToplamHesaplama - Math.Abs(toplamTutar)
                genelToplamHesaplama -= yuvarlamaHesaplama
            End If
            ' The same rounding source chosen above is used once more for the receipt discount.
            If Not IsNothing(aritmetikHesap) Then
                cariIndirimToplami = aritmetikHesap.Yuvarla(cariIndirimToplami)
            Else
                cariIndirimToplami = Sabitler.Yuvarla(cariIndirimToplami)
            End If

            ' Deleting before inserting keeps one totals row per receipt.
            Dim sString As String = "DELETE FROM POS_FIS_TOPLAMLAR WHERE POS_GECICI=" & id.ToString
            Sabitler.DblLocal.SaveRow(sString, True)
            ' Each figure goes through Sabitler.BolgeselSayi before it is joined into the VALUES
            ' list, in the same order as the column list.
            sString = "INSERT INTO POS_FIS_TOPLAMLAR(POS_GECICI,SATIRLAR_TOPLAM,SATIR_ISKONTO_TOPLAM,FIS_ISKONTO_TOPLAM,KDV_TOPLAM,GENEL_TOPLAM,YUVARLAMA)
                         VALUES (" & id.ToString & "," & Sabitler.BolgeselSayi(toplam) & "," & Sabitler.BolgeselSayi(foh) & "," & Sabitler.BolgeselSayi(cariIndirimToplami) & "," & Sabitler.BolgeselSayi(kdvToplami) & "," & Sabitler.BolgeselSayi(genelToplamHesaplama) & "," & Sabitler.BolgeselSayi(yuvarlamaHesaplama) & ")"
            Sabitler.DblLocal.SaveRow(sString, True)
        Catch ex As Exception
            ' Errors are logged and not rethrown, so the caller cannot tell whether the totals row
            ' was stored.
            Sabitler.GetLog(GetType(FisiKapat).ToString()).WriteError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns Nothing when GetInstance throws, so SaveFisToplamlar can fall back to
    ''' Sabitler.Yuvarla.
    ''' </summary>
    Private Function GetAritmetik() As Utility.Aritmetik
        Try
            ' Any exception from GetInstance is swallowed without logging, and Nothing is
            ' returned.
            Return Utility.Aritmetik.GetInstance
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
End Class
