Imports UretimDll
Imports Utility
Imports Extensions

Public Class FisiKapat

    Private Shared ReadOnly Lazy As Lazy(Of FisiKapat) = New Lazy(Of FisiKapat)(Function() New FisiKapat())

    Public Shared ReadOnly Property GetInstance As FisiKapat
        Get
            Return Lazy.Value
        End Get
    End Property

    Private Sub New()

    End Sub

    ''' <summary>
    ''' Finds the records still waiting to be closed for one POS id on this till and sends each one
    ''' on. The procedure gets both the id and Sabitler.PcId and may return several rows. Each row
    ''' is handled independently. The Kaydet methods log and swallow their own exceptions, so one
    ''' failing receipt does not stop the rows after it.
    ''' </summary>
    Public Sub TekGonder(id As Long)
        ' The result is disposed by the Using block after the loop. Nothing is done when the query
        ' fails or returns no table. That leaves the receipt pending for a later call.
        Using result = Sabitler.DblLocal.GetDataTable("EXEC POS_FIS_KAPAT_BEKLEYEN @ID=" & id & ",@PCID=" & Sabitler.PcId)
            If result.NotNothing() Then
                For Each row As DataRow In result.Value.Rows
                    ' Rows with a zero, missing or unparsable ID are skipped and never sent.
                    If Clng_(row("ID"), 0) > 0 Then
                        ' FIS_TIPI 2 goes to the expense-slip path. Every other type, including
                        ' returns, goes through KaydetFis. Complimentary and cancelled receipts
                        ' are not dispatched here; they have their own public methods.
                        If CInt_(row("FIS_TIPI"), 0) = 2 Then
                            KaydetGiderPusulasi(Clng_(row("ID"), 0))
                        Else
                            KaydetFis(Clng_(row("ID"), 0))
                        End If
                    End If
                Next
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Pushes three kinds of pending end-of-day data from the local database to the server, in a
    ''' fixed order. First come Z numbers for sale receipts, then Z numbers for cancellation
    ''' receipts, then cash-drawer records. All three share one Try, so an exception in an earlier
    ''' phase skips the later phases until the next call. Errors are logged and never rethrown, so
    ''' the caller cannot tell how far the method got.
    ''' </summary>
    Public Sub ZVeCekmeceGonder()
        Try
            ' This PC_ID parameter set feeds both the sale-Z and the cancellation-Z procedures. It
            ' has to stay unchanged until the drawer loop, which reuses the variable for each
            ' drawer row.
            Dim hashTable = New Hashtable()
            hashTable.Add("PC_ID", Sabitler.PcId)
            Using result = Sabitler.DblLocal.GetDataTable("POS_YAZILMAMIS_ZLER", hashTable)
                If result.NotNothing() Then
                    For Each row As DataRow In result.Value.Rows
                        ' The server FIS_POS row is matched by the local FIS value together with
                        ' this till's PC_ID, not by a server id. The local POS_GECICI id is kept
                        ' separately so that only that row is flagged once the server side
                        ' succeeds.
                        Dim eskiFis As Long = Clng_(row("FIS"), 0)
                        Dim zNo As Integer = CInt_(row("Z_NO"), 0)
                        Dim posGecici As Long = Clng_(row("ID"), 0)
                        ' Tarih_cevir turns the Z date into text that is spliced between quotes
                        ' into the UPDATE. The server side therefore receives a string, not a
                        ' typed date.
                        Dim tarih As String = Tarih_cevir(CDate_(row("TARIH")))
                        Dim sql = "UPDATE FIS_POS SET Z_NO = " & zNo & ",Z_TARIHI='" & tarih & "' WHERE FIS = " & eskiFis & " AND PC_ID = " & Sabitler.PcId
                        ' SaveRow returns whether the statement succeeded. That result is the only
                        ' thing deciding whether the local row is marked as done.
                        Dim serverUpdate = Sabitler.DblServer.SaveRow(sql, True)
                        ' The local row gets Z_NO_ISLENDI only after the server update reports
                        ' success. A failed update leaves the row pending, and it is picked up
                        ' again by POS_YAZILMAMIS_ZLER on the next call. The step can therefore be
                        ' repeated without losing Z numbers.
                        If serverUpdate Then
                            sql = "UPDATE POS_GECICI SET Z_NO_ISLENDI=1 WHERE ID=" & posGecici
                            Sabitler.DblLocal.SaveRow(sql, True)
                        End If
                    Next
                    ' This runs once, after all sale-Z rows have been handled, and only when the Z
                    ' query returned a result. A card type of 0 or below turns the
                    ' POS_KARTNO_BOSALT call off entirely.
                    If (ZRaporuAlindigindaBosaltilacakKartTuru > 0) Then
                        Sabitler.DblServer.SaveRow("EXEC POS_KARTNO_BOSALT @KART_TURU=" & ZRaporuAlindigindaBosaltilacakKartTuru, True)
                    End If
                End If
            End Using

            ' Cancellations follow the same two-step pattern. The server FIS_POS_IPTAL row is
            ' found by the local POS_GECICI id and PC_ID. The local POS_GECICI_IPTAL row is
            ' flagged only when that update succeeds.
            Using result = Sabitler.DblLocal.GetDataTable("POS_YAZILMAMIS_ZLER_IPTAL", hashTable)
                If result.NotNothing() Then
                    For Each row As DataRow In result.Value.Rows
                        ' Two ids are read here. POS_GECICI locates the server cancellation row,
                        ' and ID is the local cancellation record that gets flagged.
                        Dim posGeciciIptal As Long = Clng_(row("POS_GECICI"), 0)
                        Dim zNo As Integer = CInt_(row("Z_NO"), 0)
                        Dim posGecici As Long = Clng_(row("ID"), 0)
                        Dim tarih As String = Tarih_cevir(CDate_(row("TARIH")))
                        Dim sql = "UPDATE FIS_POS_IPTAL SET Z_NO = " & zNo & ",Z_TARIHI='" & tarih & "' WHERE POS_GECICI = " & posGeciciIptal & " AND PC_ID = " & Sabitler.PcId
                        Dim serverUpdate = Sabitler.DblServer.SaveRow(sql, True)
                        If serverUpdate Then
                            sql = "UPDATE POS_GECICI_IPTAL SET Z_NO_ISLENDI=1 WHERE ID=" & posGecici
                            Sabitler.DblLocal.SaveRow(sql, True)
                        End If
                    Next
                End If
            End Using

            ' Drawer records are collected into one batch and sent with a single call rather than
            ' row by row. Each carries ID 0 and the target table FIS_POS_CEKMECE.
            Using result = Sabitler.DblLocal.GetDataTable("EXEC POS_GONNEDILMEMIS_CEKMECE_BILGILERI")
                If result.NotNothing Then
                    Dim cekmeceler = New ArrayList()
                    For Each row As DataRow In result.Value.Rows
                        ' A new Hashtable per row is required because every entry added to
                        ' cekmeceler must be its own object. Reusing one table would send the last
                        ' row many times.
                        hashTable = New Hashtable()
                        hashTable.Add("ID", 0)
                        hashTable.Add("POS_GECICI", row("POS_GECICI"))
                        hashTable.Add("TARIH", row("TARIH"))
                        hashTable.Add("KULLANICI", row("KULLANICI"))
                        hashTable.Add("PC_AD", row("PC_AD"))
                        hashTable.Add("LOKASYON", row("LOKASYON"))
                        hashTable.Add("IS", "S")
                        hashTable.Add("TABLO", "FIS_POS_CEKMECE")
                        cekmeceler.Add(hashTable)
                    Next

                    ' A fresh ServerDataLayer is used for the batch. Its KayitDurumu reports
                    ' afterwards whether CekmeceLocalToServer hit an error, and the Using block
                    ' disposes it even when the call throws.
                    Using serverData = New ServerDataLayer()
                        serverData.CekmeceLocalToServer(cekmeceler)
                        ' On success every local drawer row still flagged 0 is marked as sent, in
                        ' one statement. On failure nothing is marked, so the whole batch is sent
                        ' again on the next call.
                        If (Not serverData.KayitDurumu.Hatavarmi) Then
                            Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI_CEKMECE SET ANA_DATAYA_GONDERILDI= 1 WHERE ISNULL(ANA_DATAYA_GONDERILDI,0) = 0", True)
                        End If
                    End Using
                End If
            End Using
        Catch ex As Exception
            ' The exception is logged under the class name and not rethrown. Rows already flagged
            ' stay flagged, and anything not yet reached is retried later.
            Sabitler.GetLog(GetType(FisiKapat).ToString()).WriteError(ex)
        End Try
    End Sub

#Region "FİŞ KAYDETME İŞLEMİ"

    ''' <summary>
    ''' A non-blank series or number on the POS record wins over the generated number. Both strings
    ''' are simply joined: SERI_NO 'A' and BELGE_NUMARASI '123' give 'A123', and a blank series with
    ''' '123' gives '123'. Only when both are blank or whitespace is the value from
    ''' Sabitler.GetBelgeNo for the POS id returned. It is fetched first in every case.
    ''' </summary>
    Public Function BelgeNoVer(id As Long, Optional seriNo As String = "", Optional belgeNumarasi As String = "") As String
        Dim belgeNo = Sabitler.GetBelgeNo(id)
        If (Not String.IsNullOrWhiteSpace(seriNo) OrElse Not String.IsNullOrWhiteSpace(belgeNumarasi)) Then
            belgeNo = seriNo & belgeNumarasi
        End If
        Return belgeNo
    End Function

    ''' <summary>
    ''' Closes a sale or return receipt. It re-derives every line's net unit price, discount and KDV
    ''' from the local detail rows and rebuilds the receipt totals. It then assembles the FIS
    ''' header, lines, serial numbers, companion items, POS extras, finance, instalment and loyalty
    ''' rows, and writes them all in one server save. After a successful save it may send the
    ''' e-receipt, export the rows and start production. Nothing is thrown to the caller; a failure
    ''' is logged and leaves the receipt pending.
    ''' </summary>
    Public Sub KaydetFis(posGeciciId As Long)
        ' With synchronisation on, the customer record must first reach the server through
        ' CariToServer. If that fails the receipt is left for a later attempt. The named cache
        ' entry is then dropped, so later reads of it query again.
        If Sabitler.HasEszamanlama Then
            If Not New CariToServer(posGeciciId).Start Then Exit Sub
            Cache.RemoveIn(New String() {"POS_BELGESI_KAPATILMAMIS_SATIR_IPTAL"})
        End If

        ' Both data layers are disposed in Finally. That block also runs for every Exit Sub taken
        ' inside the Try, so early exits do not leak connections.
        Dim localData As LocalDataLayer = New LocalDataLayer()
        Dim serverData As ServerDataLayer = New ServerDataLayer()

        Try
            Dim posGeciciDataTable As DataTable
            ' A failed or empty header query ends the method with nothing written anywhere.
            Using result = localData.GetDataTable("EXEC POS_FISI_KAPAT_POS_GECICI @ID=" & posGeciciId)
                If result.NotNothing() Then
                    posGeciciDataTable = result.Value
                Else
                    Exit Sub
                End If
            End Using

            ' This guards against writing the same receipt twice. If the server already holds a
            ' document for this POS record, or if the check itself fails, the method stops before
            ' building anything.
            If FisGonderilmisMi(serverData, localData, posGeciciId, posGeciciDataTable.Rows(0)) Then Exit Sub

            ' The document number is fixed before any row is built. The header, the finance header
            ' and the local bookkeeping record therefore all carry the same value.
            Dim belgeNo As String = BelgeNoVer(posGeciciId, posGeciciDataTable.Rows(0)("SERI_NO").ToString(), posGeciciDataTable.Rows(0)("BELGE_NUMARASI").ToString())

            If IsNothing(posGeciciDataTable) OrElse posGeciciDataTable.Rows.Count = 0 Then Exit Sub

            Dim posGeciciDetayDataTable As DataTable
            ' The colour and size setting only switches which detail procedure is called. The rows
            ' are read afterwards through the same column names either way.
            If (Sabitler.PosRenkBeden) Then
                Using result = localData.GetDataTable("EXEC POS_GECICI_DETAY_PROCEDURE_RENK_BEDEN @POS_GECICI=" & posGeciciId)
                    If result.NotNothing() Then
                        posGeciciDetayDataTable = result.Value
                    Else
                        Exit Sub
                    End If
                End Using
            Else
                Using result = localData.GetDataTable("EXEC POS_GECICI_DETAY_PROCEDURE @POS_GECICI=" & posGeciciId)
                    If result.NotNothing() Then
                        posGeciciDetayDataTable = result.Value
                    Else
                        Exit Sub
                    End If
                End Using
            End If

            ' These are running totals over all lines. fisIskontoToplam sums the line discounts.
            ' satirKdvMatrahToplam sums the gross pre-tax line amounts before any discount.
            ' kdvtoplam sums the line KDV after the receipt-level discount.
            Dim fisIskontoToplam As Decimal = 0
            Dim satirKdvMatrahToplam As Decimal = 0
            Dim satirArray As ArrayList = New ArrayList
            Dim kdvtoplam As Decimal = 0
            ' 11 is the fallback document type for any FIS_TIPI not listed below. The type decides
            ' later whether a rounding gap is absorbed, which finance type the debt row gets and
            ' whether an e-receipt is sent.
            Dim fisTipi As Integer = 11
            Dim vergiMuafiyetKodu As Integer = 0

            Select Case CInt_(posGeciciDataTable.Rows(0)("FIS_TIPI"), 0)
                Case 1, 3, 4, 5 'satis,perakende_fatura,irsaliyeli_fatura, Satış Faturasi(Net Fiyat)
                    fisTipi = 35
                ' Type 8 becomes an ordinary sale document of type 35. Every line and the header
                ' also carry exemption code 501 through MuafiyetKoduEkle and VERGI_MUAFIYET_KODU.
                Case 8
                    fisTipi = 35
                    vergiMuafiyetKodu = 501
                Case 7, 10, 11 'satis_iade,perakende_iade,iade_faturasi
                    ' Type 36 later selects finance type 114 for the debt row. It keeps its
                    ' computed total instead of absorbing a rounding gap, and it never triggers
                    ' e-receipt sending.
                    fisTipi = 36
            End Select

            Dim fisTutar As Decimal = CDec_(posGeciciDataTable.Rows(0)("TUTAR"), 0)
            ' Discounts applied through payments are added to the customer discount. Both then
            ' count as one receipt-level discount when the rate is derived below.
            Dim tahsilatlarDahilIskontoToplami As Decimal = localData.GetDecimal("EXEC POS_FISI_KAPAT_TAHSILAT_ISKONTO_TOPLAMI @POS_GECICI=" & posGeciciId)
            Dim cariIndirimToplami As Decimal = CDec_(posGeciciDataTable.Rows(0)("CARI_INDIRIM_TOPLAMI"), 0) + tahsilatlarDahilIskontoToplami
            ' SATIR_ISKONTO_TOPLAMI from the header only takes part in the zero test of the rate
            ' below. After the line loop the variable is recomputed and reused for another amount.
            Dim satirIskontoToplam As Decimal = CDec_(posGeciciDataTable.Rows(0)("SATIR_ISKONTO_TOPLAMI"), 0)

            'fis toplamina eksiler eklenir. Toplamin yanlis cikmamasi icin.
            For Each row As DataRow In posGeciciDetayDataTable.Rows
                ' Negative line amounts are treated as discount. Take a 100 sale with a -10 line
                ' and TUTAR 90: the customer discount rises by 10, so the rate below becomes 10 *
                ' 100 / (90 + 10) = 10%. The same lines are zeroed in the next loop, so their
                ' value reaches the document only through that rate.
                Dim satirtutar = CDec_(row("TUTAR"), 0)
                If satirtutar < 0 Then
                    cariIndirimToplami += satirtutar * (-1)
                End If
            Next

            Dim fisIskontoOran As Decimal
            ' The receipt rate is the discount's share of the pre-discount amount. fisTutar 90 and
            ' cariIndirimToplami 10 give 10 * 100 / 100 = 10. Both zero checks keep a receipt
            ' whose amounts cancel out at rate 0 instead of dividing by zero.
            If (fisTutar + cariIndirimToplami + satirIskontoToplam) <> 0 Then
                Dim data = fisTutar + cariIndirimToplami
                If (data <> 0) Then
                    fisIskontoOran = (cariIndirimToplami * 100) / data
                Else
                    fisIskontoOran = 0
                End If
            Else
                fisIskontoOran = 0
            End If

            ' The header location is the fallback for lines that carry no location of their own.
            Dim lokasyon As Long = Clng_(posGeciciDataTable.Rows(0)("LOKASYON"), 0)
            For Each posGeciciDeyatRow As DataRow In posGeciciDetayDataTable.Rows
                Dim tutar As Decimal = CDec_(posGeciciDeyatRow("TUTAR"), 0)
                ' The DataRow itself is changed, so everything read from it afterwards in this
                ' pass sees zeros, including the PUAN written below. A negative line is therefore
                ' written as a zero-priced line with no points, and its amount lives on only in
                ' the receipt discount.
                If tutar < 0 Then
                    posGeciciDeyatRow("TUTAR") = 0
                    posGeciciDeyatRow("FIYAT") = 0
                    posGeciciDeyatRow("ISKONTO_TUTAR") = 0
                    posGeciciDeyatRow("PROMASYON") = 0
                    posGeciciDeyatRow("PUAN") = 0
                    posGeciciDeyatRow("ISKONTO") = 0
                    tutar = 0
                End If
                ' Both prices start at 0 and keep that value whenever no branch below sets them,
                ' for example when the quantity is 0.
                Dim birimFiyat As Decimal = 0
                Dim dahilBirimFiyat As Decimal = 0
                ' One line number per detail row is fetched from the server. It is written as both
                ' SATIR and BAGLI_SATIR. It is reused for the line's serial-number row and as
                ' BAGLI_SATIR of its companion items, which is how those rows stay tied to this
                ' line.
                Dim satirNo As Long = serverData.GetSatirNo()
                Dim fiyatCarpani As Decimal = CDec_(posGeciciDeyatRow("FIYAT_CARPANI"), 0)
                ' A missing or zero multiplier counts as 1. Quantity 3 with multiplier 0 therefore
                ' stays 3 instead of becoming 0.
                If fiyatCarpani = 0 Then fiyatCarpani = 1
                Dim satirMiktari As Decimal = CDec_(posGeciciDeyatRow("MIKTAR"), 0) * fiyatCarpani
                ' The amount discount and the promotion are added together. If the sum is
                ' non-zero, the discount rate is derived from amounts rather than taken from the
                ' ISKONTO text.
                Dim iskontoTutari As Decimal = CDec_(posGeciciDeyatRow("ISKONTO_TUTAR"), 0) + CDec_(posGeciciDeyatRow("PROMASYON"), 0)
                Dim kdv As Decimal = CDec_(posGeciciDeyatRow("KDV_PAREKENDE"), 0)
                ' The ISKONTO text is turned into one percentage. It survives only on the path
                ' without an amount discount, or when the quantity is 0; the amount-discount path
                ' overwrites it.
                Dim iskontoOran = CDec_(Utility.Util.IndirimYuzdesi(posGeciciDeyatRow("ISKONTO").ToString()), 0)
                Dim satirLokasyonu As Long = Clng_(posGeciciDeyatRow("LOKASYON"), 0)
                Dim satirBirimTutar As Decimal

                ' With quantity 0 none of the branches run. birimFiyat and dahilBirimFiyat stay 0
                ' and the line is written with zero price, amount and KDV.
                If (CDec_(posGeciciDeyatRow("MIKTAR"), 0) <> 0) Then
                    Dim kdvDahil As Boolean = CBool_(posGeciciDeyatRow("KDV_DAHILMI"), False)
                    ' Without an amount discount, the unit price is TUTAR / |quantity|.
                    ' KDV-inclusive prices are reduced to net: TUTAR 118, quantity 2 and KDV 18
                    ' give 59 inclusive and 59 / 118 * 100 = 50 net. Exclusive prices are grossed
                    ' up the other way, 50 / 100 * 118 = 59.
                    If iskontoTutari = 0 Then
                        satirBirimTutar = tutar / Math.Abs(satirMiktari)
                        satirBirimTutar = Math.Abs(satirBirimTutar)

                        ' A zero line amount leaves both prices at 0 rather than computing a zero
                        ' price through division.
                        If satirBirimTutar > 0 Then
                            If kdvDahil Then
                                birimFiyat = (satirBirimTutar / (100 + kdv)) * 100
                                dahilBirimFiyat = satirBirimTutar
                            Else
                                birimFiyat = satirBirimTutar
                                dahilBirimFiyat = ((birimFiyat / 100) * (100 + kdv))
                            End If
                        End If
                    Else
                        ' With an amount discount, the gross unit price is rebuilt as (TUTAR +
                        ' discount) / |quantity|, and the rate becomes the discount's share. TUTAR
                        ' 99, discount 11 and quantity 1 give 110 gross and a rate of 100 - 9900 /
                        ' 110 = 10%. At KDV 10 inclusive, the net unit price is 110 / 110 * 100 =
                        ' 100.
                        If tutar > 0 Then
                            satirBirimTutar = ((tutar + iskontoTutari) / Math.Abs(satirMiktari))
                            iskontoOran = 100 - (((tutar) * 100) / (tutar + iskontoTutari))
                            satirBirimTutar = Math.Abs(satirBirimTutar)
                            If kdvDahil Then
                                birimFiyat = (satirBirimTutar / (100 + kdv)) * 100
                                dahilBirimFiyat = satirBirimTutar
                            Else
                                birimFiyat = satirBirimTutar
                                dahilBirimFiyat = ((birimFiyat / 100) * (100 + kdv))
                            End If
                        Else
                            ' A zero or negative line amount with a discount leaves nothing to
                            ' price. Price and rate are cleared so that no share is computed from
                            ' a zero denominator.
                            birimFiyat = 0
                            dahilBirimFiyat = 0
                            iskontoOran = 0
                        End If
                    End If
                End If

                ' Continuing the example, net 100 at 10% on quantity 1 gives a line discount of 10
                ' and a matrah of 90. The receipt rate then scales the matrah (at 0% it stays 90),
                ' and KDV 10 gives 9. The result, 90 + 9 = 99, equals the line TUTAR.
                Dim satirIskontosu As Decimal = birimFiyat / 100 * iskontoOran * satirMiktari
                Dim matrah = birimFiyat * satirMiktari - satirIskontosu
                matrah = matrah / 100 * (100 - fisIskontoOran)
                Dim kdvTutar = matrah / 100 * kdv
                ' The gross base is accumulated before any discount. The header totals subtract
                ' both discount levels from it later.
                satirKdvMatrahToplam = satirKdvMatrahToplam + (birimFiyat * satirMiktari)

                kdvtoplam = kdvtoplam + kdvTutar
                fisIskontoToplam = fisIskontoToplam + satirIskontosu

                ' This is the line's share of the receipt discount, using the same base as the
                ' matrah above. The example line at a 10% receipt rate gives (100 - 10) / 100 * 10
                ' = 9.
                Dim satirTopFisIskonto As Decimal = ((birimFiyat * satirMiktari) - satirIskontosu) / 100 * fisIskontoOran
                ' The line and receipt rates are passed joined by '+', so IndirimYuzdesi returns
                ' one combined rate. The value is set again in the final pass only for priced
                ' lines when the receipt rate is positive.
                Dim iskontohesap = CDec_(Utility.Util.IndirimYuzdesi(iskontoOran & "+" & fisIskontoOran), 0)

                Dim hashTable As Hashtable = New Hashtable()
                hashTable.Add("ID", 0)
                ' The token FOREGEN_KEY is written where the document id belongs. It ties this
                ' line to the FIS header sent in the same save, as in every other row that carries
                ' it.
                hashTable.Add("FIS", "FOREGEN_KEY")
                hashTable.Add("LOKASYON", If(satirLokasyonu > 0, satirLokasyonu, lokasyon))
                hashTable.Add("STOK", posGeciciDeyatRow("STOK"))
                hashTable.Add("KOD", posGeciciDeyatRow("KOD"))
                hashTable.Add("STOK_CINSI", posGeciciDeyatRow("STOK_CINSI"))
                hashTable.Add("STOK_BIRIM", posGeciciDeyatRow("STOK_BIRIM"))
                hashTable.Add("ACIKLAMA", posGeciciDeyatRow("ACIKLAMA").ToString().ExTrimTwoSpace())
                hashTable.Add("DOVIZ_AD", Sabitler.DovizAdId)
                hashTable.Add("CARPAN", posGeciciDeyatRow("CARPAN"))
                ' The quantity already includes the price multiplier. The stock movement fields
                ' below multiply it again by CARPAN.
                hashTable.Add("MIKTAR_FIS", satirMiktari)
                hashTable.Add("MIKTAR_BEDELSIZ", 0)
                hashTable.Add("ANLASMA_FIYAT", 0)
                hashTable.Add("FIYAT", birimFiyat)
                hashTable.Add("HESAPLANAN_FIYAT", birimFiyat)
                hashTable.Add("DAHIL_FIYAT", dahilBirimFiyat)
                ' TUTAR and DAHIL_TUTAR are gross amounts before discounts. Discounts are recorded
                ' separately in the TOPLAM_ fields.
                hashTable.Add("TUTAR", birimFiyat * satirMiktari)
                hashTable.Add("DAHIL_TUTAR", dahilBirimFiyat * satirMiktari)
                hashTable.Add("ISKONTO", iskontoOran)
                hashTable.Add("ISKONTO_HESAP", iskontohesap)
                hashTable.Add("OTV_ORAN", "")
                hashTable.Add("OTV_TUTAR", "")
                hashTable.Add("KDV_TOPTAN", posGeciciDeyatRow("KDV_PAREKENDE"))
                hashTable.Add("TEVKIF", "")
                hashTable.Add("KUR", 1)
                hashTable.Add("PUAN", posGeciciDeyatRow("PUAN"))
                hashTable.Add("FIYAT_FARKI", "")
                hashTable.Add("SERINO_ZORUNLU", posGeciciDeyatRow("SERINO_ZORUNLU"))
                hashTable.Add("PARTINO_ZORUNLU", posGeciciDeyatRow("PARTI_NO_ZORUNLU"))
                hashTable.Add("PARTINO", posGeciciDeyatRow("PARTI_NO"))
                hashTable.Add("FK_PERSONEL", posGeciciDeyatRow("GARSON"))
                hashTable.Add("SATIR", satirNo)
                hashTable.Add("BAGLI_SATIR", satirNo)
                hashTable.Add("KAB", posGeciciDeyatRow("KAB"))
                hashTable.Add("MASA", posGeciciDeyatRow("MASA"))
                ' The last purchase price is scaled by CARPAN, with a missing CARPAN counting as
                ' 1. The stock movement fields below use 0 as the default instead.
                hashTable.Add("YEREL_KARSI_FIYAT", CDec_(posGeciciDeyatRow("SON_ALIS_FIYAT"), 0) * CDec_(posGeciciDeyatRow("CARPAN"), 1))
                hashTable.Add("BELGE_TARIHINDEKI_SON_ALIS_FIYATI", CDec_(posGeciciDeyatRow("SON_ALIS_FIYAT"), 0) * CDec_(posGeciciDeyatRow("CARPAN"), 1))
                hashTable.Add("HK_MIKTAR_FIS", "")
                hashTable.Add("FATRALANDIRILMIS_IRSALIYEMI", 0)
                hashTable.Add("URETILENMI", 0)
                hashTable.Add("TOPLAM_SATIR_ISKONTOSU", satirIskontosu)
                hashTable.Add("TOPLAM_FIS_ISKONTOSU", satirTopFisIskonto)
                hashTable.Add("TOPLAM_OTV", 0)
                hashTable.Add("TOPLAM_KDV_MATRAHI", matrah)
                hashTable.Add("TOPLAM_KDV", kdvTutar)
                hashTable.Add("TOPLAM_TEVKIF", 0)
                ' The POS line's ISLEM_DURUMU is written unchanged as the document line type.
                hashTable.Add("FIS_DETAY_SATIR_TURU", posGeciciDeyatRow("ISLEM_DURUMU"))
                hashTable.Add("FIS_TARIHI", posGeciciDataTable.Rows(0)("KAPANIS_TARIHI"))
                hashTable.Add("FIS_TURU", fisTipi)
                hashTable.Add("POS_SECILDI", CBool_(posGeciciDeyatRow("SECILDI"), False))
                hashTable.Add("TABLO", "FIS_DETAY")
                hashTable.Add("IS", "S")
                ' FK_VERGI_MUAFIYET_KODU is added to this line when an exemption applies. Type 8
                ' passes 501; every other type passes 0, and the stock's own code is then looked
                ' up.
                MuafiyetKoduEkle(posGeciciDeyatRow, hashTable, vergiMuafiyetKodu)

                ' When an inner barcode exists it becomes the main BARKOD, and the scanned barcode
                ' is kept as KOLI_BARKODU. Otherwise only BARKOD is written.
                If Not String.IsNullOrWhiteSpace(posGeciciDeyatRow("IC_BARKOD").ToString) Then
                    hashTable.Add("BARKOD", posGeciciDeyatRow("IC_BARKOD"))
                    hashTable.Add("KOLI_BARKODU", posGeciciDeyatRow("BARKOD"))
                Else
                    hashTable.Add("BARKOD", posGeciciDeyatRow("BARKOD"))
                End If

                ' A negative quantity, which is a return line, is booked as stock in. A positive
                ' quantity is booked as stock out. Both are scaled by CARPAN, where a missing
                ' CARPAN gives 0 movement.
                If satirMiktari < 0 Then
                    hashTable.Add("MIKTAR_GIRIS", Math.Abs(satirMiktari) * CDec_(posGeciciDeyatRow("CARPAN"), 0))
                    hashTable.Add("MIKTAR_CIKIS", 0)
                Else
                    hashTable.Add("MIKTAR_GIRIS", 0)
                    hashTable.Add("MIKTAR_CIKIS", satirMiktari * CDec_(posGeciciDeyatRow("CARPAN"), 0))
                End If

                ' The list price is stored net of KDV: a pre-complimentary price of 118 at KDV 18
                ' gives 100. The pre-complimentary price wins when it is numeric and positive, so
                ' an item later given free still records its earlier price.
                If IsNumeric(posGeciciDeyatRow("IKRAM_ONCESI_FIYAT")) AndAlso CDec_(posGeciciDeyatRow("IKRAM_ONCESI_FIYAT"), 0) > 0 Then
                    hashTable.Add("LISTE_FIYATI", (CDec_(posGeciciDeyatRow("IKRAM_ONCESI_FIYAT"), 0) / (100 + kdv)) * 100)
                Else
                    hashTable.Add("LISTE_FIYATI", (CDec_(posGeciciDeyatRow("LISTE_FIYATI"), 0) / (100 + kdv)) * 100)
                End If

                satirArray.Add(hashTable)
                ' A serial-number row is added only when the stock demands one and the line
                ' actually has a serial. The warranty period comes from the server's SERI_NO table
                ' for that serial and stock, and the row shares the line's SATIR.
                If CBool_(posGeciciDeyatRow("SERINO_ZORUNLU"), False) AndAlso Not String.IsNullOrWhiteSpace(posGeciciDeyatRow("SERI_NO").ToString()) Then
                    Dim sql = "SELECT GARANTI_SURESI FROM SERI_NO WHERE SERI_NO='" & posGeciciDeyatRow("SERI_NO").ToString().Trim().Replace("'", "''") & "' AND STOK=" & posGeciciDeyatRow("STOK").ToString()
                    Dim garantiSuresi = serverData.GetInt(sql)
                    hashTable = New Hashtable()
                    hashTable.Add("ID", 0)
                    hashTable.Add("STOK", posGeciciDeyatRow("STOK"))
                    hashTable.Add("FIS", "FOREGEN_KEY")
                    hashTable.Add("FIS_DETAY", 0)
                    hashTable.Add("SERI_NO", posGeciciDeyatRow("SERI_NO"))
                    hashTable.Add("GARANTI_SURESI", garantiSuresi)
                    hashTable.Add("SATIR", satirNo)
                    hashTable.Add("SAYIM_MI", 0)
                    hashTable.Add("PASIF_YAPAN_FIS", 0)
                    hashTable.Add("TABLO", "SERI_NO")
                    hashTable.Add("IS", "S")
                    satirArray.Add(hashTable)
                End If

                ' These are the parameters for the companion-items procedure: the POS detail id,
                ' the stock and the original quantity without the multiplier.
                hashTable = New Hashtable()
                hashTable.Add("POS_GECICI_DETAY", posGeciciDeyatRow("ID"))
                hashTable.Add("STOK", posGeciciDeyatRow("STOK"))
                hashTable.Add("MIKTAR", posGeciciDeyatRow("MIKTAR"))
                ' The helper appends the companion rows straight into satirArray after this line's
                ' own rows. They therefore pass through the same discount pass, the same save and
                ' the same production scan.
                _fisKaydetBirlikteSatilanlar(localData, posGeciciDataTable, satirArray, fisTipi, lokasyon, posGeciciDeyatRow, satirNo, hashTable)
            Next

            ' Totals are rounded through Aritmetik only after all lines are summed, so the
            ' per-line values above keep full precision.
            satirKdvMatrahToplam = Aritmetik.GetInstance.Yuvarla(satirKdvMatrahToplam)
            fisIskontoToplam = Aritmetik.GetInstance.Yuvarla(fisIskontoToplam)
            ' From here the variable holds the receipt-level discount amount: the rate applied to
            ' the gross base minus the line discounts. A base of 100, line discounts of 10 and a
            ' rate of 10 give 9. This amount goes to FIS_ISKONTO_TOPLAM, while fisIskontoToplam,
            ' the line discounts, goes to SATIR_ISKONTO_TOPLAM.
            satirIskontoToplam = (((satirKdvMatrahToplam - fisIskontoToplam) / 100) * fisIskontoOran)
            satirIskontoToplam = Aritmetik.GetInstance.Yuvarla(satirIskontoToplam)
            kdvtoplam = Aritmetik.GetInstance.Yuvarla(kdvtoplam)

            ' Example: base 100, minus line discounts 10, minus receipt discount 0, plus KDV 9,
            ' gives 99.
            Dim genelToplam As Decimal = (satirKdvMatrahToplam - fisIskontoToplam - satirIskontoToplam) + kdvtoplam
            Dim yuvarlama As Decimal = 0

            ' For types 11 and 35, any gap between the till amount and the recomputed total is
            ' stored as YUVARLAMA, and the total is forced back to the till amount. A computed
            ' 99.98 against TUTAR 100 gives YUVARLAMA -0.02 and GENELTOPLAM 100. Returns (36) keep
            ' the computed total with YUVARLAMA 0.
            If (fisTutar <> genelToplam) Then
                If fisTipi.In(11, 35) Then
                    'B_2. assign difference to yuvarlama
                    yuvarlama = genelToplam - fisTutar
                    genelToplam = genelToplam - yuvarlama
                End If
            End If

            satirIskontoToplam = Aritmetik.GetInstance.Yuvarla(satirIskontoToplam)

            ' The header row goes first in the list passed to the save, ahead of the lines and all
            ' extras.
            Dim hashTable2 As Hashtable = New Hashtable()
            hashTable2.Add("ID", 0)
            hashTable2.Add("FIS_TURU", fisTipi)
            hashTable2.Add("LOKASYON", lokasyon)
            hashTable2.Add("CARI", posGeciciDataTable.Rows(0)("CARI"))
            hashTable2.Add("CARI_ADRES", posGeciciDataTable.Rows(0)("CARI_ADRES"))
            ' The customer address is used both as the customer address and as the delivery
            ' address.
            hashTable2.Add("GONDERIM_ADRESI", posGeciciDataTable.Rows(0)("CARI_ADRES"))
            hashTable2.Add("PROJE", Sabitler.VarsayilanProje)
            hashTable2.Add("BELGENO", belgeNo)
            hashTable2.Add("FIS_TARIHI", posGeciciDataTable.Rows(0)("KAPANIS_TARIHI"))
            hashTable2.Add("ISLEM_TARIHI", posGeciciDataTable.Rows(0)("KAPANIS_TARIHI"))
            hashTable2.Add("DOVIZ_AD", Sabitler.DovizAdId)
            hashTable2.Add("DOVIZ_KUR", 1)
            hashTable2.Add("CARI_DOVIZ_KUR", 1)
            hashTable2.Add("DOVIZ_KUR_SECIMI", Sabitler.DovizKurSecimiId)
            hashTable2.Add("CARI_PERSONEL", posGeciciDataTable.Rows(0)("PERSONEL"))
            hashTable2.Add("SATIR_TOPLAM", satirKdvMatrahToplam)
            hashTable2.Add("SATIR_ISKONTO_TOPLAM", fisIskontoToplam)
            hashTable2.Add("FIS_ISKONTO_ORAN", fisIskontoOran)
            hashTable2.Add("FIS_ISKONTO_TOPLAM", satirIskontoToplam)
            hashTable2.Add("YUVARLAMA", yuvarlama)
            hashTable2.Add("KDV_TOPLAM", kdvtoplam)
            hashTable2.Add("OTV_TOPLAM", 0)
            hashTable2.Add("TEFKIFAT_TOPLAM", 0)
            hashTable2.Add("GENELTOPLAM", genelToplam)
            hashTable2.Add("DURUM", 1)
            ' VADE_SECENEKLERI is stored as it is. It also decides below how the VADE date is
            ' computed.
            hashTable2.Add("VADE_SECENEKLERI", posGeciciDataTable.Rows(0)("VADE_SECENEKLERI"))
            hashTable2.Add("ACIKLAMA", posGeciciDataTable.Rows(0)("NOTU"))
            hashTable2.Add("YAZAR_KASA_NO", posGeciciDataTable.Rows(0)("PC_ID"))
            ' The local POS id is kept on the server document as the till receipt number, next to
            ' the PC id as the till number.
            hashTable2.Add("YAZAR_KASA_FIS_NO", posGeciciId)
            hashTable2.Add("FIS_CARIYI_ETKILERMI", 1)
            hashTable2.Add("FIS_BASIM_TIPI", posGeciciDataTable.Rows(0)("FIS_TIPI"))
            hashTable2.Add("CARI_DOVIZ_AD", 1)
            hashTable2.Add("E_FATURA_GIDIS_KODU_GECICI", posGeciciDataTable.Rows(0)("E_FATURA_GIDIS_KODU_GECICI"))
            hashTable2.Add("E_FATURA_BELGE_NO_GEICICI", posGeciciDataTable.Rows(0)("E_FATURA_BELGE_NO_GEICICI"))
            hashTable2.Add("VERGI_MUAFIYET_KODU", vergiMuafiyetKodu)
            hashTable2.Add("TABLO", "FIS")
            hashTable2.Add("IS", "S")

            ' The due date follows the term option. Option 17 adds VADE days to the closing date,
            ' and every other option goes through VadeTarihiHesapla.
            Dim vadeTarihi As Date = VadeBilgisiniVer(Clng_(posGeciciDataTable.Rows(0)("VADE"), 0), Clng_(posGeciciDataTable.Rows(0)("VADE_SECENEKLERI"), 0), CDate_(posGeciciDataTable.Rows(0)("KAPANIS_TARIHI")))
            hashTable2.Add("VADE", vadeTarihi)
            Dim satirlar As ArrayList = New ArrayList
            satirlar.Add(hashTable2)

            ' Lines follow the header in their original order. Serial-number rows have no FIYAT
            ' and companion rows a zero FIYAT, so only priced lines get ISKONTO_HESAP recomputed
            ' from their stored ISKONTO plus the receipt rate.
            Dim totalRowCounter As Integer = satirArray.Count - 1
            For i As Integer = 0 To totalRowCounter
                If (fisIskontoOran > 0) Then
                    Dim row As Hashtable = TryCast(satirArray.Item(i), Hashtable)
                    If CDec_(row("FIYAT"), 0) > 0 Then
                        row("ISKONTO_HESAP") = Utility.Util.IndirimYuzdesi(row("ISKONTO").ToString() & "+" & fisIskontoOran.ToString())
                    End If
                    satirlar.Add(row)
                Else
                    satirlar.Add(satirArray.Item(i))
                End If
            Next

            ' The POS details, the e-invoice customer data, and the authorisation and bill-print
            ' records are appended after the lines. Each of them carries the FIS token.
            FisPosBilgileri(posGeciciDataTable, satirlar)
            FisEkEfaturaBilgileri(posGeciciDataTable, satirlar)
            FisPosYetkiVeAdisyonYazdirmaBilgileri(localData, satirlar, posGeciciId)

            ' BelgeBilgileri carries the values the finance builders need. FisTahsilatBilgileri
            ' also adds to its TahsilatlarToplami, which the instalment step reads afterwards.
            Dim belgeBilgileri As BelgeBilgileri = New BelgeBilgileri()
            belgeBilgileri.VadeTarihi = vadeTarihi

            ' The customer is copied only when it is positive. A receipt without a customer keeps
            ' whatever BelgeBilgileri holds by default.
            If Clng_(posGeciciDataTable.Rows(0)("CARI"), 0) > 0 Then
                belgeBilgileri.Cari = Clng_(posGeciciDataTable.Rows(0)("CARI"), 0)
            End If

            ' The finance debt amount is Yuvarla15 of the adjusted total. For types 11 and 35 it
            ' therefore follows the till amount that was forced above.
            belgeBilgileri.Tutar = Yuvarla15(genelToplam)
            belgeBilgileri.PosGecici = posGeciciId
            belgeBilgileri.Tarih = CDate_(posGeciciDataTable.Rows(0)("KAPANIS_TARIHI"))
            belgeBilgileri.Aciklama = posGeciciDataTable.Rows(0)("NOTU").ToString()
            belgeBilgileri.FisTipi = fisTipi
            belgeBilgileri.BelgeNo = belgeNo

            ' FisFinansBilgileri returns Nothing when payments cannot be built or when any step
            ' throws. PuanBilgileri then appends the loyalty rows to the same finance list.
            Dim finansArr = FisFinansBilgileri(belgeBilgileri)
            PuanBilgileri(finansArr, belgeBilgileri)
            ' Without finance rows nothing is saved and nothing is marked. The receipt stays
            ' pending for a later attempt.
            If Not IsNothing(finansArr) Then
                hashTable2 = New Hashtable()
                hashTable2.Add("ID", posGeciciId)
                hashTable2.Add("ISLEDI", 0)
                hashTable2.Add("FIS", 0)
                hashTable2.Add("BELGE_NO", belgeNo)
                Dim belgeKullanilmisHash = hashTable2
                ' A local record for this POS id is saved with ISLEDI 0 and the document number
                ' before the server write. If that fails the method stops, so the server never
                ' receives a document the local side holds no record of.
                If Not localData.SaveRow("POS_ANADATAYA_ISLEDI", belgeKullanilmisHash) Then
                    Exit Sub
                End If

                ' Without synchronisation, the local-side markers go to the server as SQL through
                ' AddLastRunSql, using FOREGEN_KEY for the new document id. With synchronisation
                ' they are written to the local database after a successful save instead.
                If Not Sabitler.HasEszamanlama Then
                    serverData.AddLastRunSql("UPDATE POS_GECICI SET FIS=FOREGEN_KEY, ANA_DATAYA_ISLENDI = 1  WHERE ID=" & posGeciciId)
                    serverData.AddLastRunSql("UPDATE POS_GECICI SET BELGE_NUMARASI='" & Replace(belgeNo, "'", "''") & "' WHERE ID=" & posGeciciId & " AND  RTRIM(LTRIM(ISNULL(BELGE_NUMARASI,'')))=''")
                    serverData.AddLastRunSql("UPDATE PUAN_GECICI SET FIS =FOREGEN_KEY   WHERE POS_GECICI=" & posGeciciId)

                    ' An e-receipt queue row is added only when the sender uses e-receipts and the
                    ' document is neither a return nor type 11.
                    If FactoryFatura.GetInstance.Gonderici.EFis AndAlso Not fisTipi.In(36, 11) Then
                        serverData.AddLastRunSql("INSERT INTO POS_GECICI_EGONDER(STATUS,POS_GECICI,MESSAGE) VALUES (0," & posGeciciId & ",'Ana datay işlendi')")
                    End If
                End If

                ' A non-zero MERKEZ_ID points at a central POS record. That record is closed with
                ' package status 5 through a direct SaveRow, ahead of the main save rather than
                ' through the queue.
                Dim posMerkezId = Clng_(posGeciciDataTable.Rows(0)("MERKEZ_ID"), 0)
                If Not posMerkezId = 0 Then
                    serverData.SaveRow("UPDATE POS_GECICI SET KAPANDI=1 , ANA_DATAYA_ISLENDI=1 , POS_PAKET_DURUMU=5 WHERE ID=" & posMerkezId.ToString(), True)
                End If

                ' A gift cheque is issued only when both a number and a positive amount are set.
                ' It expires HediyeCekiGecerlilikSuresi days from now and points at the new
                ' document through URETILEN_FIS. It is appended after the finance list was built.
                If (Not String.IsNullOrWhiteSpace(posGeciciDataTable.Rows(0)("HEDIYE_CEK_NO").ToString) AndAlso CDec_(posGeciciDataTable.Rows(0)("HEDIYE_CEK_TUTARI"), 0) > 0) Then
                    hashTable2 = New Hashtable()
                    hashTable2.Add("ID", 0)
                    hashTable2.Add("ACIKLAMA", posGeciciDataTable.Rows(0)("HEDIYE_CEK_NO").ToString)
                    hashTable2.Add("TUTAR", posGeciciDataTable.Rows(0)("HEDIYE_CEK_TUTARI"))
                    hashTable2.Add("YUZDE", 0)
                    hashTable2.Add("URETILEN_FIS", "FOREGEN_KEY")
                    hashTable2.Add("SON_KULLANMA_TARIHI", DateAdd(DateInterval.Day, HediyeCekiGecerlilikSuresi, DateTime.Now))
                    hashTable2.Add("IS", "S")
                    hashTable2.Add("TABLO", "POS_HEDIYE_CEKI")
                    satirlar.Add(hashTable2)
                End If

                ' This queues the finance-closing procedure unless the customer is the default
                ' customer. It has to run before the save so that the queued SQL goes along with
                ' it.
                FinansKapat(serverData, belgeBilgileri)
                'belge detay satır id simin update edilmesi işlemi
                serverData.AddLastRunSql("EXEC FIS_DETAY_BELGE_DETAY_SATIR_ID_UPDATE_POS @FIS =FOREGEN_KEY")

                ' This is the single server write. Document rows and finance rows are passed
                ' together, and KayitDurumu then holds the error flag and the new document id used
                ' below.
                serverData.FisLocalToServer(satirlar, finansArr)

                ' After a successful synchronised save, the local record is updated to ISLEDI 1
                ' with the server id. If that save fails, the same markers are written with plain
                ' UPDATEs, so the receipt is not offered again.
                If Sabitler.HasEszamanlama AndAlso Not serverData.KayitDurumu.Hatavarmi Then
                    belgeKullanilmisHash("ISLEDI") = 1
                    belgeKullanilmisHash("FIS") = serverData.KayitDurumu.Id
                    If Not localData.SaveRow("POS_ANADATAYA_ISLEDI", belgeKullanilmisHash) Then
                        localData.SaveRow("UPDATE POS_GECICI SET FIS=" & serverData.KayitDurumu.Id & ", ANA_DATAYA_ISLENDI = 1  WHERE ID=" & posGeciciId, True)
                        localData.SaveRow("UPDATE POS_GECICI SET BELGE_NUMARASI='" & Replace(belgeNo, "'", "''") & "' WHERE ID=" & posGeciciId & " AND  RTRIM(LTRIM(ISNULL(BELGE_NUMARASI,'')))=''", True)
                        localData.SaveRow("UPDATE PUAN_GECICI SET FIS =" & serverData.KayitDurumu.Id & "   WHERE POS_GECICI=" & posGeciciId, True)
                    End If

                    If FactoryFatura.GetInstance.Gonderici.EFis AndAlso Not fisTipi.In(36, 11) Then
                        localData.SaveRow("INSERT INTO POS_GECICI_EGONDER(STATUS,POS_GECICI,MESSAGE) VALUES (0," & posGeciciId & ",'Ana datay işlendi')", True)
                    End If
                End If

                ' The e-receipt is sent with the server id and the temporary e-invoice code. It
                ' follows the same type and setting rules as the queue row, and only after a save
                ' without errors.
                If Not serverData.KayitDurumu.Hatavarmi AndAlso Not fisTipi.In(36, 11) AndAlso FactoryFatura.GetInstance.Gonderici.EFis Then
                    Dim gonderilecekMesaj = New SendInfoDto() With {
                        .PosGecici = posGeciciId,
                        .Fis = serverData.KayitDurumu.Id,
                        .Uid = posGeciciDataTable.Rows(0)("E_FATURA_GIDIS_KODU_GECICI").ToString
                    }
                    EFisManage.GetInstance.Send(gonderilecekMesaj)
                End If

                ' Export and automatic production run only after a successful save. Production
                ' gets satirArray, meaning the lines, serials and companions, not the full
                ' satirlar list with header and extras.
                If Not serverData.KayitDurumu.Hatavarmi Then
                    Kuruhal.GetInstance.Export(satirlar)
                    _uretimFisiOlustur(serverData, satirArray, posGeciciDataTable, lokasyon)
                End If
            End If
        Catch ex As Exception
            ' Any exception is logged and swallowed. What was already written stays written. If
            ' the server save had not yet run, the receipt remains pending.
            Sabitler.GetLog(GetType(FisiKapat).ToString()).WriteError(ex)
        Finally
            localData.Dispose()
            serverData.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Starts production for sold items when Seti is 4 and automatic production is switched on.
    ''' Only FIS_DETAY entries with a positive stock id and a positive quantity are taken from the
    ''' built rows, so return lines and unparsable values are left out. They go to
    ''' UretimIslem.FisSonrasiUretim with the new document id, the personnel, the receipt location,
    ''' this PC's defaults and the server connection string.
    ''' </summary>
    Private Sub _uretimFisiOlustur(serverData As ServerDataLayer, satirArray As ArrayList, posGecici As DataTable, fisLokasyonu As Long)
        If Sabitler.Seti = 4 AndAlso _
           Sabitler.PostaOtoUretim = True Then
            Try
                Dim uretimFisDetays As List(Of FisDetayBilgi) = New List(Of FisDetayBilgi)
                For Each satir As Hashtable In satirArray
                    ' Serial-number rows share the list but carry TABLO SERI_NO. The type and
                    ' value test skips them, along with any row whose TABLO is not a string.
                    If TypeOf satir("TABLO") Is String AndAlso
                        satir("TABLO").ToString() = "FIS_DETAY" Then
                        Dim stokId As Long = 0
                        Dim miktar As Decimal = 0
                        Dim lokasyon As Long = 0

                        ' TryParse leaves 0 on unparsable or missing values. The positive check
                        ' below then drops those rows.
                        If Not IsNothing(satir("STOK")) Then Long.TryParse(satir("STOK").ToString(), stokId)
                        If Not IsNothing(satir("MIKTAR_FIS")) Then Decimal.TryParse(satir("MIKTAR_FIS").ToString(), miktar)
                        If Not IsNothing(satir("LOKASYON")) Then Long.TryParse(satir("LOKASYON").ToString(), lokasyon)
                        Dim barkod As String = ""
                        If Not IsNothing(satir("BARKOD")) Then barkod = satir("BARKOD").ToString()

                        ' Only positive quantities are produced. A return line with quantity -2 is
                        ' not sent, and neither is a zero-quantity line.
                        If stokId > 0 AndAlso miktar > 0 Then
                            uretimFisDetays.Add(New FisDetayBilgi() With {
                                        .StokId = stokId,
                                        .Miktar = miktar,
                                        .Lokasyon = lokasyon,
                                        .Barkod = barkod
                                    })
                        End If
                    End If
                Next

                ' An empty list means no production call at all.
                If uretimFisDetays.Count > 0 Then
                    UretimDll.UretimIslem.FisSonrasiUretim(serverData.KayitDurumu.Id,
                                                            uretimFisDetays,
                                                            Clng_(posGecici.Rows(0)("PERSONEL"), 0),
                                                            fisLokasyonu,
                                                            Sabitler.PcId,
                                                            Sabitler.VarsayilanCari,
                                                            Sabitler.VarsayilanCariAdres,
                                                            Sabitler.VarsayilanProje,
                                                            serverData.ServerConnectionStringBuilder.ConnectionString)
                End If
            Catch ex As Exception
                ' A production failure is only logged. The document saved before it stays exactly
                ' as it is.
                Sabitler.GetLog(GetType(FisiKapat).ToString()).WriteError(ex)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Adds one zero-priced FIS_DETAY row, with line type 4, for each item the procedure lists as
    ''' sold together with a line. The rows carry the receipt location rather than the line's own,
    ''' get BAGLI_SATIR set to the parent's line number and no SATIR of their own. They move stock
    ''' out by quantity times CARPAN.
    ''' </summary>
    Private Shared Sub _fisKaydetBirlikteSatilanlar(localData As LocalDataLayer, posGecici As DataTable, satirArray As ArrayList, fisTipi As Integer, fisLokasyonu As Long, geciciDeyat As DataRow, satirNo As Long, parametre As Hashtable)
#Region "BirlikteSatilanlar"

        ' The parameters hold the parent POS detail id, stock and quantity. A failed or empty
        ' result simply adds nothing.
        Using result = localData.GetDataTable("POS_GECICI_DETAY_BIRLIKTE_SATILANLAR_AKTAR", parametre)

            If result.NotNothing() Then

                For Each posGeciciDeyatBirlikteSatilan As DataRow In result.Value.Rows
                    Dim miktar As Decimal = CDec_(posGeciciDeyatBirlikteSatilan("MIKTAR"), 0)
                    ' A quantity of 0 or a missing quantity counts as 1, so each listed companion
                    ' moves at least one unit.
                    If miktar = 0 Then miktar = 1

                    Dim hashBirlikte As Hashtable
                    Dim hashTable3 As Hashtable = New Hashtable()
                    hashTable3.Add("ID", 0)
                    hashTable3.Add("FIS", "FOREGEN_KEY")
                    hashTable3.Add("LOKASYON", fisLokasyonu)
                    hashTable3.Add("STOK", posGeciciDeyatBirlikteSatilan("STOK"))
                    hashTable3.Add("KOD", posGeciciDeyatBirlikteSatilan("KOD"))
                    hashTable3.Add("STOK_CINSI", posGeciciDeyatBirlikteSatilan("STOK_CINSI"))
                    hashTable3.Add("STOK_BIRIM", posGeciciDeyatBirlikteSatilan("STOK_BIRIM"))
                    hashTable3.Add("ACIKLAMA", posGeciciDeyatBirlikteSatilan("ACIKLAMA").ToString().ExTrimTwoSpace())
                    hashBirlikte = hashTable3

                    If Not String.IsNullOrWhiteSpace(posGeciciDeyatBirlikteSatilan("IC_BARKOD").ToString) Then
                        hashBirlikte.Add("BARKOD", posGeciciDeyatBirlikteSatilan("IC_BARKOD"))
                        hashBirlikte.Add("KOLI_BARKODU", posGeciciDeyatBirlikteSatilan("BARKOD"))
                    Else
                        hashBirlikte.Add("BARKOD", posGeciciDeyatBirlikteSatilan("BARKOD"))
                    End If

                    hashBirlikte.Add("DOVIZ_AD", Sabitler.DovizAdId)
                    hashBirlikte.Add("CARPAN", posGeciciDeyatBirlikteSatilan("CARPAN"))
                    hashBirlikte.Add("MIKTAR_FIS", miktar)
                    hashBirlikte.Add("MIKTAR_BEDELSIZ", 0)
                    hashBirlikte.Add("MIKTAR_GIRIS", 0)
                    hashBirlikte.Add("MIKTAR_CIKIS", miktar * CDec_(posGeciciDeyatBirlikteSatilan("CARPAN"), 0))
                    hashBirlikte.Add("ANLASMA_FIYAT", 0)
                    hashBirlikte.Add("FIYAT", 0)
                    hashBirlikte.Add("DAHIL_FIYAT", 0)
                    hashBirlikte.Add("TUTAR", 0)
                    hashBirlikte.Add("DAHIL_TUTAR", 0)
                    hashBirlikte.Add("ISKONTO", "")
                    hashBirlikte.Add("ISKONTO_HESAP", 0)
                    hashBirlikte.Add("OTV_ORAN", "")
                    hashBirlikte.Add("OTV_TUTAR", "")
                    hashBirlikte.Add("KDV_TOPTAN", CDec_(posGeciciDeyatBirlikteSatilan("KDV_PAREKENDE"), 0))
                    hashBirlikte.Add("TEVKIF", "")
                    hashBirlikte.Add("KUR", 1)
                    hashBirlikte.Add("PUAN", 0)
                    hashBirlikte.Add("FIYAT_FARKI", "")
                    hashBirlikte.Add("SERINO_ZORUNLU", "")
                    hashBirlikte.Add("FK_PERSONEL", geciciDeyat("GARSON"))
                    hashBirlikte.Add("SATIR", "")
                    ' BAGLI_SATIR links the companion to its parent line. SATIR stays empty
                    ' because the companion has no line number of its own.
                    hashBirlikte.Add("BAGLI_SATIR", satirNo)
                    hashBirlikte.Add("MASA", geciciDeyat("MASA"))
                    hashBirlikte.Add("YEREL_KARSI_FIYAT", CDec_(posGeciciDeyatBirlikteSatilan("SON_ALIS_FIYAT"), 0) * CDec_(posGeciciDeyatBirlikteSatilan("CARPAN"), 1))
                    hashBirlikte.Add("BELGE_TARIHINDEKI_SON_ALIS_FIYATI", CDec_(posGeciciDeyatBirlikteSatilan("SON_ALIS_FIYAT"), 0) * CDec_(posGeciciDeyatBirlikteSatilan("CARPAN"), 1))
                    hashBirlikte.Add("HK_MIKTAR_FIS", "")
                    hashBirlikte.Add("FATRALANDIRILMIS_IRSALIYEMI", 0)
                    hashBirlikte.Add("URETILENMI", 0)
                    hashBirlikte.Add("TOPLAM_SATIR_ISKONTOSU", 0)
                    hashBirlikte.Add("TOPLAM_FIS_ISKONTOSU", 0)
                    hashBirlikte.Add("TOPLAM_OTV", 0)
                    hashBirlikte.Add("TOPLAM_KDV_MATRAHI", 0)
                    hashBirlikte.Add("TOPLAM_KDV", 0)
                    hashBirlikte.Add("TOPLAM_TEVKIF", 0)
                    hashBirlikte.Add("FIS_DETAY_SATIR_TURU", 4)
                    hashBirlikte.Add("HESAPLANAN_FIYAT", 0)
                    hashBirlikte.Add("LISTE_FIYATI", 0)
                    hashBirlikte.Add("FIS_TARIHI", posGecici.Rows(0)("KAPANIS_TARIHI"))
                    hashBirlikte.Add("FIS_TURU", fisTipi)
                    hashBirlikte.Add("TABLO", "FIS_DETAY")
                    hashBirlikte.Add("IS", "S")
                    satirArray.Add(hashBirlikte)
                Next
            End If

        End Using

#End Region
    End Sub
#End Region

    ''' <summary>
    ''' Maps ENT_TYPE values 1 to 7 to fixed platform labels for the FIS_POS row. Any other value, a
    ''' missing header, a missing row or any exception gives 'Pos'.
    ''' </summary>
    Private Function Platform(posGecici As DataTable) As String
        Try
            If (Not IsNothing(posGecici) AndAlso Not IsNothing(posGecici.Rows(0))) Then
                Select Case Conv.CInt_(posGecici.Rows(0)("ENT_TYPE"), 0)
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
                    Case 7
                        Return "Migros Yemek"
                End Select
            End If
        Catch ex As Exception
            Sabitler.GetLog("FisiKapat / Platform").WriteError(ex)
        End Try
        Return "Pos"
    End Function

    ''' <summary>
    ''' Queues FINANS_ISLEM_KAPAT_FIS for the new document only when the customer differs from the
    ''' default customer. Walk-in sales queue nothing here.
    ''' </summary>
    Private Sub FinansKapat(serverData As ServerDataLayer, belgeBilgiler As BelgeBilgileri)
#Region "Cari Varsa Finans İşlem Kapat"
        If Not belgeBilgiler.Cari = Sabitler.VarsayilanCari Then
            serverData.AddLastRunSql("EXEC FINANS_ISLEM_KAPAT_FIS @ID = FOREGEN_KEY")
        End If
#End Region
    End Sub

    ''' <summary>
    ''' Copies a cancelled receipt and its cancelled lines from the local cancellation tables to
    ''' FIS_POS_IPTAL and FIS_POS_IPTAL_DETAY on the server. No prices are recomputed and no finance
    ''' rows are built. Only the header, the lines and the POS authorisation and bill-print records
    ''' are sent.
    ''' </summary>
    Public Sub KaydetIptal(id As Long)
        If Sabitler.HasEszamanlama Then
            ' With synchronisation, the cancellation is skipped when the check fails or reports a
            ' result for this id. The customer must also reach the server first; the second
            ' argument of CariToServer is True here.
            Dim result = Sabitler.DblLocal.HasResult("EXEC POS_BELGESI_KAPATILMAMIS_SATIR_IPTAL @ID =" & id, True, 5, "LOCAL")
            If result.IsError OrElse result.Value Then Exit Sub
            If Not New CariToServer(id, True).Start Then Exit Sub
        End If

        Dim localData As LocalDataLayer = New LocalDataLayer()
        Dim serverData As ServerDataLayer = New ServerDataLayer()

        Try
            Dim posGeciciDataTable As DataTable
            ' A failed or empty cancellation header ends the method before anything is built.
            Using result = localData.GetDataTable("EXEC POS_IPTAL_KAPAT_POS_GECICI @ID=" & id)
                If result.NotNothing() Then
                    posGeciciDataTable = result.Value
                Else
                    Exit Sub
                End If
            End Using

            Dim posGeciciDetayDataTable As DataTable

            ' Only these columns are copied, and they go into the detail rows unchanged. A failed
            ' detail query also ends the method.
            Using result = localData.GetDataTable("SELECT STOK,BARKOD,KDV_PAREKENDE,DOVIZ_AD,FIYAT,DEPARTMAN,MIKTAR,YAZILDI,ISLEM_DURUMU,GARSON,SAAT,FIYAT_CARPANI,KAB,MASA FROM POS_GECICI_DETAY_IPTAL  WHERE POS_GECICI_IPTAL=" & id)
                If result.NotNothing() Then
                    posGeciciDetayDataTable = result.Value
                Else
                    Exit Sub
                End If
            End Using

            If Not IsNothing(posGeciciDataTable) Then
                If posGeciciDataTable.Rows.Count > 0 Then
                    Dim satirArray As ArrayList = New ArrayList()
#Region "POS_GECICI_IPTAL"
                    Dim hashTable = New Hashtable()
                    hashTable.Add("ID", 0)
                    hashTable.Add("POS_GECICI", posGeciciDataTable.Rows(0)("POS_GECICI"))
                    hashTable.Add("LOKASYON", posGeciciDataTable.Rows(0)("LOKASYON"))
                    hashTable.Add("CARI", posGeciciDataTable.Rows(0)("CARI"))
                    hashTable.Add("MASA", posGeciciDataTable.Rows(0)("MASA"))
                    hashTable.Add("PERSONEL", posGeciciDataTable.Rows(0)("PERSONEL"))
                    hashTable.Add("TARIH", posGeciciDataTable.Rows(0)("TARIH"))
                    hashTable.Add("ODENEN_TUTAR", posGeciciDataTable.Rows(0)("ODENEN_TUTAR"))
                    hashTable.Add("TUTAR", posGeciciDataTable.Rows(0)("TUTAR"))
                    hashTable.Add("PC_ID", posGeciciDataTable.Rows(0)("PC_ID"))
                    hashTable.Add("IPTAL_SEBEBI", posGeciciDataTable.Rows(0)("IPTAL_SEBEBI"))
                    hashTable.Add("GUN_NO", posGeciciDataTable.Rows(0)("GUN_NO"))
                    hashTable.Add("Z_NO", posGeciciDataTable.Rows(0)("Z_NO"))
                    hashTable.Add("SATIR_MI", posGeciciDataTable.Rows(0)("SATIR_MI"))
                    hashTable.Add("KASA_Z", posGeciciDataTable.Rows(0)("KASA_Z"))
                    hashTable.Add("KASA_FIS", posGeciciDataTable.Rows(0)("KASA_FIS"))
                    hashTable.Add("TARIH_IPTAL", posGeciciDataTable.Rows(0)("TARIH_IPTAL"))
                    Dim hash = hashTable
                    ' ADISYON_YAZMA_TARIHI is added only when it holds a date. An empty or invalid
                    ' value is left out rather than written.
                    If IsDate(posGeciciDataTable.Rows(0)("ADISYON_YAZMA_TARIHI")) Then
                        hash.Add("ADISYON_YAZMA_TARIHI", posGeciciDataTable.Rows(0)("ADISYON_YAZMA_TARIHI"))
                    End If
                    hash.Add("IS", "S")
                    hash.Add("TABLO", "FIS_POS_IPTAL")
                    satirArray.Add(hash)
#End Region

#Region "POS_GECICI_IPTAL_DETAY"
                    If Not IsNothing(posGeciciDetayDataTable) Then
                        If posGeciciDetayDataTable.Rows.Count > 0 Then
                            For Each posGeciciDeyatRow As DataRow In posGeciciDetayDataTable.Rows
                                hashTable = New Hashtable()
                                hashTable.Add("ID", 0)
                                ' The lines point at the cancellation header through the same
                                ' FOREGEN_KEY token used by sale lines for FIS.
                                hashTable.Add("FIS_POS_IPTAL", "FOREGEN_KEY")
                                hashTable.Add("STOK", posGeciciDeyatRow("STOK"))
                                hashTable.Add("BARKOD", posGeciciDeyatRow("BARKOD"))
                                hashTable.Add("KDV_PAREKENDE", posGeciciDeyatRow("KDV_PAREKENDE"))
                                hashTable.Add("DOVIZ_AD", posGeciciDeyatRow("DOVIZ_AD"))
                                hashTable.Add("FIYAT", posGeciciDeyatRow("FIYAT"))
                                hashTable.Add("DEPARTMAN", posGeciciDeyatRow("DEPARTMAN"))
                                hashTable.Add("MIKTAR", posGeciciDeyatRow("MIKTAR"))
                                hashTable.Add("YAZILDI", posGeciciDeyatRow("YAZILDI"))
                                hashTable.Add("ISLEM_DURUMU", posGeciciDeyatRow("ISLEM_DURUMU"))
                                hashTable.Add("GARSON", posGeciciDeyatRow("GARSON"))
                                hashTable.Add("SAAT", posGeciciDeyatRow("SAAT"))
                                hashTable.Add("FIYAT_CARPANI", posGeciciDeyatRow("FIYAT_CARPANI"))
                                hashTable.Add("KAB", posGeciciDeyatRow("KAB"))
                                hashTable.Add("MASA", posGeciciDeyatRow("MASA"))
                                hashTable.Add("IS", "S")
                                hashTable.Add("TABLO", "FIS_POS_IPTAL_DETAY")
                                satirArray.Add(hashTable)
                            Next
                        End If
                    End If
#End Region

                    ' Authorisation and bill-print records are looked up by the original receipt's
                    ' POS id, not by the cancellation id.
                    Dim posGeciciId As Long = Clng_(posGeciciDataTable.Rows(0)("POS_GECICI"), 0)
                    FisPosYetkiVeAdisyonYazdirmaBilgileri(localData, satirArray, posGeciciId)

                    ' Without synchronisation the local cancellation is marked through queued SQL.
                    ' With synchronisation it is marked locally after the save.
                    If Not Sabitler.HasEszamanlama Then serverData.AddLastRunSql("UPDATE POS_GECICI_IPTAL SET FIS_POS=FOREGEN_KEY, ANA_DATAYA_ISLENDI = 1 WHERE ID=" & id)

                    Dim posMerkezId = Clng_(posGeciciDataTable.Rows(0)("MERKEZ_ID"), 0)
                    If Not posMerkezId = 0 Then
                        ' The central record gets package status 6 here, against 5 for sales and
                        ' complimentary receipts. It is queued rather than sent directly.
                        serverData.AddLastRunSql("UPDATE POS_GECICI SET KAPANDI=1 , ANA_DATAYA_ISLENDI=1 , POS_PAKET_DURUMU=6 WHERE ID=" & posMerkezId.ToString())
                    End If

                    ' IptalFisLocalToServer writes the header and lines in one call. KayitDurumu
                    ' then gives the new id, which is stored locally as FIS_POS.
                    serverData.IptalFisLocalToServer(satirArray)

                    If Sabitler.HasEszamanlama AndAlso Not serverData.KayitDurumu.Hatavarmi Then
                        localData.SaveRow("UPDATE POS_GECICI_IPTAL SET FIS_POS=" & serverData.KayitDurumu.Id & ", ANA_DATAYA_ISLENDI = 1 WHERE ID=" & id, True)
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
    ''' Closes a complimentary receipt as a type 11 document with every price, discount, KDV and
    ''' total at 0; only quantities, stock movement and list prices carry values. The finance list
    ''' still goes through FisFinansBilgileri with amount 0, so recorded payments are kept. No
    ''' loyalty rows and no e-invoice customer row are added.
    ''' </summary>
    Public Sub KaydetIkram(id As Long)
        If Sabitler.HasEszamanlama Then
            If Not New CariToServer(id).Start Then Exit Sub
        End If

        Dim localData As LocalDataLayer = New LocalDataLayer()
        Dim serverData As ServerDataLayer = New ServerDataLayer()

        Try
            Dim yaziilacakSatirlar = New ArrayList
            Dim posGeciciDataTable As DataTable

            Using result = localData.GetDataTable("EXEC POS_IKRAM_KAPAT_POS_GECICI @ID=" & id)
                If result.NotNothing() Then
                    posGeciciDataTable = result.Value
                Else
                    Exit Sub
                End If
            End Using

            ' This is the same duplicate guard as for sales. It runs before the document number is
            ' fixed.
            If FisGonderilmisMi(serverData, localData, id, posGeciciDataTable.Rows(0)) Then Exit Sub

            Dim belgeNo As String = BelgeNoVer(id, posGeciciDataTable.Rows(0)("SERI_NO").ToString(), posGeciciDataTable.Rows(0)("BELGE_NUMARASI").ToString())

            Dim hashTable As Hashtable = New Hashtable()
            hashTable.Add("POS_GECICI", id)
            Dim paramaters = hashTable

            Dim posGeciciDetayDataTable As DataTable
            If (Sabitler.PosRenkBeden) Then

                Using result = localData.GetDataTable("POS_GECICI_DETAY_PROCEDURE_RENK_BEDEN", paramaters)
                    If result.NotNothing() Then
                        posGeciciDetayDataTable = result.Value
                    Else
                        Exit Sub
                    End If
                End Using
            Else
                Using result = localData.GetDataTable("POS_GECICI_DETAY_PROCEDURE", paramaters)
                    If result.NotNothing() Then
                        posGeciciDetayDataTable = result.Value
                    Else
                        Exit Sub
                    End If
                End Using
            End If

            Dim lokasyon As Long = Clng_(posGeciciDataTable.Rows(0)("LOKASYON"), 0)
            For Each posGeciciDeyatRow As DataRow In posGeciciDetayDataTable.Rows
                Dim satirNo As Long = serverData.GetSatirNo()
                ' There is no fallback for the multiplier here. FIYAT_CARPANI 0 gives quantity 0
                ' and no stock movement.
                Dim toplamMiktar As Decimal = CDec_(posGeciciDeyatRow("MIKTAR"), 0) * CDec_(posGeciciDeyatRow("FIYAT_CARPANI"), 0)
                Dim satirLokasyonu As Long = Clng_(posGeciciDeyatRow("LOKASYON"), 0)


                hashTable = New Hashtable()
                hashTable.Add("ID", 0)
                hashTable.Add("FIS", "FOREGEN_KEY")
                ' The line location wins when positive, and otherwise the receipt location is
                ' used, as for sales.
                hashTable.Add("LOKASYON", If(satirLokasyonu > 0, satirLokasyonu, lokasyon))
                hashTable.Add("STOK", posGeciciDeyatRow("STOK"))
                hashTable.Add("KOD", posGeciciDeyatRow("KOD"))
                hashTable.Add("STOK_CINSI", posGeciciDeyatRow("STOK_CINSI"))
                hashTable.Add("STOK_BIRIM", posGeciciDeyatRow("STOK_BIRIM"))
                hashTable.Add("ACIKLAMA", posGeciciDeyatRow("ACIKLAMA").ToString().ExTrimTwoSpace())
                Dim hash = hashTable

                If Not String.IsNullOrWhiteSpace(posGeciciDeyatRow("IC_BARKOD").ToString) Then
                    hash.Add("BARKOD", posGeciciDeyatRow("IC_BARKOD"))
                    hash.Add("KOLI_BARKODU", posGeciciDeyatRow("BARKOD"))
                Else
                    hash.Add("BARKOD", posGeciciDeyatRow("BARKOD"))
                End If

                hash.Add("DOVIZ_AD", Sabitler.DovizAdId)
                hash.Add("CARPAN", posGeciciDeyatRow("CARPAN"))
                hash.Add("MIKTAR_FIS", toplamMiktar)
                hash.Add("MIKTAR_BEDELSIZ", 0)

                ' A negative quantity moves stock in and a positive one moves it out, both scaled
                ' by CARPAN.
                If toplamMiktar < 0 Then
                    hash.Add("MIKTAR_GIRIS", Math.Abs(toplamMiktar) * CDec_(posGeciciDeyatRow("CARPAN"), 0))
                    hash.Add("MIKTAR_CIKIS", 0)
                Else
                    hash.Add("MIKTAR_GIRIS", 0)
                    hash.Add("MIKTAR_CIKIS", toplamMiktar * CDec_(posGeciciDeyatRow("CARPAN"), 0))
                End If

                hash.Add("ANLASMA_FIYAT", 0)
                hash.Add("FIYAT", 0)
                hash.Add("HESAPLANAN_FIYAT", 0)
                hash.Add("DAHIL_FIYAT", 0)
                hash.Add("TUTAR", 0)
                hash.Add("DAHIL_TUTAR", 0)
                hash.Add("ISKONTO", 0)
                hash.Add("ISKONTO_HESAP", 0)
                hash.Add("OTV_ORAN", "")
                hash.Add("OTV_TUTAR", "")
                hash.Add("KDV_TOPTAN", posGeciciDeyatRow("KDV_PAREKENDE"))
                hash.Add("TEVKIF", "")
                hash.Add("KUR", 1)
                hash.Add("PUAN", 0)
                hash.Add("FIYAT_FARKI", "")
                hash.Add("SERINO_ZORUNLU", posGeciciDeyatRow("SERINO_ZORUNLU"))
                hash.Add("PARTINO_ZORUNLU", posGeciciDeyatRow("PARTI_NO_ZORUNLU"))
                hash.Add("PARTINO", posGeciciDeyatRow("PARTI_NO"))
                hash.Add("FK_PERSONEL", posGeciciDeyatRow("GARSON"))
                hash.Add("KAB", posGeciciDeyatRow("KAB"))
                hash.Add("SATIR", satirNo)
                hash.Add("BAGLI_SATIR", satirNo)
                hash.Add("MASA", posGeciciDeyatRow("MASA"))
                hash.Add("YEREL_KARSI_FIYAT", CDec_(posGeciciDeyatRow("SON_ALIS_FIYAT"), 0) * CDec_(posGeciciDeyatRow("CARPAN"), 1))
                hash.Add("BELGE_TARIHINDEKI_SON_ALIS_FIYATI", CDec_(posGeciciDeyatRow("SON_ALIS_FIYAT"), 0) * CDec_(posGeciciDeyatRow("CARPAN"), 1))
                hash.Add("HK_MIKTAR_FIS", "")
                hash.Add("FATRALANDIRILMIS_IRSALIYEMI", 0)
                hash.Add("URETILENMI", 0)
                hash.Add("TOPLAM_SATIR_ISKONTOSU", 0)
                hash.Add("TOPLAM_FIS_ISKONTOSU", 0)
                hash.Add("TOPLAM_OTV", 0)
                hash.Add("TOPLAM_KDV_MATRAHI", 0)
                hash.Add("TOPLAM_KDV", 0)
                hash.Add("TOPLAM_TEVKIF", 0)
                hash.Add("FIS_DETAY_SATIR_TURU", posGeciciDeyatRow("ISLEM_DURUMU"))
                ' No fixed code is passed, so an exemption is looked up only for e-invoicing with
                ' 0% KDV on the line.
                MuafiyetKoduEkle(posGeciciDeyatRow, hash)

                ' The list price is stored net of KDV as in KaydetFis. It keeps the value the item
                ' had before it was given free.
                If IsNumeric(posGeciciDeyatRow("IKRAM_ONCESI_FIYAT")) AndAlso CDec_(posGeciciDeyatRow("IKRAM_ONCESI_FIYAT"), 0) > 0 Then
                    hash.Add("LISTE_FIYATI", (CDec_(posGeciciDeyatRow("IKRAM_ONCESI_FIYAT"), 0) / (100 + CDec_(posGeciciDeyatRow("KDV_PAREKENDE"), 0))) * 100)
                Else
                    hash.Add("LISTE_FIYATI", (CDec_(posGeciciDeyatRow("LISTE_FIYATI"), 0) / (100 + CDec_(posGeciciDeyatRow("KDV_PAREKENDE"), 0))) * 100)
                End If

                hash.Add("FIS_TARIHI", posGeciciDataTable.Rows(0)("KAPANIS_TARIHI"))
                hash.Add("FIS_TURU", 11)
                hash.Add("TABLO", "FIS_DETAY")
                hash.Add("IS", "S")
                yaziilacakSatirlar.Add(hash)

                ' A serial-number row is added under the same condition and warranty lookup as for
                ' sales.
                If CBool_(posGeciciDeyatRow("SERINO_ZORUNLU"), False) AndAlso Not String.IsNullOrWhiteSpace(posGeciciDeyatRow("SERI_NO").ToString()) Then
                    Dim garantiSuresi = serverData.GetInt("SELECT GARANTI_SURESI FROM SERI_NO WHERE SERI_NO='" & posGeciciDeyatRow("SERI_NO").ToString().Trim().Replace("'", "''") & "' AND STOK=" & posGeciciDeyatRow("STOK").ToString())

                    hash = New Hashtable()
                    hash.Add("ID", 0)
                    hash.Add("STOK", posGeciciDeyatRow("STOK"))
                    hash.Add("FIS", "FOREGEN_KEY")
                    hash.Add("FIS_DETAY", 0)
                    hash.Add("SERI_NO", posGeciciDeyatRow("SERI_NO"))
                    hash.Add("GARANTI_SURESI", garantiSuresi)
                    hash.Add("SATIR", satirNo)
                    hash.Add("SAYIM_MI", 0)
                    hash.Add("PASIF_YAPAN_FIS", 0)
                    hash.Add("TABLO", "SERI_NO")
                    hash.Add("IS", "S")
                    yaziilacakSatirlar.Add(hash)
                End If

                hash = New Hashtable()
                hash.Add("POS_GECICI_DETAY", posGeciciDeyatRow("ID"))
                hash.Add("STOK", posGeciciDeyatRow("STOK"))
                hash.Add("MIKTAR", posGeciciDeyatRow("MIKTAR"))
                paramaters = hash

                ' Companion items are built inline here. Unlike the shared helper, they keep the
                ' procedure's quantity as it is, so 0 stays 0. They take the parent's line type
                ' and a list price from their own pre-complimentary price.
                Using result = localData.GetDataTable("POS_GECICI_DETAY_BIRLIKTE_SATILANLAR_AKTAR", paramaters)
                    If result.NotNothing() Then
                        For Each posGeciciDeyatBirlikteSatilan As DataRow In result.Value.Rows
                            hash = New Hashtable()
                            hash.Add("ID", 0)
                            hash.Add("FIS", "FOREGEN_KEY")
                            hash.Add("LOKASYON", lokasyon)
                            hash.Add("STOK", posGeciciDeyatBirlikteSatilan("STOK"))
                            hash.Add("KOD", posGeciciDeyatBirlikteSatilan("KOD"))
                            hash.Add("STOK_CINSI", posGeciciDeyatBirlikteSatilan("STOK_CINSI"))
                            hash.Add("STOK_BIRIM", posGeciciDeyatBirlikteSatilan("STOK_BIRIM"))
                            hash.Add("DOVIZ_AD", Sabitler.DovizAdId)
                            hash.Add("CARPAN", posGeciciDeyatBirlikteSatilan("CARPAN"))
                            hash.Add("MIKTAR_FIS", posGeciciDeyatBirlikteSatilan("MIKTAR"))
                            hash.Add("MIKTAR_BEDELSIZ", 0)
                            hash.Add("MIKTAR_GIRIS", 0)
                            hash.Add("MIKTAR_CIKIS", CDec_(posGeciciDeyatBirlikteSatilan("MIKTAR"), 0) * CDec_(posGeciciDeyatBirlikteSatilan("CARPAN"), 0))
                            hash.Add("ANLASMA_FIYAT", 0)
                            hash.Add("FIYAT", 0)
                            hash.Add("DAHIL_FIYAT", 0)
                            hash.Add("TUTAR", 0)
                            hash.Add("DAHIL_TUTAR", 0)
                            hash.Add("ISKONTO", "")
                            hash.Add("ISKONTO_HESAP", 0)
                            hash.Add("OTV_ORAN", "")
                            hash.Add("OTV_TUTAR", "")
                            hash.Add("KDV_TOPTAN", posGeciciDeyatBirlikteSatilan("KDV_PAREKENDE"))
                            hash.Add("TEVKIF", "")
                            hash.Add("KUR", 1)
                            hash.Add("PUAN", 0)
                            hash.Add("FIYAT_FARKI", "")
                            hash.Add("SERINO_ZORUNLU", "")
                            hash.Add("FK_PERSONEL", posGeciciDeyatRow("GARSON"))
                            hash.Add("SATIR", "")
                            hash.Add("BAGLI_SATIR", satirNo)
                            hash.Add("MASA", posGeciciDeyatRow("MASA"))
                            hash.Add("YEREL_KARSI_FIYAT", CDec_(posGeciciDeyatBirlikteSatilan("SON_ALIS_FIYAT"), 0) * CDec_(posGeciciDeyatBirlikteSatilan("CARPAN"), 1))
                            hash.Add("BELGE_TARIHINDEKI_SON_ALIS_FIYATI", CDec_(posGeciciDeyatBirlikteSatilan("SON_ALIS_FIYAT"), 0) * CDec_(posGeciciDeyatBirlikteSatilan("CARPAN"), 1))
                            hash.Add("HK_MIKTAR_FIS", "")
                            hash.Add("FATRALANDIRILMIS_IRSALIYEMI", 0)
                            hash.Add("URETILENMI", 0)
                            hash.Add("TOPLAM_SATIR_ISKONTOSU", 0)
                            hash.Add("TOPLAM_FIS_ISKONTOSU", 0)
                            hash.Add("TOPLAM_OTV", 0)
                            hash.Add("TOPLAM_KDV_MATRAHI", 0)
                            hash.Add("TOPLAM_KDV", 0)
                            hash.Add("TOPLAM_TEVKIF", 0)
                            hash.Add("FIS_DETAY_SATIR_TURU", posGeciciDeyatRow("ISLEM_DURUMU"))
                            hash.Add("HESAPLANAN_FIYAT", 0)
                            ' The companion's pre-complimentary price at its own KDV gives the net
                            ' list price, for example 236 at 18 gives 200.
                            hash.Add("LISTE_FIYATI", (CDec_(posGeciciDeyatBirlikteSatilan("IKRAM_ONCESI_FIYAT"), 0) / (100 + CDec_(posGeciciDeyatBirlikteSatilan("KDV_PAREKENDE"), 0))) * 100)
                            hash.Add("FIS_TARIHI", posGeciciDataTable.Rows(0)("KAPANIS_TARIHI"))
                            hash.Add("FIS_TURU", 11)
                            hash.Add("TABLO", "FIS_DETAY")
                            hash.Add("IS", "S")
                            Dim hashTable2 As Hashtable = hash
                            If Not String.IsNullOrWhiteSpace(posGeciciDeyatBirlikteSatilan("IC_BARKOD").ToString) Then
                                hashTable2.Add("BARKOD", posGeciciDeyatBirlikteSatilan("IC_BARKOD"))
                                hashTable2.Add("KOLI_BARKODU", posGeciciDeyatBirlikteSatilan("BARKOD"))
                            Else
                                hashTable2.Add("BARKOD", posGeciciDeyatBirlikteSatilan("BARKOD"))
                            End If
                            yaziilacakSatirlar.Add(hashTable2)
                        Next
                    End If
                End Using
            Next

            ' Term option 17 is the day-count option in VadeBilgisiniVer. Here the due date is
            ' simply the current time rather than a computed term.
            Const vadeSecenegi As Integer = 17
            hashTable = New Hashtable()
            hashTable.Add("ID", 0)
            hashTable.Add("FIS_TURU", 11)
            hashTable.Add("LOKASYON", lokasyon)
            hashTable.Add("CARI", posGeciciDataTable.Rows(0)("CARI"))
            hashTable.Add("CARI_ADRES", posGeciciDataTable.Rows(0)("CARI_ADRES"))
            hashTable.Add("PROJE", Sabitler.VarsayilanProje)
            hashTable.Add("BELGENO", belgeNo)
            hashTable.Add("FIS_TARIHI", posGeciciDataTable.Rows(0)("KAPANIS_TARIHI"))
            hashTable.Add("ISLEM_TARIHI", posGeciciDataTable.Rows(0)("KAPANIS_TARIHI"))
            hashTable.Add("DOVIZ_AD", Sabitler.DovizAdId)
            hashTable.Add("DOVIZ_KUR", 1)
            hashTable.Add("CARI_PERSONEL", posGeciciDataTable.Rows(0)("PERSONEL"))
            hashTable.Add("SATIR_TOPLAM", 0)
            hashTable.Add("SATIR_ISKONTO_TOPLAM", 0)
            hashTable.Add("FIS_ISKONTO_ORAN", 0)
            hashTable.Add("FIS_ISKONTO_TOPLAM", 0)
            hashTable.Add("YUVARLAMA", 0)
            hashTable.Add("KDV_TOPLAM", 0)
            hashTable.Add("OTV_TOPLAM", 0)
            hashTable.Add("TEFKIFAT_TOPLAM", 0)
            hashTable.Add("GENELTOPLAM", 0)
            hashTable.Add("DURUM", 1)
            hashTable.Add("VADE_SECENEKLERI", vadeSecenegi)
            hashTable.Add("ACIKLAMA", posGeciciDataTable.Rows(0)("NOTU"))
            hashTable.Add("YAZAR_KASA_NO", posGeciciDataTable.Rows(0)("PC_ID"))
            hashTable.Add("YAZAR_KASA_FIS_NO", id)
            hashTable.Add("FIS_CARIYI_ETKILERMI", 1)
            hashTable.Add("CARI_DOVIZ_AD", 1)
            hashTable.Add("E_FATURA_GIDIS_KODU_GECICI", posGeciciDataTable.Rows(0)("E_FATURA_GIDIS_KODU_GECICI"))
            hashTable.Add("E_FATURA_BELGE_NO_GEICICI", posGeciciDataTable.Rows(0)("E_FATURA_BELGE_NO_GEICICI"))
            hashTable.Add("TABLO", "FIS")
            hashTable.Add("IS", "S")
            Dim fisHash As Hashtable = hashTable
            Dim vadeTarihi = DateTime.Now
            fisHash.Add("VADE", vadeTarihi)
            Dim satirlar As ArrayList = New ArrayList
            ' Row order is the header, FIS_POS, the authorisation and bill-print records, then the
            ' lines.
            satirlar.Add(fisHash)
            FisPosBilgileri(posGeciciDataTable, satirlar)
            FisPosYetkiVeAdisyonYazdirmaBilgileri(localData, satirlar, id)
            Dim totalRowCounter As Integer = yaziilacakSatirlar.Count - 1
            For i As Integer = 0 To totalRowCounter
                satirlar.Add(yaziilacakSatirlar.Item(i))
            Next

            Dim belgeBilgileri As BelgeBilgileri = New BelgeBilgileri()
            belgeBilgileri.VadeTarihi = vadeTarihi
            belgeBilgileri.Cari = Clng_(posGeciciDataTable.Rows(0)("CARI"), 0)
            ' A zero amount makes the customer debt row 0. Payment and refund rows are still read
            ' and added by FisFinansBilgileri.
            belgeBilgileri.Tutar = 0
            belgeBilgileri.PosGecici = id
            belgeBilgileri.Tarih = CDate_(posGeciciDataTable.Rows(0)("KAPANIS_TARIHI"))
            belgeBilgileri.Aciklama = posGeciciDataTable.Rows(0)("NOTU").ToString()
            belgeBilgileri.FisTipi = 11
            belgeBilgileri.BelgeNo = belgeNo

            Dim finansArr = FisFinansBilgileri(belgeBilgileri)

            ' Without finance rows nothing is marked or saved, and the receipt stays pending.
            If Not IsNothing(finansArr) Then
                If Not Sabitler.HasEszamanlama Then
                    serverData.AddLastRunSql("UPDATE POS_GECICI SET FIS=FOREGEN_KEY, ANA_DATAYA_ISLENDI = 1  WHERE ID=" & id)
                    serverData.AddLastRunSql("UPDATE POS_GECICI SET BELGE_NUMARASI='" & Replace(belgeNo, "'", "''") & "' WHERE ID=" & id & " AND  RTRIM(LTRIM(ISNULL(BELGE_NUMARASI,'')))=''")
                End If

                Dim posMerkezId = Clng_(posGeciciDataTable.Rows(0)("MERKEZ_ID"), 0)
                If Not posMerkezId = 0 Then
                    ' As for sales, the central record is closed directly, ahead of the save.
                    serverData.SaveRow("UPDATE POS_GECICI SET KAPANDI=1 , ANA_DATAYA_ISLENDI=1 , POS_PAKET_DURUMU=5 WHERE ID=" & posMerkezId.ToString(), True)
                End If

                FinansKapat(serverData, belgeBilgileri)
                'belge detay satır id simin update edilmesi işlemi
                serverData.AddLastRunSql("EXEC FIS_DETAY_BELGE_DETAY_SATIR_ID_UPDATE_POS @FIS =FOREGEN_KEY")

                ' The complimentary rows and the finance rows go to the server in one call.
                serverData.IkramFisLocalToServer(satirlar, finansArr)
                ' Production runs from the complimentary lines after a successful save, before the
                ' local record is updated.
                If Not serverData.KayitDurumu.Hatavarmi Then _uretimFisiOlustur(serverData, yaziilacakSatirlar, posGeciciDataTable, lokasyon)
                If Sabitler.HasEszamanlama AndAlso Not serverData.KayitDurumu.Hatavarmi Then
                    localData.SaveRow("UPDATE POS_GECICI SET FIS=" & serverData.KayitDurumu.Id & ", ANA_DATAYA_ISLENDI = 1 WHERE ID=" & id, True)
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
    ''' Asks the server whether a document already exists for this receipt, using closing date, POS
    ''' id, PC, location and customer. Returns True, meaning stop, on error or when one exists. In
    ''' the latter case it also saves the local processed record with that id and its BELGENO, so
    ''' the receipt is not offered again. Returns False only for a clean 0.
    ''' </summary>
    Private Function FisGonderilmisMi(serverData As ServerDataLayer, localData As LocalDataLayer, posGecici As Long, row As DataRow) As Boolean
        Dim hashTable As Hashtable = New Hashtable()
        hashTable.Add("FIS_TARIHI", CDate_(row("KAPANIS_TARIHI")))
        hashTable.Add("POS_GECICI", posGecici)
        hashTable.Add("PC_ID", Sabitler.PcId)
        hashTable.Add("LOKASYON", Clng_(row("LOKASYON"), 0))
        hashTable.Add("CARI", Clng_(row("CARI"), 0))
        Dim paramaters = hashTable

        Dim sonuc = serverData.GetLongResult("POS_FIS_NO_VER_FIS_KAPAT", paramaters)

        If sonuc.IsError Then
            Return True
        Else
            If sonuc.Value = 0 Then
                Return False
            Else
                ' The document number for an existing document is read from the local FIS table,
                ' using the id the server returned.
                Dim belgeNo = Sabitler.DblLocal.GetString("SELECT BELGENO FROM FIS WHERE ID = " & sonuc.Value)
                hashTable = New Hashtable()
                hashTable.Add("ID", posGecici)
                hashTable.Add("ISLEDI", 1)
                hashTable.Add("FIS", sonuc.Value)
                hashTable.Add("BELGE_NO", belgeNo)
                Dim hash = hashTable

                localData.SaveRow("POS_ANADATAYA_ISLEDI", hash)
                Return True
            End If
        End If
    End Function

    ''' <summary>
    ''' Appends the FIS_POS row. It holds table, guests, day number, opening and closing times,
    ''' order type, till Z and receipt numbers, courier, loyalty card, platform label and temporary
    ''' table name.
    ''' </summary>
    Private Sub FisPosBilgileri(posGecici As DataTable, valueArray As ArrayList)
        Dim hashTable As Hashtable = New Hashtable()
        hashTable.Add("ID", 0)
        hashTable.Add("FIS", "FOREGEN_KEY")
        hashTable.Add("MASA", posGecici.Rows(0)("MASA"))
        hashTable.Add("KISI", posGecici.Rows(0)("KISI"))
        hashTable.Add("GUN_NO", posGecici.Rows(0)("GUN_NO"))
        hashTable.Add("ACILIS_TARIHI", posGecici.Rows(0)("TARIH"))
        hashTable.Add("KAPANIS_TARIHI", posGecici.Rows(0)("KAPANIS_TARIHI"))
        hashTable.Add("PC_ID", Sabitler.PcId)
        hashTable.Add("POS_SIPARIS_TIPI", posGecici.Rows(0)("POS_SIPARIS_TIPI"))
        hashTable.Add("KASA_Z", posGecici.Rows(0)("KASA_Z"))
        hashTable.Add("KASA_FIS", posGecici.Rows(0)("KASA_FIS"))
        ' OKC_SERI_NO is filled only when the configured cash-register brand counts as a register,
        ' and is blank otherwise.
        hashTable.Add("OKC_SERI_NO", If(YazarKasaMarkalariEctensions.IsKasa(YazarKasaUtil.Marka), YazarKasaUtil.Serino, ""))
        hashTable.Add("PAKETCI", posGecici.Rows(0)("PAKETCI"))
        hashTable.Add("PUAN_KART", posGecici.Rows(0)("PUAN_KART"))
        hashTable.Add("PLATFORM", Platform(posGecici))
        hashTable.Add("GECICI_MASA_AD", posGecici.Rows(0)("GECICI_MASA_AD"))
        hashTable.Add("IS", "S")
        hashTable.Add("TABLO", "FIS_POS")
        Dim hash = hashTable

        ' The Z number and date are added only when the local Z lookup returns a positive number.
        ' Otherwise they are left out, and ZVeCekmeceGonder can set FIS_POS Z_NO on the server
        ' later.
        Using result = Sabitler.DblLocal.GetDataTable("EXEC POS_FIS_KAPAT_GET_Z_INFO @ID=" & posGecici.Rows(0)("ID").ToString())
            If result.NotNothing Then
                Dim zNo = Conv.Clng_(result.Value.Rows(0)("Z_NO"), 0)
                If zNo > 0 Then
                    Dim zTarihi As DateTime = Conv.CDate_(result.Value.Rows(0)("TARIH"))
                    hash.Add("Z_NO", zNo)
                    hash.Add("Z_TARIHI", zTarihi)
                End If
            End If
        End Using

        valueArray.Add(hash)
    End Sub

    ''' <summary>
    ''' Copies the customer details kept for e-invoicing into a FIS_EK_EFATURA row, even when they
    ''' are empty. These are name, tax number and office, address, passport, e-mail, country and
    ''' phone.
    ''' </summary>
    Private Sub FisEkEfaturaBilgileri(posGecici As DataTable, valueArray As ArrayList)
        Dim hashTable = New Hashtable()
        hashTable.Add("ID", 0)
        hashTable.Add("FIS", "FOREGEN_KEY")
        hashTable.Add("MUSTERI_AD", posGecici.Rows(0)("MUSTERI_AD"))
        hashTable.Add("VERGI_NUMARASI", posGecici.Rows(0)("VERGI_NUMARASI"))
        hashTable.Add("VERGI_DAIRESI", posGecici.Rows(0)("VERGI_DAIRESI"))
        hashTable.Add("ADRES", posGecici.Rows(0)("ADRES"))
        hashTable.Add("PASAPORT_NO", posGecici.Rows(0)("PASAPORT_NO"))
        hashTable.Add("PASAPORT_TARIHI", posGecici.Rows(0)("PASAPORT_TARIHI"))
        hashTable.Add("EMAIL", posGecici.Rows(0)("EMAIL"))
        hashTable.Add("ULKE", posGecici.Rows(0)("ULKE"))
        hashTable.Add("TELEFON", posGecici.Rows(0)("TELEFON"))
        hashTable.Add("IS", "S")
        hashTable.Add("TABLO", "FIS_EK_EFATURA")
        Dim hash = hashTable
        valueArray.Add(hash)
    End Sub

    ''' <summary>
    ''' With no fixed code, an exemption is added only when e-invoicing is on and the line's KDV is
    ''' 0. The stock's own code is used, or the id of code 351 when the stock has none. A fixed code
    ''' such as 501 is looked up by KOD and added only when found. Nothing is added in any other
    ''' case.
    ''' </summary>
    Private Sub MuafiyetKoduEkle(geciciDeyat As DataRow, fisDetay As Hashtable, Optional vergiMuafiyetKodu As Integer = 0)
        If (vergiMuafiyetKodu = 0) Then
            If (FactoryFatura.GetInstance.Gonderici.EFatura AndAlso CDec_(geciciDeyat("KDV_PAREKENDE"), 0) = 0) Then
                Dim muafiyetKodu = DblLocal.GetLong("EXEC GET_MUAFIYET_KODU @ID=" & geciciDeyat("STOK").ToString())
                If muafiyetKodu = 0 Then
                    muafiyetKodu = DblLocal.GetLong("SELECT ID  FROM FK_VERGI_MUAFIYET_KODU WHERE KOD=351")
                End If
                fisDetay.Add("FK_VERGI_MUAFIYET_KODU", muafiyetKodu)
            End If
        Else
            Dim muafiyetKodu = DblLocal.GetLong("SELECT ID  FROM FK_VERGI_MUAFIYET_KODU WHERE KOD=" & vergiMuafiyetKodu)
            If (muafiyetKodu > 0) Then
                fisDetay.Add("FK_VERGI_MUAFIYET_KODU", muafiyetKodu)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the finance list: a FINANS header, the customer debt row for the full amount, payment
    ''' rows, then instalments. The debt row's FINANS_ISLEM_TURU is 100 for type 35, 114 for 36 and
    ''' 53 otherwise. Detail rows point to the header through FOREGEN_KEY_2 and to the document
    ''' through FOREGEN_KEY. Returns Nothing if payments fail or anything throws.
    ''' </summary>
    Private Function FisFinansBilgileri(belgeBilgileri As BelgeBilgileri) As ArrayList
        Try
            Dim valueArray = New ArrayList
            Dim hashTable As Hashtable = New Hashtable()
            hashTable.Add("ID", 0)
            hashTable.Add("PROJE", Sabitler.VarsayilanProje)
            hashTable.Add("LOKASYON", Sabitler.Lokasyon)
            hashTable.Add("KASA_AD", Sabitler.KullaniciKasasi)
            hashTable.Add("BELGENO", belgeBilgileri.BelgeNo)
            hashTable.Add("TARIH", belgeBilgileri.Tarih)
            hashTable.Add("FIS", "FOREGEN_KEY")
            hashTable.Add("IS", "S")
            hashTable.Add("TABLO", "FINANS")
            Dim hash = hashTable
            valueArray.Add(hash)

            hashTable = New Hashtable()
            hashTable.Add("ID", 0)
            hashTable.Add("FINANS", "FOREGEN_KEY_2")
            hashTable.Add("DOVIZ_AD", Sabitler.DovizAdId)
            hashTable.Add("KUR", 1)
            ' The customer is the debtor for the whole document amount. Payments then book it back
            ' as creditor.
            hashTable.Add("KART_BORCLU", belgeBilgileri.Cari)
            hashTable.Add("KART_ALACAKLI", 0)
            hashTable.Add("TUTAR", belgeBilgileri.Tutar)
            hashTable.Add("SECIM", 0)
            hashTable.Add("ACIKLAMA", belgeBilgileri.Aciklama)
            hashTable.Add("FIS", "FOREGEN_KEY")
            hashTable.Add("IS", "S")
            hashTable.Add("VADE_TARIHI", belgeBilgileri.VadeTarihi)
            hashTable.Add("ISLEM_TARIHI", belgeBilgileri.Tarih)
            hashTable.Add("YENIDEN_TAKSIT", 1)
            hashTable.Add("TAKSIT_FISI", "FOREGEN_KEY")
            hashTable.Add("FK_PERSONEL", Sabitler.Kullanici)
            hashTable.Add("TABLO", "FINANS_DETAY")

            Dim borcHash = hashTable
            If (belgeBilgileri.FisTipi = 35) Then
                borcHash.Add("FINANS_ISLEM_TURU", 100)
            ElseIf belgeBilgileri.FisTipi = 36 Then
                borcHash.Add("FINANS_ISLEM_TURU", 114)
            Else
                borcHash.Add("FINANS_ISLEM_TURU", 53)
            End If

            valueArray.Add(borcHash)

            'Tahsilat bilgileri eklenir.
            Dim tahsilatlar = FisTahsilatBilgileri(belgeBilgileri)
            ' Payments must be built before instalments because they fill TahsilatlarToplami. That
            ' total sets the down payment and the remaining debt.
            If Not IsNothing(tahsilatlar) Then
                For i As Integer = 0 To tahsilatlar.Count - 1
                    valueArray.Add(tahsilatlar(i))
                Next

            Else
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
    ''' Adds instalment rows only for a real customer, when Sabitler.Ts is set and the user holds
    ''' the Veresiye permission. A Nothing result from Taksitler adds nothing.
    ''' </summary>
    Private Sub TaksitBilgileriniEkle(belgeBilgileri As BelgeBilgileri, valueArray As ArrayList)
        If (belgeBilgileri.Cari.Equals(Sabitler.VarsayilanCari) OrElse Not Sabitler.Ts) OrElse Not Sabitler.Yetki.Veresiye Then Exit Sub
        Dim tahsilatlar = Taksitler(belgeBilgileri)
        If Not IsNothing(tahsilatlar) Then
            For i As Integer = 0 To tahsilatlar.Count - 1
                valueArray.Add(tahsilatlar(i))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Reads the customer's instalment settings on the server. For an instalment customer it
    ''' returns a down-payment row for what was already collected, plus one TAKSIT row per
    ''' instalment of the remaining debt. It returns Nothing when the query gives no result or the
    ''' customer is not marked for instalment sales.
    ''' </summary>
    Private Function Taksitler(belgeBilgileri As BelgeBilgileri) As ArrayList
        Dim result = Sabitler.DblServer.GetDataTable("EXEC POS_CARI_TAKSIT @ID=" & belgeBilgileri.Cari)
        If result.NotNothing() Then
            Dim taksitcisi As Boolean = Conv.CBool_(result.Value.Rows(0)("TAKSITLI_SATIS_CARISI"), False)
            If taksitcisi Then
                Dim taksitgunu As Integer = Conv.CInt_(result.Value.Rows(0)("TAKSIT_GUNU"), 0)
                Dim taksitKesimGunu As Integer = Conv.CInt_(result.Value.Rows(0)("TAKSIT_KESIM_GUNU"), 0)
                Dim taskSayisi As Integer = Conv.CInt_(result.Value.Rows(0)("TAKSIT_SAYISI"), 0)
                Dim valueArray = New ArrayList()
                ' The down payment row appears only when something was collected. Its due date is
                ' the document date.
                If belgeBilgileri.TahsilatlarToplami > 0 Then
                    Dim hashTable As Hashtable = New Hashtable()
                    hashTable.Add("ID", 0)
                    hashTable.Add("FIS", "FOREGEN_KEY")
                    hashTable.Add("FINANS", "FOREGEN_KEY_2")
                    hashTable.Add("VADE_TARIHI", belgeBilgileri.Tarih)
                    hashTable.Add("TUTAR", belgeBilgileri.TahsilatlarToplami)
                    hashTable.Add("KART", belgeBilgileri.Cari)
                    hashTable.Add("ISLEM_TARIHI", belgeBilgileri.Tarih)
                    ' YON is 1 for types 11, 35 and 36 and -1 otherwise, so an expense slip (12)
                    ' gets -1.
                    hashTable.Add("YON", If(belgeBilgileri.FisTipi.In(11, 35, 36), 1, -1))
                    hashTable.Add("AD", "Peşinat")
                    hashTable.Add("IS", "S")
                    hashTable.Add("TABLO", "TAKSIT")
                    Dim hash = hashTable
                    valueArray.Add(hash)
                End If

                ' Example: Tutar 1000 with 200 collected leaves 800. TaksitCari splits that into
                ' TAKSIT_SAYISI monthly parts from the document date, on TAKSIT_GUNU with
                ' TAKSIT_KESIM_GUNU as the postponement. Nothing is split when the collected
                ' amount covers the whole debt.
                Dim kalanBorc As Decimal = belgeBilgileri.Tutar - belgeBilgileri.TahsilatlarToplami

                If kalanBorc > 0 Then
                    Dim naklediTaksitler = Utility.Taksitci.GetInstance.TaksitCari(New TaksitCariParametre() With {
                        .Tutar = kalanBorc,
                        .BaslangigTarihi = belgeBilgileri.Tarih,
                        .Gunu = taksitgunu,
                        .Sayi = taskSayisi,
                        .Periyot = "AY",
                        .ArtirimSayisi = 1,
                        .ErtelemeGunu = taksitKesimGunu
                })

                    ' Each generated instalment becomes a TAKSIT row with its own due date and
                    ' amount, linked to the document and finance header.
                    For Each taksitBilgileri In naklediTaksitler.[Select](Function(taksitBilgi)
                                                                              Return New Hashtable() From {
                                                                              {"ID", 0},
                                                                              {"FIS", "FOREGEN_KEY"},
                                                                              {"FINANS", "FOREGEN_KEY_2"},
                                                                              {"VADE_TARIHI", taksitBilgi.Tarih},
                                                                              {"TUTAR", taksitBilgi.Tutar},
                                                                              {"KART", belgeBilgileri.Cari},
                                                                              {"ISLEM_TARIHI", belgeBilgileri.Tarih},
                                                                              {"YON", If(belgeBilgileri.FisTipi.In(11, 35, 36), 1, -1)},
                                                                              {"AD", "Taksit"},
                                                                              {"IS", "S"},
                                                                              {"TABLO", "TAKSIT"}
                                                                          }
                                                                          End Function)
                        valueArray.Add(taksitBilgileri)
                    Next
                End If

                Return valueArray
            End If
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Turns each local payment row into finance detail rows. ALACAK becomes a card-to-customer
    ''' credit. BORC and YEREL_BORC become customer-to-cash-box debits. A used gift cheque is linked
    ''' to the document. Refund rows from GeriOdeme are appended at the end. Only an exception
    ''' returns Nothing.
    ''' </summary>
    Private Function FisTahsilatBilgileri(belgeBilgileri As BelgeBilgileri) As ArrayList
        Try
            Dim valueArray = New ArrayList
            Using result = Sabitler.DblLocal.GetDataTable("EXEC POS_FISI_KAPAT_TAHSILAT_BILGILER @POS_GECICI =" & belgeBilgileri.PosGecici)
                If result.NotNothing() Then
                    For Each posGeciciRow As DataRow In result.Value.Rows()

                        ' ALACAK of every row is added to the shared total, including rows whose
                        ' amount is 0.
                        belgeBilgileri.TahsilatlarToplami += CDec_(posGeciciRow("ALACAK"), 0)

                        Dim skartId As Long = Clng_(posGeciciRow("KART_ID"), 0)
                        Dim ilkIslemKasa As Long = Clng_(posGeciciRow("ISLEM_NAKIT_KASA"), 0)
                        ' Debits without a cash box of their own fall back to the user's cash box.
                        If (ilkIslemKasa = 0) Then ilkIslemKasa = Sabitler.KullaniciKasasi

                        Dim hashTable2 As Hashtable
                        If (CDec_(posGeciciRow("ALACAK"), 0) <> 0) Then
                            hashTable2 = New Hashtable()
                            hashTable2.Add("ID", 0)
                            hashTable2.Add("FINANS", "FOREGEN_KEY_2")
                            hashTable2.Add("DOVIZ_AD", posGeciciRow("DOVIZ_AD_ALACAK"))
                            hashTable2.Add("KUR", posGeciciRow("KUR_ALACAK"))
                            Dim hash2 = hashTable2

                            ' The type is picked by KART_ID. Cash boxes give 1, the loyalty card
                            ' 79, id 119 gives 119 with its coupon, and ids below -1 give 68.
                            ' Otherwise an existing customer id gives 68 with the text Pos and
                            ' anything else 15, both due on the date GetPosVadesi gives from
                            ' today.
                            If (Sabitler.NakitKasalar.Contains(skartId) OrElse skartId = Sabitler.KullaniciKasasi) Then
                                hash2.Add("FINANS_ISLEM_TURU", 1)
                                hash2.Add("VADE_TARIHI", belgeBilgileri.Tarih)
                            ElseIf skartId = Sabitler.PuanKartId Then
                                hash2.Add("FINANS_ISLEM_TURU", 79)
                                hash2.Add("VADE_TARIHI", belgeBilgileri.Tarih)
                            ElseIf skartId = 119 Then
                                hash2.Add("FINANS_ISLEM_TURU", 119)
                                hash2.Add("VADE_TARIHI", belgeBilgileri.Tarih)
                                hash2.Add("unboundKUPON", Clng_(posGeciciRow("KUPON"), 0))
                            ElseIf skartId < -1 Then
                                hash2.Add("FINANS_ISLEM_TURU", 68)
                                hash2.Add("VADE_TARIHI", belgeBilgileri.Tarih)
                            Else
                                Dim carmi = False
                                If (skartId > 0) Then
                                    carmi = DblLocal.HasResult("SELECT ID FROM CARI WHERE ID =" & skartId).Value
                                End If
                                If carmi Then
                                    hash2.Add("FINANS_ISLEM_TURU", 68)
                                    hash2.Add("ACIKLAMA", "Pos")
                                Else
                                    hash2.Add("FINANS_ISLEM_TURU", 15)
                                End If
                                hash2.Add("VADE_TARIHI", Utility.Taksitci.GetInstance.GetPosVadesi(skartId, DateTime.Now.Date))
                            End If

                            ' The absolute id is stored, so -5 becomes 5. The sign only served to
                            ' pick the type.
                            hash2.Add("KART_BORCLU", Math.Abs(skartId))
                            hash2.Add("KART_ALACAKLI", belgeBilgileri.Cari)
                            hash2.Add("TUTAR", posGeciciRow("ALACAK"))
                            hash2.Add("SECIM", 0)
                            hash2.Add("FIS", "FOREGEN_KEY")
                            hash2.Add("IS", "S")
                            hash2.Add("ISLEM_TARIHI", belgeBilgileri.Tarih)
                            hash2.Add("FK_PERSONEL", Sabitler.Kullanici)
                            hash2.Add("YENIDEN_TAKSIT", 0)
                            hash2.Add("TAKSIT_FISI", "FOREGEN_KEY")
                            hash2.Add("TABLO", "FINANS_DETAY")
                            valueArray.Add(hash2)
                        End If


                        ' BORC is booked with the customer as debtor and the cash box as creditor,
                        ' in the row's own currency and rate.
                        If (CDec_(posGeciciRow("BORC"), 0) <> 0) Then
                            hashTable2 = New Hashtable()
                            hashTable2.Add("ID", 0)
                            hashTable2.Add("FINANS", "FOREGEN_KEY_2")
                            hashTable2.Add("DOVIZ_AD", posGeciciRow("DOVIZ_AD_BORC"))
                            hashTable2.Add("KUR", posGeciciRow("KUR_BORC"))
                            Dim hash2 = hashTable2
                            hash2.Add("FINANS_ISLEM_TURU", 2)
                            hash2.Add("VADE_TARIHI", belgeBilgileri.Tarih)
                            hash2.Add("KART_BORCLU", belgeBilgileri.Cari)
                            hash2.Add("KART_ALACAKLI", ilkIslemKasa)
                            hash2.Add("TUTAR", posGeciciRow("BORC"))
                            hash2.Add("SECIM", 0)
                            hash2.Add("FIS", "FOREGEN_KEY")
                            hash2.Add("IS", "S")
                            hash2.Add("ISLEM_TARIHI", belgeBilgileri.Tarih)
                            hash2.Add("FK_PERSONEL", Sabitler.Kullanici)
                            hash2.Add("YENIDEN_TAKSIT", 0)
                            hash2.Add("TAKSIT_FISI", "FOREGEN_KEY")
                            hash2.Add("TABLO", "FINANS_DETAY")
                            valueArray.Add(hash2)
                        End If

                        ' YEREL_BORC is booked the same way but always in currency 1 at rate 1.
                        If (CDec_(posGeciciRow("YEREL_BORC"), 0) <> 0) Then
                            hashTable2 = New Hashtable()
                            hashTable2.Add("ID", 0)
                            hashTable2.Add("FINANS", "FOREGEN_KEY_2")
                            hashTable2.Add("DOVIZ_AD", 1)
                            hashTable2.Add("KUR", 1)
                            Dim hash2 = hashTable2
                            hash2.Add("FINANS_ISLEM_TURU", 2)
                            hash2.Add("VADE_TARIHI", belgeBilgileri.Tarih)
                            hash2.Add("KART_BORCLU", belgeBilgileri.Cari)
                            hash2.Add("KART_ALACAKLI", ilkIslemKasa)
                            hash2.Add("TUTAR", posGeciciRow("YEREL_BORC"))
                            hash2.Add("SECIM", 0)
                            hash2.Add("FIS", "FOREGEN_KEY")
                            hash2.Add("IS", "S")
                            hash2.Add("ISLEM_TARIHI", belgeBilgileri.Tarih)
                            hash2.Add("FK_PERSONEL", Sabitler.Kullanici)
                            hash2.Add("YENIDEN_TAKSIT", 0)
                            hash2.Add("TAKSIT_FISI", "FOREGEN_KEY")
                            hash2.Add("TABLO", "FINANS_DETAY")
                            valueArray.Add(hash2)
                        End If

                        ' A used gift cheque is linked to the new document by its existing ID
                        ' rather than inserted anew.
                        Dim hediyeCekiId = Clng_(posGeciciRow("HEDIYE_CEKI_ID"), 0)
                        If (hediyeCekiId) > 0 Then
                            hashTable2 = New Hashtable()
                            hashTable2.Add("ID", hediyeCekiId)
                            hashTable2.Add("FIS", "FOREGEN_KEY")
                            hashTable2.Add("IS", "S")
                            hashTable2.Add("TABLO", "POS_HEDIYE_CEKI")
                            Dim hash2 = hashTable2
                            valueArray.Add(hash2)
                        End If
                    Next

                    ' Refund rows are appended whether or not payment rows came back. A missing
                    ' result still returns a list, possibly empty, so it does not stop the save.
                    GeriOdeme(valueArray, belgeBilgileri)
                    Return valueArray
                Else
                    GeriOdeme(valueArray, belgeBilgileri)
                    Return valueArray
                End If
            End Using
        Catch ex As Exception
            Sabitler.GetLog(GetType(FisiKapat).ToString()).WriteError(ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Appends a refund row for every local refund with a non-zero amount. The customer is debtor
    ''' and the refund cash box is creditor, with the user's cash box when none is set, in currency
    ''' 1 at rate 1. An exception is logged, and the rows added before it stay in the list.
    ''' </summary>
    Private Sub GeriOdeme(valueArray As ArrayList, belgeBilgileri As BelgeBilgileri)
        Try
            Using result = Sabitler.DblLocal.GetDataTable("EXEC POS_FISI_KAPAT_TAHSILAT_BILGILER_GERI_ODEME @POS_GECICI =" & belgeBilgileri.PosGecici)
                If result.NotNothing() Then
                    For Each posGeciciRow As DataRow In result.Value.Rows()
                        Dim skartId As Long = Clng_(posGeciciRow("GERI_ODEME_KASA"), 0)
                        If (skartId = 0) Then skartId = Sabitler.KullaniciKasasi

                        If (CDec_(posGeciciRow("GERI_ODENECK_TUTAR"), 0) <> 0) Then
                            Dim hashTable2 As Hashtable = New Hashtable()
                            hashTable2.Add("ID", 0)
                            hashTable2.Add("FINANS", "FOREGEN_KEY_2")
                            hashTable2.Add("DOVIZ_AD", 1)
                            hashTable2.Add("KUR", 1)
                            Dim hash2 = hashTable2
                            hash2.Add("FINANS_ISLEM_TURU", 2)
                            hash2.Add("VADE_TARIHI", belgeBilgileri.Tarih)
                            hash2.Add("KART_BORCLU", belgeBilgileri.Cari)
                            hash2.Add("KART_ALACAKLI", skartId)
                            hash2.Add("TUTAR", posGeciciRow("GERI_ODENECK_TUTAR"))
                            hash2.Add("SECIM", 0)
                            hash2.Add("IS", "S")
                            hash2.Add("ISLEM_TARIHI", belgeBilgileri.Tarih)
                            hash2.Add("FK_PERSONEL", Sabitler.Kullanici)
                            hash2.Add("YENIDEN_TAKSIT", 0)
                            hash2.Add("TAKSIT_FISI", "FOREGEN_KEY")
                            hash2.Add("TABLO", "FINANS_DETAY")
                            valueArray.Add(hash2)
                        End If
                    Next
                End If
            End Using
        Catch ex As Exception
            Sabitler.GetLog(GetType(FisiKapat).ToString()).WriteError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Option 17 adds vadegunu days to the date, so 30 gives the closing date plus 30 days. Any
    ''' other option is resolved by VadeTarihiHesapla.GetExpiryDate.
    ''' </summary>
    Private Function VadeBilgisiniVer(vadegunu As Long, vadesecenegi As Long, tarih As Date) As Date
        If vadesecenegi = 17 Then
            Return DateAdd(DateInterval.Day, vadegunu, tarih)
        Else
            Return VadeTarihiHesapla.GetExpiryDate(tarih, vadesecenegi, 0)
        End If
    End Function

#Region "Gider Pusulasi"

    ''' <summary>
    ''' Closes an expense slip as a type 12 document. Line values and totals come from
    ''' GiderPusulasiHesabi, every line moves stock in, and the customer is credited through
    ''' GiderPusulasiFinansBilgileri. Duplicate checking, local marking and the single server save
    ''' follow the same order as KaydetFis. There is no e-receipt or production step.
    ''' </summary>
    Public Sub KaydetGiderPusulasi(id As Long)
        If Sabitler.HasEszamanlama Then
            If Not New CariToServer(id).Start Then Exit Sub
        End If

        Dim localData As LocalDataLayer = New LocalDataLayer()
        Dim serverData As ServerDataLayer = New ServerDataLayer()

        Try
            Dim posGeciciDataTable As DataTable
            Using result = localData.GetDataTable("EXEC POS_GIDER_PUSULASI_KAPAT_POS_GECICI @ID=" & id)
                If result.NotNothing() Then
                    posGeciciDataTable = result.Value
                Else
                    Exit Sub
                End If
            End Using

            If FisGonderilmisMi(serverData, localData, id, posGeciciDataTable.Rows(0)) Then Exit Sub

            Dim belgeNo As String = BelgeNoVer(id, posGeciciDataTable.Rows(0)("SERI_NO").ToString(), posGeciciDataTable.Rows(0)("BELGE_NUMARASI").ToString())

            Dim hashTable = New Hashtable()
            hashTable.Add("POS_GECICI", id)
            Dim paramaters = hashTable

            Dim posGeciciDetayDataTable As DataTable
            If (Sabitler.PosRenkBeden) Then
                Using result = localData.GetDataTable("POS_GECICI_DETAY_PROCEDURE_RENK_BEDEN", paramaters)
                    If result.NotNothing() Then
                        posGeciciDetayDataTable = result.Value
                    Else
                        Exit Sub
                    End If
                End Using
            Else
                Using result = localData.GetDataTable("POS_GECICI_DETAY_PROCEDURE", paramaters)
                    If result.NotNothing() Then
                        posGeciciDetayDataTable = result.Value
                    Else
                        Exit Sub
                    End If
                End Using
            End If

            Dim valueArray = New ArrayList
            Dim tahsilatlarDahilIskontoToplami As Decimal = localData.GetDecimal("EXEC POS_FISI_KAPAT_TAHSILAT_ISKONTO_TOPLAMI @POS_GECICI=" & id)
            ' Price, discount and KDV per line, the receipt rate and all totals come from
            ' GiderPusulasiHesabi.Hesapla. It is fed with the header, the detail rows and the
            ' payment-included discounts, and this method only maps its results.
            Dim giderPusulasiHesap = GiderPusulasiHesabi.Hesapla(posGeciciDataTable.Rows(0), posGeciciDetayDataTable, tahsilatlarDahilIskontoToplami)
            Dim fisIskontoOran = giderPusulasiHesap.FisIskontoOran
            Dim lokasyon As Long = Clng_(posGeciciDataTable.Rows(0)("LOKASYON"), 0)

            For Each row In giderPusulasiHesap.Satirlar
                Dim posGeciciDeyatRow = row.Detay
                Dim satirNo As Long = serverData.GetSatirNo()
                Dim satirToplam As Decimal = row.Miktar
                Dim birimFiyat As Decimal = row.HaricFiyat
                Dim dahilBirimFiyat As Decimal = row.DahilFiyat
                Dim iskontoOran As Decimal = row.IskontoOran
                Dim satirLokasyonu As Long = Clng_(posGeciciDeyatRow("LOKASYON"), 0)
                Dim iskontu = row.Iskontosu
                Dim matrah = row.KdvMatrahi
                Dim kdvTutar = row.Kdvsi
                Dim satirTopFisIskonto = row.FisIskontosu
                Dim iskontohesap = row.IskontoHesap

                hashTable = New Hashtable()
                hashTable.Add("ID", 0)
                hashTable.Add("FIS", "FOREGEN_KEY")
                hashTable.Add("LOKASYON", If(satirLokasyonu > 0, satirLokasyonu, lokasyon))
                hashTable.Add("STOK", posGeciciDeyatRow("STOK"))
                hashTable.Add("KOD", posGeciciDeyatRow("KOD"))
                hashTable.Add("STOK_CINSI", posGeciciDeyatRow("STOK_CINSI"))
                hashTable.Add("STOK_BIRIM", posGeciciDeyatRow("STOK_BIRIM"))
                Dim hash = hashTable

                If Not String.IsNullOrWhiteSpace(posGeciciDeyatRow("IC_BARKOD").ToString) Then
                    hash.Add("BARKOD", posGeciciDeyatRow("IC_BARKOD"))
                    hash.Add("KOLI_BARKODU", posGeciciDeyatRow("BARKOD"))
                Else
                    hash.Add("BARKOD", posGeciciDeyatRow("BARKOD"))
                End If

                ' The description comes from AD here, not from ACIKLAMA as in sales.
                hash.Add("ACIKLAMA", posGeciciDeyatRow("AD").ToString().ExTrimTwoSpace())
                hash.Add("DOVIZ_AD", Sabitler.DovizAdId)
                hash.Add("CARPAN", posGeciciDeyatRow("CARPAN"))
                hash.Add("MIKTAR_FIS", satirToplam)
                hash.Add("MIKTAR_BEDELSIZ", 0)
                ' Expense-slip lines always move stock in, never out, whatever the sign of the
                ' quantity.
                hash.Add("MIKTAR_GIRIS", satirToplam * CDec_(posGeciciDeyatRow("CARPAN"), 0))
                hash.Add("MIKTAR_CIKIS", 0)
                hash.Add("ANLASMA_FIYAT", 0)
                hash.Add("FIYAT", birimFiyat)
                hash.Add("HESAPLANAN_FIYAT", birimFiyat)
                hash.Add("DAHIL_FIYAT", dahilBirimFiyat)
                hash.Add("TUTAR", birimFiyat * satirToplam)
                hash.Add("DAHIL_TUTAR", dahilBirimFiyat * satirToplam)
                hash.Add("ISKONTO", iskontoOran)
                hash.Add("ISKONTO_HESAP", iskontohesap)
                hash.Add("OTV_ORAN", "")
                hash.Add("OTV_TUTAR", "")
                hash.Add("KDV_TOPTAN", posGeciciDeyatRow("KDV_PAREKENDE"))
                hash.Add("TEVKIF", "")
                hash.Add("KUR", 1)
                hash.Add("PUAN", posGeciciDeyatRow("PUAN"))
                hash.Add("FIYAT_FARKI", "")
                hash.Add("SERINO_ZORUNLU", posGeciciDeyatRow("SERINO_ZORUNLU"))
                hash.Add("PARTINO_ZORUNLU", posGeciciDeyatRow("PARTI_NO_ZORUNLU"))
                hash.Add("PARTINO", posGeciciDeyatRow("PARTI_NO"))
                hash.Add("FK_PERSONEL", posGeciciDeyatRow("GARSON"))
                hash.Add("KAB", posGeciciDeyatRow("KAB"))
                hash.Add("SATIR", satirNo)
                hash.Add("BAGLI_SATIR", satirNo)
                hash.Add("MASA", posGeciciDeyatRow("MASA"))
                hash.Add("YEREL_KARSI_FIYAT", CDec_(posGeciciDeyatRow("SON_ALIS_FIYAT"), 0) * CDec_(posGeciciDeyatRow("CARPAN"), 1))
                hash.Add("BELGE_TARIHINDEKI_SON_ALIS_FIYATI", CDec_(posGeciciDeyatRow("SON_ALIS_FIYAT"), 0) * CDec_(posGeciciDeyatRow("CARPAN"), 1))
                hash.Add("HK_MIKTAR_FIS", "")
                hash.Add("FATRALANDIRILMIS_IRSALIYEMI", 0)
                hash.Add("URETILENMI", 0)
                hash.Add("TOPLAM_SATIR_ISKONTOSU", iskontu)
                hash.Add("TOPLAM_FIS_ISKONTOSU", satirTopFisIskonto)
                hash.Add("TOPLAM_OTV", 0)
                hash.Add("TOPLAM_KDV_MATRAHI", matrah)
                hash.Add("TOPLAM_KDV", kdvTutar)
                hash.Add("TOPLAM_TEVKIF", 0)
                hash.Add("FIS_DETAY_SATIR_TURU", posGeciciDeyatRow("ISLEM_DURUMU"))

                MuafiyetKoduEkle(posGeciciDeyatRow, hash)

                If IsNumeric(posGeciciDeyatRow("IKRAM_ONCESI_FIYAT")) AndAlso CDec_(posGeciciDeyatRow("IKRAM_ONCESI_FIYAT"), 0) > 0 Then
                    hash.Add("LISTE_FIYATI", (CDec_(posGeciciDeyatRow("IKRAM_ONCESI_FIYAT"), 0) / (100 + CDec_(posGeciciDeyatRow("KDV_PAREKENDE"), 0))) * 100)
                Else
                    hash.Add("LISTE_FIYATI", (CDec_(posGeciciDeyatRow("LISTE_FIYATI"), 0) / (100 + CDec_(posGeciciDeyatRow("KDV_PAREKENDE"), 0))) * 100)
                End If

                hash.Add("FIS_TARIHI", posGeciciDataTable.Rows(0)("KAPANIS_TARIHI"))
                hash.Add("FIS_TURU", 12)
                hash.Add("TABLO", "FIS_DETAY")
                hash.Add("IS", "S")
                valueArray.Add(hash)

                ' A serial-number row is added under the same condition and warranty lookup as for
                ' sales.
                If CBool_(posGeciciDeyatRow("SERINO_ZORUNLU"), False) AndAlso Not String.IsNullOrWhiteSpace(posGeciciDeyatRow("SERI_NO").ToString()) Then
                    Dim garantiSuresi = serverData.GetInt("SELECT GARANTI_SURESI FROM SERI_NO WHERE SERI_NO='" & posGeciciDeyatRow("SERI_NO").ToString().Trim().Replace("'", "''") & "' AND STOK=" & posGeciciDeyatRow("STOK").ToString())
                    hash = New Hashtable()
                    hash.Add("ID", 0)
                    hash.Add("STOK", posGeciciDeyatRow("STOK"))
                    hash.Add("FIS", "FOREGEN_KEY")
                    hash.Add("FIS_DETAY", 0)
                    hash.Add("SERI_NO", posGeciciDeyatRow("SERI_NO"))
                    hash.Add("GARANTI_SURESI", garantiSuresi)
                    hash.Add("SATIR", satirNo)
                    hash.Add("SAYIM_MI", 0)
                    hash.Add("PASIF_YAPAN_FIS", 0)
                    hash.Add("TABLO", "SERI_NO")
                    hash.Add("IS", "S")
                    valueArray.Add(hash)
                End If

                hash = New Hashtable()
                hash.Add("POS_GECICI_DETAY", posGeciciDeyatRow("ID"))
                hash.Add("STOK", posGeciciDeyatRow("STOK"))
                hash.Add("MIKTAR", posGeciciDeyatRow("MIKTAR"))
                paramaters = hash

                Using result = localData.GetDataTable("POS_GECICI_DETAY_BIRLIKTE_SATILANLAR_AKTAR", paramaters)
                    If result.NotNothing() Then
                        For i As Integer = 0 To result.Value.Rows.Count - 1
                            hash = New Hashtable()
                            hash.Add("ID", 0)
                            hash.Add("FIS", "FOREGEN_KEY")
                            hash.Add("LOKASYON", lokasyon)
                            hash.Add("STOK", result.Value.Rows(i)("STOK"))
                            hash.Add("KOD", result.Value.Rows(i)("KOD"))
                            hash.Add("STOK_CINSI", result.Value.Rows(i)("STOK_CINSI"))
                            hash.Add("STOK_BIRIM", result.Value.Rows(i)("STOK_BIRIM"))
                            Dim hashTable2 As Hashtable = hash

                            If Not String.IsNullOrWhiteSpace(result.Value.Rows(i)("IC_BARKOD").ToString) Then
                                hashTable2.Add("BARKOD", result.Value.Rows(i)("IC_BARKOD"))
                                hashTable2.Add("KOLI_BARKODU", result.Value.Rows(i)("BARKOD"))
                            Else
                                hashTable2.Add("BARKOD", result.Value.Rows(i)("BARKOD"))
                            End If

                            hashTable2.Add("DOVIZ_AD", Sabitler.DovizAdId)
                            hashTable2.Add("CARPAN", result.Value.Rows(i)("CARPAN"))
                            ' Companion quantities are made positive and booked as stock in, with
                            ' KDV 0.
                            hashTable2.Add("MIKTAR_FIS", Math.Abs(CDec_(result.Value.Rows(i)("MIKTAR"), 0)))
                            hashTable2.Add("MIKTAR_BEDELSIZ", 0)
                            hashTable2.Add("MIKTAR_GIRIS", Math.Abs(CDec_(result.Value.Rows(i)("MIKTAR"), 0)) * CDec_(result.Value.Rows(i)("CARPAN"), 0))
                            hashTable2.Add("MIKTAR_CIKIS", 0)
                            hashTable2.Add("ANLASMA_FIYAT", 0)
                            hashTable2.Add("FIYAT", 0)
                            hashTable2.Add("DAHIL_FIYAT", 0)
                            hashTable2.Add("TUTAR", 0)
                            hashTable2.Add("DAHIL_TUTAR", 0)
                            hashTable2.Add("ISKONTO", "")
                            hashTable2.Add("ISKONTO_HESAP", 0)
                            hashTable2.Add("OTV_ORAN", "")
                            hashTable2.Add("OTV_TUTAR", "")
                            hashTable2.Add("KDV_TOPTAN", 0)
                            hashTable2.Add("TEVKIF", "")
                            hashTable2.Add("KUR", 1)
                            hashTable2.Add("PUAN", 0)
                            hashTable2.Add("FIYAT_FARKI", "")
                            hashTable2.Add("SERINO_ZORUNLU", "")
                            hashTable2.Add("FK_PERSONEL", posGeciciDeyatRow("GARSON"))
                            hashTable2.Add("SATIR", "")
                            hashTable2.Add("BAGLI_SATIR", satirNo)
                            hashTable2.Add("MASA", posGeciciDeyatRow("MASA"))
                            hashTable2.Add("YEREL_KARSI_FIYAT", CDec_(result.Value.Rows(i)("SON_ALIS_FIYAT"), 0) * CDec_(result.Value.Rows(i)("CARPAN"), 1))
                            hashTable2.Add("BELGE_TARIHINDEKI_SON_ALIS_FIYATI", CDec_(result.Value.Rows(i)("SON_ALIS_FIYAT"), 0) * CDec_(result.Value.Rows(i)("CARPAN"), 1))
                            hashTable2.Add("HK_MIKTAR_FIS", "")
                            hashTable2.Add("FATRALANDIRILMIS_IRSALIYEMI", 0)
                            hashTable2.Add("URETILENMI", 0)
                            hashTable2.Add("TOPLAM_SATIR_ISKONTOSU", 0)
                            hashTable2.Add("TOPLAM_FIS_ISKONTOSU", 0)
                            hashTable2.Add("TOPLAM_OTV", 0)
                            hashTable2.Add("TOPLAM_KDV_MATRAHI", 0)
                            hashTable2.Add("TOPLAM_KDV", 0)
                            hashTable2.Add("TOPLAM_TEVKIF", 0)
                            hashTable2.Add("FIS_DETAY_SATIR_TURU", 4)
                            hashTable2.Add("HESAPLANAN_FIYAT", 0)
                            hashTable2.Add("LISTE_FIYATI", 0)
                            hashTable2.Add("FIS_TARIHI", posGeciciDataTable.Rows(0)("KAPANIS_TARIHI"))
                            hashTable2.Add("FIS_TURU", 12)
                            hashTable2.Add("TABLO", "FIS_DETAY")
                            hashTable2.Add("IS", "S")
                            valueArray.Add(hashTable2)
                        Next
                    End If
                End Using
            Next

            Dim satirlarToplam = giderPusulasiHesap.SatirlarToplami
            Dim satirIskontoToplam = giderPusulasiHesap.SatirIskontoToplam
            Dim iskontoToplam = giderPusulasiHesap.FisIskontoToplam
            Dim kdvtoplam = giderPusulasiHesap.KdvToplam
            Dim genelToplam = giderPusulasiHesap.Geneltoplam
            Dim yuvarlama = giderPusulasiHesap.Yuvarlama

            hashTable = New Hashtable()
            hashTable.Add("ID", 0)
            hashTable.Add("FIS_TURU", 12)
            hashTable.Add("LOKASYON", lokasyon)
            hashTable.Add("CARI", posGeciciDataTable.Rows(0)("CARI"))
            hashTable.Add("CARI_ADRES", posGeciciDataTable.Rows(0)("CARI_ADRES"))
            hashTable.Add("PROJE", Sabitler.VarsayilanProje)
            hashTable.Add("BELGENO", belgeNo)
            hashTable.Add("FIS_TARIHI", posGeciciDataTable.Rows(0)("KAPANIS_TARIHI"))
            hashTable.Add("ISLEM_TARIHI", posGeciciDataTable.Rows(0)("KAPANIS_TARIHI"))
            hashTable.Add("DOVIZ_AD", Sabitler.DovizAdId)
            hashTable.Add("DOVIZ_KUR", 1)
            hashTable.Add("CARI_DOVIZ_KUR", 1)
            hashTable.Add("DOVIZ_KUR_SECIMI", Sabitler.DovizKurSecimiId)
            hashTable.Add("CARI_PERSONEL", posGeciciDataTable.Rows(0)("PERSONEL"))
            hashTable.Add("SATIR_TOPLAM", satirlarToplam)
            hashTable.Add("SATIR_ISKONTO_TOPLAM", satirIskontoToplam)
            hashTable.Add("FIS_ISKONTO_ORAN", fisIskontoOran)
            hashTable.Add("FIS_ISKONTO_TOPLAM", iskontoToplam)
            hashTable.Add("YUVARLAMA", yuvarlama)
            hashTable.Add("KDV_TOPLAM", kdvtoplam)
            hashTable.Add("OTV_TOPLAM", 0)
            hashTable.Add("TEFKIFAT_TOPLAM", 0)
            hashTable.Add("GENELTOPLAM", genelToplam)
            hashTable.Add("DURUM", 1)
            hashTable.Add("VADE_SECENEKLERI", posGeciciDataTable.Rows(0)("VADE_SECENEKLERI"))
            hashTable.Add("ACIKLAMA", posGeciciDataTable.Rows(0)("NOTU"))
            hashTable.Add("YAZAR_KASA_NO", posGeciciDataTable.Rows(0)("PC_ID"))
            hashTable.Add("YAZAR_KASA_FIS_NO", id)
            hashTable.Add("FIS_CARIYI_ETKILERMI", 1)
            hashTable.Add("FIS_BASIM_TIPI", posGeciciDataTable.Rows(0)("FIS_TIPI"))
            hashTable.Add("CARI_DOVIZ_AD", 1)
            hashTable.Add("E_FATURA_GIDIS_KODU_GECICI", posGeciciDataTable.Rows(0)("E_FATURA_GIDIS_KODU_GECICI"))
            hashTable.Add("E_FATURA_BELGE_NO_GEICICI", posGeciciDataTable.Rows(0)("E_FATURA_BELGE_NO_GEICICI"))
            hashTable.Add("TABLO", "FIS")
            hashTable.Add("IS", "S")
            Dim fisHash As Hashtable = hashTable
            Dim vadeTarihi As Date = VadeBilgisiniVer(Clng_(posGeciciDataTable.Rows(0)("VADE"), 0), Clng_(posGeciciDataTable.Rows(0)("VADE_SECENEKLERI"), 0), CDate_(posGeciciDataTable.Rows(0)("KAPANIS_TARIHI")))
            fisHash.Add("VADE", vadeTarihi)
            Dim satirlar As ArrayList = New ArrayList
            satirlar.Add(fisHash)

            ' This is the same final discount pass as KaydetFis: only priced rows get
            ' ISKONTO_HESAP recomputed when the receipt rate is positive.
            Dim totalRowCounter As Integer = valueArray.Count - 1
            For i As Integer = 0 To totalRowCounter
                If fisIskontoOran > 0 Then
                    Dim row = TryCast(valueArray.Item(i), Hashtable)
                    If CDec_(row("FIYAT"), 0) > 0 Then
                        row("ISKONTO_HESAP") = Utility.Util.IndirimYuzdesi(row("ISKONTO").ToString() & "+" & fisIskontoOran.ToString())
                    End If
                    satirlar.Add(row)
                Else
                    satirlar.Add(valueArray.Item(i))
                End If
            Next

            FisPosBilgileri(posGeciciDataTable, satirlar)
            FisEkEfaturaBilgileri(posGeciciDataTable, satirlar)
            FisPosYetkiVeAdisyonYazdirmaBilgileri(localData, satirlar, id)

            Dim belgeBilgileri As BelgeBilgileri = New BelgeBilgileri()
            belgeBilgileri.VadeTarihi = vadeTarihi
            belgeBilgileri.Cari = Clng_(posGeciciDataTable.Rows(0)("CARI"), 0)
            belgeBilgileri.Tutar = genelToplam
            belgeBilgileri.PosGecici = id
            belgeBilgileri.Tarih = CDate_(posGeciciDataTable.Rows(0)("KAPANIS_TARIHI"))
            belgeBilgileri.Aciklama = posGeciciDataTable.Rows(0)("NOTU").ToString()
            ' Type 12 gives instalment rows YON -1.
            belgeBilgileri.FisTipi = 12
            belgeBilgileri.BelgeNo = belgeNo
            ' The expense slip uses its own finance builder, in which the customer is creditor for
            ' the slip amount.
            Dim finansArr = GiderPusulasiFinansBilgileri(belgeBilgileri)
            PuanBilgileri(finansArr, belgeBilgileri)
            If Not IsNothing(finansArr) Then
                hashTable = New Hashtable()
                hashTable.Add("ID", id)
                hashTable.Add("ISLEDI", 0)
                hashTable.Add("FIS", 0)
                hashTable.Add("BELGE_NO", belgeNo)
                Dim belgeKullanilmisHash = hashTable
                ' As for sales, the local ISLEDI 0 record must be saved before the server write,
                ' or the method stops.
                If Not localData.SaveRow("POS_ANADATAYA_ISLEDI", belgeKullanilmisHash) Then
                    Exit Sub
                End If

                If Not Sabitler.HasEszamanlama Then
                    serverData.AddLastRunSql("UPDATE POS_GECICI SET FIS=FOREGEN_KEY, ANA_DATAYA_ISLENDI = 1  WHERE ID=" & id)
                    serverData.AddLastRunSql("UPDATE POS_GECICI SET BELGE_NUMARASI='" & Replace(belgeNo, "'", "''") & "' WHERE ID=" & id & " AND  RTRIM(LTRIM(ISNULL(BELGE_NUMARASI,'')))=''")
                    serverData.AddLastRunSql("UPDATE PUAN_GECICI SET FIS =FOREGEN_KEY   WHERE POS_GECICI=" & id)
                End If

                FinansKapat(serverData, belgeBilgileri)
                'belge detay satır id simin update edilmesi işlemi
                serverData.AddLastRunSql("EXEC FIS_DETAY_BELGE_DETAY_SATIR_ID_UPDATE_POS @FIS =FOREGEN_KEY")

                serverData.GiderPusulasiFisLocalToServer(satirlar, finansArr)
                If Sabitler.HasEszamanlama AndAlso Not serverData.KayitDurumu.Hatavarmi Then
                    belgeKullanilmisHash("ISLEDI") = 1
                    belgeKullanilmisHash("FIS") = serverData.KayitDurumu.Id
                    If Not localData.SaveRow("POS_ANADATAYA_ISLEDI", belgeKullanilmisHash) Then
                        localData.SaveRow("UPDATE POS_GECICI SET FIS=" & serverData.KayitDurumu.Id & ", ANA_DATAYA_ISLENDI = 1  WHERE ID=" & id, True)
                        localData.SaveRow("UPDATE POS_GECICI SET BELGE_NUMARASI='" & Replace(belgeNo, "'", "''") & "' WHERE ID=" & id & " AND  RTRIM(LTRIM(ISNULL(BELGE_NUMARASI,'')))=''", True)
                        localData.SaveRow("UPDATE PUAN_GECICI SET FIS =" & serverData.KayitDurumu.Id & "   WHERE POS_GECICI=" & id, True)
                    End If
                End If

                ' Only the export runs after success. There is no e-receipt and no production step
                ' for expense slips.
                If Not serverData.KayitDurumu.Hatavarmi Then Kuruhal.GetInstance.Export(satirlar)
            End If
        Catch ex As Exception
            Sabitler.GetLog(GetType(FisiKapat).ToString()).WriteError(ex)
        Finally
            localData.Dispose()
            serverData.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors FisFinansBilgileri for expense slips. The customer is creditor (KART_ALACAKLI) for
    ''' the full amount with FINANS_ISLEM_TURU 54, followed by payment rows and instalments. A
    ''' Nothing result stops the save.
    ''' </summary>
    Private Function GiderPusulasiFinansBilgileri(belgeBilgileri As BelgeBilgileri) As ArrayList
        Try
            Dim valueArray = New ArrayList
            Dim hashTable As Hashtable = New Hashtable()
            hashTable.Add("ID", 0)
            hashTable.Add("PROJE", Sabitler.VarsayilanProje)
            hashTable.Add("LOKASYON", Sabitler.Lokasyon)
            hashTable.Add("KASA_AD", Sabitler.KullaniciKasasi)
            hashTable.Add("BELGENO", belgeBilgileri.BelgeNo)
            hashTable.Add("TARIH", belgeBilgileri.Tarih)
            hashTable.Add("FIS", "FOREGEN_KEY")
            hashTable.Add("IS", "S")
            hashTable.Add("TABLO", "FINANS")
            Dim hash = hashTable
            valueArray.Add(hash)

            hashTable = New Hashtable()
            hashTable.Add("ID", 0)
            hashTable.Add("FINANS", "FOREGEN_KEY_2")
            hashTable.Add("DOVIZ_AD", Sabitler.DovizAdId)
            hashTable.Add("KUR", 1)
            hashTable.Add("KART_BORCLU", 0)
            hashTable.Add("KART_ALACAKLI", belgeBilgileri.Cari)
            hashTable.Add("FINANS_ISLEM_TURU", 54)
            hashTable.Add("TUTAR", belgeBilgileri.Tutar)
            hashTable.Add("SECIM", 0)
            hashTable.Add("ACIKLAMA", belgeBilgileri.Aciklama)
            hashTable.Add("FIS", "FOREGEN_KEY")
            hashTable.Add("IS", "S")
            hashTable.Add("VADE_TARIHI", belgeBilgileri.VadeTarihi)
            hashTable.Add("ISLEM_TARIHI", belgeBilgileri.Tarih)
            hashTable.Add("YENIDEN_TAKSIT", 1)
            hashTable.Add("TAKSIT_FISI", "FOREGEN_KEY")
            hashTable.Add("FK_PERSONEL", Sabitler.Kullanici)
            hashTable.Add("TABLO", "FINANS_DETAY")
            Dim hashGiderPus = hashTable
            valueArray.Add(hashGiderPus)

            'Tahsilat bilgileri eklenir.
            Dim tahsilatlar = GiderPusulasiTahsilatBilgileri(belgeBilgileri)
            If Not IsNothing(tahsilatlar) Then
                For i As Integer = 0 To tahsilatlar.Count - 1
                    valueArray.Add(tahsilatlar(i))
                Next
            Else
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
    ''' Builds payment rows for an expense slip, in the opposite direction to sales. It returns an
    ''' empty list when there are no rows and no error, and Nothing on error, so the caller then
    ''' skips the save.
    ''' </summary>
    Private Function GiderPusulasiTahsilatBilgileri(belgeBilgileri As BelgeBilgileri) As ArrayList
        Try
            Using result = Sabitler.DblLocal.GetDataTable("EXEC POS_FISI_KAPAT_TAHSILAT_BILGILER @POS_GECICI =" & belgeBilgileri.PosGecici)
                If result.NotNothing() Then
                    Dim valueArray = New ArrayList

                    For Each posGeciciRow As DataRow In result.Value.Rows()

                        ' Amounts are taken as absolute values, so a -50 payment counts and is
                        ' booked as 50.
                        belgeBilgileri.TahsilatlarToplami += Math.Abs(CDec_(posGeciciRow("ALACAK"), 0))
                        Dim skartId As Long = Clng_(posGeciciRow("KART_ID"), 0)

                        Dim hashTable2 As Hashtable = New Hashtable()
                        If (CDec_(posGeciciRow("ALACAK"), 0) <> 0) Then
                            hashTable2.Add("ID", 0)
                            hashTable2.Add("FINANS", "FOREGEN_KEY_2")
                            hashTable2.Add("DOVIZ_AD", posGeciciRow("DOVIZ_AD_ALACAK"))
                            hashTable2.Add("KUR", posGeciciRow("KUR_ALACAK"))

                            ' Cash is booked as type 2, unlike 1 for sales. The loyalty card and
                            ' 119 map as for sales. Other cards give 68 below -1 and 55 otherwise,
                            ' both due on the POS term from today.
                            If Sabitler.NakitKasalar.Contains(skartId) OrElse skartId = Sabitler.KullaniciKasasi Then
                                hashTable2.Add("FINANS_ISLEM_TURU", 2)
                                hashTable2.Add("VADE_TARIHI", belgeBilgileri.Tarih)
                            ElseIf skartId = Sabitler.PuanKartId Then
                                hashTable2.Add("FINANS_ISLEM_TURU", 79)
                                hashTable2.Add("VADE_TARIHI", belgeBilgileri.Tarih)
                            ElseIf skartId = 119 Then
                                hashTable2.Add("FINANS_ISLEM_TURU", 119)
                                hashTable2.Add("VADE_TARIHI", belgeBilgileri.Tarih)
                                hashTable2.Add("unboundKUPON", Clng_(posGeciciRow("KUPON"), 0))
                            Else
                                If (skartId < -1) Then
                                    hashTable2.Add("FINANS_ISLEM_TURU", 68)
                                    hashTable2.Add("VADE_TARIHI", Utility.Taksitci.GetInstance.GetPosVadesi(skartId, DateTime.Now.Date))
                                Else
                                    hashTable2.Add("FINANS_ISLEM_TURU", 55)
                                    hashTable2.Add("VADE_TARIHI", Utility.Taksitci.GetInstance.GetPosVadesi(skartId, DateTime.Now.Date))
                                End If
                            End If

                            ' The customer is debtor and the card or cash box creditor, under the
                            ' stored absolute card id.
                            hashTable2.Add("KART_BORCLU", belgeBilgileri.Cari)
                            hashTable2.Add("KART_ALACAKLI", Math.Abs(skartId))
                            hashTable2.Add("TUTAR", Math.Abs(CDec_(posGeciciRow("ALACAK"), 0)))
                            hashTable2.Add("SECIM", 0)
                            hashTable2.Add("FIS", "FOREGEN_KEY")
                            hashTable2.Add("IS", "S")
                            hashTable2.Add("ISLEM_TARIHI", belgeBilgileri.Tarih)
                            hashTable2.Add("FK_PERSONEL", Sabitler.Kullanici)
                            hashTable2.Add("TABLO", "FINANS_DETAY")
                            valueArray.Add(hashTable2)
                        End If
                    Next
                    Return valueArray
                Else
                    ' No rows without an error gives an empty list, and the slip is saved without
                    ' payments. An error gives Nothing and stops the save.
                    If Not (result.IsError) Then
                        Return New ArrayList()
                    Else
                        Return Nothing
                    End If
                End If
            End Using
        Catch ex As Exception
            Sabitler.GetLog(GetType(FisiKapat).ToString()).WriteError(ex)
            Return Nothing
        End Try
    End Function

#End Region

    ''' <summary>
    ''' With synchronisation, the receipt's customer is first written onto its local loyalty rows.
    ''' Each loyalty row of the receipt then becomes a PUAN row with earned and spent points, linked
    ''' to the document through FOREGEN_KEY and appended to the finance list. Errors are logged, and
    ''' the rows added so far stay.
    ''' </summary>
    Private Sub PuanBilgileri(ByRef valueArray As ArrayList, belgeBilgileri As BelgeBilgileri)
        Try
            If HasEszamanlama Then DblLocal.SaveRow("UPDATE PUAN_GECICI SET CARI=" & belgeBilgileri.Cari & " WHERE POS_GECICI=" & belgeBilgileri.PosGecici, True)
            Using result = Sabitler.DblLocal.GetDataTable("SELECT CARI,POS_GECICI,FIS,KAZANILAN,HARCANAN FROM PUAN_GECICI  WHERE  POS_GECICI =" & belgeBilgileri.PosGecici)
                If result.NotNothing() Then

                    For Each puaGeciciRow As DataRow In result.Value.Rows()
                        Dim hashTable2 As Hashtable = New Hashtable()
                        hashTable2.Add("ID", "")
                        hashTable2.Add("CARI", puaGeciciRow("CARI"))
                        hashTable2.Add("POS_GECICI", puaGeciciRow("POS_GECICI"))
                        hashTable2.Add("FIS", "FOREGEN_KEY")
                        hashTable2.Add("KAZANILAN", puaGeciciRow("KAZANILAN"))
                        hashTable2.Add("HARCANAN", puaGeciciRow("HARCANAN"))
                        hashTable2.Add("TABLO", "PUAN")
                        hashTable2.Add("IS", "S")
                        Dim hash = hashTable2
                        valueArray.Add(hash)
                    Next
                End If
            End Using
        Catch ex As Exception
            Sabitler.GetLog(GetType(FisiKapat).ToString()).WriteError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Appends the receipt's authorisation records and bill-print records as
    ''' FIS_POS_YETKILI_ISLEMLERI and FIS_POS_ADISYON rows. A POS id of 0 adds nothing.
    ''' </summary>
    Private Sub FisPosYetkiVeAdisyonYazdirmaBilgileri(dbl As LocalDataLayer, ByRef valueArray As ArrayList, posGeciciId As Long)
        If posGeciciId = 0 Then Exit Sub
        ' This must run before the select, so that authorisation records still at POS_GECICI 0 are
        ' claimed by this receipt and included.
        FiyatGorleriBuFiseBagla(dbl, posGeciciId)
        Using result = dbl.GetDataTable("SELECT SATIR,POS_YETKI_SORUSU,TARIH,KULLANICI,YETKILI_KULLANICI,JOKER FROM POS_YETKILI_ISLEMLERI WHERE POS_GECICI=" & posGeciciId)
            If result.NotNothing Then
                For Each row As DataRow In result.Value.Rows()
                    Dim hashTable2 As Hashtable = New Hashtable()
                    hashTable2.Add("ID", 0)
                    hashTable2.Add("FIS", "FOREGEN_KEY")
                    hashTable2.Add("SATIR", row("SATIR"))
                    hashTable2.Add("POS_YETKI_SORUSU", row("POS_YETKI_SORUSU"))
                    hashTable2.Add("TARIH", row("TARIH"))
                    hashTable2.Add("KULLANICI", row("KULLANICI"))
                    hashTable2.Add("YETKILI_KULLANICI", row("YETKILI_KULLANICI"))
                    hashTable2.Add("JOKER", row("JOKER"))
                    hashTable2.Add("IS", "S")
                    hashTable2.Add("TABLO", "FIS_POS_YETKILI_ISLEMLERI")
                    Dim hashTable As Hashtable = hashTable2
                    valueArray.Add(hashTable)
                Next
            End If
        End Using
        ' Every bill print of the receipt is copied with time, user and PARCALI_ADISYON.
        Using result = dbl.GetDataTable("SELECT TARIH,KULLANICI,PARCALI_ADISYON FROM POS_GECICI_ADISYON WHERE POS_GECICI=" & posGeciciId)
            If result.NotNothing Then
                For Each row As DataRow In result.Value.Rows()
                    Dim hashTable2 As Hashtable = New Hashtable()
                    hashTable2.Add("ID", 0)
                    hashTable2.Add("FIS", "FOREGEN_KEY")
                    hashTable2.Add("TARIH", row("TARIH"))
                    hashTable2.Add("KULLANICI", row("KULLANICI"))
                    hashTable2.Add("PARCALI_ADISYON", row("PARCALI_ADISYON"))
                    hashTable2.Add("IS", "S")
                    hashTable2.Add("TABLO", "FIS_POS_ADISYON")
                    Dim hashTable As Hashtable = hashTable2
                    valueArray.Add(hashTable)
                Next
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Assigns every authorisation record with POS_GECICI 0 to the given receipt. Ids of 0 or below
    ''' change nothing.
    ''' </summary>
    Private Shared Sub FiyatGorleriBuFiseBagla(dbl As LocalDataLayer, posGeciciId As Long)
        If posGeciciId > 0 Then
            dbl.SaveRow("UPDATE POS_YETKILI_ISLEMLERI SET POS_GECICI = " & posGeciciId & " WHERE POS_GECICI = 0", True)
        End If
    End Sub

    ''' <summary>
    ''' Computes a receipt's totals with the same per-line formulas as KaydetFis and stores them
    ''' locally in POS_FIS_TOTALS...
    ''' </summary>
    Public Sub SaveFisToplamlar(id As Long)
        Try
            Dim posGeciciDataTable As DataTable
            Using result = Sabitler.DblLocal.GetDataTable("EXEC POS_FISI_KAPAT_POS_GECICI_KDV_HESAP @ID=" & id)
                If result.NotNothing() Then
                    posGeciciDataTable = result.Value
                Else
                    Exit Sub
                End If
            End Using
            If IsNothing(posGeciciDataTable) OrElse posGeciciDataTable.Rows.Count = 0 Then Exit Sub

            Dim posGeciciDetayDataTable As DataTable
            Using result1 = Sabitler.DblLocal.GetDataTable("EXEC POS_GECICI_DETAY_PROCEDURE_KDV_HESAP @POS_GECICI=" & id)
                If result1.NotNothing() Then
                    posGeciciDetayDataTable = result1.Value
                Else
                    Exit Sub
                End If
            End Using

            Dim fisIskontoToplam As Decimal = 0
            Dim satirKdvMatrahToplam As Decimal = 0
            Dim kdvtoplam As Decimal = 0

            Dim fisTutar As Decimal = CDec_(posGeciciDataTable.Rows(0)("TUTAR"), 0)
            Dim tahsilatlarDahilIskontoToplami As Decimal = Sabitler.DblLocal.GetDecimal("EXEC POS_FISI_KAPAT_TAHSILAT_ISKONTO_TOPLAMI @POS_GECICI=" & id)
            Dim cariIndirimToplami As Decimal = CDec_(posGeciciDataTable.Rows(0)("CARI_INDIRIM_TOPLAMI"), 0) + tahsilatlarDahilIskontoToplami
            Dim satirIskontoToplam As Decimal = CDec_(posGeciciDataTable.Rows(0)("SATIR_ISKONTO_TOPLAMI"), 0)

            ' The receipt rate is derived exactly as in KaydetFis, without adding negative line
            ' amounts to the discount.
            Dim fisIskontoOran As Decimal
            If (fisTutar + cariIndirimToplami + satirIskontoToplam) <> 0 Then
                Dim data = fisTutar + cariIndirimToplami
                If (data <> 0) Then
                    fisIskontoOran = (cariIndirimToplami * 100) / data
                Else
                    fisIskontoOran = 0
                End If
            Else
                fisIskontoOran = 0
            End If

            For Each posGeciciDeyatRow As DataRow In posGeciciDetayDataTable.Rows
                Dim cariIskontolariDusulmusBirimFiyat As Decimal = 0

                ' The quantity is made absolute and negative lines are not zeroed, unlike
                ' KaydetFis. As in KaydetFis, a missing or zero multiplier counts as 1.
                Dim fiyatCarpani As Decimal = CDec_(posGeciciDeyatRow("FIYAT_CARPANI"), 0)
                If fiyatCarpani = 0 Then fiyatCarpani = 1
                Dim toplamMiktar As Decimal = CDec_(posGeciciDeyatRow("MIKTAR"), 0) * fiyatCarpani

                toplamMiktar = Math.Abs(toplamMiktar)

                Dim satirBirimTutar As Decimal
                Dim iskontoTutari As Decimal = CDec_(posGeciciDeyatRow("ISKONTO_TUTAR"), 0) + CDec_(posGeciciDeyatRow("PROMASYON"), 0)
                Dim kdv As Decimal = CDec_(posGeciciDeyatRow("KDV_PAREKENDE"), 0)
                Dim tutar As Decimal = CDec_(posGeciciDeyatRow("TUTAR"), 0)
                Dim iskontoOran = CDec_(Utility.Util.IndirimYuzdesi(posGeciciDeyatRow("ISKONTO").ToString()), 0)

                If (CDec_(posGeciciDeyatRow("MIKTAR"), 0) <> 0) Then
                    Dim kdvDahil As Boolean = CBool_(posGeciciDeyatRow("KDV_DAHILMI"), False)
                    If iskontoTutari = 0 Then
                        satirBirimTutar = tutar / Math.Abs(toplamMiktar)
                        satirBirimTutar = Math.Abs(satirBirimTutar)
                        If satirBirimTutar > 0 Then
                            If kdvDahil Then
                                cariIskontolariDusulmusBirimFiyat = ((satirBirimTutar / (100 + kdv)) * 100)
                            Else
                                cariIskontolariDusulmusBirimFiyat = satirBirimTutar
                            End If
                        End If
                    Else
                        If tutar > 0 Then
                            satirBirimTutar = ((tutar + iskontoTutari) / Math.Abs(toplamMiktar))
                            iskontoOran = 100 - ((tutar * 100) / (tutar + iskontoTutari))
                            satirBirimTutar = Math.Abs(satirBirimTutar)
                            If kdvDahil Then
                                cariIskontolariDusulmusBirimFiyat = ((satirBirimTutar / (100 + kdv)) * 100)
                            Else
                                cariIskontolariDusulmusBirimFiyat = satirBirimTutar
                            End If
                        Else
                            cariIskontolariDusulmusBirimFiyat = 0
                            iskontoOran = 0
                        End If
                    End If
                End If

                Dim satirIskontosu As Decimal = cariIskontolariDusulmusBirimFiyat / 100 * iskontoOran * toplamMiktar
                Dim matrah = cariIskontolariDusulmusBirimFiyat * toplamMiktar - satirIskontosu
                matrah = matrah / 100 * (100 - fisIskontoOran)
                Dim kdvTutar = matrah / 100 * kdv
                satirKdvMatrahToplam = satirKdvMatrahToplam + (cariIskontolariDusulmusBirimFiyat * toplamMiktar)
                kdvtoplam = kdvtoplam + kdvTutar

                fisIskontoToplam = fisIskontoToplam + satirIskontosu
            Next

            ' Aritmetik is used only when the server database is reachable and the instance can be
            ' obtained. Otherwise Yuvarla does the rounding, in the same order of steps.
            Dim aritmetikFisBilgileri As Aritmetik = Nothing
            If DblServer.HasConnectDatabase Then
                aritmetikFisBilgileri = GetAritmetik()
                If Not IsNothing(aritmetikFisBilgileri) Then
                    satirKdvMatrahToplam = aritmetikFisBilgileri.Yuvarla(satirKdvMatrahToplam)
                    fisIskontoToplam = aritmetikFisBilgileri.Yuvarla(fisIskontoToplam)
                    satirIskontoToplam = ((satirKdvMatrahToplam - fisIskontoToplam) / 100) * fisIskontoOran
                    satirIskontoToplam = aritmetikFisBilgileri.Yuvarla(satirIskontoToplam)
                    kdvtoplam = aritmetikFisBilgileri.Yuvarla(kdvtoplam)
                Else
                    satirKdvMatrahToplam = Yuvarla(satirKdvMatrahToplam)
                    fisIskontoToplam = Yuvarla(fisIskontoToplam)
                    satirIskontoToplam = ((satirKdvMatrahToplam - fisIskontoToplam) / 100) * fisIskontoOran
                    satirIskontoToplam = Yuvarla(satirIskontoToplam)
                    kdvtoplam = Yuvarla(kdvtoplam)
                End If
            Else
                satirKdvMatrahToplam = Yuvarla(satirKdvMatrahToplam)
                fisIskontoToplam = Yuvarla(fisIskontoToplam)
                satirIskontoToplam = ((satirKdvMatrahToplam - fisIskontoToplam) / 100) * fisIskontoOran
                satirIskontoToplam = Yuvarla(satirIskontoToplam)
                kdvtoplam = Yuvarla(kdvtoplam)
            End If

            Dim genelToplam As Decimal = satirKdvMatrahToplam - fisIskontoToplam - satirIskontoToplam + kdvtoplam
            Dim yuvarlama As Decimal

            ' Amounts are compared by absolute value for every type. A computed 99.98 against
            ' TUTAR -100 gives YUVARLAMA -0.02 and a stored total of 100. When they match,
            ' YUVARLAMA stays at its default 0.
            If Math.Abs(fisTutar) <> Math.Abs(genelToplam) Then
                yuvarlama = genelToplam - Math.Abs(fisTutar)
                genelToplam = genelToplam - yuvarlama
            End If

            If Not IsNothing(aritmetikFisBilgileri) Then
                satirIskontoToplam = aritmetikFisBilgileri.Yuvarla(satirIskontoToplam)
            Else
                satirIskontoToplam = Yuvarla(satirIskontoToplam)
            End If

            ' Delete then insert keeps one totals row per receipt, so calling the method again
            ' replaces the earlier row.
            Dim strSql = "DELETE FROM POS_FIS_TOPLAMLAR WHERE POS_GECICI=" & id
            Sabitler.DblLocal.SaveRow(strSql, True)

            ' Every total, YUVARLAMA included, is written with a point as decimal separator,
            ' whatever the culture.
            strSql = "INSERT INTO POS_FIS_TOPLAMLAR(POS_GECICI,SATIRLAR_TOPLAM,SATIR_ISKONTO_TOPLAM,FIS_ISKONTO_TOPLAM,KDV_TOPLAM,GENEL_TOPLAM,YUVARLAMA)
                         VALUES (" & id & "," & satirKdvMatrahToplam.ToString(System.Globalization.CultureInfo.InvariantCulture) & "," & fisIskontoToplam.ToString(System.Globalization.CultureInfo.InvariantCulture) & "," & satirIskontoToplam.ToString(System.Globalization.CultureInfo.InvariantCulture) & "," & kdvtoplam.ToString(System.Globalization.CultureInfo.InvariantCulture) & "," & genelToplam.ToString(System.Globalization.CultureInfo.InvariantCulture) & "," & yuvarlama.ToString(System.Globalization.CultureInfo.InvariantCulture) & ")"
            Sabitler.DblLocal.SaveRow(strSql, True)
        Catch ex As Exception
            Sabitler.GetLog(GetType(FisiKapat).ToString()).WriteError(ex)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Returns the shared Aritmetik, or Nothing if obtaining it throws. Nothing sends
    ''' SaveFisToplamlar to the Yuvarla fallback.
    ''' </summary>
    Private Function GetAritmetik() As Aritmetik
        Try
            Return Aritmetik.GetInstance
        Catch e As Exception
            Return Nothing
        End Try
    End Function
End Class
